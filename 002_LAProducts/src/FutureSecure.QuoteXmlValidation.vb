' Computes this product's premium figures, validates the quote inputs and writes the applicant,
' product and rider rows into a DataSet. ValidateInputData runs its checks in a fixed order and
' ends by calling CalcPrem. CalcTotalPre combines the base premium and the three rider premiums
' with NSAP charges, service tax, education cess, arrears and interest, and stores each result in
' a class-level field. WriteProductData later reads those same fields, so it writes whatever the
' most recent calculation left there. The class field blnIsFirstRiderDataFilled persists across
' calls: the first checked rider overwrites the existing row 0 of "riders", and every later rider
' appends a new row.
Imports LAPCalculator
Imports System.Data.OleDb
Partial Public Class FutureSecure
    Inherits Product
    'Product code and Product Name
    'Premium Variables
    ' Component wise Premium Variables
    'Declaration for additional variables

    'Premium Variables
    'Total premium for the Product. Base Premium + Rider Premiums
    'First premium variables
    'Additional Variables

    'Function to calculate Total Premium, Total first Premium for Case 1 and 2
    Private Sub CalcTotalPre()
        ' Holds the arrear month count for a back-dated commencement date. A nonzero count sends
        ' control into the arrear branch below and multiplies the tax arrear for non-half-yearly
        ' modes.
        Dim intLvl_varPremiumArrearMonths As Integer
        ' Snapshot of dFinalPremium that serves as the interest base whenever no premium arrear
        ' applies. NSAP is not part of this base.
        Dim dLvl_varFinalPremium As Double

        ' The month count depends only on the three commencement-date combo texts. Zero means no
        ' back-dating, so arrears are reset to zero further down.
        intLvl_varPremiumArrearMonths = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        'Final Premium is sum of everything
        dFinalPremium = dFSPremDouble + dADBRPremDouble + dIBRPremDouble + dCIRPremDouble
        ' The copy is taken here, after dFinalPremium has been summed from the base and all three
        ' rider premiums. The interest calls below therefore use the full premium, riders
        ' included.
        dLvl_varFinalPremium = dFinalPremium
        ' Riders above 30% of base fail (base 10,000 with riders over 3,000). When this
        ' branch is taken, NSAP, tax, totals, arrear and interest are not recalculated. They keep
        ' the values from an earlier call, and the first-instalment lines after End If still read
        ' them.
        If ((dADBRPremDouble + dIBRPremDouble + dCIRPremDouble) > (0.3 * dFSPremDouble)) Then
            ' The message is the only effect here: nothing is thrown and the sub does not return.
            ' The caller cannot tell that the limit was exceeded.
            MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
        Else
            'NSAP
            If (AgeProofType(AgeProof)) = True Then
                ' NSAP is charged only when AgeProofType reports a non-standard age proof. The
                ' charge is derived from the payment mode and the sum assured text.
                dNSAPCharges = dNonStdAgeProofCharges(cmbPODPaymentMode.Text, txtPODSumAssured.Text)
            Else
                dNSAPCharges = 0
            End If
            'Service Tax calculation
            If NoServiceTax = True Then
                ' With both tax and cess at zero, the two totals below differ only by the NSAP
                ' charge.
                dServiceTax = 0
                dEduCess = 0
            Else
                'FS premium service tax 3% including NSAP, rider service tax 12%
                dServiceTax = Math.Round((dFSPremDouble + dNSAPCharges) * (0.03) + (dADBRPremDouble + dIBRPremDouble + dCIRPremDouble) * (0.12))
                ' Cess is 3% of the already rounded tax. For example, 0.03 × 423 = 12.69 rounds to
                ' 13.
                dEduCess = Math.Round(0.03 * dServiceTax)
            End If
            'without NSAP
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            'with NSAp
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess
            'STax and Prem arear is calc. here
            If intLvl_varPremiumArrearMonths <> 0 Then
                ' The arrear base includes NSAP only for a non-standard age proof. This matches
                ' the rule used for the XRT total and for productFPD.
                If (AgeProofType(AgeProof)) = True Then
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium + dNSAPCharges, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                Else
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If

                ' PremiumArear can return zero even when the month count is nonzero. In that case
                ' the tax arrear is zero and interest falls back to the final premium.
                If dPremiumArrear <> 0 Then
                    ' The comparison is case-insensitive because of ToUpper. Every mode other than
                    ' half-yearly multiplies the tax arrear by the month count.
                    If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then
                        ' Tax and cess are summed and rounded before the multiplication. For
                        ' example, 423 + 13 = 436 over 3 months gives 1,308.
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * intLvl_varPremiumArrearMonths
                        dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    Else
                        ' For half-yearly payment only one period of tax and cess is charged,
                        ' whatever the month count is.
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    End If
                Else
                    dSTEduCessArrear = 0
                    ' Interest here is based on the final premium without NSAP, even for a
                    ' non-standard age proof.
                    dInterestAmount = InterestAmt(dLvl_varFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
            Else
                ' These resets stop arrear values left by an earlier back-dated calculation from
                ' leaking into this one.
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                dInterestAmount = InterestAmt(dLvl_varFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            End If
        End If
        ' Both first-instalment figures add the same amount: premium arrear plus tax arrear plus
        ' interest. They differ only in the total they start from, this line using the total
        ' without NSAP and the next line using the total with NSAP.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
    End Sub

    'Step 5 : Function to write the Applicant data into the dataset as given below
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Writes only to row 0, so the "Application" and "applicant" tables must already hold a
        ' row. Otherwise Rows(0) throws IndexOutOfRangeException.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Flags are stored as the lowercase strings "true" and "false", not as Booleans. Only the
        ' exact text "Not Submitted" counts as a missing proof.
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
        ' The value is lowercased so it follows the same lowercase spelling as the other flag
        ' strings.
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' This is the same AgeProofType test that decides whether NSAP is charged in CalcTotalPre.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' The checks run in a fixed order: PAN first, then Form 60/61, then the NRI declaration.
        ' If none of the three is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges commits the edits, so the applicant row reports as unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    'Step 6 : Function to write Product data into dataset as per given format
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'Product Part
        Dim drProduct, drFrdRider, drAbrRider, drCirRider As DataRow

        ' ProductID 0 means the base product, which overwrites the pre-existing row 0. Any other
        ' id appends a new row carrying that products_Id, with Application_Id fixed at 0.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            'sum assured of the base plan
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            'Base Premium of the Product
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
            'Total premium
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT   'without NSAP
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT    'with NSAP
            'Mode of Payment of Base Product
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            'Mode of Payment for FPD
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            ' These first-premium values come from CalcTotalPre. They go stale if inputs change
            ' without a recalculation.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            'Combo Sequence Number
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            'Term of the Product
            dt.Tables("products").Rows(0).Item("productTerm") = cmbPODTermofIllustration.Text
            'Product Maturity Age
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
            'Product Vesting Age 
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            ' modalPremium and basePremium both receive dFinalPremium, which already includes the
            ' three rider premiums.
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium
            ' The NSAP-inclusive first premium is chosen exactly when the age proof is
            ' non-standard. For example, a standard proof writes dTotalFirstPremWOXRT.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)


        Else
            ' Columns that are not assigned below keep the table's default values for a new row.
            drProduct = dt.Tables("products").NewRow
            drProduct("Application_Id") = 0
            drProduct("products_Id") = ProductID
            drProduct("productCode") = strProductCode
            drProduct("productName") = StrProductName
            drProduct("productSubName") = ""
            'sum assured of the base plan
            drProduct("basePlanSumAssured") = txtPODSumAssured.Text
            drProduct("basePremium") = dFinalPremium
            'Total premium
            drProduct("totalPremiumWOXRT") = dTotalPremiumWOXRT   'without NSAP
            drProduct("totalPremiumXRT") = dTotalPremiumXRT    'with NSAP
            'Mode of Payment of Base Product
            drProduct("modeOfPayment") = cmbPODPaymentMode.Text
            'Mode of Payment for FPD
            drProduct("modeOfPaymentFPD") = PayModeFPD
            drProduct("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            drProduct("totalFirstPremiumXRT") = dTotalFirstPremXRT
            drProduct("collectedProductFPD") = TotalFPD
            'Combo Sequence Number
            drProduct("comboSeqNo") = ComboSeqNo
            'Term of the Product
            drProduct("productTerm") = cmbPODTermofIllustration.Text
            'Product Maturity Age
            drProduct("productMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
            'Product Vesting Age 
            drProduct("productVestingAge") = ""
            drProduct("modalPremium") = dFinalPremium
            drProduct("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' The new row only joins the table here. Before this line NewRow has produced a
            ' detached row.
            dt.Tables("products").Rows.Add(drProduct)
        End If
        ' Commits the product row before the rider rows are written.
        dt.Tables("products").AcceptChanges()

        '  1. Accidental Death Benefit Rider
        If chkFRDRider2.Checked Then
            ' blnIsFirstRiderDataFilled is a class field and is not reset in this method. Across
            ' repeated calls only the very first checked rider overwrites row 0, and "riders" must
            ' already contain that row. If no rider is checked, row 0 is left untouched.
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                ' Maturity and vesting age are both entry age plus term, for example 30 + 20 = 50.
                ' Int32.Parse throws if the term text is not numeric.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Any rider after the first one filled becomes a new appended row carrying the
                ' same ProductID.
                drFrdRider = dt.Tables("riders").NewRow
                drFrdRider("products_Id") = ProductID
                drFrdRider("riderCode") = "ADBR"
                drFrdRider("riderName") = chkFRDRider2.Text
                drFrdRider("riderSumAssured") = txtFRDRiderSumAssured2.Text
                drFrdRider("riderPremium") = dADBRPremDouble
                drFrdRider("riderTerm") = txtFRDRiderCoverageTerm2.Text
                drFrdRider("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                drFrdRider("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drFrdRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        If chkFRDRider3.Checked Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                ' The rider is written with code "ABR", but its premium comes from the
                ' dIBRPremDouble field. This is the same field CalcTotalPre adds into the total.
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dIBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                drAbrRider = dt.Tables("riders").NewRow
                drAbrRider("products_Id") = ProductID
                drAbrRider("riderCode") = "ABR"
                drAbrRider("riderName") = chkFRDRider3.Text
                drAbrRider("riderSumAssured") = txtFRDRiderSumAssured3.Text
                drAbrRider("riderPremium") = dIBRPremDouble
                drAbrRider("riderTerm") = txtFRDRiderCoverageTerm3.Text
                drAbrRider("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                drAbrRider("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drAbrRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If


        '  3. Critical Illness Rider
        If chkFRDRider4.Checked Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "CIR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider4.Text
                ' When this rider is checked, its sum assured text is copied from the base sum
                ' assured by the Validated handler below.
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                drCirRider = dt.Tables("riders").NewRow
                drCirRider("products_Id") = ProductID
                drCirRider("riderCode") = "CIR"
                drCirRider("riderName") = chkFRDRider4.Text
                drCirRider("riderSumAssured") = txtFRDRiderSumAssured4.Text
                drCirRider("riderPremium") = dCIRPremDouble
                drCirRider("riderTerm") = txtFRDRiderCoverageTerm4.Text
                drCirRider("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                drCirRider("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drCirRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        dt.Tables("products").AcceptChanges()

    End Sub

    'Step 4 : Sub Routine for Validating Sum Assured
    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        'Sum Assured Routine
        If chkFRDRider4.Checked Then
            ' The CIR rider's sum assured follows the base sum assured only when its checkbox is
            ' ticked.
            txtFRDRiderSumAssured4.Text = txtPODSumAssured.Text.ToString
        End If
        ' Rider 1's sum assured field is overwritten on every validation, whatever the state of
        ' any checkbox.
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        ' Empty or non-numeric text is treated as below the minimum.
        Dim dLvl_varSA As Double
        ' OrElse short-circuits, so Double.Parse in the ElseIf only runs on text that TryParse has
        ' already accepted.
        If Not Double.TryParse(txtPODSumAssured.Text, dLvl_varSA) OrElse dLvl_varSA < dMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." + CStr(dMinSA), StrProductName)
            ' Focus is moved back to the field, but validation is not cancelled, so
            ' PopulateUpfront below still runs.
            txtPODSumAssured.Focus()
        ElseIf Double.Parse(txtPODSumAssured.Text) > dMaxSA Then
            MessageBox.Show("Your Sum Assured cannot be greater than Rs." + CStr(dMaxSA), StrProductName)
            txtPODSumAssured.Focus()
        End If
        ' PopulateUpfront runs after every validation, including one where the sum assured is out
        ' of range.
        PopulateUpfront()
    End Sub

    'Step 3 : Function that validates the Input fields.
    Public Overrides Function ValidateInputData() As Boolean

        ' A True result from ValidateBasicInput stops validation here with False.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        ' The first failing check shows its message and returns False, and no later check runs.
        ' Because CalcPrem comes last, it runs only once every input check has passed.
        If Age < iMinAge Then
            MessageBox.Show("Min age at entry should be " + iMinAge.ToString.Trim + " years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Age > iMaxAge) Then
            MessageBox.Show("Max age at entry should be " + iMaxAge.ToString.Trim + " years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False

        ElseIf ((cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS") Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf (chkFRDRider2.Checked = True) And txtFRDRiderSumAssured2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            Return False
        ElseIf (chkFRDRider3.Checked = True) And txtFRDRiderSumAssured3.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            Return False
        ElseIf (chkFRDRider4.Checked = True) And txtFRDRiderSumAssured4.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for CIR", StrProductName)
            txtFRDRiderSumAssured4.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) + Int32.Parse(Age) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Not ValidateAllRidersData() Then
            Return False
        ElseIf bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then
            Return False
        ElseIf CalcPrem() = False Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Every checked rider is validated without stopping at the first failure, so ValidateSA runs
    ''' for each one. The result is False if any rider fails.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim blnRVRR As Boolean
        blnRVRR = True
        If chkFRDRider2.Checked Then
            If ValidateSA(txtFRDRiderSumAssured2, chkFRDRider2.Text) = False Then
                blnRVRR = False
            End If
        End If
        If chkFRDRider3.Checked Then
            If ValidateSA(txtFRDRiderSumAssured3, chkFRDRider3.Text) = False Then
                blnRVRR = False
            End If
        End If
        If chkFRDRider4.Checked Then
            If ValidateSA(txtFRDRiderSumAssured4, chkFRDRider4.Text) = False Then
                blnRVRR = False
            End If
        End If
        Return blnRVRR
    End Function
End Class
