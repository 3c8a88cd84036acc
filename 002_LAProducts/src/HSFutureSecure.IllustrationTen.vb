' Builds a year-by-year illustration table in dTempEBI_HSFS10 and keeps the life-assured section
' of the form in step with user edits. EBI_Generate10 reads premium, limits, ages and options from
' the form and prices each year's charges through EBIParameters lookups. It then rolls two fund
' values forward, one grown by 1.06 and one by 1.1, with an optional split into an open-market and
' a fixed portion for the first five years. Each year reads the previous year's results, so rows
' must be filled in order. The LA field handlers pass edits on through ChangeInLASection only when
' TabIndex is 1, while UpdateLASection loads stored values into those fields and locks them.
Partial Public Class HSFutureSecure
    Inherits Product

    ''' <summary>
    ''' Fills one row per year, at row counter2 − 1, for columns 0–16. Columns 11–13 hold the 1.06
    ''' account (deduction, charges plus deduction, fund value) and columns 14–16 hold the same for
    ''' the 1.1 account. The carried values rgf3/rgf4/FundValRGF and rgf3_1/rgf4_1/FundValRGF1 link
    ''' each year to the one before, and the two Hashtables keep each account's first five years for
    ''' the year-5 floor.
    ''' </summary>
    Sub EBI_Generate10()
        Dim FBHCChild1, FBHCChild2, FBHCChild3 As Double
        Dim objEBIHSFS As New EBIParameters
        Dim strName As String = FirstName & " " & LastName
        Dim Age As Integer = CInt(Me.Age)
        'Updating Table 12
        Dim PremPriorAds As Double = Convert.ToDouble(txtPODAnnualPremium.Text)
        'Updating Table 13B
        Dim CAPremium As Double = Convert.ToDouble(txtPODAnnualPremium.Text)
        Dim b1 As Boolean = True
        Dim b2 As Boolean = True
        Dim ChargesOtherThanFMC As Double
        Dim counter2 As Short
        Dim chargesReducingOpenMarket, chargesReducingFixed As Double
        Dim ChargesOtherThanFMC1, ChargesOtherThanFMC2, ChargesOtherThanFMC3, ChargesOtherThanFMC4 As Double
        Dim multiplier1, multiplier2 As Double
        Dim rgf1, rgf2, rgf3, rgf4, rgf3_1, rgf4_1 As Double
        Dim FundValRGF, FundValRGF1, GrossRGFGrowth As Double
        Dim htYearValues As New Hashtable(), htYearValues_1 As New Hashtable()
        Dim ProductCharges, GetEBICharges, GetFBHCCharges, GetPermanentInsuranceCharges, GetAdditionalRiderCharges As Double
        Dim FundValuersGuralntedGrowth As Double
        Dim intAge1 As Integer
        Dim MortalityStartAge As Integer
        Dim intPSAge As Integer
        ' Int32.Parse throws if the vesting age text is not a whole number.
        Dim ei_vestingAge As Int32 = Int32.Parse(cmbVestingAge.Text)
        Dim colValF As Short
        Dim colValGLI As Short

        ' Bounds the EBI rider charge years by the life assured's own age, even when Age below is
        ' switched to the spouse's.
        Dim EndVestingAge As Integer = 100 - Me.Age

        ' With a spouse chosen, the table runs on the older of the two; for example, life assured
        ' 35 and spouse 40 give Age 40.
        If chkSpouse.Checked = True And intSpouseAge > (Me.Age) Then
            Age = intSpouseAge
        Else
            Age = CInt(Me.Age)
        End If

        ' Number of years in the table; for example, Age 35 gives 65 years, covering ages 35 to
        ' 99.
        intAge1 = 100 - Age
        ' Years before vesting; for example, vesting at 60 with Age 35 gives 25. Years 1–25 then
        ' carry column 3 and FBHC charges, and year 26 onward carries column 4 and permanent
        ' insurance charges.
        MortalityStartAge = ei_vestingAge - Age
        ' Rows run 0 to intAge1 and columns 0 to 29. The loop writes rows 0 to intAge1 − 1 and
        ' columns 0 to 16, and leaves the rest at zero.
        ReDim dTempEBI_HSFS10(intAge1, 29)

        ' Lookup column from the at-vesting limit in units of 100,000, capped at 25 and then
        ' lowered by one. For example, 1,500,000 gives 15 and then 14. Storing the quotient in a
        ' Short rounds it to a whole number.
        If Double.Parse(txtAnnualLimitatVesting.Text) / 100000 <= 25 Then
            colValGLI = Double.Parse(txtAnnualLimitatVesting.Text) / 100000
        Else
            colValGLI = 25
        End If
        colValGLI = colValGLI - 1   'As FuturePlus Secure have the GLI values at (colValGLI-1) once the vesting Age is deducted at column DI_GROUP. 

        For counter2 = 1 To intAge1
            ' From year 4, account 1 stays live only if last year's fund value (row counter2 − 2)
            ' is at least 110% of the premium. Once an account fails, its fund value becomes 0, so
            ' with a nonzero premium it fails every later check. Years 1–3 keep the starting True.
            If counter2 > 3 Then
                If dTempEBI_HSFS10(counter2 - 2, 13) >= CAPremium * 1.1 Then
                    b1 = True
                Else
                    b1 = False
                End If
            End If

            If counter2 > 3 Then
                If dTempEBI_HSFS10(counter2 - 2, 16) >= CAPremium * 1.1 Then
                    b2 = True
                Else
                    b2 = False
                End If
            End If

            ' Column 0 is the year, column 1 the age in that year and column 2 the premium.
            dTempEBI_HSFS10(counter2 - 1, 0) = counter2
            dTempEBI_HSFS10(counter2 - 1, 1) = counter2 + Age - 1
            dTempEBI_HSFS10(counter2 - 1, 2) = PremPriorAds


            'To Calclate SA at Each Year
            If counter2 <= MortalityStartAge And Not CAPremium = 0 And cmbOption.Text = "Yes" Then
                dTempEBI_HSFS10(counter2 - 1, 3) = Double.Parse(Me.txtAnnualLimit.Text)
            Else
                dTempEBI_HSFS10(counter2 - 1, 3) = 0
            End If
            If counter2 > MortalityStartAge And Not CAPremium = 0 Then
                dTempEBI_HSFS10(counter2 - 1, 4) = Double.Parse(Me.txtAnnualLimitatVesting.Text)
            Else
                dTempEBI_HSFS10(counter2 - 1, 4) = 0
            End If
            'Product Charges
            ProductCharges = objEBIHSFS.getInitialChargesForHSFS(dTempEBI_HSFS10(counter2 - 1, 2), counter2)
            ' Initial product charge from the premium and the year number. It is rounded only for
            ' display; the unrounded value feeds the totals below.
            dTempEBI_HSFS10(counter2 - 1, 5) = Math.Round(ProductCharges, 0)
            'EBI Rider
            If counter2 <= EndVestingAge And CAPremium <> 0 Then GetEBICharges = 1191.24 Else GetEBICharges = 0
            dTempEBI_HSFS10(counter2 - 1, 6) = Math.Round(GetEBICharges)
            ' FBHC lookup column: with no spouse age set, 1 for male and 2 otherwise; 3 whenever
            ' the spouse age is nonzero.
            If intSpouseAge = 0 Then
                If Gender = "Male" Then
                    colValF = 1
                Else
                    colValF = 2
                End If
            Else
                colValF = 3
            End If
            'FBHC
            If counter2 <= MortalityStartAge And Not CAPremium = 0 And cmbOption.Text = "Yes" Then
                ' FBHC applies only before vesting, with a premium and option Yes. Each child adds
                ' the first child charge entry while that child's age in the year is under 25.
                ' Comparing an Integer with Nothing compares it with 0, so only a nonzero child
                ' age is tested.
                If intChild1Age <> Nothing Then
                    If intChild1Age + counter2 - 1 < 25 Then FBHCChild1 = objEBIHSFS.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0) Else FBHCChild1 = 0
                End If
                If intChild2Age <> Nothing Then
                    If intChild2Age + counter2 - 1 < 25 Then FBHCChild2 = objEBIHSFS.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0) Else FBHCChild2 = 0
                End If
                If intChild3Age <> Nothing Then
                    If intChild3Age + counter2 - 1 < 25 Then FBHCChild3 = objEBIHSFS.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0) Else FBHCChild3 = 0
                End If
                ' The base FBHC charge is looked up by colValF and the current age from column 1;
                ' the sum is then scaled by 1.103.
                GetFBHCCharges = (objEBIHSFS.getValueLookUp("HSFS_InsuranceChargesFBHC", colValF, dTempEBI_HSFS10(counter2 - 1, 1)) + FBHCChild1 + FBHCChild2 + FBHCChild3) * 1.103
            Else
                GetFBHCCharges = 0
            End If
            dTempEBI_HSFS10(counter2 - 1, 7) = Math.Round(GetFBHCCharges)
            intPSAge = 0
            If Me.Age > intSpouseAge Then intPSAge = dTempEBI_HSFS10(counter2 - 1, 1) Else intPSAge = intSpouseAge
            ' After vesting, the permanent insurance charge is looked up by colValGLI and current
            ' age, with the spouse and under-25 children added. The child lookup uses a fixed row
            ' value of 25. The total is scaled by 1.103 and by 1.006 for each 100,000 of
            ' at-vesting limit above 2,500,000; for example, 3,000,000 gives 1.006^5 ≈ 1.0304.
            If counter2 > MortalityStartAge And Not CAPremium = 0 Then
                GetPermanentInsuranceCharges = objEBIHSFS.getValueLookUp("HSFS_InsuranceChargesPI", colValGLI, dTempEBI_HSFS10(counter2 - 1, 1))
                If chkSpouse.Checked = True Then
                    GetPermanentInsuranceCharges = GetPermanentInsuranceCharges + objEBIHSFS.getValueLookUp("HSFS_InsuranceChargesSpouse", colValGLI, dTempEBI_HSFS10(counter2 - 1, 1))
                End If
                If chkChild1.Checked = True And intChild1Age + counter2 - 1 < 25 Then GetPermanentInsuranceCharges = GetPermanentInsuranceCharges + objEBIHSFS.getValueLookUp("HSFS_ChildHealthInsuranceCharg", colValGLI, 25)
                If chkChild2.Checked = True And intChild2Age + counter2 - 1 < 25 Then GetPermanentInsuranceCharges = GetPermanentInsuranceCharges + objEBIHSFS.getValueLookUp("HSFS_ChildHealthInsuranceCharg", colValGLI, 25)
                If chkChild3.Checked = True And intChild3Age + counter2 - 1 < 25 Then GetPermanentInsuranceCharges = GetPermanentInsuranceCharges + objEBIHSFS.getValueLookUp("HSFS_ChildHealthInsuranceCharg", colValGLI, 25)
                GetPermanentInsuranceCharges = GetPermanentInsuranceCharges * 1.103 * Math.Pow(1.006, Math.Max(Double.Parse(txtAnnualLimitatVesting.Text) / 100000 - 25, 0))
            Else
                GetPermanentInsuranceCharges = 0
            End If
            dTempEBI_HSFS10(counter2 - 1, 8) = Math.Round(GetPermanentInsuranceCharges)

            'Additional Rider Charges
            GetAdditionalRiderCharges = (GetFBHCCharges + GetPermanentInsuranceCharges) * Math.Pow(1.1, (counter2 - 1))
            dTempEBI_HSFS10(counter2 - 1, 9) = Math.Round(GetAdditionalRiderCharges)
            ' Total charges before the fund deduction. This unrounded figure drives both account
            ' projections.
            ChargesOtherThanFMC = ProductCharges + GetEBICharges + GetAdditionalRiderCharges
            dTempEBI_HSFS10(counter2 - 1, 10) = Math.Round(ChargesOtherThanFMC)
            ' Years 1–5 store their totals in both tables as ChargesOtherThanFMC1–5. The year-5
            ' entry must be stored here, before the year-5 floor below reads it.
            If counter2 <= 5 Then
                htYearValues("ChargesOtherThanFMC" & counter2) = ChargesOtherThanFMC
            End If

            If counter2 <= 5 Then htYearValues_1("ChargesOtherThanFMC" & counter2) = ChargesOtherThanFMC

            ' Rate applied to the fixed portion. It is zero beyond 100 minus the life assured's
            ' age or with no premium. For Fixed Based it is sumProduct of the four allocation
            ' fields and the rates 0.015, 0.01, 0.0075 and 0.0075, divided by 100; otherwise it is
            ' an age lookup in the life cycle table.
            If counter2 > 100 - Me.Age Or CAPremium = 0 Then
                FundValuersGuralntedGrowth = 0
            Else
                If Me.cmbPODPortfolioStratergy.Text = "Fixed Based" Then
                    FundValuersGuralntedGrowth = sumProduct(Double.Parse(Me.txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                    FundValuersGuralntedGrowth = FundValuersGuralntedGrowth / 100
                Else
                    FundValuersGuralntedGrowth = objEBIHSFS.getValueLookUp("HSFS_LifeCycleBasedFMC", 1, counter2 + Age - 1)
                End If
            End If

            If b1 = True Then

                'RGF until 5 years     (RGF APR 8 + FV compounded by actual IRR and 1.46% of FV Always.)
                If chkRGF.Checked = True And counter2 <= 5 Then
                    ' With RGF, years 1–5 take 1.5% × 1.103 of the open-market portion after
                    ' growth. Year 1 starts that portion from premium less charges; later years
                    ' start from rgf3 less charges scaled by rgf3 over FundValRGF plus premium
                    ' less charges. For example, premium 100,000 and charges 20,000 give 0.015 ×
                    ' 80,000 × 1.06 × 1.103 ≈ 1,403.
                    If counter2 = 1 Then
                        rgf1 = 0.015 * (rgf3 + CAPremium - ChargesOtherThanFMC) * 1.06 * 1.103   'Changes For Nigeria
                    Else
                        rgf1 = 0.015 * (rgf3 - ChargesOtherThanFMC * rgf3 / (FundValRGF + CAPremium - ChargesOtherThanFMC)) * 1.06 * 1.103 'Changes for Nigeria
                    End If
                End If

                'RGF after 5 years
                If chkRGF.Checked = True And counter2 = 1 Then
                    rgf2 = (0) 'Changes For Nigeria
                Else
                    ' The fixed base is rgf4 in years 1–5 and the whole FundValRGF afterwards. The
                    ' premium is added, and the charges are taken off scaled by that base plus
                    ' premium over FundValRGF plus premium less charges. The deduction is base ×
                    ' 1.06 × rate × 1.103. With RGF it is 0 in year 1, because the fixed portion
                    ' starts only in year 2.
                    rgf2 = (IIf(counter2 <= 5, rgf4, FundValRGF) + CAPremium - ChargesOtherThanFMC * (IIf(counter2 <= 5, rgf4, FundValRGF) + CAPremium - ChargesOtherThanFMC) / (FundValRGF + CAPremium - ChargesOtherThanFMC)) * 1.06 * FundValuersGuralntedGrowth * 1.103 'rgf1 and rgf2 changed for nigeria (Omitted Interest Rate)
                End If

                ' The open-market deduction is added only while RGF applies, that is, in years
                ' 1–5.
                GrossRGFGrowth = IIf(chkRGF.Checked = True And counter2 <= 5, rgf1 + rgf2, rgf2)

            Else
                GrossRGFGrowth = 0
            End If
            dTempEBI_HSFS10(counter2 - 1, 11) = Math.Round(GrossRGFGrowth)

            ' Column 12 is all charges plus this year's deduction, or 0 once the account has
            ' failed.
            If b1 = True Then dTempEBI_HSFS10(counter2 - 1, 12) = Math.Round(ProductCharges + GetEBICharges + GetAdditionalRiderCharges + GrossRGFGrowth) Else dTempEBI_HSFS10(counter2 - 1, 12) = 0

            'Projection Table Rate 
            If b1 = True Then
                ' The open-market value uses the same base as rgf1 × 1.06 × 0.983455. Since
                ' 0.983455 = 1 − 0.015 × 1.103, this equals base × 1.06 less rgf1; the example
                ' above gives 84,800 − 1,403 = 83,397.
                If chkRGF.Checked = True And counter2 <= 5 Then
                    Select Case counter2 - 1
                        Case 0, 1, 2, 3
                            If counter2 = 1 Then
                                chargesReducingOpenMarket = (rgf3 + CAPremium - ChargesOtherThanFMC) * 1.06 * 0.983455   'Changes For Nigeria
                            Else
                                chargesReducingOpenMarket = (rgf3 - ChargesOtherThanFMC * rgf3 / (FundValRGF + CAPremium - ChargesOtherThanFMC)) * 1.06 * 0.983455   'Changes For Nigeria
                            End If
                        ' In year 5 the open-market value is the larger of the normal roll-forward
                        ' and a floor. The floor is 1.469 times the premium, less year-1 charges,
                        ' less each of years 2–5's charges scaled by the prior year's RGFFV over
                        ' that year's TotalFV plus premium less charges.
                        Case 4
                            multiplier1 = (rgf3 - ChargesOtherThanFMC * rgf3 / (FundValRGF + CAPremium - ChargesOtherThanFMC)) * 1.06 * 0.983455
                            ChargesOtherThanFMC1 = CAPremium - htYearValues("ChargesOtherThanFMC1") - htYearValues("ChargesOtherThanFMC2") * htYearValues("RGFFV1") / (htYearValues("TotalFV1") + (CAPremium - htYearValues("ChargesOtherThanFMC2")))
                            ChargesOtherThanFMC2 = htYearValues("ChargesOtherThanFMC3") * htYearValues("RGFFV2") / (htYearValues("TotalFV2") + (CAPremium - htYearValues("ChargesOtherThanFMC3")))
                            ChargesOtherThanFMC3 = htYearValues("ChargesOtherThanFMC4") * htYearValues("RGFFV3") / (htYearValues("TotalFV3") + (CAPremium - htYearValues("ChargesOtherThanFMC4")))
                            ChargesOtherThanFMC4 = htYearValues("ChargesOtherThanFMC5") * htYearValues("RGFFV4") / (htYearValues("TotalFV4") + (CAPremium - htYearValues("ChargesOtherThanFMC5")))
                            multiplier2 = 1.469 * (ChargesOtherThanFMC1 - ChargesOtherThanFMC2 - ChargesOtherThanFMC3 - ChargesOtherThanFMC4)
                            chargesReducingOpenMarket = Math.Max(multiplier1, multiplier2)
                    End Select
                End If

                ' Fixed portion: the same base as rgf2 × 1.06 × (1 − rate × 1.103), which equals
                ' base × 1.06 less rgf2. With RGF it is 0 in year 1, so the first premium sits
                ' wholly in the open-market portion.
                If counter2 = 1 And chkRGF.Checked = True Then chargesReducingFixed = 0 Else chargesReducingFixed = ((IIf(counter2 <= 5, rgf4, FundValRGF) + CAPremium - ChargesOtherThanFMC * ((IIf(counter2 <= 5, rgf4, FundValRGF) + CAPremium - ChargesOtherThanFMC) / (FundValRGF + CAPremium - ChargesOtherThanFMC))) * 1.06) * (1 - (FundValuersGuralntedGrowth) * 1.103) 'Changes for Nigeria
                If counter2 <= 5 Then
                    htYearValues("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues("FixedFV" & counter2) = chargesReducingFixed
                End If
                ' After year 5 rgf3 becomes 0. The open-market value is not lost, because it is
                ' already in FundValRGF, which becomes the next fixed base.
                rgf3 = IIf(counter2 <= 5, chargesReducingOpenMarket, 0)
                rgf4 = chargesReducingFixed
                ' Total fund value. Column 13 shows it rounded and floored at 0, and the next
                ' year's b1 check reads that column.
                FundValRGF = IIf(counter2 <= 5, chargesReducingOpenMarket, 0) + chargesReducingFixed
                dTempEBI_HSFS10(counter2 - 1, 13) = Math.Max(Math.Round(FundValRGF), 0)
                ' TotalFV can be stored only once FundValRGF is known. The year-5 floor needs
                ' RGFFV and TotalFV for years 1–4.
                If counter2 <= 5 Then
                    htYearValues("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues("FixedFV" & counter2) = chargesReducingFixed
                    htYearValues("TotalFV" & counter2) = FundValRGF
                End If
            Else
                ' A failed account resets all its carried values, so it stays at 0 and stores
                ' zeros for the floor lookups.
                chargesReducingOpenMarket = 0
                chargesReducingFixed = 0

                rgf3 = 0
                rgf4 = 0
                FundValRGF = 0
                dTempEBI_HSFS10(counter2 - 1, 13) = Math.Round(FundValRGF)

                If counter2 <= 5 Then
                    htYearValues("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues("FixedFV" & counter2) = chargesReducingFixed
                    htYearValues("TotalFV" & counter2) = FundValRGF
                End If

            End If

            'Fund Value of A/c 2
            If b2 = True Then
                'RGF until 5 years     (RGF APR 8 + FV compounded by actual IRR and 1.46% of FV Always.)
                If chkRGF.Checked = True And counter2 <= 5 Then
                    ' Account 2 repeats the account 1 steps with 1.1 growth instead of 1.06, using
                    ' its own carried values and htYearValues_1. rgf1, rgf2 and the charge
                    ' variables are reused from the account 1 block.
                    If counter2 = 1 Then
                        rgf1 = 0.015 * (rgf3_1 + CAPremium - ChargesOtherThanFMC) * 1.1 * 1.103   'Changes For Nigeria
                    Else
                        rgf1 = 0.015 * (rgf3_1 - ChargesOtherThanFMC * rgf3_1 / (FundValRGF1 + CAPremium - ChargesOtherThanFMC)) * 1.1 * 1.103 'Changes for Nigeria
                    End If
                End If

                'RGF after 5 years
                If chkRGF.Checked = True And counter2 = 1 Then
                    rgf2 = (0) 'Changes For Nigeria
                Else
                    rgf2 = (IIf(counter2 <= 5, rgf4_1, FundValRGF1) + CAPremium - ChargesOtherThanFMC * (IIf(counter2 <= 5, rgf4_1, FundValRGF1) + CAPremium - ChargesOtherThanFMC) / (FundValRGF1 + CAPremium - ChargesOtherThanFMC)) * 1.1 * FundValuersGuralntedGrowth * 1.103 'rgf1 and rgf2 changed for nigeria (Omitted Interest Rate)
                End If
                GrossRGFGrowth = IIf(chkRGF.Checked = True And counter2 <= 5, rgf1 + rgf2, rgf2)

            Else
                GrossRGFGrowth = 0
            End If
            dTempEBI_HSFS10(counter2 - 1, 14) = Math.Round(GrossRGFGrowth)

            If b2 = True Then
                dTempEBI_HSFS10(counter2 - 1, 15) = Math.Round(ProductCharges + GetEBICharges + GetAdditionalRiderCharges + GrossRGFGrowth)
            Else
                dTempEBI_HSFS10(counter2 - 1, 15) = 0
            End If

            'Projection Table Rate 
            If b2 = True Then
                If chkRGF.Checked = True And counter2 <= 5 Then
                    Select Case counter2 - 1
                        Case 0, 1, 2, 3
                            If counter2 = 1 Then
                                chargesReducingOpenMarket = (rgf3_1 + CAPremium - ChargesOtherThanFMC) * 1.1 * 0.983455   'Changes For Nigeria
                            Else
                                chargesReducingOpenMarket = (rgf3_1 - ChargesOtherThanFMC * rgf3_1 / (FundValRGF1 + CAPremium - ChargesOtherThanFMC)) * 1.1 * 0.983455   'Changes For Nigeria

                            End If
                        Case 4
                            multiplier1 = (rgf3_1 - ChargesOtherThanFMC * rgf3_1 / (FundValRGF1 + CAPremium - ChargesOtherThanFMC)) * 1.1 * 0.983455
                            ChargesOtherThanFMC1 = CAPremium - htYearValues_1("ChargesOtherThanFMC1") - htYearValues_1("ChargesOtherThanFMC2") * htYearValues_1("RGFFV1") / (htYearValues_1("TotalFV1") + (CAPremium - htYearValues_1("ChargesOtherThanFMC2")))
                            ChargesOtherThanFMC2 = htYearValues_1("ChargesOtherThanFMC3") * htYearValues_1("RGFFV2") / (htYearValues_1("TotalFV2") + (CAPremium - htYearValues_1("ChargesOtherThanFMC3")))
                            ChargesOtherThanFMC3 = htYearValues_1("ChargesOtherThanFMC4") * htYearValues_1("RGFFV3") / (htYearValues_1("TotalFV3") + (CAPremium - htYearValues_1("ChargesOtherThanFMC4")))
                            ChargesOtherThanFMC4 = htYearValues_1("ChargesOtherThanFMC5") * htYearValues_1("RGFFV4") / (htYearValues_1("TotalFV4") + (CAPremium - htYearValues_1("ChargesOtherThanFMC5")))
                            multiplier2 = 1.469 * (ChargesOtherThanFMC1 - ChargesOtherThanFMC2 - ChargesOtherThanFMC3 - ChargesOtherThanFMC4)
                            chargesReducingOpenMarket = Math.Max(multiplier1, multiplier2)
                    End Select
                End If

                ' Same fixed-portion roll-forward as account 1, but at 1.1.
                If (counter2 = 1 And chkRGF.Checked = True) Then chargesReducingFixed = 0 Else chargesReducingFixed = ((IIf(counter2 <= 5, rgf4_1, FundValRGF1) + CAPremium - ChargesOtherThanFMC * ((IIf(counter2 <= 5, rgf4_1, FundValRGF1) + CAPremium - ChargesOtherThanFMC) / (FundValRGF1 + CAPremium - ChargesOtherThanFMC))) * 1.1) * (1 - (FundValuersGuralntedGrowth) * 1.103) 'Changes for Nigeria
                If counter2 <= 5 Then
                    htYearValues_1("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues_1("FixedFV" & counter2) = chargesReducingFixed
                End If
                rgf3_1 = IIf(counter2 <= 5, chargesReducingOpenMarket, 0)
                rgf4_1 = chargesReducingFixed

                FundValRGF1 = IIf(counter2 <= 5, chargesReducingOpenMarket, 0) + chargesReducingFixed
                dTempEBI_HSFS10(counter2 - 1, 16) = Math.Max(Math.Round(FundValRGF1), 0)
                If counter2 <= 5 Then
                    htYearValues_1("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues_1("FixedFV" & counter2) = chargesReducingFixed
                    htYearValues_1("TotalFV" & counter2) = FundValRGF1
                End If
            Else
                ' Resets account 2's carried values, so its column 16 stays 0 from here on.
                chargesReducingOpenMarket = 0
                chargesReducingFixed = 0
                FundValRGF1 = 0
                rgf3_1 = 0
                rgf4_1 = 0
                FundValRGF1 = 0
                dTempEBI_HSFS10(counter2 - 1, 16) = Math.Round(FundValRGF1)

                If counter2 <= 5 Then
                    htYearValues_1("RGFFV" & counter2) = chargesReducingOpenMarket
                    htYearValues_1("FixedFV" & counter2) = chargesReducingFixed
                    htYearValues_1("TotalFV" & counter2) = FundValRGF1
                End If

            End If

        Next
    End Sub

    Private Sub ChangeInLASection()
        ' Clears blnSetData before SetLADetails, then has objFrmProduct update the LA data across
        ' products. Every LA field handler below routes through here.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' Edits are passed on only while TabIndex is 1.
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged

        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged

        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex <> 1 Then Return
        ChangeInLASection()
    End Sub

    '---FUNCTION TO POPULATE LA SECTIONS

    Public Sub UpdateLASection()
        ' Loads stored LA values into the fields and disables each one. Setting a combo's
        ' SelectedIndex to a new value raises its SelectedIndexChanged handler, which acts only
        ' when TabIndex is 1.
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    Private Sub chkSpouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpouse.CheckedChanged
        ' Any spouse toggle clears the spouse age and unchecks and disables children 2 and 3, so
        ' child selection restarts from child 1.
        DisablEnableOnChkSpouse()
        txtSpouseCurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False

        If chkSpouse.Checked = True Then
            chkChild1.Enabled = True
            ' The age is shown only when the three combos form a valid date.
            If CheckDOB(cmbSpouseDay.Text, cmbSpouseMonth.Text, cmbSpouseYear.Text) = True Then
                ' The date string is built month first and read month first whatever the culture.
                txtSpouseCurrentAge.Text = ageCalculation(DateTime.Parse(cmbSpouseMonth.Text + "/" + cmbSpouseDay.Text + "/" + cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            End If
        End If
    End Sub


    Private Sub chkChild1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild1.CheckedChanged
        ' Same reset one level down: children 2 and 3 are cleared, and only child 2 is re-enabled
        ' once child 1 is checked.
        DisablEnableOnChkChild1()
        txtChild1CurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False
        lblChild1Month.Visible = False

        If chkChild1.Checked = True Then
            chkChild2.Enabled = True
            If CheckDOB(cmbChild1Day.Text, cmbChild1Month.Text, cmbChild1Year.Text) = True Then
                txtChild1CurrentAge.Text = ageCalculation(DateTime.Parse(cmbChild1Month.Text + "/" + cmbChild1Day.Text + "/" + cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                ' A child under one whole year shows the age in months, with the month label made
                ' visible. The text is compared with 0 as a number.
                If txtChild1CurrentAge.Text = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = ageInMonthsCalculation(DateTime.Parse(cmbChild1Month.Text + "/" + cmbChild1Day.Text + "/" + cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            End If
        End If

    End Sub


End Class
