' Projects a HealthSaver policy year by year to find the age at which the fund can no longer carry
' the next deposit. It also handles form events for the life-assured proof fields and for the
' spouse and child checkboxes. The projection reads form controls and lookup tables through an
' EBIParameters object, fills a grid with one row per year, and writes one result to
' intSustainableYears10. Life-assured edits go through SetLADetails to the product form, and
' UpdateLASection pulls the same values back from Common and locks the controls. The family
' checkboxes cascade, so changing one clears the ones after it. Option Strict Off lets text,
' Hashtable entries and IIf results go straight into arithmetic.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class HealthSaver
    Inherits LAProducts.Product

#Region "HealthSaver Sustainability"

    ''' <summary>
    ''' Builds one row per policy year and sets intSustainableYears10 to the age at which the fund
    ''' stops covering the next deposit. If it never fails, the result is Age plus the row count.
    ''' </summary>
    Private Sub CheckSustainbility10(ByVal e_HS_Sus As EBIParameters)
        Dim strClientName As String = FirstName & " " & LastName
        Dim iLifeCoverTerm, iInitialAge As Integer
        Dim Target As Double
        Dim iRow As Short

        Dim ArrDeduction10 As Double
        Dim HSDeduction10, PODDeduction10, FMCDeduction10 As Double
        Dim OtherCharges10 As Double

        Dim EvalFixedOnInvestmentAmtHS As Double

        Dim PrevEvalFixedOnAvgFV, PrevEvalRGF, PrevEvalFixedOnInvestmentAmt, PrevEvalFixedOnInvestmentAmtNew As Double
        Dim PrevFixedFV, PrevFixedOnAvgFV, PrevRGFFV, PrevRGFInvestment10 As Double
        Dim PrevHSDeduction10, PrevRGFInvestmentHS10 As Double
        Dim NextYrEvalRGF As Double

        Dim PrevRGFFV_FixedFV, PrevCTOsCumulatedWithInterest, PrevPODCumulatedWithInterestAndContribution As Double
        Dim NextYrCTOsCumulatedWithInterest As Double
        Dim NextYrEvalRGFNetOfCTOCumAtFV3, NextYrEvalRGFNetOfCTOCumAtFV4, NextYrEvalRGFNetOfCTOCumAtFV5, NextYrEvalRGFInYear1 As Double

        ' Sized by upper bounds, so the grid has one spare row and 30 columns. Only rows 0 to
        ' iLifeCoverTerm - 1 are filled, and each row's column 12 is read by the next row's
        ' deposit test.
        Dim dArrSustainability10(,) As Double

        Dim arFixedFVs As Hashtable 'To store RGF and Fixed FV's in LP sheet for HS
        ' Holds values for years 1 to 5 under keys such as "ChargesOtherThanFMC3" or "TotalFV2".
        ' Year 5 of the RGF projection reads back the entries of years 1 to 4.
        Dim arRGFFVs As Hashtable

        iInitialAge = Age
        ' Row count starts from the applicant's age and is set again once iInitialAge may switch
        ' to the spouse's age.
        iLifeCoverTerm = 100 - iInitialAge
        ' Implicit text-to-Double conversion, so non-numeric premium text throws here.
        Target = txtPODAnnualPremium.Text
        ReDim dArrSustainability10(iLifeCoverTerm, 29)
        Dim dArrWithdrawal(iLifeCoverTerm) As Double
        ' The Prev* and NextYr* values carry fund state from one row to the next, so each starts
        ' at zero for year 1.
        HSDeduction10 = 0.0
        ArrDeduction10 = 0.0
        PODDeduction10 = 0.0
        OtherCharges10 = 0.0
        FMCDeduction10 = 0.0
        PrevRGFInvestment10 = 0.0
        PrevRGFInvestmentHS10 = 0.0
        PrevFixedOnAvgFV = 0.0
        PrevHSDeduction10 = 0.0
        PrevRGFFV = 0.0
        NextYrCTOsCumulatedWithInterest = 0.0
        PrevEvalFixedOnInvestmentAmtNew = 0.0
        PrevPODCumulatedWithInterestAndContribution = 0.0
        PrevEvalFixedOnAvgFV = 0.0
        PrevEvalRGF = 0.0
        PrevEvalFixedOnInvestmentAmt = 0.0
        PrevCTOsCumulatedWithInterest = 0.0
        PrevFixedFV = 0.0
        PrevRGFFV_FixedFV = 0.0
        NextYrEvalRGFNetOfCTOCumAtFV3 = 0.0
        NextYrEvalRGF = 0.0
        NextYrEvalRGFNetOfCTOCumAtFV4 = 0.0
        NextYrEvalRGFNetOfCTOCumAtFV5 = 0.0
        NextYrEvalRGFInYear1 = 0.0

        arFixedFVs = New Hashtable
        arRGFFVs = New Hashtable
        Dim dblPremiumMultiple, dblContributionMultiple As Double
        'PreviousContri / PreviousCTOWi (1 – 5)

        dblPremiumMultiple = 1.1236
        dblContributionMultiple = 0.1236

        'Get the HS Plan Limit: 
        Dim AnnChargeConst_HS As Short
        ' Runs before intSpouseAge and the child ages are read below.
        SetFamilyMembersDetail()
        ' Lookups and the row count use the older of applicant and spouse. For example, applicant
        ' 40 and spouse 45 give 55 rows with column-1 ages 45 to 99.
        If (chkSpouse.Checked = True) And (intSpouseAge > Age) Then
            iInitialAge = intSpouseAge
        Else
            iInitialAge = Age
        End If
        iLifeCoverTerm = 100 - iInitialAge
        ' Resized after the age switch, so there is one row per year up to age 99 of the older
        ' member.
        ReDim dArrSustainability10(iLifeCoverTerm, 29)


        ' Maps the annual limit to lookup column 1 to 5, which is used by every insurance charge.
        ' Any other limit leaves AnnChargeConst_HS at 0. Each branch parses the combo text again.
        If Double.Parse(cmbPODAnnualLimit.Text) = 200000 Then
            AnnChargeConst_HS = 1
        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 300000 Then
            AnnChargeConst_HS = 2
        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 500000 Then
            AnnChargeConst_HS = 3
        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 700000 Then
            AnnChargeConst_HS = 4
        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 1000000 Then
            AnnChargeConst_HS = 5
        End If

        ' Zero means no failing year has been found yet. The test at the bottom of the loop sets
        ' it only once.
        intSustainableYears10 = 0

        For iRow = 1 To CShort(iLifeCoverTerm)
            ' Column 0 holds the year number and column 1 holds the age of the older member in
            ' that year.
            dArrSustainability10(iRow - 1, 0) = iRow
            dArrSustainability10(iRow - 1, 1) = iRow + iInitialAge - 1

            'Portfolio Deposit as Fund Value (3)
            If iRow < 4 Then
                ' Years 1 to 3 always take the deposit. From year 4, a deposit is made only if
                ' last year had one and last year's closing fund was at least 110% of Target. For
                ' example, Target 10000 needs 11000. A year with no deposit closes at 0, so every
                ' later year also has none.
                dArrSustainability10(iRow - 1, 2) = Target
            ElseIf (dArrSustainability10(iRow - 2, 2) <> 0) And (dArrSustainability10(iRow - 2, 12) >= Target * 1.1) Then
                dArrSustainability10(iRow - 1, 2) = Target
            Else
                dArrSustainability10(iRow - 1, 2) = 0
            End If

            'Portfolio Policy Value(4)
            If dArrSustainability10(iRow - 1, 2) <> 0 Then
                ' The limit is shown only in years that take a deposit.
                dArrSustainability10(iRow - 1, 3) = CDbl(cmbPODAnnualLimit.Text)
            Else
                dArrSustainability10(iRow - 1, 3) = 0
            End If

            'Cost-Of-Policy Deduction (5 - HS portion)
            HSDeduction10 = e_HS_Sus.getInitialChargesForHS((dArrSustainability10(iRow - 1, 2)), iRow)

            ' HSDeduction10 keeps the unrounded charge for the totals below, and only the grid
            ' cell is rounded.
            dArrSustainability10(iRow - 1, 4) = Round(HSDeduction10, 0)

            'Year 1 Account Amount ( Fund Value after allocation + corresponding RGF if applicable )(18)
            dArrSustainability10(iRow - 1, 17) = dArrSustainability10(iRow - 1, 2) - dArrSustainability10(iRow - 1, 4)

            If (iRow <= 5) Then
                ' Net deposit after the HS charge, recorded for years 1 to 5.
                arFixedFVs(("AAI" & CStr(iRow))) = dArrSustainability10(iRow - 1, 17)
            End If
            If (iRow <= 5) Then
                arRGFFVs(("AAI" & CStr(iRow))) = dArrSustainability10(iRow - 1, 17)
            End If

            'Service Tax on COST OF POLICY SELECT (6 - Service Tax on COST OF POLICY SELECT(5))
            If dArrSustainability10(iRow - 1, 2) <> 0 Then
                ' For these modes ArrDeduction10 is 720 × 1.1236 = 808.992, shown as 809.
                If (cmbPODPaymentMode.Text = "Yearly") Or (cmbPODPaymentMode.Text = "Half-Yearly") Then
                    ArrDeduction10 = (600 + 120) * dblPremiumMultiple
                    dArrSustainability10(iRow - 1, 5) = Round(ArrDeduction10, 0)
                Else
                End If
            Else
                ' A year without a deposit carries no such charge.
                ArrDeduction10 = 0
                dArrSustainability10(iRow - 1, 5) = Round(ArrDeduction10, 0)
            End If

            ' The applicant charge is looked up by column 1's age and the limit column, and a
            ' spouse charge uses the same age. Each checked child adds a charge at fixed age 25
            ' only while the child's age this year is below intMinApplicantAge. For example, a
            ' child aged 10 is tested as 12 in year 3.
            If dArrSustainability10(iRow - 1, 2) <> 0 Then
                'Cost of Portfolio Insurance (6)
                dArrSustainability10(iRow - 1, 6) = e_HS_Sus.getValueLookUp("HS_PIHealthInsuranceCharges", AnnChargeConst_HS, dArrSustainability10(iRow - 1, 1))
                If (chkSpouse.Checked) Then
                    dArrSustainability10(iRow - 1, 6) = dArrSustainability10(iRow - 1, 6) + _
                    e_HS_Sus.getValueLookUp("HS_SpouseHealthInsuranceCharge", AnnChargeConst_HS, dArrSustainability10(iRow - 1, 1))
                End If
                If (chkChild1.Checked) Then
                    ' IIf evaluates both branches, so the child lookup runs even when its result
                    ' is dropped.
                    dArrSustainability10(iRow - 1, 6) += IIf((intChild1Age + iRow - 1) < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", AnnChargeConst_HS, 25), 0)
                End If
                If (chkChild2.Checked) Then
                    dArrSustainability10(iRow - 1, 6) += IIf((intChild2Age + iRow - 1) < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", AnnChargeConst_HS, 25), 0)
                End If
                If (chkChild3.Checked) Then
                    dArrSustainability10(iRow - 1, 6) += IIf((intChild3Age + iRow - 1) < intMinApplicantAge, e_HS_Sus.getValueLookUp("HS_ChildHealthInsuranceCharges", AnnChargeConst_HS, 25), 0)
                End If
            Else
                dArrSustainability10(iRow - 1, 6) = 0
            End If

            ' The insurance charge grows 10% a year. In year 3 the looked-up sum is multiplied by
            ' 1.1236 × 1.21.
            PODDeduction10 = (dArrSustainability10(iRow - 1, 6) * dblPremiumMultiple) * (1.1 ^ (iRow - 1))

            dArrSustainability10(iRow - 1, 6) = Round(PODDeduction10, 0)

            ' Built from unrounded values, so column 10 can differ by a unit from the sum of the
            ' rounded columns.
            OtherCharges10 = HSDeduction10 + ArrDeduction10 + PODDeduction10

            If (iRow <= 5) Then
                ' Stored for years 1 to 5, because year 5 of the RGF projection reads these
                ' charges back by year.
                arFixedFVs(("ChargesOtherThanFMC" & CStr(iRow))) = OtherCharges10
            End If
            If (iRow <= 5) Then
                arRGFFVs(("ChargesOtherThanFMC" & CStr(iRow))) = OtherCharges10
            End If

            'If a realistic growth factor ( Revised RGF for investment in equities ) is chosen, then LBP is calculated as an equation

            If (cmbPODPortfolioStratergy.Text.Trim() = "Fixed Based") Then
                ' For "Fixed Based", the management rate comes from the four allocation fields and
                ' four fixed rates. The result is divided by 100 to use it as a fraction.
                ' Otherwise the rate is looked up by this year's age.
                EvalFixedOnInvestmentAmtHS = sumProduct(Double.Parse(txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                EvalFixedOnInvestmentAmtHS = EvalFixedOnInvestmentAmtHS / 100
            Else
                EvalFixedOnInvestmentAmtHS = e_HS_Sus.getValueLookUp("HS_LCBFMC", 1, iInitialAge + iRow - 1)
            End If

            If (dArrSustainability10(iRow - 1, 2) <> 0) Then

                ' With RGF in years 1 to 5, charges are split between the RGF balance and the
                ' fixed balance by their share of the opening fund plus net deposit. Year 1 puts
                ' the whole charge on RGF. Example: RGF 4000, total 20000, Target 10000 and
                ' charges 2000 give 2000 × 4000 / 28000 ≈ 285.7 on RGF.
                If chkRGF.Checked And (iRow <= 5) Then
                    If iRow = 1 Then
                        ' as we want opening balance of rgf fund bal i.e. for year 1 the cto accumulated fund balance is zero 
                        PrevRGFInvestmentHS10 = OtherCharges10
                    Else
                        PrevRGFInvestmentHS10 = OtherCharges10 * PrevCTOsCumulatedWithInterest / (PrevRGFFV_FixedFV + (Target - OtherCharges10))
                    End If
                    ' The RGF management charge is 1.5% of the RGF balance net of its charge
                    ' share, grown 10% and scaled by 1.1236. The year-1 deposit counts as RGF
                    ' money.
                    PrevRGFInvestment10 = (0.015 * (PrevCTOsCumulatedWithInterest + IIf(iRow = 1, Target, 0) - PrevRGFInvestmentHS10) * 1.1 * dblPremiumMultiple)
                End If

                If chkRGF.Checked And (iRow = 1) Then
                    'HS Channel Deduction (5 - HS portion)(7)
                    PrevHSDeduction10 = 0
                Else
                    ' This is the fixed fund's share of the charges. From year 6 the numerator
                    ' base equals the denominator total, so the fixed fund bears the whole
                    ' OtherCharges10. In year 1 with RGF it bears none.
                    PrevHSDeduction10 = (OtherCharges10 * (IIf(iRow <= 5, PrevFixedFV, PrevRGFFV_FixedFV) + Target - OtherCharges10) / (PrevRGFFV_FixedFV + Target - OtherCharges10))
                End If

                'Fixed (9)
                PrevFixedOnAvgFV = ((IIf(iRow <= 5, PrevFixedFV, PrevRGFFV_FixedFV) + IIf(chkRGF.Checked And (iRow = 1), 0, Target) - PrevHSDeduction10) * 1.1 * EvalFixedOnInvestmentAmtHS * dblPremiumMultiple)

                'Evaluated value - Fund Management Charge(7)
                FMCDeduction10 = IIf(chkRGF.Checked And (iRow <= 5), PrevRGFInvestment10 + PrevFixedOnAvgFV, PrevFixedOnAvgFV)
                ' The fixed management charge applies the rate to the fixed balance plus deposit
                ' less its charge share, grown 10% and scaled by 1.1236. With RGF in years 1 to 5,
                ' the RGF charge is added to it.
                dArrSustainability10(iRow - 1, 8) = Round(FMCDeduction10)

            Else
                ' A year without a deposit carries no management charge.
                FMCDeduction10 = 0
                dArrSustainability10(iRow - 1, 8) = Round(FMCDeduction10)
            End If


            'HS Fund Deduction (5 - CP portion)
            dArrSustainability10(iRow - 1, 10) = Round(HSDeduction10 + ArrDeduction10 + PODDeduction10 + FMCDeduction10)

            ' Rolls each balance forward one year, but only when a deposit was made.
            If (dArrSustainability10(iRow - 1, 2) <> 0) Then
                If chkRGF.Checked And (iRow <= 5) Then
                    ' Case values 0 to 3 are years 1 to 4, and case 4 is year 5.
                    Select Case (iRow - 1)
                        Case 0, 1, 2, 3
                            If iRow = 1 Then
                                NextYrCTOsCumulatedWithInterest = OtherCharges10
                            Else
                                NextYrCTOsCumulatedWithInterest = OtherCharges10 * PrevCTOsCumulatedWithInterest / (PrevRGFFV_FixedFV + (Target - OtherCharges10))
                            End If
                            ' Closing RGF = (opening RGF + year-1 deposit − charge share) × 1.1 ×
                            ' 0.983146. Example for year 1 with Target 10000 and charges 1500:
                            ' 8500 × 1.1 × 0.983146 ≈ 9192.4.
                            PrevRGFFV = ((PrevCTOsCumulatedWithInterest + IIf(iRow = 1, Target, 0) - NextYrCTOsCumulatedWithInterest) * 1.1 * (1 - (0.015 * dblPremiumMultiple)))

                        Case 4
                            ' Year 5 takes the larger of the rolled-forward RGF balance and a
                            ' floor. The floor is RGFFactor times the year-1 net deposit, less the
                            ' RGF charge shares of years 2 to 5. It is rebuilt from the year 1 to
                            ' 4 entries in arRGFFVs, so those years must have stored them.
                            NextYrEvalRGFNetOfCTOCumAtFV3 = (PrevCTOsCumulatedWithInterest - ((OtherCharges10 * PrevCTOsCumulatedWithInterest) / (PrevRGFFV_FixedFV + (Target - OtherCharges10)))) * 1.1 * (1 - (0.015 * dblPremiumMultiple))

                            NextYrEvalRGF = ((Target - arRGFFVs("ChargesOtherThanFMC1")) - ((arRGFFVs("ChargesOtherThanFMC2") * arRGFFVs("RGFFV1")) / (arRGFFVs("TotalFV1") + (Target - arRGFFVs("ChargesOtherThanFMC2")))))
                            NextYrEvalRGFNetOfCTOCumAtFV4 = (arRGFFVs("ChargesOtherThanFMC3") * arRGFFVs("RGFFV2")) / (arRGFFVs("TotalFV2") + (Target - arRGFFVs("ChargesOtherThanFMC3")))
                            NextYrEvalRGFNetOfCTOCumAtFV5 = (arRGFFVs("ChargesOtherThanFMC4") * arRGFFVs("RGFFV3")) / (arRGFFVs("TotalFV3") + (Target - arRGFFVs("ChargesOtherThanFMC4")))
                            NextYrEvalRGFInYear1 = (arRGFFVs("ChargesOtherThanFMC5") * arRGFFVs("RGFFV4")) / (arRGFFVs("TotalFV4") + (Target - arRGFFVs("ChargesOtherThanFMC5")))
                            NextYrEvalRGF = Me.RGFFactor * (NextYrEvalRGF - NextYrEvalRGFNetOfCTOCumAtFV4 - NextYrEvalRGFNetOfCTOCumAtFV5 - NextYrEvalRGFInYear1)

                            PrevRGFFV = Max(NextYrEvalRGFNetOfCTOCumAtFV3, NextYrEvalRGF)

                    End Select

                End If

                'Opening Balance (using CTO accumulated with interest and contribution(16)
                If iRow = 1 And chkRGF.Checked Then
                    ' With RGF the year-1 deposit goes entirely to RGF, so the fixed fund receives
                    ' nothing. Otherwise the fixed fund receives Target less its charge share, the
                    ' same share as PrevHSDeduction10.
                    PrevPODCumulatedWithInterestAndContribution = 0
                Else
                    PrevPODCumulatedWithInterestAndContribution = Target - OtherCharges10 * ((IIf(iRow <= 5, PrevFixedFV, PrevRGFFV_FixedFV) + Target - OtherCharges10) / (PrevRGFFV_FixedFV + Target - OtherCharges10))
                End If
                ' Closing fixed balance = (opening + net contribution) × 1.1 × (1 − rate ×
                ' 1.1236).
                PrevEvalFixedOnInvestmentAmtNew = (IIf(iRow <= 5, PrevFixedFV, PrevRGFFV_FixedFV) + PrevPODCumulatedWithInterestAndContribution) * 1.1 * (1 - (EvalFixedOnInvestmentAmtHS * dblPremiumMultiple))
                'Fund Value and Investment in LP (Fixed and RGF) (25)
                If iRow <= 5 Then
                    ' Saved so the year-5 floor can read back each earlier year's balances.
                    arRGFFVs(("RGFFV" & CStr(iRow))) = PrevRGFFV
                End If
                If iRow <= 5 Then
                    arRGFFVs(("FixedFV" & CStr(iRow))) = PrevEvalFixedOnInvestmentAmtNew
                End If

                ' After year 5 the RGF balance is no longer tracked separately. The year-5 total,
                ' including RGF, becomes the fixed fund's opening base from year 6.
                PrevCTOsCumulatedWithInterest = IIf(iRow <= 5, PrevRGFFV, 0)
                PrevFixedFV = PrevEvalFixedOnInvestmentAmtNew
                PrevRGFFV_FixedFV = IIf(iRow <= 5, PrevRGFFV, 0) + PrevEvalFixedOnInvestmentAmtNew
                ' The closing total is read by next year's deposit test and by the sustainability
                ' test below.
                dArrSustainability10(iRow - 1, 12) = Round(PrevRGFFV_FixedFV)
                If iRow <= 5 Then
                    arRGFFVs("TotalFV" & iRow) = PrevRGFFV_FixedFV
                End If
            Else
                ' Without a deposit the fund is treated as emptied, which also blocks deposits in
                ' every later year.
                PrevCTOsCumulatedWithInterest = 0
                PrevFixedFV = 0
                PrevRGFFV_FixedFV = 0
                dArrSustainability10(iRow - 1, 12) = Round(PrevRGFFV_FixedFV)
                If iRow <= 5 Then
                    arRGFFVs("TotalFV" & iRow) = PrevRGFFV_FixedFV
                End If
            End If
            ' From year 4, the first year whose closing fund is at most 110% of its deposit sets
            ' the result. A year with no deposit gives 0 ≤ 0 and also qualifies. The age uses Age,
            ' not iInitialAge, so Age 40 failing in year 7 gives 46.
            If (intSustainableYears10 = 0) And (iRow > 3) And (dArrSustainability10(iRow - 1, 12) <= (1.1 * dArrSustainability10(iRow - 1, 2))) Then
                intSustainableYears10 = iRow + Age - 1
            End If
        Next

        'If unsustainable then find *No. of Yrs Sustainable*
        If (iRow - 1 = iLifeCoverTerm And intSustainableYears10 = 0) Then
            ' After the loop iRow is one past iLifeCoverTerm. If no year failed, this gives Age +
            ' iLifeCoverTerm, which is 100 when the applicant is the older member.
            intSustainableYears10 = iRow + Age - 1
        End If
    End Sub

#End Region

#Region "Change in LA Details"
    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails runs. The product form then spreads the LA data
    ''' to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Each handler below passes the edit on only when TabIndex is 1. With any other TabIndex,
    ''' edits to these controls stay on this form.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' TextChanged fires on every keystroke, so the LA data is sent again for each character.
    ''' </summary>
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex = 1 Then
            Call ChangeInLASection()
        End If
    End Sub
#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Works in the opposite direction to ChangeInLASection. It copies the shared Common values
    ''' into this form and disables the controls so they cannot be edited here.
    ''' </summary>
    Public Sub UpdateLASection()

        AppNo = Common.strApplicationNumber

        txtLAApplicationNo.Enabled = False

        ' Changing SelectedIndex raises SelectedIndexChanged, so the handlers above run again when
        ' TabIndex is 1. An index outside the item range throws.
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

#End Region

#Region "Family Mmeber Section"

    ''' <summary>
    ''' Clears the spouse fields and unchecks children 2 and 3, which raises their handlers so they
    ''' clear too. Checking enables child 1 and fills in the age when the date is valid.
    ''' </summary>
    Private Sub chkSpouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpouse.CheckedChanged
        Call DisablEnableOnChkSpouse()
        txtSpouseCurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False
        If chkSpouse.Checked = True Then
            chkChild1.Enabled = True
            If CheckDOB(cmbSpouseDay.Text, cmbSpouseMonth.Text, cmbSpouseYear.Text) = True Then
                ' The date is built as month/day/year and parsed with the invariant culture, which
                ' reads that order.
                txtSpouseCurrentAge.Text = Common.ageCalculation(Date.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture))
            End If
        End If
    End Sub

    Private Sub chkChild1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild1.CheckedChanged
        Call DisablEnableOnChkChild1()
        txtChild1CurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False
        lblChild1Month.Visible = False
        If chkChild1.Checked = True Then
            chkChild2.Enabled = True
            If CheckDOB(cmbChild1Day.Text, cmbChild1Month.Text, cmbChild1Year.Text) = True Then
                txtChild1CurrentAge.Text = Common.ageCalculation(Date.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                ' A child under one year shows the age in months, with the month label visible.
                If CDbl(txtChild1CurrentAge.Text) = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = Common.ageInMonthsCalculation(Date.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                End If
            End If
        End If
    End Sub

    Private Sub chkChild2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild2.CheckedChanged

        ' Checking child 2 without child 1 shows a message and exits before any field is cleared.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        chkChild3.Enabled = False
        chkChild3.Checked = False
        Call DisablEnableOnChkChild2()
        txtChild2CurrentAge.Text = ""
        lblChild2Month.Visible = False
        If chkChild2.Checked = True Then
            chkChild3.Enabled = True
            If CheckDOB(cmbChild2Day.Text, cmbChild2Month.Text, cmbChild2Year.Text) = True Then
                txtChild2CurrentAge.Text = Common.ageCalculation(Date.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                If CDbl(txtChild2CurrentAge.Text) = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = Common.ageInMonthsCalculation(Date.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                End If
            End If
        End If
    End Sub

    Private Sub chkChild3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild3.CheckedChanged
        ' Child 3 needs both child 1 and child 2 checked.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        If chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child2", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        Call DisablEnableOnChkChild3()
        txtChild3CurrentAge.Text = ""
        lblChild3Month.Visible = False
        If chkChild3.Checked = True Then
            If CheckDOB(cmbChild3Day.Text, cmbChild3Month.Text, cmbChild3Year.Text) = True Then
                txtChild3CurrentAge.Text = Common.ageCalculation(Date.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                If CDbl(txtChild3CurrentAge.Text) = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = Common.ageInMonthsCalculation(Date.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the spouse name and enables the name and date fields only while the box is checked.
    ''' </summary>
    Private Sub DisablEnableOnChkSpouse()
        txtSpouse.Text = ""
        txtSpouse.Enabled = False
        cmbSpouseDay.Enabled = False
        cmbSpouseMonth.Enabled = False
        cmbSpouseYear.Enabled = False
        cmbSpouseGender.Enabled = False
        If chkSpouse.CheckState = CheckState.Checked Then
            txtSpouse.Enabled = True
            cmbSpouseDay.Enabled = True
            cmbSpouseMonth.Enabled = True
            cmbSpouseYear.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Child 1 follows the spouse pattern and also enables the gender and hides the month label.
    ''' </summary>
    Private Sub DisablEnableOnChkChild1()
        txtChild1.Text = ""
        txtChild1.Enabled = False
        cmbChild1Gender.Enabled = False
        cmbChild1Day.Enabled = False
        cmbChild1Month.Enabled = False
        cmbChild1Year.Enabled = False
        lblChild1Month.Visible = False
        If chkChild1.CheckState = CheckState.Checked Then
            txtChild1.Enabled = True
            cmbChild1Gender.Enabled = True
            cmbChild1Day.Enabled = True
            cmbChild1Month.Enabled = True
            cmbChild1Year.Enabled = True
        End If
    End Sub

    Private Sub DisablEnableOnChkChild2()
        txtChild2.Text = ""
        txtChild2.Enabled = False
        cmbChild2Gender.Enabled = False
        cmbChild2Day.Enabled = False
        cmbChild2Month.Enabled = False
        cmbChild2Year.Enabled = False
        lblChild2Month.Visible = False
        If chkChild2.CheckState = CheckState.Checked Then
            txtChild2.Enabled = True
            cmbChild2Gender.Enabled = True
            cmbChild2Day.Enabled = True
            cmbChild2Month.Enabled = True
            cmbChild2Year.Enabled = True
        End If
    End Sub

    Private Sub DisablEnableOnChkChild3()
        txtChild3.Text = ""
        txtChild3.Enabled = False
        cmbChild3Gender.Enabled = False
        cmbChild3Day.Enabled = False
        cmbChild3Month.Enabled = False
        cmbChild3Year.Enabled = False
        lblChild3Month.Visible = False
        If chkChild3.CheckState = CheckState.Checked Then
            txtChild3.Enabled = True
            cmbChild3Gender.Enabled = True
            cmbChild3Day.Enabled = True
            cmbChild3Month.Enabled = True
            cmbChild3Year.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The Integer parameters convert the combo text at the call, so empty text throws. DaysInMonth
    ''' throws for a month outside 1 to 12. Only a day past the month's length returns False, such
    ''' as day 30 in February.
    ''' </summary>
    Private Function CheckDOB(ByVal Day As Integer, ByVal Month As Integer, ByVal Year As Integer) As Boolean
        Dim flag As Boolean
        flag = True
        Dim i As Integer = DateTime.DaysInMonth(Int32.Parse(Year), Int32.Parse(Month))
        If Int32.Parse(Day) > i Then
            MessageBox.Show("Date of Birth is Invalid", "Login Assistant")
            flag = False
        End If
        Return flag
    End Function
#End Region

End Class
