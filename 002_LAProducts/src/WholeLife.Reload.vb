' Loads a saved whole-life application back into the product form and builds the
' benefit-illustration input from it. LoadDataonProduct reads the product-details row for an
' application number into the form's combos, text boxes and flags, then runs CalcPrem.
' EBI_Generate later reads those same controls back into EbiInput, maps the payment mode to a
' frequency and modal-discount code, empties the WL table and runs the scenario generation. The
' controls are the state the two methods share.
Imports System.Data.OleDb
Imports LAProducts.Common

Partial Public Class WholeLife
    Inherits Product


    'Load Data For Edit
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conAppLaunch As New OleDbConnection
        Dim objRecord As OleDbDataReader = Nothing
        Dim objCmd As New OleDbCommand
        conAppLaunch.ConnectionString = ConnectionString
        conAppLaunch.Open()
        Try

        'Load Product Details
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS" & " where APPLICATION_NUMBER = ?"
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        objCmd.Connection = conAppLaunch
        objRecord = objCmd.ExecuteReader
        ' If several rows match, the last row's values stay on the form; if none match, the
        ' controls keep their earlier values and CalcPrem still runs after the loop.
        While objRecord.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(objRecord.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The commencement date is split into the day, month and year combos, which
            ' EBI_Generate later joins back into one date string.
            cmbPODPCDay.SelectedIndex = GetComboText(Convert.ToDateTime(objRecord.Item("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = GetComboText(Convert.ToDateTime(objRecord.Item("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = GetComboText(Convert.ToDateTime(objRecord.Item("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)
            cmbSalesChannel.SelectedIndex = GetComboText(objRecord.Item("SalesChannel"), cmbSalesChannel)
            ' The ECS city combo and its label are shown only for the Monthly-ECS payment mode and
            ' hidden for every other mode.
            If objRecord.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(objRecord.Item("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True : cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False : cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = objRecord.Item("BASEPLANSUMASSURED")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(objRecord.Item("PRODUCTTERM"), cmbPODTermofIllustration)
            txtFRDRiderSumAssured1.Text = objRecord.Item("T_AMOUNTOFCOVER") : txtFRDRiderCoverageTerm1.Text = objRecord.Item("T_COVERAGETERM") : txtFRDRiderCoverageAge1.Text = objRecord.Item("T_COVERAGETILLAGE")

            ' The IIf lines below overwrite these resets, so each rider box ends up checked only
            ' when its sum assured is above zero; for example, an ADBR_SA of 0 leaves rider 2
            ' unchecked.
            chkFRDRider2.Checked = False : chkFRDRider3.Checked = False : chkFRDRider4.Checked = False

            chkFRDRider2.Checked = IIf(objRecord.Item("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(objRecord.Item("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(objRecord.Item("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = objRecord.Item("ADBR_SA")
            ' All three riders take their coverage term from T_COVERAGETERM, while each rider
            ' reads its own till-age column.
            txtFRDRiderCoverageTerm2.Text = objRecord.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = objRecord.Item("T_ADBR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured3.Text = objRecord.Item("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = objRecord.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = objRecord.Item("T_ABR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured4.Text = objRecord.Item("CIR_SA")
            txtFRDRiderCoverageTerm4.Text = objRecord.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = objRecord.Item("T_CIR_COVERAGE_TILL_AGE")

            AppNo = objRecord.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objRecord.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof) 'IDENTITY_PROOF , INCOME_PROOF, MICR_CODE, PIN_CODE, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD ,EBI_PROOF ,HT_WT ,NOM_AP ,PAN
            cmbLAIdentityProof.SelectedIndex = GetComboText(objRecord.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objRecord.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objRecord.Item("MICR_CODE")
            PinCode = objRecord.Item("PIN_CODE")
            TotalFPD = objRecord.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objRecord.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            IsSignedBI = IIf(objRecord.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objRecord.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objRecord.Item("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased before the three comparisons, so at most
            ' one of these flags is set and any other value leaves all three False; " pan " sets
            ' IsPan.
            IsPan = IIf(objRecord.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objRecord.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objRecord.Item("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While

        'Generate quotation

        CalcPrem()

        Finally
            ' The reader is Nothing if the query fails before ExecuteReader returns, so it is
            ' closed only when it was created, before the connection is closed.
            If objRecord IsNot Nothing Then objRecord.Close()
            objCmd.Dispose()
            conAppLaunch.Close()
        End Try
    End Sub

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' Integer.Parse throws a FormatException if the term combo text is not numeric.
        EbiInput.PremiumPaymentTerm = CShort(Integer.Parse(cmbPODTermofIllustration.Text))
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        ' The mode is upper-cased before matching, so "Monthly-ECS" becomes "MONTHLY-ECS" and
        ' gives frequency 12 and discount code 4; an unlisted mode falls back to frequency 1 with
        ' code 4.
        Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            Case "ANNUAL", "YEARLY"
                iPremFrequency_WL = 1
                intModalDiscount = 1
            Case "HALF-YEARLY"
                iPremFrequency_WL = 2
                intModalDiscount = 2
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                iPremFrequency_WL = 12
                intModalDiscount = 3
            Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC"
                iPremFrequency_WL = 12
                intModalDiscount = 4
            Case Else
                iPremFrequency_WL = 1
                intModalDiscount = 4
        End Select
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        ' The date string is built month first and parsed with the invariant culture.
        EbiInput.Age = ageCalculation_ACBWhole(CDate(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString))
        EbiInput.Term = Integer.Parse(cmbPODTermofIllustration.Text)
        ' These text boxes were filled from the database by LoadDataonProduct; a blank or decimal
        ' value makes Integer.Parse throw.
        EbiInput.DeathBenefit = Integer.Parse(txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Integer.Parse(txtFRDRiderSumAssured2.Text)
        EbiInput.IBRSumAssured = Integer.Parse(txtFRDRiderSumAssured3.Text)
        EbiInput.CIRSumAssured = Integer.Parse(txtFRDRiderSumAssured4.Text)
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble
        ' The whole-life premium is copied both to dBasePre_SnPR and to the illustration's premium
        ' amount.
        dBasePre_SnPR = dWLPremDouble
        EbiInput.PremiumAmount = dWLPremDouble

        ' The comparison ignores case, and any value other than "MALE" maps to GenderID 2.
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 1
        Else
            EbiInput.GenderID = 2
        End If
        EbiInput.Gender = Gender
        EbiInput.ADBRTerm = Integer.Parse(txtFRDRiderCoverageTerm2.Text)
        EbiInput.IBRTerm = Integer.Parse(txtFRDRiderCoverageTerm3.Text)
        EbiInput.CIRTerm = Integer.Parse(txtFRDRiderCoverageTerm4.Text)

        ' The WL table is emptied before the scenario step runs.
        strSQL(0) = "Delete * from WL"
        objDB.ExecuteNonSql(strSQL)

        ' This step runs last, after every EbiInput field and the frequency and discount codes
        ' have been set.
        EBI_Generate_Scenario_WL()

    End Sub
End Class
