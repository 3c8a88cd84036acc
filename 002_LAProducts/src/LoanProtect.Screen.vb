' Screen logic for the loan protection product: on load it sets the age, sum assured, term and
' maturity limits, fills the dropdowns and default values, and only then sets LoadComplete so
' change handlers start working. Edits to the sum assured, term or pay option go through
' CalcModalPremium, which builds a rate key from loan type, payment term, term, gender and death
' benefit. It turns the looked-up rate into the base premium and adds service tax, cess and, for a
' non-standard age proof, extra charges. WriteApplicantData and WriteProductData then copy the
' applicant details and the stored premium fields into the application DataSet tables.
Imports S = LAProducts.Common
Imports System.Windows.Forms
Imports System.Math
Imports LAProducts.Common
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data

Partial Public Class LoanProtect
    Inherits LAProducts.Product

    Private Sub HomeProtect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps the change handlers below from recalculating while defaults are filled in;
        ' CalcModalPremium returns at once while this is False.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton 'Adding delete button on application form
        objParameterToRead = New EBIParameters()
        ' Entry limits: 23 as the minimum maturity age equals the minimum age 18 plus the minimum
        ' term 5.
        iMinAge = 18
        iMaxAge = 65
        iMinSA = 500000
        iMaxSA = 150000000
        iMinMaturityAge = 23
        iMaxMaturityAge = 70

        dMinAP = 6000
        isSwachhBharat = True ' from 1st June 2016
        select_NewServiceTaxMethod = True '--> Set to False for using service tax old code ; Set to True for using new service tax method
        labelCess = "Swacch Bharat Cess (if applicable)" '--> It's from 1st June 2016
        Label5.Text = labelCess

        iMaxTerm = 30 '--> Set Maximum Term
        iMinTerm = 5 '--> Set Minimum Term
        iMinLoanTenure = 5

        ' --- Populating channel names ---
        If B_OBTERO_SaleChannel = False Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        ' Setting this text raises both TextChanged handlers, which do no premium work yet because
        ' LoadComplete is still False.
        txtPODSumAssured.Text = 500000
        txtPODSumAssured.ReadOnly = False 'Base Product sum assured
        txtOutstandLoanAmt.Text = 500000
        ' The tenure comes before the lists: the death benefit's change validates it.
        txtLoanTenure.Text = 5
        cmbLoantype.SelectedIndex = 0
        cmbPODTermofIllustration.SelectedIndex = 0 'Term for Base Product
        cmbDeathBenefit.SelectedIndex = 0
        cmbPayOption.SelectedIndex = 0

        ' Copies life-assured data into the form before premiums are allowed to run.
        If blnSetData = True Then
            UpdateLASection()
        End If
        ' From here on, edits in the controls recalculate the premium and refresh the upfront
        ' figures.
        LoadComplete = True

        If blnShowDeleteButton = False Then 'comes here when form is called from illustration
            BaseProdPaymentMode = "Yearly"
        End If

        ' Runs after LoadComplete is True, so any control values it loads reach the recalculating
        ' handlers.
        If objFrmProduct.Tag.ToString = "Edit" Then 'Load application value
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

        ' Released here because CalcModalPremium creates and releases its own instance on each
        ' run.
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Term-related checks run first, then the upfront amounts are refreshed only once the form
        ' is loaded and LoadEXE is set.
        AgeorPCDChange() 'To calculate term for DCP and PT
        If LoadComplete = True And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ValidateInputData()
    End Sub

    Public Overrides Sub PopulateTerm()
        'populate the term of the products
        populatePPT()
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = (iTerm + Age).ToString
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        ' Skipped during load so default values raise no range messages.
        If LoadComplete = False Or LoadEXE = False Then Exit Sub
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        ' Out-of-range values only show a message and return focus; the upfront and sum assured
        ' checks below still run. Integer.Parse raises an error on text that is not a whole
        ' number.
        If Integer.Parse(txtPODSumAssured.Text) < iMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs. " & iMinSA, StrProductName)
            txtPODSumAssured.Focus()
        ElseIf Integer.Parse(txtPODSumAssured.Text) > iMaxSA Then
            MessageBox.Show("Your Sum Assured cannot be more than Rs. " & iMaxSA, StrProductName)
            txtPODSumAssured.Focus()
        End If


        PopulateUpfront()
        checkSumAssured()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim iKeyAsciiValue As Integer
        iKeyAsciiValue = Asc(e.KeyChar)
        ' Handled = True drops the key, so onlynumber decides which keys reach the box.
        e.Handled = onlynumber(iKeyAsciiValue)
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        ' Late-bound on sender; an empty box becomes "0", which raises TextChanged again with "0"
        ' and so reaches CalcModalPremium.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else
            CalcModalPremium()
            If LoadComplete = True And LoadEXE Then
                PopulateUpfront()
            End If
        End If
    End Sub

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        ' One Pay means a single premium; every other option uses a five-year payment term.
        If cmbPayOption.Text.ToUpper = "ONE PAY" Then
            txtPPT.Text = 1
        Else
            txtPPT.Text = 5
        End If
        CalcModalPremium()
        If LoadComplete = True And LoadEXE Then PopulateUpfront()
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If LoadComplete = True Then
            ' Both TextChanged handlers on this box run on each edit, so the premium may be
            ' computed twice per keystroke.
            If String.Equals(txtPODSumAssured.Text, String.Empty) Then txtPODSumAssured.Text = 0
            CalcModalPremium()
        End If
    End Sub

    Private Sub txtPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' Only for the illustration path, where the delete button is hidden, is the parent form's
        ' pay mode updated.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
    End Sub

    Private Function CalcModalPremium() As Boolean
        ' Nothing converts to False for a Boolean result; True is returned only when a premium is
        ' actually worked out below.
        If LoadComplete = False Or LoadEXE = False Then Return Nothing
        If Age > iMaxAge Then Exit Function

        Dim strProductCode As String = ""

        Dim iLoanTenure As Integer = Convert.ToInt32(txtLoanTenure.Text)
        Dim dTermToRead As Integer = Integer.Parse(cmbPODTermofIllustration.Text)
        ' The rating term is capped at the loan tenure: term 15 with a 10-year tenure gives 10.
        ' The age limit below uses this capped value, e.g. age 62 plus 10 is 72, over 70, so
        ' nothing is computed.
        dTermToRead = IIf(dTermToRead > iLoanTenure, iLoanTenure, dTermToRead)

        If Age + dTermToRead > 70 Then
            Exit Function
        End If


        ' Premium fields are cleared only after all early exits, so a rejected input leaves the
        ' previous results in place.
        dBasePremium = 0
        dBase_PremAmt = 0
        dADBR_PremAmt = 0
        dABR_PremAmt = 0
        dCIBR_PremAmt = 0

        iAge = CInt(Age)

        objParameterToRead = New EBIParameters()

        If (txtPODSumAssured.Text <> "" And IsNumeric(txtPODSumAssured.Text)) Then
            txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

            ' This local code shadows the field of the same name that WriteProductData writes, so
            ' the field is not changed here.
            If Gender.ToUpper() = "FEMALE" Then
                strProductCode = strProductCode + "F"
            Else
                strProductCode = strProductCode + "M"
            End If

            Dim iLoanTenureBM As Integer = Integer.Parse(txtLoanTenure.Text)
            Dim iAgeBM As Integer = CInt(Age)
            Dim iMatTermBM As Integer = dTermToRead - 2

            txtFRDRiderCoverageTerm1.Text = dTermToRead
            txtFRDRiderCoverageAge1.Text = dTermToRead + iAge

            Dim strProductNameBM As String
            Dim iPPTBM As Integer
            Dim iMatTermBMToUse As Integer
            Dim dSumAssuredBM As Double = Convert.ToDouble(Me.txtPODSumAssured.Text)

            iPPTBM = Convert.ToInt32(txtPPT.Text)
            ' Rate key: prefix (L or M for mortgage loans, N or O otherwise, the first of each for
            ' a single pay), two-digit term, gender letter, then F for fixed cover or R otherwise.
            ' A mortgage loan, five-year pay, 10-year term, male, fixed cover gives "M10MF". The
            ' key uses the uncapped combo term.
            If cmbLoantype.Text.ToLower() = "mortgage loan" Then

                Dim strPPT As Object = IIf(iPPTBM = 1, "L", "M")
                iMatTermBMToUse = Convert.ToInt32(cmbPODTermofIllustration.Text)
                strProductNameBM = strPPT & iMatTermBMToUse.ToString("00") & IIf(Gender = "Male", "M", "F") & IIf(cmbDeathBenefit.Text.ToLower = "fixed cover", "F", "R")
            Else
                Dim strPPT As Object = IIf(iPPTBM = 1, "N", "O")
                iMatTermBMToUse = Convert.ToInt32(cmbPODTermofIllustration.Text)
                strProductNameBM = strPPT & iMatTermBMToUse.ToString("00") & IIf(Gender = "Male", "M", "F") & IIf(cmbDeathBenefit.Text.ToLower = "fixed cover", "F", "R")
            End If

            If Age >= 18 Then
                ' The looked-up rate is per thousand of sum assured: a rate of 2.5 on 500000 gives
                ' 1250.
                dFinalPremium = getPremium(strProductNameBM, CInt(Convert.ToDouble(cmbPODTermofIllustration.Text)), iPPTBM, CDbl(Age), dSumAssuredBM, Gender) * dSumAssuredBM / 1000
                dBase_PremAmt = dFinalPremium


                ' The rider premiums were reset above; while their sum is zero this test fails and
                ' the Else branch builds the totals. Otherwise the totals keep their earlier
                ' values.
                If dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt > 0 And dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt >= (0.3 * dBase_PremAmt) Then
                Else
                    If AgeProofType(AgeProof) = True Then
                        dNSAPCharges = Common.dNonStdAgeProofCharges(txtPaymentMode.Text, Double.Parse(txtPODSumAssured.Text))
                    Else
                        dNSAPCharges = 0
                    End If

                    If NoServiceTax = True Then
                        dServiceTax = 0
                        dEduCess = 0
                    Else
                        dServiceTax = RoundOFF(GetServiceTax(dFinalPremium, True))
                        dEduCess = RoundOFF(GetEducationCess(dFinalPremium, True))
                    End If
                    ' The WOXRT total leaves out the non-standard age proof charges and the XRT
                    ' total includes them.
                    dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess ' for new method
                    dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess ' for new method
                End If

                dTotalFirstPremWOXRT = dTotalPremiumWOXRT
                dTotalFirstPremXRT = dTotalPremiumXRT

                CalcModalPremium = True
            End If
        End If

        objParameterToRead = Nothing
    End Function

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        With dt.Tables("Application")
            .Rows(0).Item("applicationFormNumber") = AppNo
        End With
        With dt.Tables("applicant")
            .Rows(0).Item("ageProofDescription") = AgeProof
            .Rows(0).Item("ageAtEntry") = Age
            .Rows(0).Item("incomeProofDescription") = IncomeProof
            .Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
            ' Proof flags are stored as the strings "true" or "false", with "Not Submitted"
            ' counted as not provided.
            .Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
            .Rows(0).Item("addressProofDescription") = AddressPhotoProof
            .Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
            .Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
            .Rows(0).Item("identityProofDescription") = IdentityProof
            .Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
            .Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
            .Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
            .Rows(0).Item("pinCode") = PinCode
            .Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
            .Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
            .Rows(0).Item("gender") = Gender
            .Rows(0).Item("firstName") = FirstName
            .Rows(0).Item("lastName") = LastName
            .Rows(0).Item("dateOfBirth") = DateOfBirth
            .Rows(0).Item("currentAge") = Age
            .Rows(0).Item("Staff") = Staff.ToString.ToLower
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof) = True, "Non Standard", "Standard")

            ' PAN takes precedence over Form 60/61; with neither set, the field keeps its existing
            ' value.
            If IsPan = True Then
                .Rows(0).Item("additionalDocumentRequired") = "PAN"
            ElseIf IsForm60 = True Then
                .Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
            End If
        End With
        ' AcceptChanges marks the written row as unchanged in the DataSet.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim iProductTerm As Integer = 0

        ' When new product is added to the Application tables
        If ProductID = 0 Then
            With dt.Tables("products")
                .Rows(0).Item("productCode") = strProductCode
                .Rows(0).Item("productName") = StrProductName
                .Rows(0).Item("productSubName") = cmbPODTermofIllustration.Text & "Y"
                .Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
                .Rows(0).Item("basePremium") = dBase_PremAmt
                .Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
                .Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
                .Rows(0).Item("modeOfPayment") = txtPaymentMode.Text
                .Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
                ' This branch stores the base premium as the first premium without extra charges,
                ' while the other branch stores dTotalFirstPremWOXRT.
                .Rows(0).Item("totalFirstPremiumWOXRT") = dBase_PremAmt
                .Rows(0).Item("totalFirstPremiumXRT") = dTotalPremiumXRT
                .Rows(0).Item("collectedProductFPD") = TotalFPD
                .Rows(0).Item("comboSeqNo") = ComboSeqNo
                ' "LT" stands for a term equal to the loan tenure; maturity age is entry age plus
                ' term, e.g. 30 plus 10 gives 40.
                If cmbPODTermofIllustration.Text = "LT" Then
                    iProductTerm = Integer.Parse(txtLoanTenure.Text)
                Else
                    iProductTerm = Integer.Parse(cmbPODTermofIllustration.Text)
                End If
                .Rows(0).Item("productTerm") = iProductTerm
                .Rows(0).Item("productMaturityAge") = Age + iProductTerm
                .Rows(0).Item("productVestingAge") = ""
                .Rows(0).Item("modalPremium") = dFinalPremium

                ' The first premium due includes the age proof charges only for a non-standard age
                ' proof.
                .Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            End With
        Else
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = cmbPODTermofIllustration.Text & "Y"
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = dBase_PremAmt
            dr("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dr("totalPremiumXRT") = dTotalPremiumXRT
            dr("modeOfPayment") = txtPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dr("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            ' Unlike the first branch, the combo text is stored as the term here, so it can be
            ' "LT" rather than a number.
            dr("productTerm") = cmbPODTermofIllustration.Text
            If cmbPODTermofIllustration.Text = "LT" Then 'Loan Tenure Term is being used in Loan protect
                dr("productMaturityAge") = Age + Integer.Parse(txtLoanTenure.Text)
            Else
                dr("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            End If
            dr("productVestingAge") = ""
            dr("modalPremium") = dFinalPremium

            dr("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(dr)
        End If
        dt.Tables("products").AcceptChanges()

        dt.Tables("products").AcceptChanges()

    End Sub

End Class
