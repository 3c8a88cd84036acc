' Restores a saved application's product details into this form's controls and fields, and builds
' the EBI (benefit illustration) input from the current form state. LoadDataonProduct reads the
' PQS_LA_PRODUCT_DETAILS rows for one application number. EBI_Generate first sets the premium
' frequency, the EbiInput values and the SnPR premium fields, then resizes the SnPR result arrays.
' It then empties the SNP table and only afterwards calls EBI_Generate_Scenario_SnPR.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class RetirmentSolutionII
    Inherits LAProducts.Product


    'Products Premu

    'SnPR

    'Proposer Details

    'Proposer Details Ends Here

    'Life Assured Details


    'EBI

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objGNConn As New OleDb.OleDbConnection
        Dim objGNCmd As New OleDb.OleDbCommand
        Dim objGNData As OleDb.OleDbDataReader = Nothing


        objGNConn.ConnectionString = ConnectionString
        objGNConn.Open()
        Try
        objGNCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to each ?, so the name given here is not used for
        ' matching.
        objGNCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        objGNCmd.Connection = objGNConn
        objGNData = objGNCmd.ExecuteReader
        ' If several rows match, each row overwrites the same fields, so the last row read wins.
        While objGNData.Read
            AppNo = objGNData("APPLICATION_FORM_NO")
            'LifeAssured Details
            Me.cmbLAAddressProof.SelectedIndex = Common.GetComboText(objGNData("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            Me.cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objGNData("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            Me.cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objGNData("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)
            Me.MicrCode = objGNData("MICR_CODE")
            Me.PinCode = objGNData("PIN_CODE")
            Me.TotalFPD = objGNData("COLLECTEDPRODUCTFPD")
            Me.cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objGNData("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            ' The flag is True only when the column text is exactly "Submitted"; any other value,
            ' including an empty one, gives False.
            Me.IsSignedBI = IIf(objGNData("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(objGNData("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(objGNData("NOM_AP").ToString = "Submitted", True, False)
            'Proposer Details
            Me.cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objGNData("MODEOFPAYMENT"), Me.cmbPODPaymentMode)
        End While
        Finally
        ' The Finally block closes the reader, command and connection even if reading a column
        ' throws.
        If objGNData IsNot Nothing Then objGNData.Close()
        objGNCmd.Dispose()
        objGNConn.Close()
        End Try

    End Sub

    Public Overrides Sub EBI_Generate()

        Dim ebipara As EBIParameters

        ' Frequency codes: Yearly 1, Half-Yearly 2, any of the four monthly modes 3, and anything
        ' else, including an empty selection, 4.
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

        EbiInput.Age = CInt(Age)
        ' With no planned age the term equals the current age; otherwise it is planned minus
        ' current age, e.g. 60 - 35 gives 25.
        If cmbPlannedAge.Text = "" Then
            EbiInput.Term = CInt(Age)
        Else
            EbiInput.Term = CInt(Integer.Parse(cmbPlannedAge.Text) - Age)
        End If

        EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text

        ebipara = New EBIParameters()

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

        ' ToUpper makes the match case-insensitive, and any gender other than male, including
        ' empty, gets ID 1.
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 0
        Else
            EbiInput.GenderID = 1
        End If
        EbiInput.Gender = Gender

        ' ReDim without Preserve discards earlier results, and sizes each array by the current
        ' iTerm_SnPR, with 20 columns (0 to 19) in the 2-D ones.
        ReDim dTempEBI_SnPR(iTerm_SnPR, 19)
        ReDim dEBIof10_SnPR(iTerm_SnPR, 19)
        ReDim dIRR10_SnPR(iTerm_SnPR)
        ReDim dIRR6_SnPR(iTerm_SnPR)

        'Deleting EBI of Scenario of SnPR'
        strSQL(0) = "Delete * from SNP"
        ' The SNP table is emptied before the scenario routine runs.
        objDB.ExecuteNonSql(strSQL)
        EBI_Generate_Scenario_SnPR()

    End Sub

End Class
