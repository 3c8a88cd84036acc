' Loads, edits and saves the details of a product for one application through the form's controls
' and inherited fields. LoadDataonProduct reads the PQS_LA_PRODUCT_DETAILS row for an application
' number back into combo boxes and properties. CalculateComboPremium and calculateSAmultiple
' derive values from the premium text box and Age. EBI_Generate fills the product combo, sizes
' Output from the premium text, runs generateInput and then the scenario. InsertApplicantData
' recalculates the premium and input before handing the combined product figures to
' SaveProductRows.
Partial Public Class InstallmentBasedSolution
    Inherits LAProducts.Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim strAppSQL As String = ""
        Dim objDBConnection As New OleDb.OleDbConnection
        Dim objSQLCmd As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader = Nothing
        objDBConnection.ConnectionString = ConnectionString
        objDBConnection.Open()
        Try

        strAppSQL = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"

        objSQLCmd.CommandText = strAppSQL
        ' OleDb binds "?" markers by position, so the parameter name plays no part in matching; a
        ' Nothing number is sent as an empty string.
        objSQLCmd.Parameters.AddWithValue("?", If(strAppNo, String.Empty))
        objSQLCmd.Connection = objDBConnection
        dr = objSQLCmd.ExecuteReader()

        ' When several rows match, each pass overwrites the same controls and fields, so the last
        ' row read wins; with no rows nothing on the form changes.
        While dr.Read

            cmbPaymentMode.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENT"), cmbPaymentMode)

            ' The ECS city combo and its label are shown only for "Monthly-ECS"; for any other
            ' mode they are hidden, but the earlier city selection stays.
            If dr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(dr("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other text
            ' gives False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
        End While

        Finally
        ' Runs whether or not a read or assignment above throws, releasing the reader, command and
        ' connection.
        If dr IsNot Nothing Then dr.Close()
        objSQLCmd.Dispose()
        objDBConnection.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPaymentMode.Text
        ' An empty premium box becomes "0" so the parse below gets digits; non-numeric text still
        ' makes Integer.Parse throw.
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
        Dim iServiceTaxXRT As Double = 0.03
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)
    End Sub

    Public Function calculateSAmultiple() As Double
        ' The checks have no Else, so every test runs and the last matching range sets the result:
        ' Age 28 gives 25.0, Age 39 gives 15.0, Age 70 gives 7.0.
        If Age <= 17 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 18 And Age <= 25 Then
            calculateSAmultiple = 30.0
        End If
        If Age >= 26 And Age <= 30 Then
            calculateSAmultiple = 25.0
        End If
        If Age >= 31 And Age <= 35 Then
            calculateSAmultiple = 15.0
        End If
        If Age >= 36 And Age < 40 Then
            calculateSAmultiple = 15.0
        End If
        If Age >= 40 And Age <= 45 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 46 And Age <= 50 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 51 And Age <= 55 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 56 And Age <= 60 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 61 And Age <= 63 Then
            calculateSAmultiple = 10.0
        End If
        If Age >= 64 Then
            calculateSAmultiple = 7.0
        End If

    End Function
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim takes an upper bound, so a premium text of "20" gives Output(0) to Output(20), 21
        ' elements, and clears earlier contents.
        ReDim Output(iTerm_WB)
        dSumAssured = txtModalPremium.Text
        generateInput()

        EBI_Generate_Scenario_WB()

    End Sub


    ''' <summary>
    ''' The solution saved as product row ProdSeq of the QPE or PQS application (the customer row
    ''' with the first product), in the columns LoadDataonProduct reads back.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' The premium is set before generateInput and the save; the policy term goes through Val,
        ' which turns non-numeric text into 0.
        CalculateComboPremium()
        generateInput()
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode, StrProductName, cmbPaymentMode.Text, dblProduct1SumAssured + dblProduct2SumAssured, Val(cmbPolicyTerm.Text), dblProduct1PPT, dblProduct1Premium + dblProduct2Premium, dblProduct1TotalPremium + dblProduct2TotalPremium, cmbPODECSCity.Text, cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
