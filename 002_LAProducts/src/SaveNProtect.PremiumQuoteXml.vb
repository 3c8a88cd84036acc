' Computes the premium for this product from the form's inputs and the parameter tables, checks it
' against business limits, and writes applicant, product and rider rows into the application
' DataSet. CalcPrem reads rate factors through EBIParameters and stores the base and rider
' premiums in class fields. It then calls CalcTotalPre, which adds riders, service tax, education
' cess, non-standard age proof charges, arrears and interest to get the total and
' first-installment amounts. WriteProductData only reads those fields, so CalcPrem must run first
' or stale amounts are written. The sum-assured Validated handler checks limits and refreshes the
' upfront values.
Option Strict Off
Option Explicit On

Imports iTextSharp
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.SQLClient

Partial Public Class SaveNProtect
	Inherits Product

    ''' <summary>
    ''' Returns False when the annual premium is at or below the minimum, or when sum assured is
    ''' under ten times the annual premium. Each failing check shows its own message, and the
    ''' premium fields are set either way.
    ''' </summary>
    Private Function CalcPrem() As Boolean

        'SAVENPROTECT PREMIUM CALCULATION
        Dim dAB As Double
        ' Rider rates read from single-value tables; they do not vary with age, term or gender.
        Dim dADBR As Double
        Dim isValid As Boolean = True

        ' Int32.Parse throws if the term combo holds no numeric text, so a term must be selected
        ' before calling.
        iTerm = Int32.Parse(Me.cmbPODTermofIllustration.Text)
        iAge = CType(Age, Integer)
        Dim dtPPT As Double
        Dim i As Short
        Dim dPM As Double
        Dim dCharges As Double
        Dim d_V As Double
        ' Gender code for the rate lookups: 1 for "MALE" in any case, 2 for anything else,
        ' including empty text.
        If (Gender.ToUpper = "MALE") Then
            i = 1
        Else
            i = 2
        End If

        ' A fresh parameter reader is created per calculation and released to Nothing before
        ' returning.
        objParameterToRead = New EBIParameters
        ' Base charge rate per 1000 of sum assured, looked up by term, entry age and gender code.
        dCharges = objParameterToRead.getSNPChargesForSnPR(CType(iTerm, Short), CType(iAge, Short), i)
        ' The volume discount depends only on the base sum assured and is subtracted from the
        ' per-1000 rate in every formula below.
        d_V = objParameterToRead.getVolDiscFactorForSnPR(Double.Parse(txtPODSumAssured.Text))

        ' For yearly and half-yearly the combo's SelectedIndex is the table row, so these items
        ' must keep positions that match the factor table rows.
        If (cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY") Then
            dPM = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 1)
            dtPPT = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 2)
        ElseIf (cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE") Then
            ' Every monthly mode shares row 2. Column 1 is the mode discount (dPM) and column 2
            ' the installment multiplier (dtPPT).
            dPM = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 1)
            dtPPT = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 2)
        Else
            ' Any other mode text falls back to row 3.
            dPM = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 1)
            dtPPT = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 2)
        End If

        dADBR = objParameterToRead.getValueForSArray("SnPR_ADBRPremiumFactor", 0)
        dAB = objParameterToRead.getValueForSArray("SnPR_ABRPremiumFactor", 0)

        Dim dCIRPremRate As Double
        ' Val returns 0 for non-numeric text, so an empty CIR term looks up term 0 instead of
        ' throwing.
        dCIRPremRate = objParameterToRead.getCIRPremiumFactorForSnPR(CShort(Val(txtFRDRiderCoverageTerm4.Text)), CType(iAge, Short), i)

        ' Staff and non-staff differ in where the volume discount is taken, so the same inputs
        ' give slightly different bases apart from the staff discount itself.
        If (Me.Staff = True) Then
            If (cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE") Then
                'code for Monthly option
                dSNPPremDouble = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dCharges * (1 - dPM)) - d_V) * dStaffDiscount) * (dtPPT))))

            Else
                ' Staff discount scales only the mode-adjusted charge, and the volume discount is
                ' subtracted afterwards. In the staff monthly branch above, the whole net rate is
                ' scaled, and the rider fields are not assigned, so they keep their earlier
                ' values.
                dSNPPremDouble = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * ((dCharges * (1 - dPM) * dStaffDiscount) - d_V) * (dtPPT))))
                dADBRPremDouble = (Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * ((dADBR / 100) * dStaffDiscount) * (dtPPT)
                dABRPremDouble = (Double.Parse(txtFRDRiderSumAssured3.Text) / 1000) * ((dAB / 100) * dStaffDiscount) * (dtPPT)
                ' The CIR rate is rounded to two decimals before use, e.g. 3.456 becomes 345.6,
                ' rounds to 346, and gives 3.46. Math.Round here rounds halves to even.
                dCIRPremDouble = (Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (System.Math.Round((dCIRPremRate * 100), 0) / 100 * dStaffDiscount) * dtPPT

            End If
        Else
            ' In monthly mode the mode discount also reduces the volume discount, e.g. SA 200000,
            ' charges 60, d_V 2, dPM 0.05, dtPPT 1 gives 200 × 58 × 0.95 = 11020.
            If (cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE") Then
                'code for Monthly option
                dSNPPremDouble = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * (dCharges - d_V) * (1 - dPM) * dtPPT)))

            Else

                ' Only the charge is mode-discounted. With the same inputs this gives 200 × (57 −
                ' 2) × 1 = 11000. The result passes through Str and Trim, so it is stored via its
                ' text form.
                dSNPPremDouble = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * ((dCharges * (1 - dPM)) - d_V) * (dtPPT))))
            End If
            ' Non-staff rider premiums are set for every mode: sum assured per 1000 times rate/100
            ' times the installment multiplier.
            dADBRPremDouble = (Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (dADBR / 100) * (dtPPT)
            dABRPremDouble = (Double.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (dAB / 100) * (dtPPT)
            dCIRPremDouble = (Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (System.Math.Round((dCIRPremRate * 100), 0) / 100) * (dtPPT)

        End If

        'CALCULATION OF ONE YEAR PREMIUM
        CalcTotalPre()

        'Premium Check Conditions
        If (CalcAnnualPremium(dSNPPremDouble) <= intMinAP) Then
            ' A premium exactly equal to intMinAP also fails, because the test is <=.
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            isValid = False
        End If

        'Populate Upfront Values
        AllocateUpfrontValues()
        If Not Common.B_OBTERO_SaleChannel Then
            ' Sum assured must be at least 10 times the annual premium. For example, 500,000 /
            ' 60,000 = 8.3 fails. The check does not apply to the OBTERO sale channel.
            If (Double.Parse(txtPODSumAssured.Text) / CalcAnnualPremium(dSNPPremDouble) < 10) Then
                MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
                isValid = False
            End If
        End If

        ' Totals and upfront values were already computed above, so the premium fields are set
        ' even when isValid is False.
        objParameterToRead = Nothing
        Return isValid
    End Function

    ''' <summary>
    ''' The Double premium is converted to Integer on entry, with rounding. Yearly keeps it,
    ''' half-yearly doubles it, and any other mode (every monthly one included) multiplies by 12,
    ''' e.g. 1200 monthly gives 14400. No As clause is given, so the result is returned as Object.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If (cmbPODPaymentMode.Text.ToUpper = "YEARLY") Then
            CalcAnnualPremium = intprem
        ElseIf (cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY") Then
            CalcAnnualPremium = intprem * 2
        Else
            CalcAnnualPremium = intprem * 12
        End If
    End Function

    ''' <summary>
    ''' Derives the one-year totals, taxes, backdating arrears and first-installment amounts from
    ''' the premium fields set by CalcPrem. It must run after those fields are assigned.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim dAP As Double
        Dim iFreq As Integer

        'Calcuate BackDated Month
        iFreq = Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        ' Modal premium for base plus the three riders. Unchecked riders still add whatever value
        ' their field holds.
        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble
        ' Riders at or above 30 percent of base show a warning and skip the whole tax and arrear
        ' block, e.g. base 10000 with riders 3000. The totals, tax and arrear fields then keep
        ' earlier values, and the first-installment amounts below still use them.
        If (dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= (0.3 * (dSNPPremDouble))) Then
            MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
        Else

            ' Extra charges apply only when the age proof is classed as non-standard. They depend
            ' on payment mode and sum assured.
            If (Common.AgeProofType(Me.AgeProof) = True) Then
                dNSAPCharges = Common.dNonStdAgeProofCharges(Me.cmbPODPaymentMode.Text, CLng(Me.txtPODSumAssured.Text))
            Else
                dNSAPCharges = 0
            End If
            If (NoServiceTax = True) Then
                dServiceTax = 0
                dEduCess = 0
            Else
                ' Base plus age-proof charges are taxed at 3 percent and riders at 12 percent,
                ' e.g. base 10000 and riders 1000 give 300 + 120 = 420, and cess rounds 12.6 to
                ' 13.
                dServiceTax = System.Math.Round(((dSNPPremDouble + dNSAPCharges) * 0.03 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12))
                dEduCess = System.Math.Round(0.03 * dServiceTax)
            End If

            ' WOXRT leaves out the age-proof charges and XRT adds them. Tax on those charges is in
            ' both totals.
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            'find the base premium for one year
            dAP = dFinalPremium

            'if back dated then
            If iFreq <> 0 Then
                'check age proof selected is Non-Standard
                If (Common.AgeProofType(Me.AgeProof) = True) Then
                    ' When backdated, the arrear is computed on the premium rounded to Integer,
                    ' including age-proof charges only when the proof is non-standard.
                    dPremiumArrear = Common.PremiumArear(Me.cmbPODPaymentMode.Text, CInt(dFinalPremium + dNSAPCharges), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
                Else
                    dPremiumArrear = Common.PremiumArear(Me.cmbPODPaymentMode.Text, CInt(dFinalPremium), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
                End If

                'calculates serviceTax & Edu_Cess on backdated Premium
                If dPremiumArrear <> 0 Then
                    ' For non-half-yearly modes, tax arrear is one modal tax per backdated period,
                    ' e.g. 433 × 3 = 1299. Half-yearly always counts a single installment of tax.
                    If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then
                        dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * iFreq
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
                    Else
                        dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
                    End If

                Else
                    dSTEduCessArrear = 0
                    dInterestAmount = 0
                    ' With no arrear, interest is computed on the one-year premium, as in the
                    ' non-backdated branch.
                    dInterestAmount = Common.InterestAmt(CInt(dAP), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
                End If
            Else
                ' Not backdated: no premium or tax arrear, but interest is still computed on the
                ' premium.
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                dInterestAmount = Common.InterestAmt(CInt(dAP), Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
            End If
        End If

        ' First installment = modal total plus arrear, tax arrear and interest, shaped by payment
        ' mode and commencement date. It is computed with and without the age-proof charges.
        dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew((Me.cmbPODPaymentMode.Text), dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)
        dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew((Me.cmbPODPaymentMode.Text), dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Me.cmbPODPCDay.Text, Me.cmbPODPCMonth.Text, Me.cmbPODPCYear.Text)

    End Sub

    ''' <summary>
    ''' Fills row 0 of the Application and applicant tables, so those rows must already exist.
    ''' Boolean flags are written as the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'APPLICANT DETAILS 
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' A proof counts as provided unless its text is exactly "Not Submitted", with case
        ' respected.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString

        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode

        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' Stored as text, from the same non-standard test used for the premium charges.
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(AgeProof) = True, "Non Standard", "Standard")

        ' PAN takes priority over Form 60 and the NRI declaration. If none is set, the column
        ' keeps its existing value.
        If (IsPan = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"

        ElseIf (IsForm60 = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"

        ElseIf (IsPanDeclarationNRI = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table's changes are accepted here; the Application table edit is left
        ' pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the template row 0 of products; any other id appends a new row tied
    ''' to that id. Rider rows are tagged with ProductID in both cases.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'SAVE N PROTECT PRODUCT DETAILS
        If ProductID = 0 Then
            ' Maturity age is entry age plus the selected term, so a non-numeric term throws
            ' during Integer.Parse below.
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dFinalPremium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD

            ' This path rounds the first-installment totals and modal premium; the appended-row
            ' path stores them unrounded.
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = System.Math.Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = System.Math.Round(dTotalFirstPremXRT)

            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            dt.Tables("products").Rows(0)("productMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = System.Math.Round(dFinalPremium)
            ' The first payment due uses the total with age-proof charges only when the proof is
            ' non-standard.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)

        Else
            Dim objRowPSnP As DataRow = dt.Tables("products").NewRow
            ' Appended rows carry Application_Id 0 and the given ProductID.
            objRowPSnP("Application_Id") = 0
            objRowPSnP("products_Id") = ProductID
            objRowPSnP("productCode") = strProductCode
            objRowPSnP("productName") = StrProductName
            objRowPSnP("productSubName") = ""
            objRowPSnP("basePlanSumAssured") = txtPODSumAssured.Text
            objRowPSnP("basePremium") = dFinalPremium
            objRowPSnP("totalPremiumWOXRT") = dTotalPremiumWOXRT
            objRowPSnP("totalPremiumXRT") = dTotalPremiumXRT
            objRowPSnP("modeOfPayment") = Me.cmbPODPaymentMode.Text
            objRowPSnP("modeOfPaymentFPD") = Me.PayModeFPD

            objRowPSnP("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            objRowPSnP("totalFirstPremiumXRT") = dTotalFirstPremXRT

            objRowPSnP("collectedProductFPD") = Me.TotalFPD
            objRowPSnP("comboSeqNo") = ComboSeqNo
            objRowPSnP("productTerm") = cmbPODTermofIllustration.Text
            objRowPSnP("productMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
            objRowPSnP("productVestingAge") = ""
            objRowPSnP("modalPremium") = dFinalPremium
            objRowPSnP("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)

            dt.Tables("products").Rows.Add(objRowPSnP)
        End If

        ' Commits the product row before riders are written.
        dt.Tables("products").AcceptChanges()

        ' Rider 2 is written as ADBR, rider 3 as ABR and rider 4 as CIR. Rider 1 is not written
        ' here.
        If (chkFRDRider2.Checked = True) Then
            ' The first checked rider across all calls fills template row 0, and later ones append
            ' rows. This file sets blnIsFirstRiderDataFilled but never clears it.
            If (blnIsFirstRiderDataFilled = False) Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0)("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                dt.Tables("riders").Rows(0)("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                ' Set after row 0 is used so the next checked rider, here or in a later product,
                ' appends instead of overwriting.
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()

            Else
                ' Rider maturity and vesting ages both use the base policy term, not the rider's
                ' own term field.
                Dim objRowRider2 As DataRow = dt.Tables("riders").NewRow
                objRowRider2("products_Id") = ProductID
                objRowRider2("riderCode") = "ADBR"
                objRowRider2("riderName") = chkFRDRider2.Text
                objRowRider2("riderSumAssured") = txtFRDRiderSumAssured2.Text
                objRowRider2("riderPremium") = dADBRPremDouble
                objRowRider2("riderTerm") = txtFRDRiderCoverageTerm2.Text
                objRowRider2("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                objRowRider2("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))

                dt.Tables("riders").Rows.Add(objRowRider2)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' Same row-0-then-append pattern, for the ABR rider and its premium.
        If (chkFRDRider3.Checked = True) Then
            If (blnIsFirstRiderDataFilled = False) Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ABR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0)("riderPremium") = dABRPremDouble
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                dt.Tables("riders").Rows(0)("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()

            Else
                Dim objRowRider3 As DataRow = dt.Tables("riders").NewRow
                objRowRider3("products_Id") = ProductID
                objRowRider3("riderCode") = "ABR"
                objRowRider3("riderName") = chkFRDRider3.Text
                objRowRider3("riderSumAssured") = txtFRDRiderSumAssured3.Text
                objRowRider3("riderPremium") = dABRPremDouble
                objRowRider3("riderTerm") = txtFRDRiderCoverageTerm3.Text
                objRowRider3("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                objRowRider3("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))

                dt.Tables("riders").Rows.Add(objRowRider3)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' Same pattern for the CIR rider, whose premium used the two-decimal rounded rate.
        If (chkFRDRider4.Checked = True) Then
            If (blnIsFirstRiderDataFilled = False) Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "CIR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0)("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                dt.Tables("riders").Rows(0)("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()

            Else
                Dim objRowRider4 As DataRow = dt.Tables("riders").NewRow
                objRowRider4("products_Id") = ProductID
                objRowRider4("riderCode") = "CIR"
                objRowRider4("riderName") = chkFRDRider4.Text
                objRowRider4("riderSumAssured") = txtFRDRiderSumAssured4.Text
                objRowRider4("riderPremium") = dCIRPremDouble
                objRowRider4("riderTerm") = txtFRDRiderCoverageTerm4.Text
                objRowRider4("riderMaturityAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))
                objRowRider4("riderVestingAge") = (Age + Integer.Parse(cmbPODTermofIllustration.Text))

                dt.Tables("riders").Rows.Add(objRowRider4)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' The products table was already committed above; this repeats it after the rider writes.
        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Runs after the sum-assured box validates. Double.Parse throws on empty or non-numeric text.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.Validated

        ' Rider 1's sum assured always mirrors the base sum assured, even when the base value is
        ' out of range.
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

        ' Out-of-range values show a message and return focus, but the value is kept and
        ' PopulateUpfront still runs.
        If Double.Parse(txtPODSumAssured.Text) < dSNPMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & dSNPMinSA, StrProductName)
            txtPODSumAssured.Focus()
        ElseIf Double.Parse(txtPODSumAssured.Text) > dSNPMaxSA Then
            MessageBox.Show("Your Sum Assured cannot be greater than Rs." & dSNPMaxSA, StrProductName)
            txtPODSumAssured.Focus()
        End If

        ' Refreshes the upfront values for the new sum assured whether or not the range checks
        ' passed.
        PopulateUpfront()
    End Sub

End Class
