' Builds the applicant, product and rider rows of a quote DataSet from form controls and computes
' the base, rider, tax and first-instalment premiums for this product. CalcPrem reads rate factors
' from an EBIParameters reader, sets the class-level premium fields (dPremiumAmount, rider
' premiums), then calls CalcTotalPre, which derives taxes, arrears and totals from those same
' fields. WriteProductData only copies these fields into the DataSet, so the premium calculation
' has to run first or stale values are written. The Validated handlers at the end recompute the
' rider sum-assured total and revalidate individual rider amounts as the user edits them.
Option Strict Off
Option Explicit On
Imports LAProducts.Common
Imports LAProducts.ReadParameters

Partial Public Class ForeverLife
    Inherits Product

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, which must already exist;
    ''' nothing is added, so an empty table throws on Rows(0).
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Only the exact text "Not Submitted" yields "false"; any other value, including an empty
        ' string, is reported as provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        ' Boolean flags are stored as the lowercase strings "true"/"false" rather than as Boolean
        ' values, matching the Staff column below.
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' When AgeProofType returns True the proof is marked non-standard; WriteProductData uses
        ' the same test to choose the totals that include non-standard age proof charges (XRT).
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' FATCA implementation
        dt.Tables("applicant").Rows(0).Item("flexiBoolean1") = IsNRI
        ' PAN takes precedence over Form 60; if neither flag is set, additionalDocumentRequired
        ' keeps whatever value the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        End If
        ' AcceptChanges marks the written rows Unchanged, so later change tracking on this table
        ' (GetChanges, RowState) will not see these edits.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Copies the premium fields last set by CalcPrem/CalcTotalPre into "products", and one
    ''' "riders" row per checked rider; ComboSeqNo is stored as given.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim drPayOut As DataRow
        Dim drRider As DataRow
        Dim drRiderAdbr As DataRow
        Dim drRiderAbr As DataRow
        Dim drRiderCir As DataRow
        ' ProductID 0 overwrites the existing first product row; any other ID appends a new row
        ' with Application_Id 0 and products_Id set to that ID.
        If ProductID = 0 Then

            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dPremiumAmount
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = cmbPODTermofIllustration.Text
            ' Maturity and vesting age are entry age plus the illustration term, e.g. Age 30 with
            ' term "20" gives 50; a non-numeric term text makes Integer.Parse throw.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            ' The first product row gets an empty modalPremium, while an appended row gets
            ' dPremiumAmount.
            dt.Tables("products").Rows(0).Item("modalPremium") = ""
            ' Picks the first-premium total that includes non-standard age proof charges only when
            ' AgeProofType(AgeProof) is True.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            drPayOut = dt.Tables("products").NewRow()
            drPayOut("Application_Id") = 0
            drPayOut("products_Id") = ProductID
            drPayOut("productCode") = strProductCode
            drPayOut("productName") = StrProductName
            drPayOut("productSubName") = ""
            drPayOut("basePlanSumAssured") = txtPODSumAssured.Text
            drPayOut("basePremium") = dPremiumAmount
            drPayOut("totalPremiumWOXRT") = dTotalPremiumWOXRT
            drPayOut("totalPremiumXRT") = dTotalPremiumXRT
            drPayOut("modeOfPayment") = cmbPODPaymentMode.Text
            drPayOut("modeOfPaymentFPD") = PayModeFPD
            drPayOut("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            drPayOut("totalFirstPremiumXRT") = dTotalFirstPremXRT
            drPayOut("collectedProductFPD") = TotalFPD
            drPayOut("comboSeqNo") = ComboSeqNo
            drPayOut("productTerm") = cmbPODTermofIllustration.Text
            drPayOut("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            drPayOut("productVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            drPayOut("modalPremium") = dPremiumAmount
            drPayOut("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(drPayOut)
        End If
        dt.Tables("products").AcceptChanges()
        ' blnIsFirstRiderDataFilled is class state: the first checked rider overwrites riders row
        ' 0 and sets the flag, and each later checked rider (or any rider once the flag is already
        ' True from an earlier call) gets a new row.
        If chkFRDRider2.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                ' Rider maturity and vesting ages use the base plan's illustration term, not the
                ' rider coverage term stored in riderTerm.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                drRiderAdbr = dt.Tables("riders").NewRow()
                drRiderAdbr("products_Id") = ProductID
                drRiderAdbr("riderCode") = "ADBR"
                drRiderAdbr("riderName") = chkFRDRider2.Text
                drRiderAdbr("riderSumAssured") = txtFRDRiderSumAssured2.Text
                drRiderAdbr("riderPremium") = dADBRPremDouble
                drRiderAdbr("riderTerm") = txtFRDRiderCoverageTerm2.Text
                drRiderAdbr("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                drRiderAdbr("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drRiderAdbr)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        If chkFRDRider3.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dABRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                drRiderAbr = dt.Tables("riders").NewRow()
                drRiderAbr("products_Id") = ProductID
                drRiderAbr("riderCode") = "ABR"
                drRiderAbr("riderName") = chkFRDRider3.Text
                drRiderAbr("riderSumAssured") = txtFRDRiderSumAssured3.Text
                drRiderAbr("riderPremium") = dABRPremDouble
                drRiderAbr("riderTerm") = txtFRDRiderCoverageTerm3.Text
                drRiderAbr("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                drRiderAbr("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drRiderAbr)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        If chkFRDRider4.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "CIR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                drRiderCir = dt.Tables("riders").NewRow()
                drRiderCir("products_Id") = ProductID
                drRiderCir("riderCode") = "CIR"
                drRiderCir("riderName") = chkFRDRider4.Text
                drRiderCir("riderSumAssured") = txtFRDRiderSumAssured4.Text
                drRiderCir("riderPremium") = dCIRPremDouble
                drRiderCir("riderTerm") = txtFRDRiderCoverageTerm4.Text
                drRiderCir("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                drRiderCir("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drRiderCir)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Returns False when the annualised base premium fails the minimum check; premium fields are
    ''' still updated and CalcTotalPre still runs before that check.
    ''' </summary>
    Private Function CalcPrem() As Boolean
        CalcPrem = True

        Dim basePremFactor As Double
        Dim ADBRPremFacFrmXML As Double
        Dim ABRPremFaCFrmXML As Double
        Dim CIRPremFacFrmXML As Double
        Dim ChargesFactor As Double
        Dim SumAssured4RO As Integer
        Dim intGenderCode As Short
        Dim ModalVestingFactor As Double

        Dim VolDiscFactor As Double

        ' The comparison is case-insensitive; any gender text other than "MALE" is treated as code
        ' 2.
        If Gender.ToUpper() = "MALE" Then
            intGenderCode = 1
        Else
            intGenderCode = 2
        End If

        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Age
        objParameterToRead = New EBIParameters

        ' Charges depend on term, entry age and gender code; the volume discount depends only on
        ' the base sum assured, parsed as Integer, so non-numeric or oversize text throws.
        ChargesFactor = CDbl(objParameterToRead.getSNPChargesForFEL(iTerm, iAge, intGenderCode))
        VolDiscFactor = CDbl(objParameterToRead.getVolDiscFactorForFEL(Integer.Parse(txtPODSumAssured.Text)))

        ' Yearly and half-yearly look factors up by the combo's SelectedIndex, so the item order
        ' in cmbPODPaymentMode matters; the four monthly modes use index 2 and every other mode
        ' uses index 3.
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper() = "HALF-YEARLY" Then
            ModalVestingFactor = CDbl(objParameterToRead.getModalDiscountFactorForFEL(cmbPODPaymentMode.SelectedIndex))
            ModalAdjustmentFactor = CDbl(objParameterToRead.getModalAdjustmentFactorForFEL(cmbPODPaymentMode.SelectedIndex))
        ElseIf cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
            ' For monthly modes the discount factor is negated, so the premium formula's (1 -
            ' ModalVestingFactor) becomes (1 + factor), e.g. a looked-up 0.02 gives a multiplier
            ' of 1.02.
            ModalVestingFactor = -objParameterToRead.getModalDiscountFactorForFEL(2)
            ModalAdjustmentFactor = objParameterToRead.getModalAdjustmentFactorForFEL(2)
        Else
            ModalVestingFactor = objParameterToRead.getModalDiscountFactorForFEL(3)
            ModalAdjustmentFactor = objParameterToRead.getModalAdjustmentFactorForFEL(3)
        End If

        ADBRPremFacFrmXML = objParameterToRead.getValueForSArray("FEL_ADBRPremiumFactor", 0)
        ABRPremFaCFrmXML = CDbl(objParameterToRead.getValueForSArray("FEL_ABRPremiumFactor", 0))
        SumAssured4RO = Convert.ToInt32(txtFRDRiderCoverageTerm4.Text)

        ' The CIR factor is rounded to two decimals before use, e.g. 3.456 * 100 = 345.6, rounded
        ' to 346, then divided back to 3.46.
        CIRPremFacFrmXML = Math.Round(CDbl(objParameterToRead.getCIRPremiumFactorForFEL(iTerm, ExtendedTerm(), iAge, intGenderCode)) * 100) / 100

        If Staff = True Then
            If cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                ' Monthly modes apply the volume discount before the modal factor: SA/1000 *
                ' (charges - volDisc) * (1 - modal) * staff discount * adjustment.
                dPremiumAmount = (Integer.Parse(txtPODSumAssured.Text) / 1000) * ((ChargesFactor - VolDiscFactor) * (1 - ModalVestingFactor) * dStaffDiscount) * ModalAdjustmentFactor
            Else
                ' Other modes subtract the volume discount after the modal factor; e.g. SA 500000,
                ' charges 10, discount 1, modal 0.02, adjustment 1, no staff: 500 * (10 * 0.98 -
                ' 1) = 4400. The base premium is not rounded here.
                dPremiumAmount = (Integer.Parse(txtPODSumAssured.Text) / 1000) * ((ChargesFactor * (1 - ModalVestingFactor) * dStaffDiscount) - VolDiscFactor) * ModalAdjustmentFactor
            End If

            ' Rider premiums are computed for all three riders whether or not they are checked, so
            ' every rider sum-assured box must hold an integer; each is rounded to a whole amount
            ' with .NET's default round-half-to-even.
            dADBRPremDouble = Math.Round(((Integer.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (ADBRPremFacFrmXML * dStaffDiscount)) * ModalAdjustmentFactor)
            dABRPremDouble = Math.Round(((Integer.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (ABRPremFaCFrmXML * dStaffDiscount)) * ModalAdjustmentFactor)
            dCIRPremDouble = Math.Round(((Integer.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (CIRPremFacFrmXML * dStaffDiscount)) * ModalAdjustmentFactor)
        Else
            If (cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE") Then
                dPremiumAmount = (Integer.Parse(txtPODSumAssured.Text) / 1000) * ((ChargesFactor - VolDiscFactor) * (1 - ModalVestingFactor)) * ModalAdjustmentFactor
            Else
                dPremiumAmount = (Integer.Parse(txtPODSumAssured.Text) / 1000) * ((ChargesFactor * (1 - ModalVestingFactor)) - VolDiscFactor) * ModalAdjustmentFactor
            End If


            dADBRPremDouble = Math.Round((Integer.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (ADBRPremFacFrmXML) * ModalAdjustmentFactor)
            dABRPremDouble = Math.Round((Integer.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (ABRPremFaCFrmXML) * ModalAdjustmentFactor)

            dCIRPremDouble = Math.Round((Integer.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (CIRPremFacFrmXML) * ModalAdjustmentFactor)
        End If

        ' CalcTotalPre reads dPremiumAmount and the three rider premiums, so it must run after
        ' they are set above.
        CalcTotalPre()


        ' Equality also fails, e.g. a yearly premium of 5000 against a minimum of 5000 shows the
        ' message and returns False.
        If CalcAnnualPremium(CInt(dPremiumAmount)) <= intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            CalcPrem = False
        End If
        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' Annualises an instalment premium: yearly x1, half-yearly x2, and any other mode text x12,
    ''' e.g. 1000 monthly gives 12000. No return type is declared, so it returns Object.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper() = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If
    End Function
    ''' <summary>
    ''' Derives service tax, education cess, totals with and without non-standard age proof charges,
    ''' back-dating arrears and interest, then the first-instalment amounts.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim FinalPremAmt As Double
        Dim iDays As Integer
        dFinalPremium = Math.Round(dPremiumAmount + dADBRPremDouble + dABRPremDouble + dCIRPremDouble)
        ' When rider premiums reach 30% of the base premium, e.g. 1320 against 4400, only a
        ' message is shown: taxes, totals and arrears keep their earlier values, yet the
        ' first-instalment amounts at the end are still recomputed from them.
        If (dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= 0.3 * dPremiumAmount) Then
            MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
        Else
            ' The non-standard age proof charge is computed for every mode and proof type, so the
            ' XRT total always includes it, while service tax adds it only for non-standard proof.
            dNSAPCharges = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CLng(txtPODSumAssured.Text))
            If AgeProofType(AgeProof) = True Then
                ' Service tax is 1.5% of the base (plus the proof charge) and 10% of the riders;
                ' e.g. base 4400 and riders 500 with standard proof give 66 + 50 = 116, and cess
                ' round(3.48) = 3.
                dServiceTax = Math.Round((dPremiumAmount + dNSAPCharges) * 0.015 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.1)
                dEduCess = Math.Round(0.03 * dServiceTax)
            Else
                dServiceTax = Math.Round(dPremiumAmount * 0.015 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.1)
                dEduCess = Math.Round(0.03 * dServiceTax)
            End If
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            dTotalPremiumXRT = dFinalPremium + dServiceTax + dEduCess + dNSAPCharges
            ' A non-zero result from BackDatedMonth for the chosen commencement date selects the
            ' arrears path; zero selects the branch that uses InterestAmt_BackDate.
            iDays = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            FinalPremAmt = dFinalPremium
            If (iDays <> 0) Then
                If AgeProofType(AgeProof) = True Then
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium + dNSAPCharges), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                Else
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
                dPremiumArrear = Math.Round(dPremiumArrear)
                If dPremiumArrear <> 0 Then
                    ' Outside half-yearly mode, the tax-and-cess arrear is multiplied by iDays;
                    ' half-yearly charges it exactly once.
                    If cmbPODPaymentMode.Text.ToUpper() <> "HALF-YEARLY" Then
                        dSTEduCessArrear = Math.Round((dServiceTax + dEduCess) * iDays)
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    Else
                        dSTEduCessArrear = Math.Round((dServiceTax + dEduCess) * 1)
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    End If
                Else
                    dSTEduCessArrear = 0
                    ' When the arrear rounds to zero, interest is worked out on the final premium
                    ' itself and no tax arrear is charged.
                    dInterestAmount = Common.InterestAmt(CInt(FinalPremAmt), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If

            Else
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                dInterestAmount = 0
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                ' With no back-dating, arrears are zero and interest comes from
                ' InterestAmt_BackDate applied to the final premium.
                dInterestAmount = Common.InterestAmt_BackDate(CInt(FinalPremAmt), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            End If
        End If
        ' Both first-instalment amounts add the same arrear, tax arrear and interest to their
        ' respective totals; only the base total differs.
        dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
    End Sub

    ''' <summary>
    ''' Runs for all four rider boxes, including box 1, and sums them; any empty or non-numeric box
    ''' makes Integer.Parse throw before PopulateRiderAgeandTerm is reached.
    ''' </summary>
    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured1.Validated
        txtFRDTotal.Text = (Integer.Parse(txtFRDRiderSumAssured1.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured4.Text)).ToString()
        PopulateRiderAgeandTerm()

    End Sub

    ''' <summary>
    ''' Also handles boxes 2 to 4, alongside the total handler above; sender.Name is late-bound,
    ''' which Option Strict Off permits.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated

        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                ' VB's And evaluates both operands, so the validation call runs even when the
                ' rider is unchecked; only ADBR uses ValidateADBRSA, while ABR and CIR share
                ' ValidateSA.
                If chkFRDRider2.Checked = True And ValidateADBRSA(sender) Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked = True And ValidateSA(sender) Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked = True And ValidateSA(sender) Then
                    PopulateUpfront()
                End If
        End Select


    End Sub

End Class
