' Drives a child-plan premium illustration form from its controls. The load handler fills the
' dropdowns, reads product limits and the staff discount from EBIParameters, and sets defaults.
' Until it sets LoadComplete, CalcModalPremium returns without computing anything.
' CalcModalPremium turns sum assured, payment mode, age, gender and term into a base premium
' through a rate table, then adds the optional rider premiums, taxes, non-standard age proof
' charges and backdated arrears with interest. It stores the results in shared fields before
' calling AllocateUpfrontValues. The payment-mode, rider and text-box handlers keep the inputs
' consistent, so each later calculation reads valid text.
Option Explicit On

Imports System
Imports System.math

Partial Public Class SmartKidRegularPremium
    Inherits LAProducts.Product

    ''' <summary>
    ''' LoadComplete stays False for the whole load, because setting the controls below raises their
    ''' events. CalcModalPremium exits early while the flag is False.
    ''' </summary>
    Private Sub SmartKidRegularPremium_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Declaration of Variables
        Dim intCount As Integer

        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        ' The life-assured section is refreshed only when blnSetData is set. Without it, Age and
        ' Gender keep whatever values they already had.
        If blnSetData Then
            'Load basic variables
            UpdateLASection()
        End If

        cmbSalesChannel.Items.Clear()
        ' Which sales-channel list is shown depends on B_OBTERO_SaleChannel. Index 0, selected
        ' further down, is therefore "OBTERO Bank" rather than "Proprietary" when that flag is
        ' set.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        'Load parameters from EBIParameters for Smart Kid Regular Premium
        objParameterToRead = New EBIParameters
        dStaffDiscount = objParameterToRead.getValueForSArray("SKRP_StaffDiscount", 0)
        ' The discount is stored as a multiplier, not a rate. For example, a parameter of 0.05
        ' becomes 0.95, and staff premiums are multiplied by it later.
        dStaffDiscount = 1 - dStaffDiscount

        iMaxAge = objParameterToRead.getValueForSArray("SKRP_MaxParentAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("SKRP_MinParentAge", 0)
        dMinADBRSA = objParameterToRead.getValueForSArray("SKRP_MinRiderADBR", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("SKRP_MaxRiderADBR", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("SKRP_MinRiderIBR", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("SKRP_MaxRiderIBR", 0)
        iMinAP = objParameterToRead.getValueForSArray("SKRP_MinAP", 0)

        cmbSalesChannel.SelectedIndex = 0 'Proprietary
        'Load minimum and maximum ages for enterting EDR Riders
        intMinRiderEntryAge = 20
        ' These fixed bounds of 20 to 60 are compared against Age by EDRiders and
        ' chkFRDRider_CheckedChanged to decide whether riders 2 to 4 can be used.
        intMaxRiderEntryAge = 60

        cmbPODAgeofChildAtEntry.Items.Clear()
        ' The child's entry age runs from 0 to 12.
        For intCount = 0 To 12
            cmbPODAgeofChildAtEntry.Items.Add(intCount)
        Next intCount
        cmbPODAgeofChildAtEntry.SelectedIndex = 0

        cmbPODAgeofChildatMaturity.Items.Clear()
        ' The maturity age runs from 22 to 25, so the term derived below ranges from 10 (22 - 12)
        ' to 25 (25 - 0).
        For intCount = 22 To 25
            cmbPODAgeofChildatMaturity.Items.Add(intCount)
        Next
        cmbPODAgeofChildatMaturity.SelectedIndex = 0

        ' The term is maturity age minus entry age. With both defaults at index 0 this gives 22 -
        ' 0 = 22.
        txtPODTermofIllustration.Text = Integer.Parse(cmbPODAgeofChildatMaturity.Text) - (Integer.Parse(cmbPODAgeofChildAtEntry.Text))


        cmbPODBenefitofIllustration.Items.Clear()
        cmbPODBenefitofIllustration.Items.Add("Option 1")
        cmbPODBenefitofIllustration.Items.Add("Option 2")
        cmbPODBenefitofIllustration.SelectedIndex = 0

        cmbPODParentsGender.SelectedIndex = 0

        ' Selecting index 0 can raise cmbPODPaymentMode_SelectedIndexChanged. That handler calls
        ' Set_AnnualPremium, but it skips PopulateUpfront because LoadComplete is still False.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0

        'Load LA Payment Details
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Only one year, three years before the current year, is added here.
        cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 3)

        'Calculate the premium
        Set_AnnualPremium()
        ' EDRiders enables or unchecks riders by age first. The CheckedChanged call then makes the
        ' sum-assured boxes read-only or editable to match.
        EDRiders()
        chkFRDRider_CheckedChanged(sender, e) 'To disable/ enable corresponding textboxes
        ' Setting the text raises txtNumeric_TextChanged. Rider 1 then mirrors the basic sum
        ' assured and term, and its coverage age is term plus Age, e.g. 22 + 35 = 57.
        txtPODSumAssured.Text = "200000"
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = txtPODTermofIllustration.Text
        txtFRDRiderCoverageAge1.Text = CStr(Integer.Parse(txtPODTermofIllustration.Text) + CInt(Age))

        ' From this point on, CalcModalPremium performs its calculation.
        LoadComplete = True

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
    End Sub

    Overrides Sub AgeorPCDChange()

    End Sub

    ''' <summary>
    ''' Returns True, including when it exits early before load completes. It returns False only
    ''' after showing a message, when the annual premium is at or below iMinAP or sum assured
    ''' divided by annual premium is under 10. Even in those cases all amounts are still computed
    ''' and allocated.
    ''' </summary>
    Private Function CalcModalPremium() As Boolean

        'Declaration of Variables
        Dim dPaymentMonth As Integer

        Dim intELTAge As Integer

        Dim objParamClass As EBIParameters

        Dim intRiderTerm As Double

        CalcModalPremium = True

        Dim Premium_Offered As Double
        Dim intRider_Age As Integer
        Dim dServiceTaxrate, dEducationTaxrate As Double

        'Check if valid values are present
        If LoadComplete = False Then
            Exit Function
        End If

        objParameterToRead = Nothing
        objParameterToRead = New EBIParameters

        ' Every component is reset first. A rider that is not selected, or a failed maturity-age
        ' check, therefore contributes zero rather than a stale value.
        dPremiumAmount = 0
        dAbrAmount = 0
        dAdbrAmount = 0
        dIbrAmount = 0
        dServiceTax = 0
        dEduCess = 0

        ' The term is recomputed from the age combos, so a change of child age takes effect
        ' without any other event.
        txtPODTermofIllustration.Text = Integer.Parse(cmbPODAgeofChildatMaturity.Text) - Integer.Parse(cmbPODAgeofChildAtEntry.Text)
        iTerm = Integer.Parse(txtPODTermofIllustration.Text)

        iAge = CInt(Age)

        'Calculate the Premium

        If Not txtPODSumAssured.Text = "" And IsNumeric(txtPODSumAssured.Text) Then

            txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
            ' Maturity age (age plus term) may not exceed 70. For example, 50 + 22 = 72 shows the
            ' message and leaves the base premium at 0.
            If ((iAge + iTerm) > 70) Then
                MessageBox.Show(" Greater than Maximum Maturity Age", StrProductName)
            Else

                ' The volume discount, in rate units per thousand, is banded: up to 199999 gives
                ' 0, 200000 to 499999 gives 1, and 500000 to 30000000 gives 2. A value outside
                ' these bands leaves iVolume_Discount unchanged.
                If (Double.Parse(txtPODSumAssured.Text) >= 0) And (Double.Parse(txtPODSumAssured.Text) <= 199999) Then
                    iVolume_Discount = 0
                ElseIf (Double.Parse(txtPODSumAssured.Text) >= 200000) And (Double.Parse(txtPODSumAssured.Text) <= 499999) Then
                    iVolume_Discount = 1
                ElseIf (Double.Parse(txtPODSumAssured.Text) >= 500000) And (Double.Parse(txtPODSumAssured.Text) <= 30000000) Then
                    iVolume_Discount = 2
                End If

                ' Each mode sets a percentage discount, the fraction of the annual premium paid
                ' per instalment, and the number of instalments a year. The listed monthly modes
                ' get -5, which is a 5% loading. Any other mode text, such as Monthly-ECS, gets 0%
                ' at the monthly factor.
                If cmbPODPaymentMode.Text = "Yearly" Then
                    iModal_Discount = 3
                    dModal_Adjust_Factor = 1
                    iPremium_Frequency = 1
                ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                    iModal_Discount = 1
                    dModal_Adjust_Factor = 0.5
                    iPremium_Frequency = 2
                ElseIf cmbPODPaymentMode.Text = "Quarterly" Then
                    iModal_Discount = 0
                    dModal_Adjust_Factor = 0.25
                    iPremium_Frequency = 4
                ElseIf cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                    iModal_Discount = -5
                    dModal_Adjust_Factor = 0.083333
                    iPremium_Frequency = 12
                Else
                    iModal_Discount = 0
                    dModal_Adjust_Factor = 0.083333
                    iPremium_Frequency = 12
                End If

                intELTAge = iAge
                txtFRDRiderCoverageTerm1.Text = CStr(iTerm)
                txtFRDRiderCoverageAge1.Text = CStr(iTerm + iAge)

                ' Females are rated two years younger in the rate table.
                If Gender.ToUpper = "FEMALE" Then
                    intELTAge = intELTAge - 2
                End If
                objParamClass = New EBIParameters
                ' The base rate per thousand of sum assured is looked up with age as the row and
                ' term as the column.
                dBasePremium = objParamClass.getValueByRowColLookup("SKRP_PremiumRatesBase", CShort(intELTAge), CShort(iTerm))

                ' In the monthly branches the volume discount is subtracted before the modal
                ' adjustment. In the other branches it is subtracted after, and for staff after
                ' the staff multiplier. Example: 200000 yearly, non-staff, rate 50 gives 200 × (50
                ' × 0.97 − 1) × 1 = 9500. The same policy on Monthly-Cheque gives 200 × 49 × 1.05
                ' × 0.083333 ≈ 857.50.
                If Staff = True Then
                    If cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                        dPremiumAmount = ((Double.Parse(txtPODSumAssured.Text) / 1000) * (dBasePremium - iVolume_Discount) * (1 - (IIf(IsNothing(iModal_Discount), 0, iModal_Discount) / 100))) * dModal_Adjust_Factor
                    Else
                        dPremiumAmount = ((Double.Parse(txtPODSumAssured.Text) / 1000) * ((dBasePremium * (1 - (IIf(IsNothing(iModal_Discount), 0, iModal_Discount) / 100)) * dStaffDiscount) - iVolume_Discount)) * dModal_Adjust_Factor
                    End If
                Else
                    If cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                        dPremiumAmount = ((Double.Parse(txtPODSumAssured.Text) / 1000) * (dBasePremium - iVolume_Discount) * (1 - (IIf(IsNothing(iModal_Discount), 0, iModal_Discount) / 100))) * dModal_Adjust_Factor
                    Else
                        dPremiumAmount = ((Double.Parse(txtPODSumAssured.Text) / 1000) * ((dBasePremium * (1 - (IIf(IsNothing(iModal_Discount), 0, iModal_Discount) / 100))) - iVolume_Discount)) * dModal_Adjust_Factor
                    End If
                End If
                dPremiumAmount = dPremiumAmount

                If (dPremiumAmount * iPremium_Frequency) <= 8400 Then
                End If

                ' The rider term is capped so the rider ends by age 65. For example, age 50 with
                ' term 22 gives a rider term of 15.
                If ((iAge + iTerm) >= 65) Then
                    intRiderTerm = 65 - iAge
                Else
                    intRiderTerm = iTerm
                End If

                ' Below a 10-year rider term no income-benefit rate is read, so the income benefit
                ' rider premium works out to zero.
                If intRiderTerm < (10) Then
                    dIncomeBenefit = 0
                Else
                    objParamClass = New EBIParameters
                    dIncomeBenefit = objParamClass.getValueByRowColLookup("SKRP_PremiumRatesFIBR", CShort(intELTAge), CShort(intRiderTerm))
                End If
            End If

        End If
        'Calculate the ADBRAT SA
        intRider_Age = (iAge + iTerm) - objParameterToRead.getValueForSArray("SKRP_RiderExitAge", 0)
        ' The value is clamped so it never goes below zero.
        If intRider_Age < 0 Then
            intRider_Age = 0
        End If
        'Calculate the Accidental Death Benefit Rider Premium
        If Not txtFRDRiderSumAssured2.Text = "" And chkFRDRider2.Checked = True Then
            txtFRDRiderCoverageTerm2.Text = 14
            txtFRDRiderCoverageAge2.Text = CStr(14 + iAge)
            If Staff = True Then
                dAdbrAmount = ((Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (((System.Math.Round(CDbl("1.35") * 100, 0)) / 100) * dStaffDiscount * dModal_Adjust_Factor))
            Else
                dAdbrAmount = ((Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (((System.Math.Round(CDbl("1.35") * 100, 0)) / 100) * dModal_Adjust_Factor))
            End If
            dAdbrAmount = System.Math.Round(dAdbrAmount)
        Else
            dAdbrAmount = 0
        End If


        'Calculate the Accidental Disability Rider Premium
        If Not txtFRDRiderCoverageTerm3.Text = "" And chkFRDRider3.Checked = True Then
            txtFRDRiderCoverageTerm3.Text = 14
            txtFRDRiderCoverageAge3.Text = CStr(14 + iAge)
            If Staff = True Then
                dAbrAmount = (Double.Parse(txtFRDRiderSumAssured3.Text) * (0.8 * dStaffDiscount)) / 1000 / (iPremium_Frequency)
            Else
                dAbrAmount = (Double.Parse(txtFRDRiderSumAssured3.Text) * (0.8)) / 1000 / (iPremium_Frequency)
            End If
            dAbrAmount = System.Math.Round(dAbrAmount)
        Else
            dAbrAmount = 0
        End If


        'Calculate the Income Benefit Rider Premium
        If Not txtFRDRiderSumAssured4.Text = "" And chkFRDRider4.Checked = True Then
            txtFRDRiderCoverageTerm4.Text = 14
            txtFRDRiderCoverageAge4.Text = CStr(14 + iAge)
            If Staff = True Then
                dIbrAmount = ((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (dIncomeBenefit * dStaffDiscount * dModal_Adjust_Factor))
            Else
                dIbrAmount = ((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (dIncomeBenefit * dModal_Adjust_Factor))
            End If

            dServiceTax = dIbrAmount * 0.12
            dIbrAmount = System.Math.Round(dIbrAmount)
        Else
            dIbrAmount = 0
        End If

        ' The number of months the proposal date lies in the past drives the arrear branch below.
        dPaymentMonth = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        ' The riders are already rounded here, while the base premium is not.
        dFinalPremium = dAdbrAmount + dAbrAmount + dIbrAmount + dPremiumAmount

        dServiceTaxrate = 0.03
        dEducationTaxrate = 0.03

        dServiceTax = 0
        dEduCess = 0

        ' Non-standard age proof charges apply only when AgeProofType accepts the chosen proof.
        ' They are priced on the mode and on the integer sum assured.
        If AgeProofType(AgeProof) Then
            dNSAPCharges = dNonStdAgeProofCharges(cmbPODPaymentMode.Text, Long.Parse(txtPODSumAssured.Text))
        Else
            dNSAPCharges = 0
        End If

        If NoServiceTax = True Then
            dServiceTax = 0 'UpfrontServAmt
            dEduCess = 0 'UpfrontEduCess
        Else
            ' Service tax is 3% of base plus age-proof charges, and 12% of the riders; education
            ' cess is 3% of that tax. Example: 9500 with no riders and no charges gives tax 285
            ' and cess Round(8.55) = 9.
            dServiceTax = System.Math.Round(((dPremiumAmount + dNSAPCharges) * dServiceTaxrate) + ((dAdbrAmount + dAbrAmount + dIbrAmount) * 0.12))
            dEduCess = System.Math.Round(dEducationTaxrate * dServiceTax)

        End If

        ' Two totals are kept: the one without the non-standard age proof charges (WOXRT) and the
        ' one with them (XRT).
        dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess 'Upfronttotalpremium

        dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess 'UpfrontTotalPremWithXRT

        Premium_Offered = dFinalPremium

        ' For a backdated date the arrear premium includes the age-proof charges when they apply.
        ' Half-yearly counts one instalment of tax arrear, while other modes multiply by the
        ' months. With no arrear amount, interest is charged on the offered premium instead.
        If dPaymentMonth <> 0 Then
            'Status of Premium Recd
            If AgeProofType(AgeProof) Then
                'Premium Arrear
                dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium + dNSAPCharges, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            Else
                dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            End If

            If dPremiumArrear <> 0 Then
                If Not cmbPODPaymentMode.Text = "Half-Yearly" Then
                    'ST and EC At the time of illustration
                    dSTEduCessArrear = System.Math.Round((dServiceTax + dEduCess)) * dPaymentMonth
                    'Interest At the time of illustration
                    dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                Else
                    'ST and EC At the time of illustration
                    dSTEduCessArrear = System.Math.Round((dServiceTax + dEduCess)) * 1
                    'Interest At the time of illustration
                    dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
            Else
                dSTEduCessArrear = 0
                dInterestAmount = InterestAmt(Premium_Offered, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            End If
        Else
            dPremiumArrear = 0
            dSTEduCessArrear = 0
            dInterestAmount = InterestAmt(Premium_Offered, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        End If

        ' The first instalment for each total adds the arrear premium, tax arrear and interest to
        ' the regular modal total.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        ' The minimum check uses the annual equivalent of the base premium only, without riders or
        ' taxes.
        If CalcAnnualPremium(dPremiumAmount) <= iMinAP Then
            MessageBox.Show("Annual premium has to be greater than or equal to Rs. " & iMinAP, StrProductName)
            CalcModalPremium = False
        End If
        ' Allocation runs even when a check above has failed, so the displayed values always
        ' reflect the latest inputs.
        AllocateUpfrontValues()

        ' The sum assured must be at least ten times the annual base premium. For example, 200000
        ' / 9500 ≈ 21 passes.
        If (Double.Parse(txtPODSumAssured.Text) / CalcAnnualPremium(dPremiumAmount)) < 10 Then
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            CalcModalPremium = False
        End If

        objParameterToRead = Nothing

    End Function

    ''' <summary>
    ''' For this product, repopulating the term means only re-evaluating rider eligibility by age.
    ''' </summary>
    Overrides Sub PopulateTerm()
        EDRiders()
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The chosen ECS city is recorded only for the base product, marked by the delete button
        ' being hidden, and only in Monthly-ECS mode.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The city picker is visible only for Monthly-ECS, where it defaults to the first city. In
        ' every other mode it is cleared so no stale city remains.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            cmbPODECSCity.SelectedIndex = -1
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        Set_AnnualPremium()

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

        ' The upfront amounts are repopulated only after load has finished and when LoadEXE is
        ' set.
        If LoadComplete And LoadEXE Then
            'Calculate the Premium
            PopulateUpfront()
        End If

    End Sub


    Private Sub EDRiders()

        ' Riders 2 to 4 are available only for an Age from 20 to 60 inclusive. Unchecking them
        ' outside that range raises CheckedChanged, which zeroes their fields.
        If (Integer.Parse(CStr(Age)) >= intMinRiderEntryAge) And (Integer.Parse(CStr(Age)) <= intMaxRiderEntryAge) Then

            chkFRDRider2.Enabled = True 'Addl Death Benefit Rider
            chkFRDRider3.Enabled = True
            chkFRDRider4.Enabled = True 'Income Benefit Rider

        Else

            chkFRDRider2.Enabled = False 'Addl Death Benefit Rider
            chkFRDRider3.Enabled = False
            chkFRDRider4.Enabled = False 'Income Benefit Rider

            chkFRDRider2.Checked = False 'Addl Death Benefit Rider
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False 'Income Benefit Rider

        End If

    End Sub

    ''' <summary>
    ''' The handler re-evaluates all three riders whichever box raised the event. An unchecked rider
    ''' is reset to "0" and made read-only. A checked rider becomes editable only when Age is within
    ''' the entry range.
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider4.CheckedChanged

        'ADBR Rider
        If chkFRDRider2.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSumAssured2.ReadOnly = False
                txtFRDRiderSumAssured2.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured2.ReadOnly = True
            txtFRDRiderSumAssured2.Text = "0"
            txtFRDRiderCoverageAge2.Text = "0"
            txtFRDRiderCoverageTerm2.Text = "0"
            txtFRDRiderSumAssured2.TabStop = False

        End If

        'ABR Rider
        If chkFRDRider3.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSumAssured3.ReadOnly = False
                txtFRDRiderSumAssured3.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured3.ReadOnly = True
            txtFRDRiderSumAssured3.Text = "0"
            txtFRDRiderCoverageAge3.Text = "0"
            txtFRDRiderCoverageTerm3.Text = "0"
            txtFRDRiderSumAssured3.TabStop = False
        End If

        'IBR Rider
        If chkFRDRider4.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSumAssured4.ReadOnly = False
                txtFRDRiderSumAssured4.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured4.ReadOnly = True
            txtFRDRiderSumAssured4.Text = "0"
            txtFRDRiderCoverageAge4.Text = "0"
            txtFRDRiderCoverageTerm4.Text = "0"
            txtFRDRiderSumAssured4.TabStop = False
        End If

    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, _
    txtFRDRiderSumAssured2.KeyPress, _
    txtFRDRiderSumAssured3.KeyPress, _
    txtFRDRiderSumAssured4.KeyPress

        ' Setting Handled to the result of onlynumber suppresses the key whenever that function
        ' returns True.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, _
    txtFRDRiderSumAssured2.TextChanged, _
    txtFRDRiderSumAssured3.TextChanged, _
    txtFRDRiderSumAssured4.TextChanged
        ' An emptied box is set back to 0, so the Double.Parse calls in CalcModalPremium always
        ' receive a number. The resulting second TextChanged event finds non-empty text and stops.
        If Object.Equals(sender.Text, String.Empty) Then

            sender.Text = 0
        End If
    End Sub
End Class
