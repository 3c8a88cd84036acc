' Builds a year-by-year benefit illustration for this product from the form's inputs and stores it
' in dTempEBI_HSFS5, one row per policy year from the entry age up to age 100. EBI_Generate5 walks
' the years in order. For each year it works out the charge columns: initial, annual, insurance
' before and after the vesting age, and total. It then projects two fund-value views that differ
' only in their growth factor, 1.06 for view 1 and 1.1 for view 2. Each view carries its balances
' from year to year and keeps its first five years' charges and fund values in its own Hashtable,
' which year 5 reads back to set a floor on the RGF fund. Charge tables come from an EBIParameters
' instance.
Partial Public Class HSFutureSecure
    Inherits Product



    Sub EBI_Generate5()
        Dim eb As EBIParameters
        eb = New EBIParameters
        Dim CustName As String
        CustName = FirstName & " " & LastName
        Dim i As Integer
        i = CInt(Age)


        Dim year As Short
        Dim insuranceChargesFBHC As Double
        Dim insuranceChargesChild1 As Double
        Dim insuranceChargesChild2 As Double
        Dim insuranceChargesChild3 As Double
        Dim insuranceChargesForHProtector As Double
        Dim insLifeCycleCharge As Double
        Dim totalCharges As Double
        Dim RGFPercentageChargeLifeCycle As Double
        Dim quotePremium As Double
        Dim BasicPremium As Double
        Dim RGF_FV1 As Double
        Dim Fund_FV1 As Double
        Dim ITRiderCharges_FV1 As Double
        Dim RGFFundValue As Double
        Dim FixedFundValue As Double
        Dim AccRGFFundValue As Double
        Dim AccFixedFundValue As Double
        Dim AccTotalFundValue As Double
        Dim AccRGFFundValue2 As Double
        Dim AccFixedFundValue2 As Double
        Dim AccTotalFundValue2 As Double
        Dim RGFFundValue5 As Double
        Dim FuturevalueOtherCharges5 As Double
        Dim ChargesFMC2 As Double
        Dim ChargesFMC3 As Double
        Dim ChargesFMC4 As Double
        Dim ChargesFMC5 As Double
        Dim dic As System.Collections.Hashtable
        Dim dic2 As System.Collections.Hashtable
        Dim intMaxPTY As Integer
        Dim intPremPayingTermInYrs As Integer
        Dim intPolicyYrs As Integer
        Dim intVestingAge As Integer
        Dim dblGoiYr As Double
        Dim dblGoiYr2 As Double
        Dim bRiderPremium As Boolean
        Dim bRiderPremium2 As Boolean
        Dim PremPayingTerm As Short
        Dim dChildrens As Double
        Dim intGenderType As Short
        Dim intyear As Integer

        'Initialization

        quotePremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        BasicPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        ' Both rider flags start True and are only re-tested from year 4, so years 1 to 3 always
        ' get the full charge and fund calculation in both views.
        bRiderPremium = True
        bRiderPremium2 = True

        ITRiderCharges_FV1 = 0
        RGF_FV1 = 0
        Fund_FV1 = 0
        RGFFundValue = 0
        FixedFundValue = 0
        AccRGFFundValue = 0
        AccFixedFundValue = 0
        AccTotalFundValue = 0
        AccRGFFundValue2 = 0
        AccFixedFundValue2 = 0
        AccTotalFundValue2 = 0
        RGFFundValue5 = 0
        FuturevalueOtherCharges5 = 0
        ChargesFMC2 = 0
        ChargesFMC3 = 0
        ChargesFMC4 = 0
        ChargesFMC5 = 0
        dic = New Hashtable
        dic2 = New Hashtable

        dblGoiYr = 0
        dblGoiYr2 = 0
        insuranceChargesFBHC = 0
        insuranceChargesForHProtector = 0
        insLifeCycleCharge = 0
        totalCharges = 0
        intPremPayingTermInYrs = 0
        intVestingAge = Integer.Parse(cmbVestingAge.Text)
        ' This is based on the main life's age even when i is later raised to the spouse age. For
        ' example, Age 30 gives 70 here, while a 40-year-old spouse gives only 60 policy years.
        intMaxPTY = CInt(100 - Age)
        dChildrens = 0

        'If spouse age is more than main life then selected spouse age is taken 
        'for generating the table
        If chkSpouse.Checked = True And intSpouseAge > Age Then
            i = intSpouseAge

        Else
            i = CInt(Age)


        End If
        ' Example: i = 35 gives 65 policy years and, with vesting age 60, a 25-year term. A
        ' vesting age at or below i makes every year count as after vesting.
        intPolicyYrs = 100 - i
        intPremPayingTermInYrs = intVestingAge - i
        ' ReDim discards any earlier table. The upper bound leaves one spare row past the last
        ' year the loop writes.
        ReDim dTempEBI_HSFS5(intPolicyYrs, 29)

        ' PremPayingTerm is the annual limit at vesting in units of 100000, capped at 25 and then
        ' reduced by 1 to serve as a lookup key. For example, 1500000 gives 15 then 14, and
        ' 3000000 caps to 25 then 24. CType to Short rounds a fractional unit to the nearest whole
        ' number, ties to even.
        If Double.Parse(txtAnnualLimitatVesting.Text) / 100000 <= 25 Then
            PremPayingTerm = CType(Double.Parse(txtAnnualLimitatVesting.Text) / 100000, Short)
        Else
            PremPayingTerm = 25
        End If
        PremPayingTerm = PremPayingTerm - 1

        Dim NoOfYear As Integer = 1
        ' Years must run in order, because each year reads the previous row and the running
        ' balances left by the year before.
        For year = NoOfYear To intPolicyYrs
            If year > 3 Then
                ' Index year - 2 is the previous policy year's row. From year 4, view 1 continues
                ' only if last year's total fund (column 13) reached 1.1 times the premium, so a
                ' premium of 10000 needs 11000. A failing year writes 0 to column 13, so with a
                ' positive premium every later year fails too.
                If dTempEBI_HSFS5(year - 2, 13) >= quotePremium * 1.1 Then
                    bRiderPremium = True
                Else
                    bRiderPremium = False
                End If
            End If
            If year > 3 Then
                ' Same test for view 2, against its total fund in column 16.
                If dTempEBI_HSFS5(year - 2, 16) >= quotePremium * 1.1 Then
                    bRiderPremium2 = True
                Else
                    bRiderPremium2 = False
                End If
            End If
            'Policy YEar
            dTempEBI_HSFS5(year - 1, 0) = year

            'Age Attained At The End Of The Year
            dTempEBI_HSFS5(year - 1, 1) = year + i - 1

            'Annual Premium
            dTempEBI_HSFS5(year - 1, 2) = quotePremium

            'Annual Limit up to Vesting Age
            If year <= intPremPayingTermInYrs And quotePremium <> 0 And cmbOption.Text = "Yes" Then
                ' Filled only within the premium term, with a nonzero premium and the option set
                ' to "Yes".
                dTempEBI_HSFS5(year - 1, 3) = Double.Parse(txtAnnualLimit.Text)
            Else
                dTempEBI_HSFS5(year - 1, 3) = 0
            End If

            'Exceeding the Vesting Age
            If year > intPremPayingTermInYrs And quotePremium <> 0 Then

                ' Filled from the first year after the term onward.
                dTempEBI_HSFS5(year - 1, 4) = Double.Parse(txtAnnualLimitatVesting.Text)
            Else
                dTempEBI_HSFS5(year - 1, 4) = 0
            End If
            'Initial Charges
            dblGoiYr = eb.getInitialChargesForHSFS(dTempEBI_HSFS5(year - 1, 2), year)
            ' The unrounded dblGoiYr feeds the totals, and only the table cell is rounded.
            dTempEBI_HSFS5(year - 1, 5) = Math.Round(dblGoiYr, 0)

            'Annual Charges Other Than Insurance Charges
            If year <= intMaxPTY And quotePremium <> 0 Then
                ' A flat 1191.24 while within 100 minus the main life's age; the cell shows 1191.
                dblGoiYr2 = 1191.24
            Else
                dblGoiYr2 = 0
            End If
            dTempEBI_HSFS5(year - 1, 6) = Math.Round(dblGoiYr2)

            ' 1 for Male, 2 for any other Gender, and 3 whenever a spouse age is set, even with
            ' chkSpouse unchecked. This is the row key for the FBHC table.
            If intSpouseAge = 0 Then
                If Gender = "Male" Then
                    intGenderType = 1
                Else
                    intGenderType = 2
                End If
            Else
                intGenderType = 3
            End If

            If year <= intPremPayingTermInYrs And quotePremium <> 0 And cmbOption.Text = "Yes" Then

                ' A child is charged while under 25 at the start of the year (age + year - 1). A
                ' child age of 0 is skipped, leaving that child's charge at 0.
                If intChild1Age <> 0 Then
                    If (intChild1Age + year - 1) < 25 Then
                        insuranceChargesChild1 = eb.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        insuranceChargesChild1 = 0
                    End If
                End If
                If intChild2Age <> 0 Then
                    If (intChild2Age + year - 1) < 25 Then
                        insuranceChargesChild2 = eb.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        insuranceChargesChild2 = 0
                    End If
                End If
                If intChild3Age <> 0 Then
                    If (intChild3Age + year - 1) < 25 Then
                        insuranceChargesChild3 = eb.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        insuranceChargesChild3 = 0
                    End If
                End If


                ' The main-life charge by gender type and attained age, plus each child's charge,
                ' all scaled by 1.103. For example, 2000 + 500 gives 2757.5.
                insuranceChargesFBHC = (eb.getValueLookUp("HSFS_InsuranceChargesFBHC", intGenderType, dTempEBI_HSFS5(year - 1, 1)) + insuranceChargesChild1 + insuranceChargesChild2 + insuranceChargesChild3) * 1.103

            Else
                insuranceChargesFBHC = 0
            End If

            'Insurance Charges For FB and HC Rider
            dTempEBI_HSFS5(year - 1, 7) = Math.Round(insuranceChargesFBHC)

            'If main life is older than the spouse take the attained age, else the spouse age
            intyear = 0
            If Age > intSpouseAge Then
                intyear = dTempEBI_HSFS5(year - 1, 1)
            Else
                intyear = intSpouseAge
            End If


            'Insurance Charges applicable after the Vesting Age
            If year > intPremPayingTermInYrs And quotePremium <> 0 Then
                ' After the term, charges key on PremPayingTerm and attained age. The spouse
                ' charge is added when chkSpouse is checked, and each checked child under 25 adds
                ' the child charge found at key 25.
                insuranceChargesForHProtector = eb.getValueLookUp("HSFS_InsuranceChargesPI", PremPayingTerm, dTempEBI_HSFS5(year - 1, 1))

                If chkSpouse.Checked = True Then
                    insuranceChargesForHProtector = insuranceChargesForHProtector + eb.getValueLookUp("HSFS_InsuranceChargesSpouse", PremPayingTerm, dTempEBI_HSFS5(year - 1, 1))

                End If
                If chkChild1.Checked = True And (intChild1Age + year - 1) < 25 Then
                    insuranceChargesForHProtector = insuranceChargesForHProtector + eb.getValueLookUp("HSFS_ChildHealthInsuranceCharg", PremPayingTerm, 25)

                End If
                If chkChild2.Checked = True And (intChild2Age + year - 1) < 25 Then
                    insuranceChargesForHProtector = insuranceChargesForHProtector + eb.getValueLookUp("HSFS_ChildHealthInsuranceCharg", PremPayingTerm, 25)

                End If
                If chkChild3.Checked = True And (intChild3Age + year - 1) < 25 Then
                    insuranceChargesForHProtector = insuranceChargesForHProtector + eb.getValueLookUp("HSFS_ChildHealthInsuranceCharg", PremPayingTerm, 25)

                End If

                ' Scaled by 1.103 and by 1.006 for each 100000 of limit above 2500000. A limit of
                ' 3000000 gives 1.006^5, about 1.0304; limits up to 2500000 leave a factor of 1.
                insuranceChargesForHProtector = insuranceChargesForHProtector * 1.103 * (1.006 ^ Math.Max(Double.Parse(txtAnnualLimitatVesting.Text) / 100000 - 25, 0))
            Else
                insuranceChargesForHProtector = 0


            End If
            dTempEBI_HSFS5(year - 1, 8) = Math.Round(insuranceChargesForHProtector)

            'INSURANCE CHARGES OTHER THAN INITIAL CHARGES AND ANNUAL CHARGES
            insLifeCycleCharge = (insuranceChargesFBHC + insuranceChargesForHProtector) * (1.05 ^ (year - 1))
            ' The value above compounds both insurance charges by 5% for each year after the
            ' first, so year 3 multiplies by 1.1025.
            dTempEBI_HSFS5(year - 1, 9) = Math.Round(insLifeCycleCharge)
            'Total Charges
            totalCharges = dblGoiYr + dblGoiYr2 + insLifeCycleCharge
            ' totalCharges stays unrounded and is what each view deducts below. Because this
            ' column is rounded separately, it can differ from the sum of columns 5, 6 and 9.
            dTempEBI_HSFS5(year - 1, 10) = Math.Round(totalCharges)

            'Storing the Charges Other Than FMC in Each year
            If year <= 5 Then
                ' Kept for years 1 to 5 only. Year 5's RGF floor reads ChargesOtherThanFMC5, so it
                ' must be stored here before the fund step later in that same year.
                dic("ChargesOtherThanFMC" & CStr(year)) = totalCharges
            End If
            'Storing the Charges Other Than FMC in Each year (second view)
            If year <= 5 Then
                ' Charges do not depend on growth, so dic2 gets the same totals for view 2.
                dic2("ChargesOtherThanFMC" & CStr(year)) = totalCharges
            End If

            'fund Management Charges
            If year > 100 - Age Or quotePremium = 0 Then
                ' No fund management charge past 100 minus the main life's age, or when the
                ' premium is zero.
                RGFPercentageChargeLifeCycle = 0
            Else
                If cmbPODPortfolioStratergy.Text = "Fixed Based" Then
                    ' The Fixed Based rate comes from sumProduct over the four FRD fields and the
                    ' rates 0.015, 0.01, 0.0075 and 0.0075, then divided by 100.
                    RGFPercentageChargeLifeCycle = sumProduct(Double.Parse(txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                    RGFPercentageChargeLifeCycle = RGFPercentageChargeLifeCycle / 100
                Else
                    ' For any other strategy, the rate is looked up by attained age.
                    RGFPercentageChargeLifeCycle = eb.getValueLookUp("HSFS_LifeCycleBasedFMC", 1, year + i - 1)
                End If
            End If



            'ITRider
            If bRiderPremium = True Then

                If chkRGF.Checked = True And year <= 5 Then
                    If year = 1 Then
                        ' In year 1 the RGF rider charge is 1.5% of premium less charges, grown by
                        ' 1.06 and scaled by 1.103. For example, net 90000 gives 0.015 * 90000 *
                        ' 1.06 * 1.103 ≈ 1578.39.
                        RGF_FV1 = 0.015 * (AccRGFFundValue + quotePremium - totalCharges) * 1.06 * 1.103
                    Else
                        ' Later years deduct from the RGF balance only its share of the charges:
                        ' charges times RGF balance over (total + premium - charges). No premium
                        ' is added to RGF after year 1.
                        RGF_FV1 = 0.015 * (AccRGFFundValue - totalCharges * AccRGFFundValue / (AccTotalFundValue + quotePremium - totalCharges)) * 1.06 * 1.103
                    End If
                End If
                ' When RGF is chosen, all of year 1's net premium goes to RGF, so the fixed-fund
                ' part is 0.
                If chkRGF.Checked = True And year = 1 Then

                    Fund_FV1 = 0
                Else
                    ' The base is the fixed balance in years 1 to 5, or the whole previous total
                    ' afterwards, plus premium. From it the code deducts charges times (base +
                    ' premium - charges) over (total + premium - charges). The base is then grown
                    ' by 1.06 and multiplied by the FMC rate and 1.103.
                    Fund_FV1 = (IIf(year <= 5, AccFixedFundValue, AccTotalFundValue) + quotePremium - totalCharges * (IIf(year <= 5, AccFixedFundValue, AccTotalFundValue) + quotePremium - totalCharges) / (AccTotalFundValue + quotePremium - totalCharges)) * 1.06 * RGFPercentageChargeLifeCycle * 1.103

                End If
                ' RGF_FV1 may still hold an earlier year's value, so it is counted only while RGF
                ' is chosen and the year is 5 or less.
                ITRiderCharges_FV1 = IIf(chkRGF.Checked = True And year <= 5, RGF_FV1 + Fund_FV1, Fund_FV1)

            Else
                ITRiderCharges_FV1 = 0
            End If
            dTempEBI_HSFS5(year - 1, 11) = System.Math.Round(ITRiderCharges_FV1)
            'RGF Apart Of ITRider
            If bRiderPremium = True Then
                ' Sums the unrounded parts, so it can differ from adding the rounded cells.
                dTempEBI_HSFS5(year - 1, 12) = System.Math.Round(dblGoiYr + dblGoiYr2 + insLifeCycleCharge + ITRiderCharges_FV1)
            Else
                dTempEBI_HSFS5(year - 1, 12) = 0
            End If

            'Fund Values and Total Fund Values View 1
            If bRiderPremium = True Then
                If chkRGF.Checked = True And year <= 5 Then


                    Select Case year
                        Case 1 To 4

                            If year = 1 Then
                                ' The year 1 RGF fund is premium less all charges, grown by 1.06
                                ' and multiplied by 0.983455. For example, net 90000 gives about
                                ' 93821.61.
                                RGFFundValue = (AccRGFFundValue + quotePremium - totalCharges) * 1.06 * 0.983455
                            Else
                                RGFFundValue = (AccRGFFundValue - totalCharges * AccRGFFundValue / (AccTotalFundValue + quotePremium - totalCharges)) * 1.06 * 0.983455
                            End If

                        Case 5
                            ' Year 5 grows the RGF balance as in years 2 to 4, then compares it
                            ' with a floor built from stored values.
                            RGFFundValue5 = (AccRGFFundValue - totalCharges * AccRGFFundValue / (AccTotalFundValue + quotePremium - totalCharges)) * 1.06 * 0.983455
                            ' This reads RGFFV1 to RGFFV4 and TotalFV1 to TotalFV4 from years 1 to
                            ' 4, plus charges for years 1 to 5. Each year up to 5 writes those
                            ' keys in both branches, so all exist here. Hashtable items are
                            ' Object, so this arithmetic is late-bound.
                            ChargesFMC2 = quotePremium - dic("ChargesOtherThanFMC1") - (dic("ChargesOtherThanFMC2") * dic("RGFFV1")) / (dic("TotalFV1") + (quotePremium - dic("ChargesOtherThanFMC2")))
                            ChargesFMC3 = (dic("ChargesOtherThanFMC3") * dic("RGFFV2")) / (dic("TotalFV2") + (quotePremium - dic("ChargesOtherThanFMC3")))
                            ChargesFMC4 = (dic("ChargesOtherThanFMC4") * dic("RGFFV3")) / (dic("TotalFV3") + (quotePremium - dic("ChargesOtherThanFMC4")))
                            ChargesFMC5 = (dic("ChargesOtherThanFMC5") * dic("RGFFV4")) / (dic("TotalFV4") + (quotePremium - dic("ChargesOtherThanFMC5")))

                            ' The floor is 1.469 times ChargesFMC2 less ChargesFMC3, ChargesFMC4
                            ' and ChargesFMC5. The year 5 RGF value becomes the larger of this
                            ' floor and the grown balance.
                            FuturevalueOtherCharges5 = 1.469 * (ChargesFMC2 - ChargesFMC3 - ChargesFMC4 - ChargesFMC5)
                            RGFFundValue = System.Math.Max(RGFFundValue5, FuturevalueOtherCharges5)
                    End Select
                End If
                If year = 1 And chkRGF.Checked = True Then
                    FixedFundValue = 0
                Else
                    ' Uses the same base as the rider charge, grown by 1.06 and reduced by FMC
                    ' rate times 1.103. For example, an FMC rate of 0.01 keeps 0.98897 of the
                    ' grown base.
                    FixedFundValue = (IIf(year <= 5, AccFixedFundValue, AccTotalFundValue) + quotePremium - totalCharges * ((IIf(year <= 5, AccFixedFundValue, AccTotalFundValue) + quotePremium - totalCharges) / (AccTotalFundValue + quotePremium - totalCharges))) * 1.06 * (1 - RGFPercentageChargeLifeCycle * 1.103)
                End If
                'RGF Funds
                If year <= 5 Then

                    dic("RGFFV" & CStr(year)) = RGFFundValue

                End If

                'Fixed Based Fund Value
                If year <= 5 Then

                    dic("FixedFV" & CStr(year)) = FixedFundValue
                End If
                ' After year 5 the carried RGF balance is 0. Year 6 takes its base from the
                ' previous total, which still holds year 5's RGF, so that amount moves into the
                ' fixed fund.
                AccRGFFundValue = IIf(year <= 5, RGFFundValue, 0)
                AccFixedFundValue = FixedFundValue
                AccTotalFundValue = IIf(year <= 5, RGFFundValue, 0) + FixedFundValue
                'RGF AND FIXED BASED FUND AFTER UPLIFT


                dTempEBI_HSFS5(year - 1, 13) = System.Math.Max(System.Math.Round(AccTotalFundValue), 0)
                'RGF Funds
                If year <= 5 Then

                    ' These rewrite the same values stored just above.
                    dic("RGFFV" & CStr(year)) = RGFFundValue

                End If

                'Fixed Based Fund Value
                If year <= 5 Then

                    dic("FixedFV" & CStr(year)) = FixedFundValue
                End If
                'Total Value of V1 For renewing each year.
                If year <= 5 Then

                    dic("TotalFV" & CStr(year)) = AccTotalFundValue
                End If
            Else
                ' View 1 lapses for this year and all balances reset to 0. The five-year keys are
                ' still written so that year 5 finds them.
                RGFFundValue = 0
                FixedFundValue = 0
                AccRGFFundValue = 0
                AccFixedFundValue = 0
                AccTotalFundValue = 0
                ' Writing 0 here makes next year's rider test fail unless the premium is 0.
                dTempEBI_HSFS5(year - 1, 13) = System.Math.Round(AccTotalFundValue)
                'RGF Funds
                If year <= 5 Then

                    dic("RGFFV" & CStr(year)) = RGFFundValue

                End If

                'Fixed Based Fund Value
                If year <= 5 Then

                    dic("FixedFV" & CStr(year)) = FixedFundValue
                End If
                'Total Value of V1 For renewing each year.
                If year <= 5 Then

                    dic("TotalFV" & CStr(year)) = AccTotalFundValue
                End If
            End If

            'ITRider 2
            If bRiderPremium2 = True Then

                ' View 2 repeats view 1 with growth 1.1 instead of 1.06, using its own balances
                ' and dic2. It reuses the scratch variables RGF_FV1, Fund_FV1, RGFFundValue and
                ' FixedFundValue, overwriting view 1's values.
                If chkRGF.Checked = True And year <= 5 Then

                    If year = 1 Then

                        ' For example, net 90000 gives 0.015 * 90000 * 1.1 * 1.103 ≈ 1637.96.
                        RGF_FV1 = 0.015 * (AccRGFFundValue2 + quotePremium - totalCharges) * 1.1 * 1.103


                    Else

                        RGF_FV1 = 0.015 * (AccRGFFundValue2 - totalCharges * AccRGFFundValue2 / (AccTotalFundValue2 + quotePremium - totalCharges)) * 1.1 * 1.103

                    End If
                End If
                If chkRGF.Checked = True And year = 1 Then

                    Fund_FV1 = 0
                Else

                    ' Same base and charge share as view 1, grown by 1.1 instead.
                    Fund_FV1 = (IIf(year <= 5, AccFixedFundValue2, AccTotalFundValue2) + quotePremium - totalCharges * (IIf(year <= 5, AccFixedFundValue2, AccTotalFundValue2) + quotePremium - totalCharges) / (AccTotalFundValue2 + quotePremium - totalCharges)) * 1.1 * RGFPercentageChargeLifeCycle * 1.103

                End If
                ITRiderCharges_FV1 = IIf(chkRGF.Checked = True And year <= 5, RGF_FV1 + Fund_FV1, Fund_FV1)

            Else
                ITRiderCharges_FV1 = 0




            End If

            ' View 2 rider charge, parallel to column 11.
            dTempEBI_HSFS5(year - 1, 14) = System.Math.Round(ITRiderCharges_FV1)

            'RGF Apart Of ITRider 2
            If bRiderPremium2 = True Then
                dTempEBI_HSFS5(year - 1, 15) = System.Math.Round(dblGoiYr + dblGoiYr2 + insLifeCycleCharge + ITRiderCharges_FV1)

            Else
                dTempEBI_HSFS5(year - 1, 15) = 0
            End If

            'Fund Values and Total Fund Values View 2
            If bRiderPremium2 = True Then


                ' Without RGF, RGFFundValue is not recomputed here. It is then 0, since it only
                ' takes nonzero values inside the RGF branches.
                If chkRGF.Checked = True And year <= 5 Then
                    Select Case year
                        Case 1 To 4

                            If year = 1 Then

                                ' For example, net 90000 gives 90000 * 1.1 * 0.983455 ≈ 97362.05.
                                RGFFundValue = (AccRGFFundValue2 + quotePremium - totalCharges) * 1.1 * 0.983455
                            Else

                                RGFFundValue = (AccRGFFundValue2 - totalCharges * AccRGFFundValue2 / (AccTotalFundValue2 + quotePremium - totalCharges)) * 1.1 * 0.983455
                            End If
                        Case 5
                            ' The year 5 floor for view 2 reads only dic2's stored values.
                            RGFFundValue5 = (AccRGFFundValue2 - totalCharges * AccRGFFundValue2 / (AccTotalFundValue2 + quotePremium - totalCharges)) * 1.1 * 0.983455
                            ChargesFMC2 = quotePremium - dic2("ChargesOtherThanFMC1") - (dic2("ChargesOtherThanFMC2") * dic2("RGFFV1")) / (dic2("TotalFV1") + (quotePremium - dic2("ChargesOtherThanFMC2")))
                            ChargesFMC3 = (dic2("ChargesOtherThanFMC3") * dic2("RGFFV2")) / (dic2("TotalFV2") + (quotePremium - dic2("ChargesOtherThanFMC3")))
                            ChargesFMC4 = (dic2("ChargesOtherThanFMC4") * dic2("RGFFV3")) / (dic2("TotalFV3") + (quotePremium - dic2("ChargesOtherThanFMC4")))
                            ChargesFMC5 = (dic2("ChargesOtherThanFMC5") * dic2("RGFFV4")) / (dic2("TotalFV4") + (quotePremium - dic2("ChargesOtherThanFMC5")))
                            FuturevalueOtherCharges5 = 1.469 * (ChargesFMC2 - ChargesFMC3 - ChargesFMC4 - ChargesFMC5)
                            RGFFundValue = System.Math.Max(RGFFundValue5, FuturevalueOtherCharges5)
                    End Select


                End If
                If year = 1 And chkRGF.Checked = True Then
                    FixedFundValue = 0
                Else
                    ' Same fixed-fund step as view 1, grown by 1.1.
                    FixedFundValue = (IIf(year <= 5, AccFixedFundValue2, AccTotalFundValue2) + quotePremium - totalCharges * ((IIf(year <= 5, AccFixedFundValue2, AccTotalFundValue2) + quotePremium - totalCharges) / (AccTotalFundValue2 + quotePremium - totalCharges))) * 1.1 * (1 - RGFPercentageChargeLifeCycle * 1.103)

                End If
                'RGF Funds
                If year <= 5 Then
                    dic2("RGFFV" & CStr(year)) = RGFFundValue
                End If
                'Fixed Based Fund Value
                If year <= 5 Then

                    dic2("FixedFV" & CStr(year)) = FixedFundValue
                End If
                ' Same roll-forward as view 1: from year 6 the RGF balance folds into the fixed
                ' fund.
                AccRGFFundValue2 = IIf(year <= 5, RGFFundValue, 0)
                AccFixedFundValue2 = FixedFundValue
                AccTotalFundValue2 = IIf(year <= 5, RGFFundValue, 0) + FixedFundValue


                ' Floored at 0. Next year's bRiderPremium2 test reads this cell.
                dTempEBI_HSFS5(year - 1, 16) = System.Math.Max(System.Math.Round(AccTotalFundValue2), 0)
                'RGF Funds
                If year <= 5 Then
                    dic2("RGFFV" & CStr(year)) = RGFFundValue
                End If
                'Fixed Based Fund Value
                If year <= 5 Then

                    dic2("FixedFV" & CStr(year)) = FixedFundValue
                End If
                'V2 total Fund Value 
                If year <= 5 Then
                    dic2("TotalFV" & CStr(year)) = AccTotalFundValue2
                End If
            Else
                ' View 2 lapses for this year. Zero balances keep every later test failing while
                ' the premium is positive.
                RGFFundValue = 0
                FixedFundValue = 0
                AccTotalFundValue2 = 0
                AccRGFFundValue2 = 0
                AccFixedFundValue2 = 0
                AccTotalFundValue2 = 0

                ' Writing 0 here fails next year's view 2 rider test unless the premium is 0.
                dTempEBI_HSFS5(year - 1, 16) = System.Math.Round(AccTotalFundValue2)
                'RGF Funds
                If year <= 5 Then
                    dic2("RGFFV" & CStr(year)) = RGFFundValue
                End If
                'Fixed Based Fund Value
                If year <= 5 Then

                    dic2("FixedFV" & CStr(year)) = FixedFundValue
                End If
                'V2 total Fund Value 
                If year <= 5 Then
                    dic2("TotalFV" & CStr(year)) = AccTotalFundValue2
                End If

            End If
        Next

    End Sub


End Class
