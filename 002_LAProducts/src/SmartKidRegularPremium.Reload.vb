' Fills the child-plan form from a saved application, builds the benefit illustration from that
' form, and adds the priced product to a summary list. State passes between the methods through
' the form controls and inherited fields rather than through return values. LoadDataonProduct
' writes the controls and then reprices. EBI_Generate reads those controls back, reprices again,
' copies everything into the _SKRP fields and runs two illustration scenarios. InsertProdToCombo
' relies on the premium totals that the repricing leaves behind.
Option Strict Off
Option Explicit On
Imports System.io
Imports System.Data.OleDb
Partial Public Class SmartKidRegularPremium
    Inherits LAProducts.Product

    'Storing the values for basic bonus generation

#Region "Form Control Declarations"

#End Region

    ''' <summary>
    ''' Each matching row overwrites the same controls, so with duplicate rows the last one read
    ''' wins. With no rows the controls keep their old values, but the premium is still recalculated
    ''' from them.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objDBCon As New OleDb.OleDbConnection
        Dim objCmd As New OleDb.OleDbCommand
        Dim objRdr As OleDb.OleDbDataReader = Nothing
        objDBCon.ConnectionString = ConnectionString
        ' The connection is opened before the Try, so if Open fails the Finally block never runs.
        objDBCon.Open()
        Try
        ' OleDb binds the ? placeholders by position, so the parameter name given below has no
        ' effect on matching.
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number becomes an empty string, so the query receives a non-null
        ' value that matches no Nothing rows.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objCmd.Connection = objDBCon
        objRdr = objCmd.ExecuteReader()
        While objRdr.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objRdr("MODEOFPAYMENT"), cmbPODPaymentMode)
            cmbPODPCDay.SelectedIndex = Common.GetComboText(Convert.ToDateTime(objRdr("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = Common.GetComboText(Convert.ToDateTime(objRdr("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = Common.GetComboText(Convert.ToDateTime(objRdr("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)
            cmbSalesChannel.SelectedIndex = Common.GetComboText(objRdr("SalesChannel"), cmbSalesChannel)
            ' The ECS city picker is shown only for the exact text "Monthly-ECS". Every other mode
            ' hides both the label and the combo.
            If objRdr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(objRdr("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            txtPODSumAssured.Text = objRdr("BASEPLANSUMASSURED")
            txtPODTermofIllustration.Text = objRdr("PRODUCTTERM")
            cmbPODBenefitofIllustration.SelectedIndex = Common.GetComboText(objRdr("T_BENEFITILLUSTRATION"), cmbPODBenefitofIllustration)


            cmbPODParentsGender.SelectedIndex = Common.GetComboText(objRdr("T_PARENTS_GENDER"), cmbPODParentsGender)

            cmbPODAgeofChildAtEntry.SelectedIndex = Common.GetComboText(objRdr("CHILDAGEATENTRY"), cmbPODAgeofChildAtEntry)
            cmbPODAgeofChildatMaturity.SelectedIndex = Common.GetComboText(objRdr("CHILDAGEATMATURITY"), cmbPODAgeofChildatMaturity)

            ' Rider 1 has no checkbox here; its fields are always filled. All four riders take
            ' their coverage term from the same T_COVERAGETERM column.
            txtFRDRiderSumAssured1.Text = objRdr("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = objRdr("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = objRdr("T_COVERAGETILLAGE")

            ' The checkboxes are cleared first, then each one is set only when its rider sum
            ' assured is above zero. For example, ADBR_SA = 0 leaves rider 2 unchecked.
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False
            chkFRDRider2.Checked = IIf(objRdr("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(objRdr("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(objRdr("IBR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = objRdr("ADBR_SA")
            txtFRDRiderCoverageTerm2.Text = objRdr("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = objRdr("T_ADBR_COVERAGE_TILL_AGE")


            txtFRDRiderSumAssured3.Text = objRdr("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = objRdr("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = objRdr("T_ABR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured4.Text = objRdr("IBR_SA")
            txtFRDRiderCoverageTerm4.Text = objRdr("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = objRdr("T_IBR_COVERAGE_TILL_AGE")

            AppNo = objRdr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objRdr("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objRdr("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objRdr("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = objRdr("MICR_CODE")
            PinCode = objRdr("PIN_CODE")
            TotalFPD = objRdr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objRdr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            IsSignedBI = IIf(objRdr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objRdr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objRdr("NOM_AP").ToString = "Submitted", True, False)
            ' PAN is trimmed and upper-cased before comparison, so at most one of these three
            ' flags is True. Any other value leaves all three False.
            IsPan = IIf(objRdr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objRdr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objRdr("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        ' The repricing runs inside the Try, after all rows are loaded and before the reader and
        ' connection are closed.
        CalcModalPremium()
        Finally
            ' The reader is closed before the connection.
            If objRdr IsNot Nothing Then objRdr.Close()
            objCmd.Dispose()
            objDBCon.Close()
        End Try
    End Sub

    Public Overrides Sub EBI_Generate()
        EST6 = 0
        dTotal_EstAccumBonusAdd6 = 0
        EST10 = 0
        dTotal_EstAccumBonusAdd = 0
        ' Repricing first refreshes dPremiumAmount, the rider amounts and the taxes that are
        ' copied below.
        CalcModalPremium()
        sName_SKRP = FirstName & " " & LastName
        iTermStart_SKRP = Integer.Parse(txtPODTermofIllustration.Text)
        iTermEnd_SKRP = Integer.Parse(cmbPODAgeofChildAtEntry.Text)
        iChildAgeAtEntry_SKRP = Integer.Parse(cmbPODAgeofChildatMaturity.Text)
        If Gender.toupper = "MALE" Then
            iGender_SKRP = Common.Gender.MALE
        Else
            iGender_SKRP = Common.Gender.FEMALE
        End If
        iAge_SKRP = Age
        iTerm_SKRP = Integer.Parse(txtPODTermofIllustration.Text)
        ' Any mode other than "Yearly" or "Half-Yearly", including "Monthly-ECS", falls through to
        ' QUATERLY12.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPPT_SKRP = Common.PaymentMode.YEARLY
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPPT_SKRP = Common.PaymentMode.HALFYEARLY
        Else
            iPPT_SKRP = Common.PaymentMode.QUATERLY12
        End If
        ' Integer.Parse throws on empty or decimal text such as "100000.50", which stops the whole
        ' generation.
        dDeathBenefit_SKRP = Integer.Parse(txtPODSumAssured.Text)
        dSumAssuredAmt = Integer.Parse(txtPODSumAssured.Text)
        If chkFRDRider2.Checked = True Then
            dADBRSA_SKRP = Integer.Parse(txtFRDRiderSumAssured2.Text)
        Else
            dADBRSA_SKRP = 0
        End If
        If chkFRDRider3.Checked = True Then
            dABRSA_SKRP = Integer.Parse(txtFRDRiderSumAssured3.Text)
        Else
            dABRSA_SKRP = 0
        End If
        If chkFRDRider4.Checked = True Then
            dIBRSA_SKRP = Integer.Parse(txtFRDRiderSumAssured4.Text)
        Else
            dIBRSA_SKRP = 0
        End If
        ' The premium is rounded before being divided by the modal factor, so the stored value can
        ' carry fractions.
        dPremiumAmount_SKRP = Math.Round(dPremiumAmount) / dModal_Adjust_Factor
        dADBRAmount_SKRP = dAdbrAmount * iPPT_SKRP
        dABRAmount_SKRP = dAbrAmount * iPPT_SKRP
        dIBRAmount_SKRP = dIbrAmount * iPPT_SKRP
        dTotalPayable_SKRP = 0
        dEduCess_SKRP = dEduCess
        dServiceTax_SKRP = dServiceTax
        bTaxable_SKRP = False
        bIsLifeTime_SKRP = False
        bADBR_SKRP = chkFRDRider2.Checked
        bABR_SKRP = chkFRDRider3.Checked
        bIBR_SKRP = chkFRDRider4.Checked
        iBenefitIllustration_SKRP = cmbPODBenefitofIllustration.SelectedIndex
        If iGender_SKRP = Common.Gender.MALE Then
            sGender_SKRP = "Male"
        Else
            sGender_SKRP = "Female"
        End If
        ' The upper bounds are inclusive. A term of 15 gives rows 0 to 15 and columns 0 to 22.
        ReDim dEBIof10_SKRP(iTerm_SKRP, 22)
        ' Earlier illustration rows are deleted from the SKRP table before the scenarios run, so
        ' only this run's results remain.
        sarrdbsql(0) = "Delete * from SKRP"
        objDB.ExecuteNonSql(sarrdbsql)
        ReDim dIRREBI10_SKRP(iTerm_SKRP)
        ReDim dIRREBI6_SKRP(iTerm_SKRP)
        EST6 = 0
        EST10 = 0
        ' The arrays must already be sized and the estimate totals reset before either scenario is
        ' generated.
        EBI_Generate_Scenario_SKRP(0)
        EBI_Generate_Scenario_SKRP(1)
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' The age-proof type decides whether the listed first premium is the total with XRT or the
        ' total without it.
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dPremiumAmount)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dPremiumAmount)
        End If
    End Sub
End Class
