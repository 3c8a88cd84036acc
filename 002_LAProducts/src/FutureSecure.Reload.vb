' Loads a saved FutureSecure application into the form and turns the form back into illustration
' input. LoadDataonProduct reads the PQS_LA_PRODUCT_DETAILS rows for an application number and
' fills the combos, rider fields and proof flags. It then calls CalcPrem once, after the loop.
' EBI_Generate reads those same controls back, maps the payment mode to frequency and discount
' codes, and fills EbiInput. It takes the premium from dFSPremDouble, which this file reads but
' never sets. Finally it empties the FS table and calls EBI_Generate_Scenario_FS.
Partial Public Class FutureSecure
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objDatareaderLoad As OleDb.OleDbDataReader = Nothing
        Dim cnnLoadData As New OleDb.OleDbConnection
        Dim cmdLoadData As New OleDb.OleDbCommand

        cnnLoadData.ConnectionString = ConnectionString
        cnnLoadData.Open()
        Try
        cmdLoadData.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, so the parameter name does not matter; a
        ' Nothing application number is sent as an empty string rather than null.
        cmdLoadData.Parameters.AddWithValue("?", If(strAppNo, String.Empty))
        cmdLoadData.Connection = cnnLoadData
        objDatareaderLoad = cmdLoadData.ExecuteReader

        ' Each matching row overwrites the same controls, so with several rows the last one wins;
        ' with none, the controls keep their earlier values and CalcPrem still runs.
        While objDatareaderLoad.Read
            ' General Tab
            cmbPODPaymentMode.SelectedIndex = GetComboText(objDatareaderLoad("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The commencement date is split across three combos, e.g. 15 March 2020 selects 15, 3
            ' and 2020 in the day, month and year lists.
            cmbPODPCDay.SelectedIndex = GetComboText(Convert.ToDateTime(objDatareaderLoad("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = GetComboText(Convert.ToDateTime(objDatareaderLoad("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = GetComboText(Convert.ToDateTime(objDatareaderLoad("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)

            cmbSalesChannel.SelectedIndex = GetComboText(objDatareaderLoad("SalesChannel"), cmbSalesChannel)
            ' Only the Monthly-ECS mode sets and shows the ECS city; other modes hide the combo
            ' but leave its selection as it was.
            If objDatareaderLoad("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(objDatareaderLoad("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            ' Product Details
            txtPODSumAssured.Text = objDatareaderLoad("BASEPLANSUMASSURED")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(objDatareaderLoad("PRODUCTTERM"), cmbPODTermofIllustration)
            txtFRDRiderSumAssured1.Text = objDatareaderLoad("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = objDatareaderLoad("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = objDatareaderLoad("T_COVERAGETILLAGE")

            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False


            ' A rider box is ticked only when its sum assured is above zero, so a stored 0 leaves
            ' it unticked.
            chkFRDRider2.Checked = IIf(objDatareaderLoad("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(objDatareaderLoad("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(objDatareaderLoad("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = objDatareaderLoad("ADBR_SA")
            ' All three optional riders take their coverage term from T_COVERAGETERM, the column
            ' used for rider 1, while each reads its own till-age column.
            txtFRDRiderCoverageTerm2.Text = objDatareaderLoad("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = objDatareaderLoad("T_ADBR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured3.Text = objDatareaderLoad("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = objDatareaderLoad("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = objDatareaderLoad("T_ABR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured4.Text = objDatareaderLoad("CIR_SA")
            txtFRDRiderCoverageTerm4.Text = objDatareaderLoad("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = objDatareaderLoad("T_CIR_COVERAGE_TILL_AGE")

            'Additional Details
            AppNo = objDatareaderLoad("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(objDatareaderLoad("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDatareaderLoad("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDatareaderLoad("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = objDatareaderLoad("MICR_CODE")
            PinCode = objDatareaderLoad("PIN_CODE")
            TotalFPD = objDatareaderLoad("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDatareaderLoad("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the column reads "Submitted"; any other text, including
            ' empty, gives False.
            IsSignedBI = IIf(objDatareaderLoad("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDatareaderLoad("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDatareaderLoad("NOM_AP").ToString = "Submitted", True, False)

            ' The PAN text is trimmed and upper-cased before comparison, so " pan " matches; the
            ' three flags test different values, so at most one is True.
            IsPan = IIf(objDatareaderLoad("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objDatareaderLoad("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objDatareaderLoad("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While

        ' Premiums are recomputed from the controls just filled, so this call must follow the
        ' loop.
        CalcPrem()

        Finally
            ' The reader is Nothing if ExecuteReader never ran, hence the check before closing it
            ' ahead of the connection.
            If objDatareaderLoad IsNot Nothing Then objDatareaderLoad.Close()
            cmdLoadData.Dispose()
            cnnLoadData.Close()
        End Try

    End Sub

    Public Overrides Sub EBI_Generate()

        Dim iADBRTerm, IBRTerm, CIRTerm As Integer

        'added for Financial variables of Ebix DLL
        EbiInput.PremiumPaymentTerm = Int32.Parse(cmbPODTermofIllustration.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        InsertProdToCombo()
        ' The mode is upper-cased first, so "Half-Yearly" matches "HALF-YEARLY". Discount code 3
        ' covers cash or cheque monthly modes and 4 covers other monthly modes. An unrecognised
        ' mode is treated as annual frequency with discount code 4.
        Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            Case "ANNUAL", "YEARLY"
                iPremFrequency_FS = 1
                intModalDiscount = 1
            Case "HALF-YEARLY"
                iPremFrequency_FS = 2
                intModalDiscount = 2
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                iPremFrequency_FS = 12
                intModalDiscount = 3
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-DEMAND DRAFT", "MONTHLY-ECS", "MONTHLY-PDC"
                iPremFrequency_FS = 12
                intModalDiscount = 4
            Case Else
                iPremFrequency_FS = 1
                intModalDiscount = 4
        End Select
        ' Per-instalment factor: annual 1, half-yearly 0.5125, monthly 0.0871 (0.0870833… rounded
        ' to four places).
        If iPremFrequency_FS = 1 Then
            dModalFactor = 1
        ElseIf iPremFrequency_FS = 2 Then
            dModalFactor = Math.Round(0.5125, 4)
        Else
            dModalFactor = Math.Round(0.08708333333333333, 4)
        End If

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Int32.Parse(cmbPODTermofIllustration.Text)
        ' The sum assured and rider sums must be whole numbers in their text boxes, or Int32.Parse
        ' throws.
        EbiInput.DeathBenefit = Int32.Parse(txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Int32.Parse(txtFRDRiderSumAssured2.Text)
        EbiInput.IBRSumAssured = Int32.Parse(txtFRDRiderSumAssured3.Text)
        EbiInput.CIRSumAssured = Int32.Parse(txtFRDRiderSumAssured4.Text)

        dADBRPremDouble = dADBRPremDouble
        dIBRPremDouble = dIBRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' The same premium value is kept as the base premium and passed as the EbiInput premium.
        dBasePre_FS = dFSPremDouble
        EbiInput.PremiumAmount = dFSPremDouble

        ' Any gender other than MALE, in any case, gets GenderID 2.
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 1
        Else
            EbiInput.GenderID = 2
        End If
        EbiInput.Gender = Gender

        'added for FS Ebix
        If txtFRDRiderCoverageTerm2.Text = "N.A at this age" Then
            iADBRTerm = 0
        Else
            iADBRTerm = Int32.Parse(txtFRDRiderCoverageTerm2.Text)
        End If
        EbiInput.ADBRTerm = iADBRTerm

        If txtFRDRiderCoverageTerm3.Text = "N.A at this age" Then
            IBRTerm = 0
        Else
            IBRTerm = Int32.Parse(txtFRDRiderCoverageTerm3.Text)
        End If
        EbiInput.IBRTerm = IBRTerm

        If txtFRDRiderCoverageTerm4.Text = "N.A at this age" Then
            CIRTerm = 0
        Else
            CIRTerm = Int32.Parse(txtFRDRiderCoverageTerm4.Text)
        End If
        EbiInput.CIRTerm = CIRTerm
        ' The FS table is emptied before EBI_Generate_Scenario_FS runs.
        strSQL(0) = "Delete * from FS"

        objDB.ExecuteNonSql(strSQL)

        EBI_Generate_Scenario_FS()

    End Sub

End Class
