' Projects a year-by-year benefit illustration for this product from the form inputs and rewrites
' the HSFS table with it. EBI_Generate fills one row of aEBI_HSFS per policy year with premium,
' limits and charges. It also fills four fund-value projections: growth of 1.06 and of 1.1, each
' once net of all charges and once, in the "yield" variants, net of only the initial and fixed
' charges. Each projection carries its balances from year to year in its own local variables. Two
' Hashtables keep the first five years of charges and balances so that year 5 can apply the RGF
' floor. After the loop the two yield projections become cash-flow series for IRR, and every row
' is inserted with customer details and the matching dTempEBI_HSFS5 and dTempEBI_HSFS10 values.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Financial
Partial Public Class HSFutureSecure
    Inherits Product

    ''' <summary>
    ''' Row iAnn - 1 of aEBI_HSFS holds policy year iAnn. Columns 13, 21, 16 and 22 hold the 6%, 6%
    ''' yield, 10% and 10% yield fund values, and they drive both premium stopping and IRR. The
    ''' insert writes columns 0 to 9 and 11 to 16.
    ''' </summary>
    Overrides Sub EBI_Generate()
        InsertProdToCombo()
        Dim bContinue As Boolean, bContinueFull As Boolean
        Dim dRGF As Double, dEBI_FMD As Double, dEBI_FRD As Double, dRGFNext As Double
        Dim dFV As Double, dFVNext As Double, dFVTd As Double, dFVTdZ As Double
        Dim dFVNextY As Double, dFVTdY As Double, dFVTdYZ As Double
        Dim dFVNextch As Double, dFVTdch As Double, dFVTdZch As Double
        Dim dFVNextchY As Double, dFVTdchY As Double, dFVTdZchY As Double
        Dim dRGFFV45days As Double, dRGFCharges As Double
        Dim dRGFChargesZ As Double, dRGFChargesYZ As Double, dRGFFV45daysYZ As Double, dRGFFV45daysZ As Double
        Dim dEBI_PI As Double
        Dim dEBI_RGF As Double
        Dim dEBI_FMC As Double
        Dim dEBI_FMCTDi As Double
        Dim dInsuranceChargesPI As Double
        Dim dFMC As Double
        Dim dFMCPolicyAdmin As Double
        Dim dFCTd As Double
        Dim dFMDZ As Double
        Dim dPremiumWaiverRider As Double
        Dim dPM As Double
        Dim dSurrValForPolicy(1) As Double

        Dim objEBIParameter As New EBIParameters
        Dim ht_FV As Hashtable, ht_FVNotional As Hashtable, iAnn As Short
        Dim iStartYear As Integer, iMaxPeriod As Integer, iMaxPolicyPeriod As Integer
        Dim iAnnualLimit, iSplit As Short
        Dim iEndCnt As Integer, iEndCntFull As Integer, iPolicyYearZ As Integer, iAllocatedBaseYrsZ As Integer
        Dim iGuaranteedGrowthRate As Integer, iGuaranteedBalanced As Integer
        Dim strClientName As String
        Dim dInsuranceCharhPol35daysZ As Double
        Dim dInsuranceChargesFBHCchildZ As Double
        Dim dInsuranceChargFBHC As Double

        strClientName = FirstName & " " & LastName
        iStartYear = Age
        ' Both start as the annual premium. The full-surrender check zeroes them once the 10% fund
        ' falls short, which removes the premium and the charges tied to dPM for every projection
        ' in later years.
        dPremiumWaiverRider = Convert.ToDouble(txtPODAnnualPremium.Text)
        dPM = Convert.ToDouble(txtPODAnnualPremium.Text)
        bContinue = True
        bContinueFull = True
        dRGF = 0
        dEBI_FMD = 0
        dEBI_FRD = 0
        dRGFNext = 0
        dFV = 0
        dFVNext = 0
        dFVTd = 0
        dFVTdZ = 0
        dFVNextY = 0
        dFVTdY = 0
        dFVTdYZ = 0
        dFVNextch = 0
        dFVTdch = 0
        dFVTdZch = 0
        dFVNextchY = 0
        dFVTdchY = 0
        dFVTdZchY = 0
        dRGFFV45days = 0
        dRGFCharges = 0
        dRGFChargesZ = 0
        dRGFChargesYZ = 0
        dRGFFV45daysYZ = 0
        dRGFFV45daysZ = 0
        ht_FVNotional = New Hashtable()
        ht_FV = New Hashtable()
        dEBI_PI = 0
        dEBI_RGF = 0
        dEBI_FMCTDi = 0
        dInsuranceChargesPI = 0
        dEBI_FMC = 0
        dFMC = 0
        dFMCPolicyAdmin = 0
        iPolicyYearZ = 0
        ' iPolicyYearZ is derived from this vesting age and splits the policy years into
        ' pre-vesting (column 3, FBHC charges) and post-vesting (column 4, PI charges).
        ' Integer.Parse throws if the combo text is not a whole number.
        iAllocatedBaseYrsZ = Integer.Parse(Me.cmbVestingAge.Text) 'This is the variable at which the Full surrender value will be known
        iMaxPolicyPeriod = 100 - Age
        dFMDZ = 0
        SetFamilyMembersDetail()

        ' The insert at the end reads columns 13 and 16 of dTempEBI_HSFS5 and dTempEBI_HSFS10, so
        ' these two calls must stay ahead of it.
        EBI_Generate5()
        EBI_Generate10()

        '****************************************INITIALIZE THE MULTI DIMENSION ARRAY*********************************************************************************************************
        If chkSpouse.Checked = True And intSpouseAge > Age Then
            iStartYear = intSpouseAge
        Else
            iStartYear = Age
        End If

        iMaxPeriod = 100 - iStartYear
        iPolicyYearZ = iAllocatedBaseYrsZ - iStartYear

        ' VB array bounds are upper limits, so rows run from 0 to iMaxPeriod. The extra slot in
        ' aEBI_HSFSNY and aEBI_HSFSNY_D receives the final fund value as the last IRR cash flow.
        Dim aEBI_HSFS(iMaxPeriod, 29) As Double
        Dim aEBI_HSFSNY(iMaxPeriod) As Double
        Dim aEBI_HSFSNY_D(iMaxPeriod) As Double

        ' The vesting limit in units of 100000, capped at 25 and made zero-based, is the index
        ' passed to the PI lookups: 500000 gives 4 and 3000000 gives 24. iAnnualLimit is a Short,
        ' so a fractional quotient is rounded on assignment: 350000 gives 3.5, which rounds to 4,
        ' then 3.
        If Double.Parse(Me.txtAnnualLimitatVesting.Text) / 100000 <= 25 Then
            iAnnualLimit = Double.Parse(Me.txtAnnualLimitatVesting.Text) / 100000
        Else
            iAnnualLimit = 25
        End If
        iAnnualLimit = iAnnualLimit - 1

        ' Each pass computes one policy year across all four projections. Values for year iAnn - 1
        ' sit in the running variables and in row iAnn - 2.
        For iAnn = 1 To iMaxPeriod
            ' From year 4, the 6% projection continues only while last year's fund value (row iAnn
            ' - 2, column 13) is at least 110% of the premium. For example, a premium of 50000
            ' needs at least 55000. Because the test is And-ed with bContinue, one failure ends
            ' the projection for every later year.
            If iAnn > 3 Then
                If bContinue = True And aEBI_HSFS(iAnn - 2, 13) >= dPM * 1.1 Then
                    bContinue = True
                    iEndCnt = iAnn - 1
                Else
                    bContinue = False
                    iEndCnt = iAnn - 1
                End If
            End If
            ' Applies the same test to the 10% fund in column 16. Failing it also zeroes dPM and
            ' the premium column for all later years and all projections. This check runs after
            ' the 6% check, so in the same year the 6% check still compares against the old
            ' premium.
            If iAnn > 3 Then
                If bContinueFull = True And aEBI_HSFS(iAnn - 2, 16) >= dPM * 1.1 Then
                    bContinueFull = True
                    iEndCntFull = iAnn - 1
                Else
                    bContinueFull = False
                    iEndCntFull = iAnn - 1
                    dPremiumWaiverRider = 0
                    dPM = 0
                End If
            End If
            ' Column 1 is the attained age for the year: year 1 at a start age of 40 is 40, and
            ' year 3 is 42.
            aEBI_HSFS(iAnn - 1, 0) = iAnn
            aEBI_HSFS(iAnn - 1, 1) = iAnn + iStartYear - 1

            aEBI_HSFS(iAnn - 1, 2) = dPremiumWaiverRider
            ' Column 3 shows the pre-vesting limit only in the first iPolicyYearZ years, while
            ' premium is paid and cmbOption reads "Yes". Column 4 shows the vesting limit from the
            ' following year on, again only while premium is paid.
            If iAnn <= iPolicyYearZ And dPM <> 0 And Me.cmbOption.Text = "Yes" Then
                aEBI_HSFS(iAnn - 1, 3) = Double.Parse(Me.txtAnnualLimit.Text)
            Else
                aEBI_HSFS(iAnn - 1, 3) = 0
            End If
            If iAnn > iPolicyYearZ And dPM <> 0 Then
                aEBI_HSFS(iAnn - 1, 4) = Double.Parse(Me.txtAnnualLimitatVesting.Text)
            Else
                aEBI_HSFS(iAnn - 1, 4) = 0
            End If

            ' Initial charges depend on this year's premium and the policy year. Only the column
            ' is rounded; the unrounded value feeds dFMC and dFMCPolicyAdmin below.
            dEBI_PI = objEBIParameter.getInitialChargesForHSFS(aEBI_HSFS(iAnn - 1, 2), iAnn)
            aEBI_HSFS(iAnn - 1, 5) = Math.Round(dEBI_PI, 0)

            ' A fixed yearly charge of 1191.24 applies while premium is paid. The column stores it
            ' rounded to 1191.
            If iAnn <= iMaxPolicyPeriod And dPM <> 0 Then
                dEBI_RGF = 1191.24
            Else
                dEBI_RGF = 0
            End If

            aEBI_HSFS(iAnn - 1, 6) = Math.Round(dEBI_RGF)
            ' iSplit is the second argument of the FBHC lookup: 1 for a male and 2 for anyone else
            ' when no spouse age is set, and 3 whenever a spouse age is set.
            If intSpouseAge = 0 Then
                If Gender = "Male" Then
                    iSplit = 1
                Else
                    iSplit = 2
                End If
            Else
                iSplit = 3
            End If

            ' Pre-vesting health charges are the FBHC table value at attained age plus one child
            ' charge for each child still under 25 this year, all scaled by 1.103. An Integer
            ' compared with Nothing is compared with 0, so a child age of 0 adds nothing. A child
            ' aged 20 counts in years 1 to 5, since 20 + 4 = 24.
            If iAnn <= iPolicyYearZ And dPM <> 0 And Me.cmbOption.Text = "Yes" Then
                If intChild1Age <> Nothing Then
                    If intChild1Age + iAnn - 1 < 25 Then
                        dInsuranceCharhPol35daysZ = objEBIParameter.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        dInsuranceCharhPol35daysZ = 0
                    End If
                End If
                If intChild2Age <> Nothing Then
                    If intChild2Age + iAnn - 1 < 25 Then
                        dInsuranceChargesFBHCchildZ = objEBIParameter.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        dInsuranceChargesFBHCchildZ = 0
                    End If
                End If
                If intChild3Age <> Nothing Then
                    If intChild3Age + iAnn - 1 < 25 Then
                        dInsuranceChargFBHC = objEBIParameter.getValueForSArray("HSFS_InsuranceChargesFBHCChild", 0)
                    Else
                        dInsuranceChargFBHC = 0
                    End If
                End If
                dEBI_FMCTDi = (objEBIParameter.getValueLookUp("HSFS_InsuranceChargesFBHC", iSplit, aEBI_HSFS(iAnn - 1, 1)) + dInsuranceCharhPol35daysZ + dInsuranceChargesFBHCchildZ + dInsuranceChargFBHC) * 1.103
            Else
                dEBI_FMCTDi = 0
            End If
            aEBI_HSFS(iAnn - 1, 7) = Math.Round(dEBI_FMCTDi)

            Dim iAgeofClient As Integer = 0
            If Age > intSpouseAge Then
                iAgeofClient = aEBI_HSFS(iAnn - 1, 1)
            Else
                iAgeofClient = intSpouseAge
            End If
            ' Post-vesting insurance charges look up iAnnualLimit with attained age for the
            ' policyholder and, when checked, the spouse. Each checked child under 25 adds the
            ' child table at the fixed column 25.
            If iAnn > iPolicyYearZ And dPM <> 0 Then
                dInsuranceChargesPI = objEBIParameter.getValueLookUp("HSFS_InsuranceChargesPI", iAnnualLimit, aEBI_HSFS(iAnn - 1, 1))

                If Me.chkSpouse.Checked = True Then
                    dInsuranceChargesPI = dInsuranceChargesPI + objEBIParameter.getValueLookUp("HSFS_InsuranceChargesSpouse", iAnnualLimit, aEBI_HSFS(iAnn - 1, 1))
                End If
                If Me.chkChild1.Checked = True And intChild1Age + iAnn - 1 < 25 Then
                    dInsuranceChargesPI = dInsuranceChargesPI + objEBIParameter.getValueLookUp("HSFS_ChildHealthInsuranceCharg", iAnnualLimit, 25)
                End If
                If Me.chkChild2.Checked = True And intChild2Age + iAnn - 1 < 25 Then
                    dInsuranceChargesPI = dInsuranceChargesPI + objEBIParameter.getValueLookUp("HSFS_ChildHealthInsuranceCharg", iAnnualLimit, 25)
                End If
                If chkChild3.Checked = True And intChild3Age + iAnn - 1 < 25 Then
                    dInsuranceChargesPI = dInsuranceChargesPI + objEBIParameter.getValueLookUp("HSFS_ChildHealthInsuranceCharg", iAnnualLimit, 25)
                End If
                ' Limits above 2500000 add 0.6% for each further 100000, compounded. For example,
                ' 3000000 gives 1.006 ^ 5, about 1.0304, while any limit of 2500000 or less gives
                ' a factor of 1.
                dInsuranceChargesPI = dInsuranceChargesPI * 1.103 * (1.006 ^ (Math.Max(Double.Parse(txtAnnualLimitatVesting.Text) / 100000 - 25, 0)))
            Else
                dInsuranceChargesPI = 0
            End If
            aEBI_HSFS(iAnn - 1, 8) = Math.Round(dInsuranceChargesPI)

            ' Columns 7 and 8 use opposite sides of iPolicyYearZ, so at most one of them is
            ' nonzero in any year, and column 9 equals that one.
            dEBI_FMC = dEBI_FMCTDi + dInsuranceChargesPI
            aEBI_HSFS(iAnn - 1, 9) = Math.Round(dEBI_FMC)

            ' dFMC is every charge except fund management and feeds the full projections.
            ' dFMCPolicyAdmin leaves out the insurance charges and feeds the yield projections.
            dFMC = dEBI_PI + dEBI_RGF + dEBI_FMC
            dFMCPolicyAdmin = dEBI_PI + dEBI_RGF
            aEBI_HSFS(iAnn - 1, 10) = Math.Round(dFMC)

            ' Years 1 to 5 store both charge totals in both Hashtables. The year-5 RGF formulas
            ' read keys 1 to 5, and these writes run before the projections so that key 5 already
            ' exists when year 5 reaches them.
            If iAnn <= 5 Then
                ht_FVNotional("ChargesOtherThanFMC" & iAnn) = dFMC
            End If
            If iAnn <= 5 Then
                ht_FVNotional("ChargesOtherThanFMCYield" & iAnn) = dFMCPolicyAdmin
            End If
            If iAnn <= 5 Then
                ht_FV("ChargesOtherThanFMC" & iAnn) = dFMC
            End If
            If iAnn <= 5 Then
                ht_FV("ChargesOtherThanFMCYield" & iAnn) = dFMCPolicyAdmin
            End If

            ' dFCTd is the annual fund-management rate and is zero once dPM is 0. For "Fixed
            ' Based" it comes from the four allocation boxes and four fixed rates, divided by 100.
            ' Otherwise it is looked up by attained age.
            If iAnn > 100 - Age Or dPM = 0 Then
                dFCTd = 0
            Else
                If cmbPODPortfolioStratergy.Text = "Fixed Based" Then 'for FBMC calculation
                    dFCTd = sumProduct(Double.Parse(Me.txtFRDGrowth.Text), Double.Parse(Me.txtFRDBalance.Text), Double.Parse(Me.txtFRDProtecter.Text), Double.Parse(Me.txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                    dFCTd = dFCTd / 100
                Else
                    dFCTd = objEBIParameter.getValueLookUp("HSFS_LifeCycleBasedFMC", 1, iAnn + iStartYear - 1)
                End If
            End If

            '-----------6% growth-----------
            If bContinue = True Then
                ' With RGF chosen, each of the first five years charges 1.5% on the RGF part. In
                ' year 1 that part is the whole net premium. Later it is the RGF balance less its
                ' share of this year's charges, which is dFMC times the RGF balance over the total
                ' fund plus premium less charges.
                If chkRGF.Checked = True And iAnn <= 5 Then
                    'Added condition for first year because fmc should be 0 for 1st yr CheckRGF
                    If iAnn = 1 Then
                        dEBI_FMD = 0.015 * (dFVNext + dPM - dFMC) * 1.06 * 1.103
                    Else
                        dEBI_FMD = 0.015 * (dFVNext - dFMC * dFVNext / (dFVTdZ + dPM - dFMC)) * 1.06 * 1.103
                    End If
                End If
                ' Under RGF, year 1 leaves nothing in the fixed part, so its charge is zero.
                ' Otherwise the fixed part, including the new premium, is charged at dFCTd less
                ' its share of charges. From year 6 the base is the whole fund dFVTdZ and the
                ' share ratio is 1: a fund of 100000, premium of 50000 and charges of 5000 give
                ' 145000 × 1.06 × dFCTd × 1.103.
                If chkRGF.Checked = True And iAnn = 1 Then
                    dEBI_FRD = 0
                Else
                    dEBI_FRD = (IIf(iAnn <= 5, dFVTd, dFVTdZ) + dPM - dFMC * (IIf(iAnn <= 5, dFVTd, dFVTdZ) + dPM - dFMC) / (dFVTdZ + dPM - dFMC)) * 1.06 * dFCTd * 1.103
                End If
                ' Column 11 is the fund-management charge: the RGF part plus the fixed part in
                ' years 1 to 5 under RGF, and the fixed part alone otherwise.
                dRGF = IIf(chkRGF.Checked = True And iAnn <= 5, dEBI_FMD + dEBI_FRD, dEBI_FRD) 'HSFS_POLA_IRGF_FV
            Else
                dRGF = 0
            End If
            aEBI_HSFS(iAnn - 1, 11) = Math.Round(dRGF)

            ' Column 12 totals every charge for the 6% projection and is zero once the projection
            ' has stopped.
            If bContinue = True Then
                aEBI_HSFS(iAnn - 1, 12) = Math.Round(dEBI_PI + dEBI_RGF + dEBI_FMC + dRGF)
            Else
                aEBI_HSFS(iAnn - 1, 12) = 0
            End If

            If bContinue = True Then
                ' In years 1 to 4 the RGF balance grows by 1.06 and is scaled by 0.983455 after
                ' its share of charges. Year 1 seeds it with the whole net premium; later years
                ' add no premium to it.
                If chkRGF.Checked = True And iAnn <= 5 Then
                    Select Case iAnn
                        Case 1, 2, 3, 4
                            If iAnn = 1 Then
                                dRGFNext = (dFVNext + dPM - dFMC) * 1.06 * 0.983455
                            Else
                                dRGFNext = (dFVNext - dFMC * dFVNext / (dFVTdZ + dPM - dFMC)) * 1.06 * 0.983455
                            End If
                        ' Year 5 takes the larger of the rolled RGF balance and 1.469 times the
                        ' net amount put into the RGF part. That amount is the premium less year-1
                        ' charges, less each of years 2 to 5's charges weighted by the previous
                        ' RGF balance over the previous total plus premium less charges. Option
                        ' Strict Off lets the Object values from the Hashtable take part in this
                        ' arithmetic.
                        Case 5
                            dRGFFV45days = (dFVNext - dFMC * dFVNext / (dFVTdZ + dPM - dFMC)) * 1.06 * 0.983455
                            dRGFChargesZ = dPM - ht_FVNotional("ChargesOtherThanFMC1") - (ht_FVNotional("ChargesOtherThanFMC2") * ht_FVNotional("RGFFV1")) / (ht_FVNotional("TotalFV1") + (dPM - ht_FVNotional("ChargesOtherThanFMC2")))
                            dRGFChargesYZ = (ht_FVNotional("ChargesOtherThanFMC3") * ht_FVNotional("RGFFV2")) / (ht_FVNotional("TotalFV2") + (dPM - ht_FVNotional("ChargesOtherThanFMC3")))
                            dRGFFV45daysYZ = (ht_FVNotional("ChargesOtherThanFMC4") * ht_FVNotional("RGFFV3")) / (ht_FVNotional("TotalFV3") + (dPM - ht_FVNotional("ChargesOtherThanFMC4")))
                            dRGFFV45daysZ = (ht_FVNotional("ChargesOtherThanFMC5") * ht_FVNotional("RGFFV4")) / (ht_FVNotional("TotalFV4") + (dPM - ht_FVNotional("ChargesOtherThanFMC5")))
                            dRGFCharges = 1.469 * (dRGFChargesZ - dRGFChargesYZ - dRGFFV45daysYZ - dRGFFV45daysZ)
                            dRGFNext = Math.Max(dRGFFV45days, dRGFCharges)
                    End Select
                End If
                ' The fixed-part balance grows by 1.06 and is reduced by dFCTd × 1.103. It is zero
                ' in year 1 under RGF because the whole net premium went to the RGF part.
                If iAnn = 1 And chkRGF.Checked = True Then
                    dFV = 0
                Else
                    dFV = (IIf(iAnn <= 5, dFVTd, dFVTdZ) + dPM - dFMC * ((IIf(iAnn <= 5, dFVTd, dFVTdZ) + dPM - dFMC) / (dFVTdZ + dPM - dFMC))) * 1.06 * (1 - dFCTd * 1.103)
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("RGFFV" & CStr(iAnn)) = dRGFNext 'ASSIGNED THE VALUES KEY AND VALUE PAIR INTO Hash TABLE
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFV" & CStr(iAnn)) = dFV
                End If
                ' From year 6 dFVNext is 0, and dFV was rolled from the whole of dFVTdZ, so the
                ' year-5 RGF balance merges into one fund. For example, an RGF balance of 60000
                ' and a fixed part of 140000 at year 5 make the year-6 base 200000.
                dFVNext = IIf(iAnn <= 5, dRGFNext, 0)
                dFVTd = dFV
                dFVTdZ = IIf(iAnn <= 5, dRGFNext, 0) + dFV
                ' Column 13, floored at 0, is what the continuation test reads from the previous
                ' row in the next year.
                aEBI_HSFS(iAnn - 1, 13) = System.Math.Max(Math.Round(dFVTdZ), 0)

                If iAnn <= 5 Then
                    ht_FVNotional("RGFFV" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFV" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("TotalFV" & CStr(iAnn)) = dFVTdZ
                End If
            Else
                ' Once the projection has stopped, its balances and any first-five-year entries
                ' are zero, so every later year sees an empty fund.
                dRGFNext = 0
                dFV = 0
                dFVNext = 0
                dFVTd = 0
                dFVTdZ = 0
                aEBI_HSFS(iAnn - 1, 13) = Math.Round(dFVTdZ)

                If iAnn <= 5 Then
                    ht_FVNotional("RGFFV" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFV" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("TotalFV" & CStr(iAnn)) = dFVTdZ
                End If
            End If

            '-----------6% growth, yield-----------
            If bContinue = True Then
                If chkRGF.Checked = True And iAnn <= 5 Then
                    Select Case iAnn
                        Case 1, 2, 3, 4
                            If iAnn = 1 Then
                                dRGFNext = (dFVNextY + dPM - dFMCPolicyAdmin) * 1.06 * 0.983455
                            Else
                                dRGFNext = (dFVNextY - dFMCPolicyAdmin * dFVNextY / (dFVTdYZ + dPM - dFMCPolicyAdmin)) * 1.06 * 0.983455
                            End If
                        Case 5
                            dRGFFV45days = (dFVNextY - dFMCPolicyAdmin * dFVNextY / (dFVTdYZ + dPM - dFMCPolicyAdmin)) * 1.06 * 0.983455
                            dRGFChargesZ = dPM - ht_FVNotional("ChargesOtherThanFMCYield1") - (ht_FVNotional("ChargesOtherThanFMCYield2") * ht_FVNotional("RGFFVYield1")) / (ht_FVNotional("TotalFVYield1") + (dPM - ht_FVNotional("ChargesOtherThanFMCYield2")))
                            dRGFChargesYZ = (ht_FVNotional("ChargesOtherThanFMCYield3") * ht_FVNotional("RGFFVYield2")) / (ht_FVNotional("TotalFVYield2") + (dPM - ht_FVNotional("ChargesOtherThanFMCYield3")))
                            dRGFFV45daysYZ = (ht_FVNotional("ChargesOtherThanFMCYield4") * ht_FVNotional("RGFFVYield3")) / (ht_FVNotional("TotalFVYield3") + (dPM - ht_FVNotional("ChargesOtherThanFMCYield4")))
                            dRGFFV45daysZ = (ht_FVNotional("ChargesOtherThanFMCYield5") * ht_FVNotional("RGFFVYield4")) / (ht_FVNotional("TotalFVYield4") + (dPM - ht_FVNotional("ChargesOtherThanFMCYield5")))
                            dRGFCharges = 1.469 * (dRGFChargesZ - dRGFChargesYZ - dRGFFV45daysYZ - dRGFFV45daysZ)
                            dRGFNext = Math.Max(dRGFFV45days, dRGFCharges)
                    End Select
                End If
                If iAnn = 1 And chkRGF.Checked = True Then
                    dFV = 0
                Else
                    dFV = (IIf(iAnn <= 5, dFVTdY, dFVTdYZ) + dPM - dFMCPolicyAdmin * ((IIf(iAnn <= 5, dFVTdY, dFVTdYZ) + dPM - dFMCPolicyAdmin) / (dFVTdYZ + dPM - dFMCPolicyAdmin))) * 1.06 * (1 - dFCTd * 1.103)
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                dFVNextY = IIf(iAnn <= 5, dRGFNext, 0)
                dFVTdY = dFV
                dFVTdYZ = IIf(iAnn <= 5, dRGFNext, 0) + dFV
                aEBI_HSFS(iAnn - 1, 21) = System.Math.Max(Math.Round(dFVTdYZ), 0)

                If iAnn <= 5 Then
                    ht_FVNotional("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("TotalFVYield" & CStr(iAnn)) = dFVTdYZ
                End If
            Else
                dRGFNext = 0
                dFV = 0
                dFVNextY = 0
                dFVTdY = 0
                dFVTdYZ = 0
                aEBI_HSFS(iAnn - 1, 21) = Math.Round(dFVTdYZ)

                If iAnn <= 5 Then
                    ht_FVNotional("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FVNotional("TotalFVYield" & CStr(iAnn)) = dFVTdYZ
                End If
            End If

            '****************************************FULL SURRENDER CALCULATION STARTS HERE*****************
            If bContinueFull = True Then
                If chkRGF.Checked = True And iAnn <= 5 Then
                    'Added condition for first year because fmc should be 0 for 1st yr CheckRGF
                    If iAnn = 1 Then
                        dEBI_FMD = 0.015 * (dFVNextch + dPM - dFMC) * 1.1 * 1.103
                    Else
                        dEBI_FMD = 0.015 * (dFVNextch - dFMC * dFVNextch / (dFVTdZch + dPM - dFMC)) * 1.1 * 1.103
                    End If
                End If
                If chkRGF.Checked = True And iAnn = 1 Then
                    dEBI_FRD = 0
                Else
                    dEBI_FRD = (IIf(iAnn <= 5, dFVTdch, dFVTdZch) + dPM - dFMC * (IIf(iAnn <= 5, dFVTdch, dFVTdZch) + dPM - dFMC) / (dFVTdZch + dPM - dFMC)) * 1.1 * dFCTd * 1.103
                End If
                dRGF = IIf(chkRGF.Checked = True And iAnn <= 5, dEBI_FMD + dEBI_FRD, dEBI_FRD) 'HSFS_POLA_IRGF_FV
            Else
                dRGF = 0
            End If
            ' Columns 14 and 15 mirror columns 11 and 12 for this projection.
            aEBI_HSFS(iAnn - 1, 14) = Math.Round(dRGF)

            If bContinueFull = True Then
                aEBI_HSFS(iAnn - 1, 15) = Math.Round(dEBI_PI + dEBI_RGF + dEBI_FMC + dRGF)
            Else
                aEBI_HSFS(iAnn - 1, 15) = 0
            End If

            If bContinueFull = True Then
                If chkRGF.Checked = True And iAnn <= 5 Then
                    Select Case iAnn
                        Case 1, 2, 3, 4
                            If iAnn = 1 Then
                                dRGFNext = (dFVNextch + dPM - dFMC) * 1.1 * 0.983455
                            Else
                                dRGFNext = (dFVNextch - dFMC * dFVNextch / (dFVTdZch + dPM - dFMC)) * 1.1 * 0.983455
                            End If
                        Case 5
                            dRGFFV45days = (dFVNextch - dFMC * dFVNextch / (dFVTdZch + dPM - dFMC)) * 1.1 * 0.983455
                            dRGFChargesZ = dPM - ht_FV("ChargesOtherThanFMC1") - (ht_FV("ChargesOtherThanFMC2") * ht_FV("RGFFV1")) / (ht_FV("TotalFV1") + (dPM - ht_FV("ChargesOtherThanFMC2")))
                            dRGFChargesYZ = (ht_FV("ChargesOtherThanFMC3") * ht_FV("RGFFV2")) / (ht_FV("TotalFV2") + (dPM - ht_FV("ChargesOtherThanFMC3")))
                            dRGFFV45daysYZ = (ht_FV("ChargesOtherThanFMC4") * ht_FV("RGFFV3")) / (ht_FV("TotalFV3") + (dPM - ht_FV("ChargesOtherThanFMC4")))
                            dRGFFV45daysZ = (ht_FV("ChargesOtherThanFMC5") * ht_FV("RGFFV4")) / (ht_FV("TotalFV4") + (dPM - ht_FV("ChargesOtherThanFMC5")))
                            dRGFCharges = 1.469 * (dRGFChargesZ - dRGFChargesYZ - dRGFFV45daysYZ - dRGFFV45daysZ)
                            dRGFNext = Math.Max(dRGFFV45days, dRGFCharges)
                    End Select
                End If
                If iAnn = 1 And chkRGF.Checked = True Then
                    dFV = 0
                Else
                    dFV = (IIf(iAnn <= 5, dFVTdch, dFVTdZch) + dPM - dFMC * ((IIf(iAnn <= 5, dFVTdch, dFVTdZch) + dPM - dFMC) / (dFVTdZch + dPM - dFMC))) * 1.1 * (1 - dFCTd * 1.103)
                End If
                If iAnn <= 5 Then
                    ht_FV("RGFFV" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFV" & CStr(iAnn)) = dFV
                End If
                dFVNextch = IIf(iAnn <= 5, dRGFNext, 0)
                dFVTdch = dFV
                dFVTdZch = IIf(iAnn <= 5, dRGFNext, 0) + dFV
                ' Column 16 is what the bContinueFull test reads from the previous row in the next
                ' year.
                aEBI_HSFS(iAnn - 1, 16) = System.Math.Max(Math.Round(dFVTdZch), 0)

                If iAnn <= 5 Then
                    ht_FV("RGFFV" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFV" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FV("TotalFV" & CStr(iAnn)) = dFVTdZch
                End If
            Else
                dRGFNext = 0
                dFV = 0
                dFVTdZch = 0
                dFVNextch = 0
                dFVTdch = 0
                dFVTdZch = 0
                aEBI_HSFS(iAnn - 1, 16) = Math.Round(dFVTdZch)

                If iAnn <= 5 Then
                    ht_FV("RGFFV" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFV" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FV("TotalFV" & CStr(iAnn)) = dFVTdZch
                End If
            End If

            '-----------10% growth, yield-----------
            If bContinueFull = True Then
                If chkRGF.Checked = True And iAnn <= 5 Then
                    Select Case iAnn
                        Case 1, 2, 3, 4
                            If iAnn = 1 Then
                                dRGFNext = (dFVNextchY + dPM - dFMCPolicyAdmin) * 1.1 * 0.983455
                            Else
                                dRGFNext = (dFVNextchY - dFMCPolicyAdmin * dFVNextchY / (dFVTdZchY + dPM - dFMCPolicyAdmin)) * 1.1 * 0.983455
                            End If
                        Case 5
                            dRGFFV45days = (dFVNextchY - dFMCPolicyAdmin * dFVNextchY / (dFVTdZchY + dPM - dFMCPolicyAdmin)) * 1.1 * 0.983455
                            dRGFChargesZ = dPM - ht_FV("ChargesOtherThanFMCYield1") - (ht_FV("ChargesOtherThanFMCYield2") * ht_FV("RGFFVYield1")) / (ht_FV("TotalFVYield1") + (dPM - ht_FV("ChargesOtherThanFMCYield2")))
                            dRGFChargesYZ = (ht_FV("ChargesOtherThanFMCYield3") * ht_FV("RGFFVYield2")) / (ht_FV("TotalFVYield2") + (dPM - ht_FV("ChargesOtherThanFMCYield3")))
                            dRGFFV45daysYZ = (ht_FV("ChargesOtherThanFMCYield4") * ht_FV("RGFFVYield3")) / (ht_FV("TotalFVYield3") + (dPM - ht_FV("ChargesOtherThanFMCYield4")))
                            dRGFFV45daysZ = (ht_FV("ChargesOtherThanFMCYield5") * ht_FV("RGFFVYield4")) / (ht_FV("TotalFVYield4") + (dPM - ht_FV("ChargesOtherThanFMCYield5")))
                            dRGFCharges = 1.469 * (dRGFChargesZ - dRGFChargesYZ - dRGFFV45daysYZ - dRGFFV45daysZ)
                            dRGFNext = Math.Max(dRGFFV45days, dRGFCharges)
                    End Select
                End If
                If iAnn = 1 And chkRGF.Checked = True Then
                    dFV = 0
                Else
                    dFV = (IIf(iAnn <= 5, dFVTdchY, dFVTdZchY) + dPM - dFMCPolicyAdmin * ((IIf(iAnn <= 5, dFVTdchY, dFVTdZchY) + dPM - dFMCPolicyAdmin) / (dFVTdZchY + dPM - dFMCPolicyAdmin))) * 1.1 * (1 - dFCTd * 1.103)
                End If
                If iAnn <= 5 Then
                    ht_FV("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                dFVNextchY = IIf(iAnn <= 5, dRGFNext, 0)
                dFVTdchY = dFV
                dFVTdZchY = IIf(iAnn <= 5, dRGFNext, 0) + dFV
                aEBI_HSFS(iAnn - 1, 22) = System.Math.Max(Math.Round(dFVTdZchY), 0)

                If iAnn <= 5 Then
                    ht_FV("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FV("TotalFVYield" & CStr(iAnn)) = dFVTdZchY
                End If
            Else
                dRGFNext = 0
                dFV = 0
                dFVTdZchY = 0
                dFVNextchY = 0
                dFVTdchY = 0
                dFVTdZchY = 0
                aEBI_HSFS(iAnn - 1, 22) = Math.Round(dFVTdZchY)

                If iAnn <= 5 Then
                    ht_FV("RGFFVYield" & CStr(iAnn)) = dRGFNext
                End If
                If iAnn <= 5 Then
                    ht_FV("FixedFVYield" & CStr(iAnn)) = dFV
                End If
                If iAnn <= 5 Then
                    ht_FV("TotalFVYield" & CStr(iAnn)) = dFVTdZchY
                End If
            End If

            ' Builds the IRR cash flows for the 6% yield fund. Each year with a nonzero fund pays
            ' the premium as a negative flow, and the last year also puts its fund value in the
            ' extra slot. A year with a zero fund gets the previous year's value: a fund of 80000
            ' in year 9 and 0 in year 10 puts 80000 at index 9 and 0 from index 10 on.
            If iAnn <> iMaxPeriod And aEBI_HSFS(iAnn - 1, 21) <> 0 Then
                aEBI_HSFSNY(iAnn - 1) = -1 * aEBI_HSFS(iAnn - 1, 2)
            ElseIf iAnn = iMaxPeriod Then
                aEBI_HSFSNY(iAnn - 1) = -1 * aEBI_HSFS(iAnn - 1, 2)
                aEBI_HSFSNY(iAnn) = aEBI_HSFS(iAnn - 1, 21)
            Else
                aEBI_HSFSNY(iAnn - 1) = If(iAnn > 1, aEBI_HSFS(iAnn - 2, 21), 0)
            End If

            ' Builds the same series from column 22 for the 10% yield fund.
            If iAnn <> iMaxPeriod And aEBI_HSFS(iAnn - 1, 22) <> 0 Then
                aEBI_HSFSNY_D(iAnn - 1) = -1 * aEBI_HSFS(iAnn - 1, 2)
            ElseIf iAnn = iMaxPeriod Then
                aEBI_HSFSNY_D(iAnn - 1) = -1 * aEBI_HSFS(iAnn - 1, 2)
                aEBI_HSFSNY_D(iAnn) = aEBI_HSFS(iAnn - 1, 22)
            Else
                aEBI_HSFSNY_D(iAnn - 1) = If(iAnn > 1, aEBI_HSFS(iAnn - 2, 22), 0)
            End If
        Next iAnn

        ' IRR treats each slot as one year's flow and starts from a guess of 0. It throws when the
        ' flows have no sign change or fail to converge, and the catch records 0. The rate is
        ' stored as a percentage and repeated on every inserted row.
        Try
            dSurrValForPolicy(0) = IRR(aEBI_HSFSNY, 0) * 100
        Catch ex As Exception
            dSurrValForPolicy(0) = 0
        End Try

        Try
            dSurrValForPolicy(1) = IRR(aEBI_HSFSNY_D, 0) * 100
        Catch ex As Exception
            dSurrValForPolicy(1) = 0
        End Try

        ' For "Lifecycle Based", the four allocation boxes are overwritten after the projection
        ' with LSRP_LCBPS values at the start age, so the inserted rows show them. The projection
        ' itself used HSFS_LifeCycleBasedFMC. The Integer targets round the percentages, and
        ' Option Strict Off turns the literal 0 into text.
        If cmbPODPortfolioStratergy.Text = "Lifecycle Based" Then
            iGuaranteedGrowthRate = objEBIParameter.getValueLookUp("LSRP_LCBPS", 1, iStartYear) * 100
            iGuaranteedBalanced = objEBIParameter.getValueLookUp("LSRP_LCBPS", 2, iStartYear) * 100

            txtFRDGrowth.Text = iGuaranteedGrowthRate.ToString()
            txtFRDBalance.Text = 0
            txtFRDProtecter.Text = iGuaranteedBalanced.ToString()
            txtFRDPreserver.Text = 0
        End If

        '***********************INSERTION OF DATA INTO DATABASE START FROM HERE*********'
        sarrdbsql(0) = "Delete * from HSFS"
        ' Clears the HSFS table before the yearly rows are inserted, so it holds only this
        ' illustration.
        objDB.ExecuteNonSql(sarrdbsql)
        ' Inserts one row per policy year with no column list, so the value order must match the
        ' column order of the HSFS table. Single quotes in text inputs are doubled. Numbers are
        ' concatenated in the current culture, except cmbPODAnnualLimit, which is written unquoted
        ' in the invariant culture.
        For iAnn = 1 To iMaxPeriod
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into HSFS"
            sarrdbsql(0) &= " values('" & aEBI_HSFS(iAnn - 1, 0) & "','" & aEBI_HSFS(iAnn - 1, 1) & "','" & aEBI_HSFS(iAnn - 1, 2) & "','" & aEBI_HSFS(iAnn - 1, 3) & "','" & aEBI_HSFS(iAnn - 1, 4) & "',"
            sarrdbsql(0) &= " '" & aEBI_HSFS(iAnn - 1, 5) & "','" & aEBI_HSFS(iAnn - 1, 6) & "','" & aEBI_HSFS(iAnn - 1, 7) & "','" & aEBI_HSFS(iAnn - 1, 8) & "','" & aEBI_HSFS(iAnn - 1, 9) & "',"
            sarrdbsql(0) &= " '" & aEBI_HSFS(iAnn - 1, 11) & "','" & aEBI_HSFS(iAnn - 1, 12) & "','" & aEBI_HSFS(iAnn - 1, 13) & "','" & dSurrValForPolicy(0) & "','" & aEBI_HSFS(iAnn - 1, 14) & "',"
            sarrdbsql(0) &= " '" & aEBI_HSFS(iAnn - 1, 15) & "','" & aEBI_HSFS(iAnn - 1, 16) & "','" & dSurrValForPolicy(1) & "','" & Replace(strClientName, "'", "''") & "','" & iStartYear & "','" & iMaxPeriod & "','" & Replace(txtFRDGrowth.Text, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(txtFRDBalance.Text, "'", "''") & "','" & Replace(txtFRDProtecter.Text, "'", "''") & "','" & Replace(txtFRDPreserver.Text, "'", "''") & "','" & Replace(Gender, "'", "''") & "','" & DateOfBirth & "','" & Replace(txtSelfCurrentAge.Text, "'", "''") & "','" & Replace(MaritalStatus, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(strSpouseName, "'", "''") & "','" & Replace(strSpouseGender, "'", "''") & "','" & dtSpouseDOB & "','" & intSpouseAge & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(strChild1Name, "'", "''") & "','" & Replace(strChild1Gender, "'", "''") & "','" & dtChild1DOB & "','" & intChild1Age & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(strChild2Name, "'", "''") & "','" & Replace(strChild2Gender, "'", "''") & "','" & dtChild2DOB & "','" & intChild2Age & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(strChild3Name, "'", "''") & "','" & Replace(strChild3Gender, "'", "''") & "','" & dtChild3DOB & "','" & intChild3Age & "',"
            ' Two literal 0 values fill fixed columns, and chkRGF is stored as "Yes" or "No".
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & Replace(cmbPODPortfolioStratergy.Text, "'", "''") & "'," & Double.Parse(cmbPODAnnualLimit.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & 0 & "," & 0 & ",'" & Replace(txtmodalpremium.Text, "'", "''") & "','" & IIf(chkRGF.Checked, "Yes", "No") & "',"
            ' Stores the same year's columns 13 and 16 from dTempEBI_HSFS5 and dTempEBI_HSFS10
            ' beside this run's values.
            sarrdbsql(0) &= " '" & dTempEBI_HSFS5(iAnn - 1, 13) & "','" & dTempEBI_HSFS5(iAnn - 1, 16) & "','" & dTempEBI_HSFS10(iAnn - 1, 13) & "','" & dTempEBI_HSFS10(iAnn - 1, 16) & "',"
            sarrdbsql(0) &= " '" & Replace(cmbPODAnnualLimit.Text, "'", "''") & "','" & Replace(txtAnnualLimitatVesting.Text, "'", "''") & "','" & Replace(cmbOption.Text, "'", "''") & "','" & Replace(txtTerm.Text, "'", "''") & "','" & Replace(txtAnnualLimit.Text, "'", "''") & "','" & Replace(txtLifetimeLimit.Text, "'", "''") & "')"

            objDB.ExecuteNonSql(sarrdbsql)
        Next iAnn
    End Sub
End Class
