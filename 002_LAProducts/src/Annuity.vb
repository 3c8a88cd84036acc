''' <summary>
''' Works out an immediate-annuity figure from either a purchase price or an annuity amount, using a
''' rate looked up by age, period code and payment frequency. calculateAnnuity normalises the
''' frequency and shifts both birth dates back by annuityAgeFactor years. It then adjusts the ages
''' for gender and the joint-life options and chooses a period code. For options 4 and 5, YearFRAC
''' gives the signed year gap between the two birth dates that selects the code. A size tier scales
''' the rate before the result is rounded and, in price mode, split per instalment.
''' </summary>
Public Class Annuity
    ''' <summary>
    ''' Works in two modes chosen by annuityAmount. When it is 0, purchasePrice is converted into a
    ''' figure per instalment. Otherwise annuityAmount times iaRate over 1000 is returned, rounded.
    ''' </summary>
    Public Function calculateAnnuity(ByVal purchasePrice As Double, ByVal annuityAmount As Double, ByVal periodicity As String, ByVal annuityAgeFactor As Integer, ByVal ebiInput As TradInputParameter, ByVal annuityOption As Integer, ByVal annuityOption3 As Integer) As Double
        Dim iaRate, purchasePrice1, premium, maturityBenefit, maturityBenefit1, premium1 As Double
        Dim iPaymentFreq As Integer = 0

        Dim sGender_LTI As Integer

        Dim spouseDOB As DateTime
        Dim appDOB As DateTime
        Dim n, nn, int_Premium As Integer
        Dim objean As Object = New EBIParameters
        Dim spouseAge As Integer = 0
        Dim nPeriod As Integer
        ' An unrecognised frequency leaves iPaymentFreq at 0. Only the monthly variants are
        ' rewritten to "MONTHLY", so the table selection below sees one key for all of them.
        Dim pmntFrequency As String = Trim(periodicity.ToUpper)
        Dim rate As Double
        Dim ageDiff As Integer

        Dim spouseOrSelfAge As Integer              '-- if gender is Female and Annuity Option(4) then spouseAge will be considered
        Dim dynamicAppAge As Integer
        Dim dynamicAppAgeAfterGenderAdjust As Integer
        Dim intAnnuityOption, intAnnuityOption3 As Integer
        Dim age As Integer
        Dim DurationFrom2Dates As Double

        Select Case (Trim(pmntFrequency.ToUpper))

            Case "YEARLY", "ANNUAL"
                iPaymentFreq = 1
            Case "HALF-YEARLY", "HALF YEARLY"
                iPaymentFreq = 2
            Case "QUARTERLY"
                iPaymentFreq = 4
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                iPaymentFreq = 12
                periodicity = "MONTHLY"
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                iPaymentFreq = 12
                periodicity = "MONTHLY"
            Case "MONTHLY"
                iPaymentFreq = 12
                periodicity = "MONTHLY"
        End Select

        ' Any gender other than "FEMALE" is coded 1.
        If (ebiInput.Gender.ToUpper = "FEMALE") Then
            sGender_LTI = 2
        Else
            sGender_LTI = 1
        End If

        ' Both dates move earlier by annuityAgeFactor years, so every derived age rises by that
        ' amount; with a factor of 2, a 1970 birth is treated as 1968.
        appDOB = ebiInput.DateOfBirth.AddYears(-annuityAgeFactor)

        spouseDOB = ebiInput.SpouseBirthDate.AddYears(-annuityAgeFactor)

        If sGender_LTI = 1 Then
            ageDiff = getAgeDifference(appDOB, spouseDOB, sGender_LTI)
        Else
            ageDiff = getAgeDifference(appDOB, spouseDOB, sGender_LTI)
        End If

        dynamicAppAge = Common.ageCalculation_IA(appDOB)

        ' The round trip through a string gives back the same integer.
        dynamicAppAgeAfterGenderAdjust = CInt(dynamicAppAge.ToString)

        spouseAge = Common.ageCalculation_IA(spouseDOB)


        spouseOrSelfAge = CInt(spouseAge.ToString)

        '-- Get the Age of the Female so that Age will not be DIff than 4 Years: 08/08/08
        If annuityOption = 4 Or annuityOption = 5 Then
            ' For options 4 and 5 with a female applicant, the applicant and spouse ages are
            ' swapped and the gender recoded to 1, so the rate lookup uses the spouse's age.
            If sGender_LTI = 2 Then
                Dim sAge As Integer

                sAge = dynamicAppAgeAfterGenderAdjust
                dynamicAppAgeAfterGenderAdjust = spouseOrSelfAge
                spouseOrSelfAge = sAge
                sGender_LTI = 1
            End If
        Else
            ' For the other options a female age is lowered by 4 years, so 60 is looked up as 56.
            If sGender_LTI = 2 Then
                dynamicAppAgeAfterGenderAdjust = dynamicAppAgeAfterGenderAdjust - 4
            End If

        End If

        If annuityOption = 4 Or annuityOption = 5 Then
            age = dynamicAppAgeAfterGenderAdjust
        Else
            age = dynamicAppAgeAfterGenderAdjust
        End If

        ' Options 1 and 2 map straight to codes 1 and 2, and option 3 maps its sub-option 0, 1 or
        ' 2 to 11, 12 or 13. Any other combination leaves nPeriod at 0 unless options 4 or 5 set
        ' it below.
        If annuityOption = 1 Then nPeriod = 1
        If annuityOption = 2 Then nPeriod = 2
        If annuityOption = 3 Then
            If annuityOption3 = 0 Then
                nPeriod = 11
            End If
            If annuityOption3 = 1 Then
                nPeriod = 12
            End If
            If annuityOption3 = 2 Then
                nPeriod = 13
            End If
        End If

        ' The gap is signed by YearFRAC's gender rule. Option 4 maps it by bands (0 or less, up to
        ' 5, up to 10, above 10) to the odd codes 3 to 9, so a gap of 7.2 gives 7.
        DurationFrom2Dates = YearFRAC(appDOB, spouseDOB, ebiInput.Gender.ToUpper)
        '-- Increaseing Annuity Option
        If annuityOption = 4 Then
            If DurationFrom2Dates <= 0 Then
                nPeriod = 3
            End If
            If DurationFrom2Dates > 0 And DurationFrom2Dates <= 5 Then
                nPeriod = 5
            End If
            If DurationFrom2Dates > 5 And DurationFrom2Dates <= 10 Then
                nPeriod = 7
            End If
            If DurationFrom2Dates > 10 Then
                nPeriod = 9
            End If
        End If

        '-- Decreasing Annuity Option
        If annuityOption = 5 Then
            ' Option 5 uses the same bands with the even codes 4 to 10.
            If DurationFrom2Dates <= 0 Then
                nPeriod = 4
            End If
            If DurationFrom2Dates > 0 And DurationFrom2Dates <= 5 Then
                nPeriod = 6
            End If
            If DurationFrom2Dates > 5 And DurationFrom2Dates <= 10 Then
                nPeriod = 8
            End If
            If DurationFrom2Dates > 10 Then
                nPeriod = 10
            End If
        End If
        '''' fetch corresponding row from annuity master.

        Select Case periodicity.ToUpper

            ' The rate is read from dbUtility.getIARate using the table for the frequency, the age
            ' and the period code, then rounded to 2 decimals with halves away from zero. A
            ' periodicity matching no case leaves iaRate at 0.
            Case "MONTHLY"
                iaRate = System.Math.Round(dbUtility.getIARate("LTI_Monthly_12", age, nPeriod), 2, MidpointRounding.AwayFromZero)
            Case "HALF-YEARLY"
                iaRate = System.Math.Round(dbUtility.getIARate("LTI_Half_Yearly_12", age, nPeriod), 2, MidpointRounding.AwayFromZero)
            Case "QUARTERLY"
                iaRate = System.Math.Round(dbUtility.getIARate("LTI_Quarterly_12", age, nPeriod), 2, MidpointRounding.AwayFromZero)
            Case "YEARLY"
                iaRate = System.Math.Round(dbUtility.getIARate("LTI_Yearly_12", age, nPeriod), 2, MidpointRounding.AwayFromZero)
            Case "ANNUAL"
                iaRate = System.Math.Round(dbUtility.getIARate("LTI_Yearly_12", age, nPeriod), 2, MidpointRounding.AwayFromZero)

        End Select

        ' In price mode the tier base is price / iaRate × 1000; a price of 5000 at iaRate 80 gives
        ' 62500.
        If annuityAmount = 0 Then
            purchasePrice1 = System.Math.Round((Double.Parse(purchasePrice)) / iaRate * 1000)
        Else

            ' In amount mode the annuity amount itself is the tier base.
            maturityBenefit = System.Math.Round(Double.Parse(annuityAmount) * iaRate / 1000)
            purchasePrice1 = Double.Parse(annuityAmount)
        End If

        ' The tier discount is 0, 1.5, 2.5 or 3% for monthly and 0, 0.4, 0.6 or 0.7% otherwise. A
        ' base under 100 matches no band and keeps the discount at 0.
        If periodicity.ToUpper = "MONTHLY" Then
            If purchasePrice1 >= 100 And purchasePrice1 < 24000 Then
                rate = 0
            ElseIf purchasePrice1 >= 24000 And purchasePrice1 < 48000 Then
                rate = 0.015
            ElseIf purchasePrice1 >= 48000 And purchasePrice1 < 120000 Then
                rate = 0.025
            ElseIf purchasePrice1 >= 120000 Then
                rate = 0.03
            End If
        Else
            If purchasePrice1 >= 100 And purchasePrice1 < 24000 Then
                rate = 0
            ElseIf purchasePrice1 >= 24000 And purchasePrice1 < 48000 Then
                rate = 0.004
            ElseIf purchasePrice1 >= 48000 And purchasePrice1 < 120000 Then
                rate = 0.006
            ElseIf purchasePrice1 >= 120000 Then
                rate = 0.007
            End If
        End If

        ' The discount becomes a factor that divides the price below. Continuing the example, a
        ' monthly base of 62500 gives 1 − 0.025 = 0.975.
        rate = 1 - rate
        If annuityAmount = 0 Then
            If purchasePrice1 >= 100 Then
                ' With price 5000, iaRate 80 and factor 0.975, this gives 5,000,000 / 78 ≈
                ' 64102.56, rounded to 64103.
                premium = Math.Round(Val(purchasePrice) * 1000 / (iaRate * rate), 0)
            Else
                premium = 0
            End If
        Else
            If purchasePrice1 >= 100 Then
                ' The tier factor does not enter the amount-mode result.
                maturityBenefit1 = (annuityAmount / 1000) * iaRate
            Else
                maturityBenefit1 = 0
            End If
            premium = annuityAmount
        End If

        ' objean is late-bound, so getValueForSArray is resolved at run time on EBIParameters. In
        ' amount mode premium equals annuityAmount, so the amount itself is checked against the
        ' minimum.
        If System.Math.Round(premium) < objean.getValueForSArray("LTI_MinAnnuity", 0) Then
            System.Windows.Forms.MessageBox.Show("Premium cannot be less than " & objean.getValueForSArray("LTI_MinAnnuity", 0))
            calculateAnnuity = 0
        Else
            If annuityAmount = 0 Then
                ' The yearly figure is split per instalment; 64103 / 12 ≈ 5341.9 rounds to 5342.
                ' When the minimum check fails, this division does not happen.
                premium = System.Math.Round(premium / iPaymentFreq, 0)
            Else
                maturityBenefit1 = System.Math.Round(maturityBenefit1, 0)
            End If
            calculateAnnuity = -1
        End If

        ' The return value is set here from premium or maturityBenefit1, replacing whatever the
        ' minimum check assigned.
        If annuityAmount = 0 Then
            premium1 = premium
            calculateAnnuity = premium1
        Else
            maturityBenefit = maturityBenefit1
            calculateAnnuity = maturityBenefit
        End If

    End Function


    '-- Check if App and Spouse Same Age or Not
    Public Function YearFRAC(ByVal date1 As DateTime, ByVal date2 As DateTime, ByVal sGender_LTI As String) As Double
        Dim small_date As DateTime
        Dim large_date As DateTime
        Dim dd1, dd2 As Double
        Dim d1, d2 As Double
        Dim y As Double

        ' The dates are ordered first so the 30/360-style count below runs from the earlier date
        ' to the later one.
        If date1 < date2 Then
            small_date = date1
            large_date = date2
        Else
            small_date = date2
            large_date = date1
        End If

        ' Year difference
        y = DateDiff(DateInterval.Year, small_date, large_date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1

        ' Days difference in large_date
        dd1 = IIf(Convert.ToInt64(large_date.Day) = 31, 30, Convert.ToInt64(large_date.Day))

        ' Days difference in small_date
        dd2 = 30 - Convert.ToInt64(small_date.Day)

        ' Negative parts are clamped to 0, so dates within the same year cannot give a negative
        ' whole-year term.
        If dd2 < 0 Then dd2 = 0
        If dd1 < 0 Then dd1 = 0
        If y < 0 Then y = 0

        ' Month difference in small_date
        d1 = 12 - Convert.ToInt64(small_date.Month)

        ' Month difference in large_date
        d2 = 12 - (12 - Convert.ToInt64(large_date.Month) + 1)

        If d1 < 0 Then d1 = 0
        If d2 < 0 Then d2 = 0

        ' Counts months left after the earlier date's month, months before the later date's month,
        ' day parts and whole years minus one, all over 360. For 15 Mar 1960 to 10 Jun 1965 the
        ' count is (14×30 + 10 + 15 + 4×360) / 360 = 1885 / 360 ≈ 5.24.
        YearFRAC = (((d1 + d2) * 30) + dd1 + dd2 + (y * 360)) / 360


        ' Called with date1 as the applicant date. For "FEMALE" the result is positive when the
        ' spouse was born earlier; otherwise it is positive when the applicant was. Equal dates
        ' reach the last branch and give 0.
        If date1 < date2 And sGender_LTI.ToUpper = "FEMALE" Then
            YearFRAC = YearFRAC * (-1)
        ElseIf date1 > date2 And sGender_LTI.ToUpper = "FEMALE" Then
            YearFRAC = YearFRAC
        ElseIf date1 > date2 Then
            YearFRAC = YearFRAC * (-1)
        ElseIf small_date = large_date Then
            YearFRAC = 0
        End If

        Return YearFRAC
    End Function


    '-- Check if App and Spouse Same Age or Not

    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        'this function returns difference of two ages (spouse age - applicant age). 
        Dim SpouseAge As Integer
        ' Returns the completed-year gap between the two dates, taken from the spouse's side for
        ' gender 1 and from the applicant's side otherwise.
        Dim spouseMonth, appMonth As Integer
        Dim spouseDay, appDay As Integer


        ' For gender 1 the applicant's month and day go into the spouse variables and the spouse's
        ' into the applicant variables. The comparison below therefore checks whether the
        ' earlier-born person's birthday falls later in the year.
        If iGender = 1 Then
            'isFemale=false
            'if gender = Male, subtract spousedob - applicantdob
            SpouseAge = SpouseDOB.Year - appdob.Year
            spouseMonth = appdob.Month
            spouseDay = appdob.Day


            appMonth = SpouseDOB.Month
            appDay = SpouseDOB.Day
        Else
            'isFemale=true
            'if gender = Female, subtract applicantdob - spousedob    
            SpouseAge = appdob.Year - SpouseDOB.Year

            spouseMonth = SpouseDOB.Month
            spouseDay = SpouseDOB.Day

            appMonth = appdob.Month
            appDay = appdob.Day
        End If

        ' Only a non-negative year gap is reduced. For an applicant born 10 Aug 1960 with a spouse
        ' born 5 Mar 1965, the gap of 5 drops to 4 because August falls after March. A negative
        ' gap is returned as the plain year difference.
        If SpouseAge >= 0 Then
            If spouseMonth > appMonth Then
                SpouseAge = SpouseAge - 1
            ElseIf spouseMonth < appMonth Then
                ' The later birthday falls later in the year, so the year gap stands.
            Else 'month is same

                If spouseDay > appDay Then
                    SpouseAge = SpouseAge - 1
                ElseIf spouseDay < appDay Then
                    ' The later birthday falls later in the month, so the year gap stands.
                End If

            End If
        End If

        Return SpouseAge


    End Function


End Class
