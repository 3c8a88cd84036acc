' Projects the policy year by year from the older insured's age up to age 100, filling one row of
' dblArrayResults per year with the premium, the charges and the fund value. It records in
' intSustainableYears6 the age, counted from the applicant's Age, of the first year from year 4
' onward whose fund value is at most 1.1 times that year's premium. Each row reads the previous
' year's fund through the running variables dblQ, dblM and dblT. Charges come from the
' EBIParameters lookups, keyed by the annual-limit index and age, and from the form controls. With
' chkRGF checked, years 1 to 5 also carry a second fund part, whose year-5 value is rebuilt from
' the per-year figures saved in hstLastValues.
Imports LAProducts
Partial Public Class HealthSaver
    Inherits Product
    ''' <summary>
    ''' Projects the policy year by year from the older insured's age to 100 and stores in
    ''' intSustainableYears6 the first age at which the fund value can no longer carry the premium.
    ''' </summary>
    Private Sub CheckSustainbility6(ByVal e_HS_Sus As EBIParameters)
        Dim intPolicyTerm As Integer
        Dim dblCI, dblFMC, dblFMCGrowth As Double
        Dim dblPA As Double
        Dim dblPPT1 As Double()
        Dim dblI, dblJ, dblS, dblU, dblV, dblW, dblT As Double
        Dim dblQ, dblM, dblN, dblO, dblP As Double
        Dim dblK, dblL, dblR, dblChargesOtherThanFMC1 As Double
        Dim dblChargesOtherThanFMC2, dblChargesOtherThanFMC3 As Double
        Dim dblChargesOtherThanFMC4, dblRGFFV1 As Double
        Dim dblRGFFV2, dblRGFFV3, dblRGFFV4, dblRGFFVTotal As Double
        ' Columns used: 0 year, 1 age, 2 premium, 3 annual limit, 4 initial charge, 5 the fixed
        ' 720-based charge, 6 health charges, 7 the fund charge dblI, 9 total charges, 11 total
        ' fund value, 17 premium less initial charge.
        Dim dblArrayResults(,) As Double
        Dim dblArrayPPT(1) As Double
        Dim hstLastValues As Hashtable
        Dim hstLastValues1 As Hashtable
        Dim intTempAge As Integer
        Dim strName As String

        Dim sintPackageId As Short

        strName = FirstName & " " & LastName

        intTempAge = Age
        ' The term starts from the applicant's age and is set again below if a spouse is older.
        intPolicyTerm = 100 - intTempAge
        ' The text is converted implicitly, so text that is not numeric throws here.
        dblPA = txtPODAnnualPremium.Text
        ReDim dblArrayResults(intPolicyTerm, 29)
        ReDim dblPPT1(intPolicyTerm)

        dblK = 0
        dblCI = 0
        dblJ = 0
        dblS = 0
        dblI = 0
        dblRGFFV1 = 0
        dblRGFFV2 = 0
        dblU = 0
        dblV = 0
        dblN = 0
        dblRGFFV4 = 0
        dblO = 0
        dblP = 0
        dblQ = 0
        dblM = 0
        dblT = 0
        dblW = 0
        dblR = 0
        dblRGFFV3 = 0
        dblL = 0
        dblRGFFVTotal = 0
        dblChargesOtherThanFMC1 = 0
        dblChargesOtherThanFMC2 = 0
        dblChargesOtherThanFMC3 = 0
        dblChargesOtherThanFMC4 = 0
        ' hstLastValues holds, for years 1 to 5, values under keys built from a prefix plus the
        ' year number, such as "TotalFV3" or "ChargesOtherThanFMC5". The year-5 RGF step reads
        ' them back.
        hstLastValues = New Hashtable
        hstLastValues1 = New Hashtable

        dblFMC = 1.1236
        dblFMCGrowth = 0.1236
        ' Called before the spouse and child ages and check boxes below are read.
        SetFamilyMembersDetail()
        Dim intPODTemp As Short

        Dim dblOneLCBCostTemp As Double


        Dim intLoop As Short
        Dim intPolicyCount As Short


        ' When a spouse is older, the spouse's age drives the term, the ages in column 1 and the
        ' age-based lookups. The reported age still uses the applicant's Age.
        If chkSpouse.Checked And intSpouseAge > Age Then
            intTempAge = intSpouseAge
        Else
            intTempAge = Age
        End If
        intPolicyTerm = 100 - intTempAge
        ReDim dblArrayResults(intPolicyTerm, 29)


        ' Maps the annual limit to the index 1 to 5 that the charge lookups take, for example
        ' 500000 gives 3. Any other value leaves intPODTemp at 0.
        If Double.Parse(cmbPODAnnualLimit.Text) = 200000 Then
            intPODTemp = 1
        Else
            If Double.Parse(cmbPODAnnualLimit.Text) = 300000 Then
                intPODTemp = 2
            Else
                If Double.Parse(cmbPODAnnualLimit.Text) = 500000 Then
                    intPODTemp = 3
                Else
                    If Double.Parse(cmbPODAnnualLimit.Text) = 700000 Then
                        intPODTemp = 4
                    Else
                        If Double.Parse(cmbPODAnnualLimit.Text) = 1000000 Then
                            intPODTemp = 5
                        End If
                    End If
                End If
            End If
        End If

        ' Reset so that the check at the end of the loop keeps only the first year that fails.
        intSustainableYears6 = 0

        For intPolicyCount = 1 To intPolicyTerm
            dblArrayResults(intPolicyCount - 1, 0) = intPolicyCount
            ' The age runs from intTempAge, for example 40, 41 and so on up to 99 when the term is
            ' 60.
            dblArrayResults(intPolicyCount - 1, 1) = intPolicyCount + intTempAge - 1
            ' The first three premiums are always paid. After that, a premium is paid only if last
            ' year's was paid and last year's fund reached 1.1 times the premium. With dblPA
            ' 10000, a fund of 10999 stops payment, and every later year then stays unpaid.
            If intPolicyCount < 4 Then
                dblArrayResults(intPolicyCount - 1, 2) = dblPA
            Else
                If dblArrayResults(intPolicyCount - 2, 2) <> 0 And dblArrayResults(intPolicyCount - 2, 11) >= dblPA * 1.1 Then
                    dblArrayResults(intPolicyCount - 1, 2) = dblPA
                Else
                    dblArrayResults(intPolicyCount - 1, 2) = 0
                End If
            End If
            If dblArrayResults(intPolicyCount - 1, 2) <> 0 Then
                dblArrayResults(intPolicyCount - 1, 3) = CDbl(cmbPODAnnualLimit.Text)
            Else
                dblArrayResults(intPolicyCount - 1, 3) = 0
            End If

            ' The charge is taken on this year's premium, which is 0 in unpaid years. Column 17
            ' subtracts the rounded charge, while dblS below uses the unrounded dblK.
            dblK = e_HS_Sus.getInitialChargesForHS(dblArrayResults(intPolicyCount - 1, 2), intPolicyCount)
            dblArrayResults(intPolicyCount - 1, 4) = Math.Round(dblK, 0)
            dblArrayResults(intPolicyCount - 1, 17) = dblArrayResults(intPolicyCount - 1, 2) - dblArrayResults(intPolicyCount - 1, 4)

            If intPolicyCount <= 5 Then
                hstLastValues("AAI" & intPolicyCount) = dblArrayResults(intPolicyCount - 1, 17)
            End If

            If intPolicyCount <= 5 Then
                hstLastValues1("AAI" & intPolicyCount) = dblArrayResults(intPolicyCount - 1, 17)
            End If

            If dblArrayResults(intPolicyCount - 1, 2) <> 0 Then
                If cmbPODPaymentMode.Text = "Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                    ' For example, 720 × 1.1236 = 808.992, which is stored as 809.
                    dblCI = 720 * dblFMC
                    dblArrayResults(intPolicyCount - 1, 5) = Math.Round(dblCI, 0)
                Else
                End If
            Else
                dblCI = 0
                dblArrayResults(intPolicyCount - 1, 5) = Math.Round(dblCI, 0)
            End If

            If dblArrayResults(intPolicyCount - 1, 2) <> 0 Then
                ' Base health charges by limit index and age, plus the spouse charge. Each checked
                ' child adds the child charge at intMinApplicantAge only while that child's age in
                ' this year is below intMinApplicantAge.
                dblArrayResults(intPolicyCount - 1, 6) = e_HS_Sus.getValueLookUp("HS_PIHealthInsuranceCharges", intPODTemp, dblArrayResults(intPolicyCount - 1, 1))
                If chkSpouse.Checked = True Then
                    dblArrayResults(intPolicyCount - 1, 6) = dblArrayResults(intPolicyCount - 1, 6) + e_HS_Sus.getValueLookUp("HS_SpouseHealthInsuranceCharge", intPODTemp, dblArrayResults(intPolicyCount - 1, 1))
                End If

                If chkChild1.Checked = True Then
                    dblArrayResults(intPolicyCount - 1, 6) += IIf(intChild1Age + intPolicyCount - 1 < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", intPODTemp, intMinApplicantAge), 0)
                End If
                If chkChild2.Checked = True Then
                    dblArrayResults(intPolicyCount - 1, 6) += IIf(intChild2Age + intPolicyCount - 1 < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", intPODTemp, intMinApplicantAge), 0)
                End If
                If chkChild3.Checked = True Then
                    dblArrayResults(intPolicyCount - 1, 6) += IIf(intChild3Age + intPolicyCount - 1 < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", intPODTemp, intMinApplicantAge), 0)
                End If
            Else
                dblArrayResults(intPolicyCount - 1, 6) = 0
            End If
            ' Grows the base charge by 10% a year from year 2 onward. A base of 1000 in year 3
            ' gives 1000 × 1.1236 × 1.21 = 1359.56, which is stored as 1360.
            dblJ = dblArrayResults(intPolicyCount - 1, 6) * dblFMC * (1.1) ^ (intPolicyCount - 1)
            dblArrayResults(intPolicyCount - 1, 6) = Math.Round(dblJ, 0)


            ' dblS is the sum of the unrounded charges; it is split between the fund parts below.
            dblS = dblK + dblCI + dblJ
            If intPolicyCount <= 5 Then
                hstLastValues("ChargesOtherThanFMC" & intPolicyCount) = dblS
            End If
            If intPolicyCount <= 5 Then
                hstLastValues1("ChargesOtherThanFMC" & intPolicyCount) = dblS
            End If

            ' The yearly fund-charge rate either comes from the four percentage fields combined
            ' with the rates 0.015, 0.01, 0.0075 and 0.0075 through sumProduct and divided by 100,
            ' or is looked up by age.
            If cmbPODPortfolioStratergy.Text.Trim() = "Fixed Based" Then

                dblOneLCBCostTemp = sumProduct(Double.Parse(txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                dblOneLCBCostTemp /= 100

            Else
                dblOneLCBCostTemp = e_HS_Sus.getValueLookUp("HS_LCBFMC", 1, intTempAge + intPolicyCount - 1)
            End If

            If dblArrayResults(intPolicyCount - 1, 2) <> 0 Then
                If chkRGF.Checked = True And intPolicyCount <= 5 Then
                    If intPolicyCount = 1 Then
                        dblRGFFV2 = dblS
                    Else
                        ' The RGF part takes its share of this year's charges in proportion dblQ /
                        ' (dblT + dblPA − dblS). In year 1 it takes all of dblS, because the first
                        ' premium goes into the RGF part.
                        dblRGFFV2 = dblS * dblQ / (dblT + (dblPA - dblS))
                    End If

                    dblRGFFV1 = 0.015 * (dblQ + IIf(intPolicyCount = 1, dblPA, 0) - dblRGFFV2) * 1.06 * dblFMC
                End If

                If chkRGF.Checked = True And intPolicyCount = 1 Then
                    dblV = 0
                Else
                    ' The fixed part's share of the charges. From year 6 onward the numerator and
                    ' denominator are equal, so dblV equals dblS.
                    dblV = dblS * ((IIf(intPolicyCount <= 5, dblM, dblT)) + (dblPA - dblS)) / (dblT + dblPA - dblS)
                End If

                ' In year 1 with RGF the premium is left out here, since it was already put into
                ' the RGF part.
                dblU = (IIf(intPolicyCount <= 5, dblM, dblT) + IIf(chkRGF.Checked = True And intPolicyCount = 1, 0, dblPA) - dblV) * 1.06 * dblOneLCBCostTemp * dblFMC

                dblI = IIf(chkRGF.Checked = True And intPolicyCount <= 5, dblRGFFV1 + dblU, dblU)

                dblArrayResults(intPolicyCount - 1, 7) = Math.Round(dblI)

            Else
                dblI = 0
                dblArrayResults(intPolicyCount - 1, 7) = Math.Round(dblI)
            End If

            ' Column 9 is the rounded sum of all four unrounded charges.
            dblArrayResults(intPolicyCount - 1, 9) = Math.Round(dblK + dblCI + dblJ + dblI)

            If dblArrayResults(intPolicyCount - 1, 2) <> 0 Then

                If chkRGF.Checked = True And intPolicyCount <= 5 Then
                    Select Case intPolicyCount - 1
                        ' For years 1 to 4, the RGF part grows 6% after its share of charges, less
                        ' 0.015 × dblFMC.
                        Case 0, 1, 2, 3
                            If intPolicyCount = 1 Then
                                dblRGFFV4 = dblS
                            Else
                                dblRGFFV4 = dblS * dblQ / (dblT + (dblPA - dblS))
                            End If

                            dblN = (dblQ + IIf(intPolicyCount = 1, dblPA, 0) - dblRGFFV4) * 1.06 * (1 - 0.015 * dblFMC)
                        ' In year 5 the RGF part is the larger of its normally grown value and
                        ' RGFFactor applied to a figure built from the values saved for years 1 to
                        ' 5. Year 5 is paid only if year 4 was, so those entries are already set.
                        Case 4
                            dblL = (dblQ - dblS * dblQ / (dblT + (dblPA - dblS))) * 1.06 * (1 - 0.015 * dblFMC)
                            dblChargesOtherThanFMC1 = dblPA - hstLastValues("ChargesOtherThanFMC1") - hstLastValues("ChargesOtherThanFMC2") * hstLastValues("RGFFV1") / (hstLastValues("TotalFV1") + (dblPA - hstLastValues("ChargesOtherThanFMC2")))
                            dblChargesOtherThanFMC2 = hstLastValues("ChargesOtherThanFMC3") * hstLastValues("RGFFV2") / (hstLastValues("TotalFV2") + (dblPA - hstLastValues("ChargesOtherThanFMC3")))
                            dblChargesOtherThanFMC3 = hstLastValues("ChargesOtherThanFMC4") * hstLastValues("RGFFV3") / (hstLastValues("TotalFV3") + (dblPA - hstLastValues("ChargesOtherThanFMC4")))
                            dblChargesOtherThanFMC4 = hstLastValues("ChargesOtherThanFMC5") * hstLastValues("RGFFV4") / (hstLastValues("TotalFV4") + (dblPA - hstLastValues("ChargesOtherThanFMC5")))
                            dblRGFFVTotal = RGFFactor * (dblChargesOtherThanFMC1 - dblChargesOtherThanFMC2 - dblChargesOtherThanFMC3 - dblChargesOtherThanFMC4)
                            dblN = Math.Max(dblL, dblRGFFVTotal)

                    End Select
                End If

                If intPolicyCount = 1 And chkRGF.Checked = True Then
                    dblP = 0
                Else
                    ' The premium net of the fixed part's charge share; it is 0 in year 1 with
                    ' RGF.
                    dblP = dblPA - dblS * ((IIf(intPolicyCount <= 5, dblM, dblT) + dblPA - dblS) / (dblT + dblPA - dblS))

                End If

                ' The fixed part grows 6% and then loses the rate times dblFMC.
                dblO = (IIf(intPolicyCount <= 5, dblM, dblT) + dblP) * 1.06 * (1 - dblOneLCBCostTemp * dblFMC)


                If intPolicyCount <= 5 Then
                    hstLastValues("RGFFV" & intPolicyCount) = dblN
                End If

                If intPolicyCount <= 5 Then
                    hstLastValues("FixedFV" & intPolicyCount) = dblO
                End If

                ' After year 5 the RGF part is dropped, so dblQ is 0 and the total fund is the
                ' fixed part alone.
                dblQ = IIf(intPolicyCount <= 5, dblN, 0)

                dblM = dblO

                'TotalFV = Total Fund Value
                dblT = IIf(intPolicyCount <= 5, dblN, 0) + dblO

                dblArrayResults(intPolicyCount - 1, 11) = Math.Round(dblT)

                If intPolicyCount <= 5 Then
                    hstLastValues("TotalFV" & intPolicyCount) = dblT
                End If

            Else
                ' In an unpaid year both parts are set to zero. Later years stay unpaid, so the
                ' fund stays 0.
                dblQ = 0
                dblM = 0
                dblT = 0
                dblArrayResults(intPolicyCount - 1, 11) = Math.Round(dblT)

                If intPolicyCount <= 5 Then
                    hstLastValues("TotalFV" & intPolicyCount) = dblT
                End If

            End If

            ' In an unpaid year column 2 is 0 and the fund is 0, so the test holds. For example,
            ' with Age 35 and premium 10000, a year-7 fund of 10500 sets the value to 41.
            If intSustainableYears6 = 0 And intPolicyCount > 3 And (dblArrayResults(intPolicyCount - 1, 11) <= (1.1 * dblArrayResults(intPolicyCount - 1, 2))) Then
                intSustainableYears6 = intPolicyCount + Age - 1
            End If

        Next
        ' After the loop, intPolicyCount is intPolicyTerm + 1. If the fund never failed, this
        ' stores Age + intPolicyTerm, which is 100 unless an older spouse sets the term.
        If intPolicyCount - 1 = intPolicyTerm And intSustainableYears6 = 0 Then
            intSustainableYears6 = intPolicyCount + Age - 1
        End If

    End Sub

End Class
