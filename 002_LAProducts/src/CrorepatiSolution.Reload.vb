' Restores one saved application's product details into this form's controls and flags, and turns
' the form's current state into benefit-illustration input. LoadDataonProduct reads the product
' rows for an application number, fills the combos and several inherited fields, and shows the ECS
' city controls only for the ECS mode. EBI_Generate then reads the payment-mode and term combos,
' which loading sets, fills EbiInput and the _SnPR fields, resizes the scenario arrays and calls
' EBI_Generate_Scenario_SnPR.
Imports System.Data.OleDb


Partial Public Class CrorepatiSolution
    Inherits Product

#Region "Variable"

#End Region

#Region "EBI Related declaration"

#End Region

#Region "Selection Part"
#End Region

#Region "FrmCrorePatiSolution Load Process"

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim dtrCrorPati As System.Data.OleDb.OleDbDataReader = Nothing
        Dim ConCrorPati As New System.Data.OleDb.OleDbConnection
        Dim cmdCrorPati As New System.Data.OleDb.OleDbCommand
        ConCrorPati.ConnectionString = ConnectionString
        Try
        ConCrorPati.Open()
        cmdCrorPati.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, so the parameter name is only a label; a
        ' Nothing application number is sent as an empty string.
        cmdCrorPati.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmdCrorPati.Connection = ConCrorPati
        dtrCrorPati = cmdCrorPati.ExecuteReader
        ' Each row read overwrites the same controls and fields, so if several rows match, the
        ' last one read wins.
        Do While dtrCrorPati.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(dtrCrorPati("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city combo is set and shown only when the stored mode is exactly
            ' "Monthly-ECS"; any other mode hides the city label and combo.
            If dtrCrorPati("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(dtrCrorPati("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            cmbPODSumAssured.Text = dtrCrorPati("BASEPLANSUMASSURED")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(dtrCrorPati("PRODUCTTERM"), cmbPODTermofIllustration)
            AppNo = dtrCrorPati("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dtrCrorPati("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dtrCrorPati("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dtrCrorPati("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dtrCrorPati("MICR_CODE")
            PinCode = dtrCrorPati("PIN_CODE")
            TotalFPD = dtrCrorPati("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(dtrCrorPati("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets this flag and the next two; any other value,
            ' including a database null, gives False.
            IsSignedBI = IIf(dtrCrorPati("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dtrCrorPati("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dtrCrorPati("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
            ' The reader is still Nothing if opening the connection or executing the command
            ' threw, hence the check before closing it.
            If dtrCrorPati IsNot Nothing Then dtrCrorPati.Close()
            cmdCrorPati.Dispose()
            ConCrorPati.Close()
        End Try
    End Sub

#End Region

#Region "EBI Computation Process"

    Public Overrides Sub EBI_Generate()
        ' For example, "Half-Yearly" gives 2 and "Monthly-PDC" gives 3; "Monthly-ECS", an empty
        ' text or any other mode falls through to 4.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency_SnPR = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_SnPR = 2
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
            iPremFrequency_SnPR = 3
        Else
            iPremFrequency_SnPR = 4
        End If
        EbiInput.FirstName = FirstName & " " & LastName
        EbiInput.Age = Age
        ' Integer.Parse throws if the term combo text is empty or not a whole number.
        EbiInput.Term = Integer.Parse(cmbPODTermofIllustration.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        Dim ebiParams As EBIParameters = New EBIParameters()

        EbiInput.DeathBenefit = SUM_Assured
        EbiInput.ADBRSumAssured = 0
        EbiInput.IBRSumAssured = 0
        EbiInput.CIRSumAssured = 0

        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble
        dBasePre_SnPR = dSNPPremDouble
        dADBRPre_SnPR = dADBRPremDouble
        dABRPre_SnPR = dABRPremDouble
        dCIRPre_SnPR = dCIRPremDouble

        EbiInput.PremiumAmount = dSNPPremDouble
        dAnnualpre_SnPR = dSNPPremDouble

        bIsLifeTime_SnPR = False

        bADBR_SnPR = False

        bCIR_SnPR = False

        ' The comparison ignores case; any other value, including an empty gender, gives GenderID
        ' 1.
        If Gender.toupper = "MALE" Then EbiInput.GenderID = 0 Else : EbiInput.GenderID = 1
        EbiInput.Gender = Gender
        ' The arrays are sized from iTerm_SnPR, not from EbiInput.Term. VB bounds are inclusive,
        ' so an iTerm_SnPR of 10 gives 11 rows of 20 columns. ReDim without Preserve also discards
        ' earlier contents.
        ReDim dTempEBI_SnPR(iTerm_SnPR, 19)
        ReDim dEBIof10_SnPR(iTerm_SnPR, 19)
        ReDim dIRR10_SnPR(iTerm_SnPR)
        ReDim dIRR6_SnPR(iTerm_SnPR)

        EBI_Generate_Scenario_SnPR()

    End Sub

#End Region

End Class
