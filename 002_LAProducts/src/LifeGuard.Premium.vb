' Computes and validates the LifeGuard premium on the sales illustrator form for the WROP, ROP and
' SP product types. ValidateInputData runs the field checks in a fixed order, then calls
' ValidateSA for the ADBR rider amount, then CalcModalPremium. CalcModalPremium reads rate tables
' through a new EBIParameters object. It fills class-level fields with the premiums, service tax,
' cess, arrears and first-installment amounts. The form event handlers keep the rider boxes, the
' ECS city and the payment mode in step, and call PopulateUpfront once loading has finished.
' CalcModalPremium releases the parameter object on its last line, and the Disposed handler
' releases it as well.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class LifeGuard
    Inherits Product

    'Name of the Product
    'Sales Illustrator Frm object

    'For Showing Delete Button on sales Illustrator Form



    '**********************************************
    'Global Variable declaration for Product Features
    '**********************************************

    'Variable for LifeGuard with return of premiums
    'Variable for LifeGuard Single Premium
    'Variable for LifeGuard Single Premium


    '**********************************************************************************
    'Global variable for Called by LifeGuard
    'Variable for Holding Additional variables
    '**********************************************************************************

    'Lifeguard Premium

#Region "Methods"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'CALC Modal Premium
    'Will populate the dLifeGuardPremium Variable
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim dBaseAnnualPremiumRate As Double
        Dim dBaseAnnualPremium As Double
        Dim dRiderAnnualPremiumRate As Double
        Dim dRiderAnnualPremium As Double
        Dim dVolumeDiscountFactor As Double
        Dim dModalFactor As Double
        Dim dADBRModalFactor As Double
        Dim iModeOfPayment As Integer
        Dim iMinADBRMinAnnualPremium As Double

        '//Initializing more variables
        dBaseAnnualPremium = 0
        dRiderAnnualPremium = 0
        dModalFactor = 0
        dVolumeDiscountFactor = 0
        dADBRModalFactor = 0
        Dim dWOPRAnnualPremium As Double
        dWOPRAnnualPremium = 0

        '//Initializing local variables
        dLifeGuardPremium = 0
        dADBRPremium = 0
        dWOPRPremium = 0
        dFinalPremium = 0

        '*****************************
        'Get the parameters from database
        'Getting the parameters into object variable.
        'We call the destructor by setting the object variable to nothing. Refer last lines of this function.
        '*****************************
        objParameterToRead = New EBIParameters

        'Get current beneficiary's Age
        iAge = CInt(Age)
        ' iTerm is parsed from the term combo text, so the combo must hold a whole number;
        ' ValidateInputData checks that a term is selected before it calls here.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        '++++++++++++++++++++++++++++++++++++++
        'Validating Age, & Sum Assured against the Min & Max values
        '++++++++++++++++++++++++++++++++++++++

        Dim iMinAPRecurringLGWR As Integer
        Dim iMinAPRecurringLGWRHalf As Integer

        ' The half-yearly and monthly minimum base premiums are read before any validation,
        ' because the per-mode check further down compares against them.
        iMinAPRecurringLGWRHalf = CInt(objParameterToRead.getValueForSArray("LGWR_MinHalfYearlyPremium", 0))
        iMinAPRecurringLGWR = CInt(objParameterToRead.getValueForSArray("LGWR_MinMonthlyPremium", 0))
        ' The age bounds are inclusive at both ends.
        If iAge < iMinAge Or iAge > iMaxAge Then
            If bShowMessage Then
                MessageBox.Show("Age should be between " & iMinAge & " and " & iMaxAge, Me.StrProductName)
                Return False
            End If
        End If
        ' The premium calculation runs only when the sum assured is non-empty and numeric and
        ' loading is complete. Otherwise the function keeps its default False result, but the
        ' totals and arrears below are still computed from the zeroed premiums.
        If Not txtPODSumAssured.Text = "" And IsNumeric(txtPODSumAssured.Text) And LoadComplete Then
            ' Rider cover 1 always mirrors the base sum assured.
            txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
            ' Maturity age uses the actual age, before the female adjustment below. For example,
            ' age 50 with term 20 fails when iMaxMaturityAge is 65.
            If (iAge + iTerm) > iMaxMaturityAge Then
                If bShowMessage Then
                    MessageBox.Show("Greater than Maximum Maturity Age", Me.StrProductName)
                End If
                Return False

            End If


            ' Females are rated two years younger, with 18 as the floor for anyone under 20: age
            ' 30 is rated as 28 and age 19 as 18. The adjusted iAge keys every rate and waiver
            ' table lookup below.
            If Gender.ToUpper = "FEMALE" Then 'Checks for Gender
                'Checks age of the lifeassured
                If iAge < 20 Then
                    iAge = 18
                Else
                    iAge = iAge - 2
                End If
            End If


            '//Get the correct modal factor based on the mode of payment
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                ' iModeOfPayment is the number of payments per year: Yearly gives 1, Half-yearly
                ' gives 2, and every other mode, including all the monthly variants, gives 12. It
                ' scales the base premium in the minimum annual premium test.
                iModeOfPayment = 1
            ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                iModeOfPayment = 2
            Else
                iModeOfPayment = 12
            End If


            ' Sum assured limits: WROP and ROP may not exceed dMaxSA_LGWR, every type is capped at
            ' dMaxSA_LGSP, and only SP has the dMinSA_LGSP floor.
            If Integer.Parse(txtPODSumAssured.Text) > dMaxSA_LGWR And (Not (cmbPODProductType.Text.ToString = "SP")) Then
                If bShowMessage Then
                    MessageBox.Show("Sum Assured Cross the Max Limit of Rs. " & dMaxSA_LGWR, Me.StrProductName) 'Same as Actuary's
                End If
                txtPODSumAssured.Focus()
                Return False
            End If

            If Integer.Parse(txtPODSumAssured.Text) > dMaxSA_LGSP Then
                If bShowMessage Then
                    MessageBox.Show("Sum Assured Cross the Max Limit of Rs. " & dMaxSA_LGSP, Me.StrProductName) 'Same as Actuary's
                End If
                txtPODSumAssured.Focus()
                Return False
            End If

            If Integer.Parse(txtPODSumAssured.Text) < dMinSA_LGSP And cmbPODProductType.Text.ToString = "SP" Then
                If bShowMessage Then
                    MessageBox.Show("Sum Assured Cross the Min Limit of Rs. " & dMinSA_LGSP, Me.StrProductName) 'Same as Actuary's
                End If
                Return False
            End If

            ' SP has no modal discount, so both factors stay 0; the SP premium formulas below do
            ' not use them.
            If cmbPODProductType.Text.ToString = "SP" Then
                dModalFactor = 0
                dADBRModalFactor = 0
            Else
                '++++++++++++
                'Variable Added To Retrieve Modal Discount Factors
                'It Calculates Modal Discount Factors for Different Payment Mode & Annuity Option
                ' Mode 1 = Annual,2 = Halfly,3 = Quarterly,4 = Monthly
                '++++++++++++

                If (cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text.Trim.ToUpper = "MONTHLY-CREDIT CARD" Or cmbPODPaymentMode.Text = "Monthly-ECS") Then

                    ' The direct debit, credit card and ECS monthly modes read key 4 of the modal
                    ' table, with 1 selecting the base factor and 2 the ADBR factor.
                    dModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 1, 4)
                    'For ADBR
                    dADBRModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 2, 4)

                ElseIf (cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text.Trim.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text = "Monthly-PDC") Then
                    ' The cash, cheque, demand draft and PDC monthly modes read key 3. Some of
                    ' these comparisons are exact-case and some trim and upper-case the text, so
                    ' the combo items must match these strings as written.
                    dModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 1, 3)
                    'For ADBR
                    dADBRModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 2, 3)
                Else
                    ' Any other mode, such as Yearly or Half-yearly, uses the combo's
                    ' SelectedIndex as the key, so the order of items in cmbPODPaymentMode matters
                    ' here.
                    dModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 1, cmbPODPaymentMode.SelectedIndex)
                    'For ADBR
                    dADBRModalFactor = objParameterToRead.getValueRangeLookUp("LGWR_ModalDisc_AdjFactor", 0, 0, 2, cmbPODPaymentMode.SelectedIndex)
                End If
            End If


            'Get the volume discount factor
            'Get the Base annual premium based on the age, term and SA
            If cmbPODProductType.Text = "WROP" Then

                ' Each product type has its own volume discount table, looked up by sum assured,
                ' and its own base rate table, indexed by rated age and term. The rate is scaled
                ' by 100 here and divided by 100 again in the premium formula. Any other product
                ' type text leaves both values at 0.
                dVolumeDiscountFactor = objParameterToRead.getValueRangeLookUp("LGWR_VolumeDiscountFactor", 0, 1, 2, Integer.Parse(txtPODSumAssured.Text))
                dBaseAnnualPremiumRate = CDbl(objParameterToRead.getValueByRowColLookup("LGWR_PremiumRatesBase", CShort(iAge), CShort(iTerm))) * 100

            ElseIf cmbPODProductType.Text = "ROP" Then

                dVolumeDiscountFactor = objParameterToRead.getValueRangeLookUp("LGRP_VolumeDiscountFactor", 0, 1, 2, Integer.Parse(txtPODSumAssured.Text))
                dBaseAnnualPremiumRate = CDbl(objParameterToRead.getValueByRowColLookup("LGRP_PremiumRatesBase", CShort(iAge), CShort(iTerm))) * 100

            ElseIf cmbPODProductType.Text = "SP" Then

                dVolumeDiscountFactor = objParameterToRead.getValueRangeLookUp("LGSP_VolumeDiscountFactor", 0, 1, 2, Integer.Parse(txtPODSumAssured.Text))
                dBaseAnnualPremiumRate = CDbl(objParameterToRead.getValueByRowColLookup("LGSP_PremiumRatesBase", CShort(iAge), CShort(iTerm))) * 100

            End If

            ''//Get the rider premium also
            If txtPODRiderAmountCover2.Text <> "" Or Integer.Parse(txtPODRiderAmountCover2.Text) = 0 Then
                ' The ADBR rider is charged only for terms of 10 years or more. Its premium is the
                ' rider sum assured times the scaled ADBR rate times the ADBR modal factor, per
                ' 100000. For example, 200000 × 1.5 × 1 / 100000 gives 3.
                If iTerm >= 10 Then
                    dRiderAnnualPremium = Integer.Parse(txtPODRiderAmountCover2.Text) * (objParameterToRead.getValueForSArray("LGWR_ADBR_Value", 0) * 100) * dADBRModalFactor / 100000 'we should not use the Min ADBR rate 
                Else
                    dRiderAnnualPremium = 0
                End If
            End If

            If Staff = True Then
                If cmbPODProductType.Text = "WROP" Then
                    ' dStaffDiscount holds a multiplier, not the discount itself: a stored
                    ' discount of 0.1 becomes 0.9.
                    dStaffDiscount = 1 - objParameterToRead.getValueForSArray("LGWR_StaffDiscount", 0)
                ElseIf cmbPODProductType.Text = "ROP" Then
                    dStaffDiscount = 1 - objParameterToRead.getValueForSArray("LGRP_StaffDiscount", 0)
                ElseIf cmbPODProductType.Text = "SP" Then
                    dStaffDiscount = 1 - objParameterToRead.getValueForSArray("LGSP_StaffDiscount", 0)
                End If

                ' The SP premium is the sum assured times (rate less volume discount), per 1000,
                ' with no modal factors.
                If cmbPODProductType.Text = "SP" Then
                    dBaseAnnualPremium = (Integer.Parse(txtPODSumAssured.Text) * ((dBaseAnnualPremiumRate / 100 * dStaffDiscount) - dVolumeDiscountFactor)) / 1000
                Else
                    ' The staff regular premium applies the staff multiplier after the modal
                    ' discount, then follows the same steps as the non-staff formula below.
                    dBaseAnnualPremium = (Integer.Parse(txtPODSumAssured.Text) * ((dBaseAnnualPremiumRate / 100 * (1 - dModalFactor) * dStaffDiscount) - dVolumeDiscountFactor)) * dADBRModalFactor / 1000
                End If
            Else
                If cmbPODProductType.Text = "SP" Then
                    dBaseAnnualPremium = (Integer.Parse(txtPODSumAssured.Text) * ((dBaseAnnualPremiumRate / 100) - dVolumeDiscountFactor)) / 1000
                Else
                    ' Regular premium: reduce the rate by the modal discount, subtract the volume
                    ' discount, then scale by the ADBR modal factor per 1000. With sum assured
                    ' 100000, scaled rate 300, modal discount 0, volume discount 0.5 and factor 1,
                    ' this gives 100000 × (3 − 0.5) / 1000 = 250.
                    dBaseAnnualPremium = (Integer.Parse(txtPODSumAssured.Text) * ((dBaseAnnualPremiumRate / 100 * (1 - dModalFactor)) - dVolumeDiscountFactor)) * dADBRModalFactor / 1000
                End If
            End If

            ' The base premium is multiplied by the payments per year and rounded before it is
            ' compared: a monthly base of 40 becomes 480. A value equal to LGWR_MinAP also fails,
            ' and SP is exempt.
            If (dBaseAnnualPremium = 0 Or Math.Round(dBaseAnnualPremium * iModeOfPayment) <= objParameterToRead.getValueForSArray("LGWR_MinAP", 0)) And Not cmbPODProductType.Text = "SP" Then
                'Enter validation Message according to the mode of payment

                If bShowMessage Then
                    MessageBox.Show("The base premium has to be greater than Rs. " & objParameterToRead.getValueForSArray("LGWR_MinAP", 0) & " per annum." & "Please ReEnter the Sum Assured.", Me.StrProductName)
                End If
                Return False

            End If

            '*******************************************
            'Modification Done on 21-09-2005 for Combo Case
            '*******************************************
            'If not combo only then validate
            If Combo = False Then
                'If half-yearly or monthly Premium is below the minimum then Error Message will be displayed
                If (iModeOfPayment = 2 And Math.Round(dBaseAnnualPremium) < iMinAPRecurringLGWRHalf) Or (iModeOfPayment = 12 And Math.Round(dBaseAnnualPremium) < iMinAPRecurringLGWR And (Not cmbPODProductType.Text = "SP")) Then
                    If bShowMessage Then
                        If iModeOfPayment = 2 Then
                            MessageBox.Show("The base premium has to be greater than Rs. " & iMinAPRecurringLGWRHalf & " for half-yearly." & "Please ReEnter the Sum Assured.", Me.StrProductName)
                        ElseIf iModeOfPayment = 12 Then
                            MessageBox.Show("The base premium has to be greater than Rs. " & iMinAPRecurringLGWR & " per month." & "Please ReEnter the Sum Assured.", Me.StrProductName)
                        End If
                    End If
                    Return False

                End If
            End If
            '*******************************************
            'End of the Modification
            '*******************************************

            dLifeGuardPremium = dBaseAnnualPremium
            ' Only the rider premium is rounded here; the base premium keeps its fractions until
            ' the service tax is rounded.
            dADBRPremium = Math.Round(dRiderAnnualPremium)

            ' The waiver rider applies only for terms of 10 years or more. Its rate comes from the
            ' LGWR_WOP table by rated age and term, is scaled by 100 and rounded, then is applied
            ' to the base premium per 100000.
            If chkPODRider3.Checked = True Then
                If iTerm >= 10 Then
                    'checks for payment mode
                    '*****************
                    If cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                        dWOPRAnnualPremium = (((dLifeGuardPremium * 1.05) * (Math.Round((objParameterToRead.getValueByRowColLookup("LGWR_WOP", CShort(iAge), CShort(iTerm))) * 100)) / 100000))
                    Else
                        dWOPRAnnualPremium = ((dLifeGuardPremium * (Math.Round((objParameterToRead.getValueByRowColLookup("LGWR_WOP", CShort(iAge), CShort(iTerm))) * 100)) / 100000))
                    End If

                    ' For staff cases, the waiver premium is reduced by the stored staff discount
                    ' fraction for the product type.
                    If Staff = True Then
                        If cmbPODProductType.Text = "WROP" Then
                            dWOPRAnnualPremium *= (1 - objParameterToRead.getValueForSArray("LGWR_StaffDiscount", 0))
                        ElseIf cmbPODProductType.Text = "ROP" Then
                            dWOPRAnnualPremium *= (1 - objParameterToRead.getValueForSArray("LGRP_StaffDiscount", 0))
                        ElseIf cmbPODProductType.Text = "SP" Then
                            dWOPRAnnualPremium *= (1 - objParameterToRead.getValueForSArray("LGSP_StaffDiscount", 0))
                        End If
                    End If
                    'Rider Premium will not be depend on Moded discount hence rider premium should no be multiplyed with iModeOfPayment
                    dWOPRPremium = Math.Round(dWOPRAnnualPremium)
                Else
                    dWOPRPremium = 0
                End If
            End If

            ' The 30% rider limit compares the unrounded rider totals with the base premium; for
            ' example, riders of 80 against a base of 250 exceed 75. It only warns, and the
            ' function still returns True.
            If Math.Round(dWOPRAnnualPremium + dRiderAnnualPremium) > 0.3 * dBaseAnnualPremium Then
                If bShowMessage Then
                    MsgBox("Rider Premium cannot be greater that 30% of the base premium", MsgBoxStyle.Information, "Modal Premium")
                End If
            Else

            End If

            CalcModalPremium = True
        End If

        ' dFinalPremium is recomputed on every call; when the sum assured block was skipped, all
        ' three of its parts are zero.
        dFinalPremium = dADBRPremium + dWOPRPremium + dLifeGuardPremium

        '//This will be used so that the service tax is calculated excluding the NSAP charge during First Premium calculation
        If AgeProofType(AgeProof) Then
            dNSAPCharges = dNonStdAgeProofCharges(cmbPODPaymentMode.Text, Integer.Parse(txtPODSumAssured.Text))
        Else
            dNSAPCharges = 0
        End If

        'Calculate the service tax
        'Calculate the premium difference and the service tax
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else

            ' WROP and SP pay 12% on base, NSAP and riders; ROP pays 3% on base and NSAP but 12%
            ' on riders. For example, with base 1000, no NSAP and riders of 100, WROP gives 132
            ' and ROP gives 42.
            If cmbPODProductType.Text = "WROP" Or cmbPODProductType.Text = "SP" Then
                dServiceTax = Math.Round((dLifeGuardPremium + dNSAPCharges) * 0.12 + (dADBRPremium + dWOPRPremium) * 0.12)
            Else
                dServiceTax = Math.Round((dLifeGuardPremium + dNSAPCharges) * 0.03 + (dADBRPremium + dWOPRPremium) * 0.12)
            End If

            ' Education cess is 3% of the rounded service tax, so a tax of 132 gives round(3.96) =
            ' 4.
            dEduCess = Math.Round(0.03 * dServiceTax)
        End If

        'Next 2 lines include educess in totpremwostax
        dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
        ' The XRT total adds the NSAP charges and the WOXRT total above leaves them out; the two
        ' are carried separately into the first-installment amounts.
        dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess
        Dim iBackMonths As Integer
        ' A non-zero month count from BackDatedMonth switches on the arrear calculation below.
        iBackMonths = BackDatedMonth((cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Variable Added for Premium Arrear with interest
        'Get Premium Arear Amount and Interest Amt From BackDated Function
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim dFirstTimePremium As Double
        ' The current premium, without NSAP, is kept so interest can still be computed when there
        ' is no arrear.
        dFirstTimePremium = dFinalPremium

        'premium,service tax and ec arrear
        If iBackMonths <> 0 Then
            'Calculate the arrear of premium and interest amount 
            If AgeProofType(AgeProof) Then
                ' The arrear is computed on a whole-number premium that includes the NSAP charges
                ' when they apply; CInt rounds to the nearest integer.
                dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium + dNSAPCharges), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))
            Else
                dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))
            End If

            If dPremiumArrear <> 0 Then
                If Not cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                    ' The tax and cess arrear is one period's tax times the number of backdated
                    ' months; half-yearly mode always counts a single period.
                    dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * iBackMonths
                    dInterestAmount = InterestAmt(CInt(dPremiumArrear), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))

                Else
                    dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                    dInterestAmount = InterestAmt(CInt(dPremiumArrear), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))
                End If
            Else
                dSTEduCessArrear = 0
                ' With no arrear, InterestAmt is still called, but on the current premium instead
                ' of the arrear.
                dInterestAmount = InterestAmt(CInt(dFirstTimePremium), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))
            End If
        Else
            dPremiumArrear = 0
            dSTEduCessArrear = 0
            dInterestAmount = InterestAmt(CInt(dFirstTimePremium), (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))
        End If
        ' Both first-installment figures add the same sum of premium arrear, tax arrear and
        ' interest; they differ only in whether the premium total includes NSAP charges.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))

        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, (cmbPODPCDay.Text), (cmbPODPCMonth.Text), (cmbPODPCYear.Text))

        '*****************************
        'Destructing the parameters database object variable.
        '*****************************
        objParameterToRead = Nothing

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'validatesa
    'This function will validate the SA
    'Arguments we are passing the SA text box
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        ' Rider checks run only when the ADBR rider is ticked and the base sum assured is
        ' positive; otherwise the amount is accepted. The rider amount must not exceed the base
        ' sum assured and must lie between dMinADBRSA and dMaxADBRSA, and zero is rejected. Each
        ' failure shows its message and returns False.
        If chkPODRider2.Checked Then

            If Integer.Parse(txtPODSumAssured.Text) > 0 Then
                If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                    MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), Me.StrProductName)
                    Return False
                End If

                If Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0 Then
                    MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, Me.StrProductName)
                    Return False

                End If

                If Integer.Parse(txtBox.Text) > dMaxADBRSA Then
                    MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, Me.StrProductName)
                    Return False
                End If


            End If


        End If

        Return True


    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++
    'Validating the input data
    'This will call the CalcModalPremium function which will populate the LifeGuardPremium, WOPRPremium, ADBRPremium Variables
    '++++++++++++++++++++++++++++++++++++++++++++++
    Public Overloads Overrides Function ValidateInputData() As Boolean

        'This is the function in PoP which validates the fields.
        If objFrmProduct.ValidateBasicInput Then
            ' Exit Function leaves the Boolean result at its default of False, so a True from
            ' ValidateBasicInput makes this function return False without any further checks.
            Exit Function
        End If

        ' The checks run in order and stop at the first failure, which shows a message and in most
        ' cases focuses the control at fault.
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age", Me.StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Age > iMaxAge Then
            MessageBox.Show("Invalid Age", Me.StrProductName, MessageBoxButtons.OK)
            Return False


        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", Me.StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False

        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", Me.StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()

            Return False

        ElseIf Integer.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, Me.StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()

            Return False

        ElseIf Integer.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, Me.StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()

            Return False

        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            ' The ECS city is required only in Monthly-ECS mode, and the "Select" placeholder
            ' counts as empty.
            MessageBox.Show("Please Select the ECS City", Me.StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()

            Return False

        ElseIf txtPODSumAssured.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured ", Me.StrProductName)
            txtPODSumAssured.Focus()

            Return False

        ElseIf chkPODRider2.Checked = True And txtPODRiderAmountCover2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", Me.StrProductName)
            txtPODRiderAmountCover2.Focus()

            Return False

        ElseIf (Integer.Parse(cmbPODTermofIllustration.Text) + Integer.Parse(Age)) > iMaxMaturityAge Then
            MessageBox.Show("(Age + Term) should be less than  " & iMaxMaturityAge, Me.StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False

        ElseIf ValidateSA(txtPODRiderAmountCover2) = False Then
            Return False

        ElseIf CalcModalPremium() = False Then
            ' CalcModalPremium runs with messages on and shows its own message when it fails. As
            ' well as validating the premium, it fills the premium, tax and first-installment
            ' fields, so it has to run after the field checks above.
            Return False


        ElseIf Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then
            ' The back date is checked last, after the arrears that depend on it have already been
            ' computed.
            Return False

        Else

            Return True

        End If

    End Function

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Name       :EDRiders
    ' Parameter  : 
    ' Return     :  None
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Sub EDRiders()

    End Sub


#End Region

#Region "Form Events"

    ''' <summary>
    ''' When the ADBR rider box loses focus with the rider ticked, a valid amount refreshes the
    ''' upfront figures.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODRiderAmountCover2.Validated
        If chkPODRider2.Checked And ValidateSA(CType(eventSender, TextBox)) Then PopulateUpfront()
    End Sub

    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODRiderAmountCover2.TextChanged
        ' With the rider unticked, the checkbox handler sets this box to 0, and that change
        ' refreshes the upfront figures when the age is in range.
        If Not chkPODRider2.Checked AndAlso Integer.Parse(txtPODRiderAmountCover2.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
    End Sub

    Private Sub chkFRDRider_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPODRider2.CheckedChanged

        ' Ticking the ADBR rider makes its amount editable and tabbable. Unticking it locks the
        ' box and resets it to 0, which raises TextChanged.
        If chkPODRider2.Checked Then
            txtPODRiderAmountCover2.ReadOnly = False
            txtPODRiderAmountCover2.TabStop = True
        Else
            txtPODRiderAmountCover2.ReadOnly = True
            txtPODRiderAmountCover2.Text = "0"
            txtPODRiderAmountCover2.TabStop = False
        End If
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODSumAssured.Validated

        ' Each validated base sum assured is copied to rider cover 1, and the upfront figures are
        ' recomputed.
        txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        PopulateUpfront()

    End Sub

    Private Sub txtNumeric_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtPODRiderAmountCover2.KeyPress

        Dim iKeyAscii As Integer
        iKeyAscii = Asc(eventArgs.KeyChar)

        ' Handled is set to the result of onlynumber, so the keystroke is discarded whenever
        ' onlynumber returns True.
        eventArgs.Handled = onlynumber(iKeyAscii)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtPODRiderAmountCover2.TextChanged
        ' Both amount boxes share this handler. A blank box is set to 0 through late binding under
        ' Option Strict Off. That raises TextChanged once more, this time with non-empty text, so
        ' the repetition stops there.
        If Object.Equals(eventSender.Text, String.Empty) Then
            eventSender.Text = 0 'if blank put 0 . textchanged event will be fired again
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The QPE report is generated for the current product form from the QPE_TRAD template.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        'Only in this condition we need to send the ecs city
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            ' The ECS city index is passed on only when blnShowDeleteButton is False and the mode
            ' is Monthly-ECS. The payment mode is passed on whenever blnShowDeleteButton is False.
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' The ECS city controls appear only for Monthly-ECS. If no city is chosen, the first one
        ' is preselected, which also raises cmbPODECSCity_SelectedIndexChanged.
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

        'Only in this condition we need to send the payment mode
        If blnShowDeleteButton = False Then
            ' For SP, the payment mode passed on is always Yearly, whatever the combo shows.
            If cmbPODProductType.Text.ToUpper = "SP" Then
                BaseProdPaymentMode = "Yearly"
            Else
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If

        ' The upfront figures are refreshed only once loading is complete and LoadEXE is set, so
        ' changes made while the form is being filled do not start a calculation.
        If LoadComplete = True And LoadEXE Then PopulateUpfront()

    End Sub

    Private Sub cmbPODProductType_SelectedIndexChanged1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODProductType.SelectedIndexChanged

        ' ProductChange runs first, then the same load guard as in the payment mode handler
        ' decides whether to refresh.
        ProductChange()
        If LoadComplete = True And LoadEXE Then PopulateUpfront()

    End Sub

    Private Sub cmbPODProductType_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODProductType.Validated
        ' Switching to SP while blnShowDeleteButton is False makes the product form update its
        ' payment mode.
        If cmbPODProductType.Text.ToUpper = "SP" And blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Private Sub LifeGuard_Disposed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Disposed
        ' The parameter reference is cleared on disposal. CalcModalPremium clears it only on its
        ' last line, which its early Return False exits skip.
        objParameterToRead = Nothing
    End Sub

#End Region

End Class
