' Fills the product screen from a saved application and derives premium, sum-assured multiple and
' illustration values from the form. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS through OleDb
' and pushes the columns into combos, control visibility and shared fields such as AppNo and
' TotalFPD. CalculateComboPremium and EBI_Generate both take their figures from txtModalPremium.
Imports System.Data.OleDb

Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product
    ' ********************************************************************************************'
    ' *  PRODUCT            :        FamilyIncomeSolutionModerate
    ' *  DEVELOPED ON       :        22-AUG-2014
    ' ********************************************************************************************'


    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        '*****************************************************************************************
        ' PURPOSE   : To Load Data for the product in Screen from the Database
        '*****************************************************************************************
        ' PARAMETER : strAppNo - Application Number
        '*****************************************************************************************

        Dim oConn As New OleDbConnection
        Dim oCmd As New OleDbCommand
        Dim oDr As OleDbDataReader = Nothing

        Try
        oConn.ConnectionString = ConnectionString
        oConn.Open()

        oCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds ? placeholders by position, so the parameter name is only a label; a Nothing
        ' application number is sent as an empty string.
        oCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        oCmd.Connection = oConn
        oDr = oCmd.ExecuteReader()

        ' Note that there will be only one Row Iteration
        Do While (oDr.Read())

            ' The payment mode combo is loaded from MODEOFPAYMENT.
            cmbPaymentMode.SelectedIndex = GetComboText(oDr("MODEOFPAYMENT"), cmbPaymentMode)
            ' The ECS city combo and its label are shown only for Monthly-ECS, and any other mode
            ' hides both.
            If oDr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(oDr("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = oDr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(oDr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(oDr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(oDr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = oDr("MICR_CODE")
            PinCode = oDr("PIN_CODE")
            TotalFPD = oDr("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(oDr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly Submitted; a DBNull becomes
            ' an empty string through ToString and so gives False.
            IsSignedBI = IIf(oDr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(oDr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(oDr("NOM_AP").ToString = "Submitted", True, False)
        Loop

        Finally
            ' This Finally block runs even if Open or ExecuteReader throws; oDr is still Nothing
            ' when no reader was created, hence the check.
            If oDr IsNot Nothing Then oDr.Close()
            oCmd.Dispose()
            oConn.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        Dim dComboPremium As Double
        Dim dFactor As Double
        Dim iProduct2SumAssured As Integer

        BaseProdPaymentMode = Me.cmbPaymentMode.Text
        dFactor = 0.03
        ' Integer.Parse throws on text such as 1200.50 or an empty box; for 12000 the total
        ' premium becomes 12000.0.
        iProduct2SumAssured = Integer.Parse(txtModalPremium.Text)
        dComboPremium = iProduct2SumAssured
        dTotalPremiumWOXRT_GSIP = dComboPremium

    End Sub
    ''' <summary>
    ''' Ranges are tested in order, and a later match overwrites an earlier one. For Age 33 the
    ''' 31-to-35 test sets 15, whatever an earlier test set. Age 17 or less gives 10, 64 or more
    ''' gives 7, and an age matching no range returns 0.
    ''' </summary>
    Function calculateSAmultiple() As Double
        Dim dMultiple As Double
        If Age <= 17 Then
            dMultiple = 10
        End If

        If Age >= 18 And Age <= 25 Then
            dMultiple = 30
        End If

        If Age >= 26 And Age <= iRowsPerPage_GSIP Then
            dMultiple = 25
        End If

        If Age >= 31 And Age <= 35 Then
            dMultiple = 15
        End If
        If Age >= 36 And Age < 40 Then
            dMultiple = 15
        End If
        If Age >= 40 And Age <= 45 Then
            dMultiple = 10
        End If
        If Age >= 46 And Age <= 50 Then
            dMultiple = 10
        End If
        If Age >= 51 And Age <= 55 Then
            dMultiple = 10
        End If
        If Age >= 56 And Age <= 60 Then
            dMultiple = 10
        End If
        If Age >= 61 And Age <= 63 Then
            dMultiple = 10
        End If
        If Age >= 64 Then
            dMultiple = 7
        End If

        Return dMultiple
    End Function

    Public Overrides Sub EBI_Generate()
        '*****************************************************************************************
        ' PURPOSE   : Generates the EBI 
        '*****************************************************************************************

        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim with upper bound iTerm_WB gives iTerm_WB + 1 elements, indexed 0 through iTerm_WB,
        ' and discards earlier contents.
        ReDim Output(iTerm_WB)
        dSumAssured = CDbl(txtModalPremium.Text)

        ' generateInput runs after dSumAssured and Output are set and before the scenario routine.
        generateInput()
        EBI_Generate_Scenario_WB()
    End Sub

End Class
