' Drives a loan-protection product's input form: it sets limits and dropdown defaults on load,
' keeps the policy term in step with the loan tenure or term dropdown, and recalculates the
' premium whenever an input changes. CalcModalPremium builds a rate-table key from the options and
' gender, scales the rate by sum assured per thousand, then adds non-standard age-proof charges
' and tax. The results are held in shared premium fields, which WriteProductData later copies into
' the products table. LoadComplete and LoadEXE gate most handlers, so recalculation and upfront
' refresh only run after the form is fully set up.
Imports System.Windows.Forms
Imports System
Imports System.Data.OleDb
Partial Public Class HomeProtect
    Inherits Product
#Region " Windows Form Designer generated code "

    ''23.08.2007

#End Region

#Region " Object Declarations "

#End Region

#Region " Form Events "
    Private Sub HomeProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False while the controls are filled below, so the change events they
        ' raise skip TermChange, CalcModalPremium and PopulateUpfront.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New LAProducts.EBIParameters
        ' Limits used by the validation in txtPODSumAssured_Validated and CalcModalPremium: entry
        ' age 18 to 65, sum assured 100000 to 150000000, and maturity age (entry age plus term) 23
        ' to 70.
        iMinAge = 18
        iMaxAge = 65
        iMinSA = 100000
        iMaxSA = 150000000
        iMinMaturityAge = 23
        iMaxMaturityAge = 70
        dMinAP = 6000
        iMaxTerm = 30
        iMinTerm = 5
        iMinLoanTenure = 5

        ' The channel is read before the list is cleared and refilled, so the Agency minimum of
        ' 12000 depends on the items the combo holds at this point.
        If B_OBTERO_SaleChannel = False Then
            Me.cmbSalesChannel.SelectedIndex = 0
            If Me.cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                dMinAP = 12000
            End If
        End If

        cmbSalesChannel.Items.Clear()
        ' The flag picks one of two channel lists; with the second list the sum assured option is
        ' locked to its first entry.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
            cmbSAOption.Enabled = True
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Fullerton India"})
            cmbSAOption.Enabled = False
        End If
        cmbSalesChannel.SelectedIndex = 0

        If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = 0

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeOnlyYrly, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODPaymentMode.SelectedIndex = 0

        ' Assigning the number converts it to the text "100000"; the TextChanged handlers fire but
        ' return early because LoadComplete is still False.
        txtPODSumAssured.Text = 100000
        txtOutstandLoanAmt.Text = 100000
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

        cmbPODTermofIllustration.SelectedIndex = 0
        cmbUpfront.SelectedIndex = 0
        cmbSAOption.SelectedIndex = 0
        cmbPayOption.SelectedIndex = 0
        txtLoanTenure.Text = 5

        ' TermChange is called only after LoadComplete is set, because it does nothing while the
        ' flag is False.
        LoadComplete = True
        TermChange()
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString

        ' Coverage age is entry age plus term, e.g. age 30 with a 10-year term gives 40.
        txtFRDRiderCoverageAge1.Text = (iTerm + Age).ToString


        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()

        ' PopulateUpfront runs only once loading is finished and LoadEXE is set, so defaults set
        ' during load don't trigger it.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
    ''' <summary>
    ''' Empty override: the base hook does nothing for this product, so the PCD handler only
    ''' refreshes the upfront values.
    ''' </summary>
    Overrides Sub AgeorPCDChange()
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' With the delete button hidden, this form publishes its mode into the shared
        ' BaseProdPaymentMode, which UpdateMode reads on other forms.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is shared only while the mode is Monthly-ECS, so UpdateMode can copy it
        ' to other forms.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the term and refreshes the rider coverage term and age, which follow the base
    ''' policy term.
    ''' </summary>
    Overrides Sub PopulateTerm()
        TermChange()

        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = (iTerm + Age).ToString


    End Sub
    ''' <summary>
    ''' Sets iTerm from the term dropdown. For "LT" the loan tenure is clamped to 5..30, e.g. 35
    ''' gives 30 and 3 gives 5. For "5" or "10" the number is used, and any other text leaves iTerm
    ''' unchanged.
    ''' </summary>
    Private Sub TermChange()
        If LoadComplete And LoadEXE Then
            If cmbPODTermofIllustration.Text = "LT" Then
                If Integer.Parse(txtLoanTenure.Text) > 30 Then
                    iTerm = 30
                ElseIf Integer.Parse(txtLoanTenure.Text) < 5 Then
                    iTerm = 5
                Else
                    iTerm = Integer.Parse(txtLoanTenure.Text)
                End If
            Else
                If cmbPODTermofIllustration.Text = "5" Then
                    iTerm = 5
                Else
                    If cmbPODTermofIllustration.Text = "10" Then
                        iTerm = 10
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        If LoadComplete = False Or LoadEXE = False Then
            Exit Sub
        End If
        ' The rider sum assured mirrors the base sum assured before the range check, so it is
        ' copied even when the value is rejected.
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

        ' An out-of-range value shows a message and returns focus, but PopulateUpfront still runs
        ' below.
        If Integer.Parse(txtPODSumAssured.Text) < iMinSA Then

            MessageBox.Show("Your Sum Assured cannot be less than Rs. " & iMinSA, StrProductName)
            txtPODSumAssured.Focus()

        ElseIf Integer.Parse(txtPODSumAssured.Text) > iMaxSA Then

            MessageBox.Show("Your Sum Assured cannot be more than Rs. " & iMaxSA, StrProductName)
            txtPODSumAssured.Focus()

        End If

        PopulateUpfront()

    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber's result becomes Handled, and True suppresses the key press.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Passes the owning product form and the report path to QPE.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub
    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.TextChanged
        ' A cleared box is set to 0, which raises TextChanged again, and that second pass
        ' recalculates with the value 0.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else
            CalcModalPremium()
            If LoadComplete And LoadEXE Then PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' Shared by the term, pay option and sum assured option combos, since each one changes the
    ''' term or the rate-table key.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged, cmbPayOption.SelectedIndexChanged, cmbSAOption.SelectedIndexChanged
        TermChange()

        CalcModalPremium()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only forms with the delete button visible notify the owning form, which then calls
        ' UpdatePayMode.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Public Sub UpdateMode()
        ' The current index is saved before the list is rebuilt, and SetPayModeIndex maps it back
        ' onto the new list.
        Dim iPaymode As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iPaymode)
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this form takes the base product's ECS city
        ' and locks the combo so the two stay the same.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex

            cmbPODECSCity.Enabled = False
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns False (Nothing for a Boolean) before loading finishes or on a failed check, and True
    ''' after a premium is computed; the results are stored in shared fields.
    ''' </summary>
    Private Function CalcModalPremium() As Boolean

        If LoadComplete = False Or LoadEXE = False Then Return Nothing

        'Common Declaration
        Dim dblTempTotalRiderPremium As Double = 0
        Dim iAgeTemp As Integer

        ' Base and rider amounts are zeroed first, so an early return leaves them at 0, not at
        ' stale values.
        dBasePremium = 0
        dBase_PremAmt = 0

        dADBR_PremAmt = 0
        dABR_PremAmt = 0
        dCIBR_PremAmt = 0


        iAge = CInt(Age)

        objParameterToRead = New LAProducts.EBIParameters

        ' A non-reducing option uses the term dropdown, with "LT" meaning loan tenure floored at 5
        ' and no upper cap here. The reducing option always uses the loan tenure as given.
        If String.Equals(Convert.ToString(cmbSAOption.SelectedItem), "Reducing") = False Then
            If cmbPODTermofIllustration.Text = "LT" Then
                If Integer.Parse(txtLoanTenure.Text) < 5 Then
                    iTerm = 5
                Else
                    iTerm = Integer.Parse(txtLoanTenure.Text)
                End If
            Else
                iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
            End If
        Else
            iTerm = Integer.Parse(txtLoanTenure.Text)
        End If

        If txtPODSumAssured.Text <> "" And IsNumeric(txtPODSumAssured.Text) = True Then

            txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

            ' Maturity is checked before the entry-age range, e.g. age 40 with a 35-year term
            ' gives 75, which exceeds 70, so the method returns False.
            If (iAge + iTerm) > iMaxMaturityAge Then
                MessageBox.Show("Max Maturity Age is " & iMaxMaturityAge, StrProductName)
                Return False
            ElseIf (iAge + iTerm) < iMinMaturityAge Then
                MessageBox.Show("Age has to be between " & iMinAge & " and " & iMaxAge, StrProductName)
                Return False
            End If

            If iAge > iMaxAge Or iAge < iMinAge Then
                CalcModalPremium = False
                MessageBox.Show("Overaged", StrProductName)
                Exit Function
            End If

            CalcModalPremium = True
            'if female age is less by 2 yrs
            iAgeTemp = iAge

            If Gender.ToUpper = "FEMALE" Then
                iAgeTemp -= 2
            End If

            ' Builds the rate-table key from its parts, e.g. a Reducing option, term "10" and a
            ' female life give "HP_RSA_10_<pay option>_F", while Level always uses "LT" in place
            ' of the term.
            Dim strGenerateBenefitLT As String = "HP_"
            If cmbSAOption.Text = "Level" Then
                strGenerateBenefitLT = strGenerateBenefitLT & "LSA_"
            Else
                strGenerateBenefitLT = strGenerateBenefitLT & "RSA_"
            End If
            If cmbSAOption.Text = "Level" Then
                strGenerateBenefitLT = strGenerateBenefitLT & "LT_"
            Else
                strGenerateBenefitLT = strGenerateBenefitLT & cmbPODTermofIllustration.Text & "_"
            End If

            strGenerateBenefitLT = strGenerateBenefitLT & cmbPayOption.Text & "_"

            If Gender.ToUpper = "FEMALE" Then
                strGenerateBenefitLT = strGenerateBenefitLT & "F"
            Else
                strGenerateBenefitLT = strGenerateBenefitLT & "M"
            End If
            Dim iTerm11 As Integer = Integer.Parse(txtLoanTenure.Text)
            Dim Age1 As Integer = CInt(Age)
            Dim iIndexNumLT As Integer = iTerm - 2
            'Level sum assured takes the policy term, otherwise the loan tenure
            If cmbSAOption.Text = "Level" Then
                ' The row is age minus 18 and the column is term minus 2, e.g. age 30 with term 10
                ' reads row 12, column 8. The rate is per thousand, so a sum assured of 500000
                ' multiplies it by 500.
                dBasePremium = objParameterToRead.getValueForDArray(strGenerateBenefitLT, Age - 18, iTerm - 2) * Convert.ToDouble(txtPODSumAssured.Text) / 1000
            Else
                ' For the reducing option the column comes from the loan tenure, not from iTerm.
                dBasePremium = objParameterToRead.getValueForDArray(strGenerateBenefitLT, Age - 18, iTerm11 - 2) * Convert.ToDouble(txtPODSumAssured.Text) / 1000
            End If

            txtFRDRiderCoverageTerm1.Text = iTerm
            txtFRDRiderCoverageAge1.Text = CInt(iTerm + iAge)


            dBase_PremAmt = dBasePremium

            ' ValidPremium can reject the base premium, which returns False before tax and totals
            ' are updated.
            If ValidPremium(dBase_PremAmt) = False Then
                Return False
            End If

            dFinalPremium = dBase_PremAmt + dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt

            ' The rider amounts are zeroed above and nothing here sets them, so the first test is
            ' False and the Else branch computes the charges and tax.
            If (dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt) > 0 And (dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt) >= 0.3 * dBase_PremAmt Then
            Else
                ' A non-standard age proof adds a charge based on payment mode and sum assured;
                ' standard proof adds none.
                If AgeProofType(AgeProof) = True Then
                    dNSAPCharges = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, Double.Parse(txtPODSumAssured.Text))
                Else
                    dNSAPCharges = 0
                End If

                If NoServiceTax = True Then
                    dServiceTax = 0
                    dEduCess = 0
                Else
                    ' Tax is 12% of base plus age-proof charge plus riders, and the cess is 3% of
                    ' the tax, each rounded. E.g. a base of 1200 with no charges gives tax 144 and
                    ' cess 4 (4.32 rounded).
                    dServiceTax = Math.Round(((dBase_PremAmt + dNSAPCharges) * 0.12) + (dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt) * 0.12)
                    dEduCess = Math.Round(0.03 * dServiceTax)
                End If

                ' The WOXRT total leaves out the age-proof charge and the XRT total includes it.
                dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
                dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            End If


            dTotalFirstPremWOXRT = dTotalPremiumWOXRT
            dTotalFirstPremXRT = dTotalPremiumXRT
            CalcModalPremium = True

        End If
        ' The parameter reader is created per call and released at the end.
        objParameterToRead = Nothing
        Return CalcModalPremium

    End Function
    ''' <summary>
    ''' Overwrites row 0 of the Application and applicant tables; flags are written as the strings
    ''' "true" and "false".
    ''' </summary>
    Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = Me.FindProofCode(IncomeProof).ToString
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")

        ' PAN takes precedence over Form 60/61; when neither is set, the field is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        End If

        ' AcceptChanges marks the written values as unchanged rows in the dataset.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim termval As Integer = 0

        ' ProductID 0 overwrites the existing first products row; any other ID appends a new row
        ' under that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            ' Sub-name is the term text plus "Y", e.g. "10Y" or "LTY".
            dt.Tables("products").Rows(0).Item("productSubName") = cmbPODTermofIllustration.Text + "Y"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dBase_PremAmt
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            If cmbPODTermofIllustration.Text = "LT" Then
                termval = Integer.Parse(txtLoanTenure.Text)
            Else
                termval = Integer.Parse(cmbPODTermofIllustration.Text)
            End If
            dt.Tables("products").Rows(0).Item("productTerm") = termval
            ' Maturity age is entry age plus the numeric term, e.g. 30 plus a 15-year loan tenure
            ' gives 45.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + termval
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium
            ' A non-standard age proof reports the first premium that includes the age-proof
            ' charge; otherwise the one without it.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = cmbPODTermofIllustration.Text + "Y"
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = dBase_PremAmt
            dr("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dr("totalPremiumXRT") = dTotalPremiumXRT
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dr("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            ' Here the term is stored as the dropdown text, so "LT" is written as is instead of
            ' the tenure number used in the first branch.
            dr("productTerm") = cmbPODTermofIllustration.Text
            If cmbPODTermofIllustration.Text = "LT" Then
                dr("productMaturityAge") = Age + Integer.Parse(txtLoanTenure.Text)
            Else
                dr("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            End If
            dr("productVestingAge") = ""
            dr("modalPremium") = dFinalPremium
            dr("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
