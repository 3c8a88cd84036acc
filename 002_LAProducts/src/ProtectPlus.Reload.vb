' Loads the saved product details for one application from PQS_LA_PRODUCT_DETAILS into the form's
' combos and fields, and sets flags from the stored document statuses. It also maps the life
' assured's age to a sum-assured multiple by age band. It prepares the premium, term and output
' array from the modal premium before running the benefit-illustration scenario.
Partial Public Class ProtectPlus
    Inherits Product

    ''' <summary>
    ''' Each row read overwrites the same controls and fields, so with several rows the last one
    ''' wins and with no rows the form stays unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objcon As New OleDb.OleDbConnection
        Dim objcmd As New OleDb.OleDbCommand
        objcon.ConnectionString = ConnectionString
        objcon.Open()
        Dim objdr As OleDb.OleDbDataReader = Nothing
        Try
        objcmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' If turns a Nothing application number into an empty string, so the positional ?
        ' parameter always gets a value.
        objcmd.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, ""))
        objcmd.Connection = objcon
        objdr = objcmd.ExecuteReader
        While objdr.Read
            cmbPaymentMode.SelectedIndex = GetComboText(objdr("MODEOFPAYMENT"), cmbPaymentMode)
            ' Only "Monthly-ECS" shows the ECS city picker and its label; any other mode hides
            ' both and leaves the previous city selection in place.
            If objdr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(objdr("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = objdr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objdr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objdr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objdr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objdr("MICR_CODE")
            PinCode = objdr("PIN_CODE")
            TotalFPD = objdr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objdr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; a DBNull or any
            ' other text gives False.
            IsSignedBI = IIf(objdr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objdr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objdr("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' objdr is still Nothing when ExecuteReader throws, hence the check; the command and
        ' connection are released even if a row read fails.
        If objdr IsNot Nothing Then objdr.Close()
        objcmd.Dispose()
        objcon.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPaymentMode.Text
        Dim dProductXRT As Double
        dProductXRT = 0.03
        ' Integer.Parse throws on empty, decimal or non-numeric premium text.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)
    End Sub
    Public Function calculateSAmultiple() As Double
        Dim dSAMultiple As Double
        ' The bands do not overlap, so at most one assignment runs, e.g. Age 28 gives 25 and Age
        ' 64 gives 7; if none matches, 0 is returned.
        If Age <= 17 Then
            dSAMultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            dSAMultiple = 30
        End If
        If Age >= 26 And Age <= 30 Then
            dSAMultiple = 25
        End If
        If Age >= 31 And Age <= 35 Then
            dSAMultiple = 15
        End If
        If Age >= 36 And Age < 40 Then
            dSAMultiple = 15
        End If
        If Age >= 40 And Age <= 45 Then
            dSAMultiple = 10
        End If
        If Age >= 46 And Age <= 50 Then
            dSAMultiple = 10
        End If
        If Age >= 51 And Age <= 55 Then
            dSAMultiple = 10
        End If
        If Age >= 56 And Age <= 60 Then
            dSAMultiple = 10
        End If
        If Age >= 61 And Age <= 63 Then
            dSAMultiple = 10
        End If
        If Age >= 64 Then
            dSAMultiple = 7
        End If
        Return dSAMultiple
    End Function
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim with upper bound iTerm_WB gives iTerm_WB + 1 elements (0 to iTerm_WB) and discards
        ' earlier contents.
        ReDim Output(iTerm_WB)
        dSumAssured = txtModalPremium.Text
        ' The combo is filled and the term, Output and dSumAssured are set before generateInput
        ' and the scenario step run.
        generateInput()
        EBI_Generate_Scenario_WB()
    End Sub


End Class
