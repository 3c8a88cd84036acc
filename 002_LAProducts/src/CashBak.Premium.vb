' Calculates the modal premium for the CashBak product from the values on the proposal form and
' stores each figure in class fields that other parts of this partial class read. Control passes
' through several stages in order: entry checks, an age check against the term, the base premium
' rate with its discounts, the three optional riders, the cap on rider premium, service tax,
' back-dating arrears with interest, and finally the first-instalment totals. Any stage can stop
' the calculation by returning False, and a message box is shown where one applies. Shared inputs
' are the form controls together with Age, Gender, Staff, AgeProof and NoServiceTax.
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class CashBak
    Inherits Product


    'New Premium Variable

#Region " New Premium Calculation "

    Private Function CalcModalPremium() As Boolean
        ' The return value is never assigned before this exit, so a form that has not finished
        ' loading gets False and nothing is reset.
        If Not LoadComplete Or LoadEXE = False Then
            Exit Function
        End If
        ' Any term other than the text "15" selects product code A02.
        If cmbPODTermofIllustration.Text = "15" Then
            strProductCode = "A01"
        Else
            strProductCode = "A02"
        End If

        Dim iPolicyTerm As Integer
        Dim iPremiumFrequency As Short
        Dim dRiderCoverageAge As Double
        dBasePremium = 0
        dBase_PremAmt = 0
        dADBR_PremAmt = 0
        dABR_PremAmt = 0
        dCIBR_PremAmt = 0
        iAge = Age
        objParameterToRead = New EBIParameters
        ' Integer.Parse throws if the term combo text is not a whole number, and this happens
        ' before any validation.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        ' IsNumeric accepts "1000.5" but Integer.TryParse does not, so a decimal or blank sum
        ' assured skips the whole calculation and the function returns False because nothing set
        ' it.
        If txtPODSumAssured.Text <> "" And IsNumeric(txtPODSumAssured.Text) = True AndAlso Integer.TryParse(txtPODSumAssured.Text, Nothing) Then
            txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
            ' The two ceasing-age branches differ only in the term-specific parameter names they
            ' quote. The message shows the configured minimum and maximum ages, not the age that
            ' failed.
            If (iAge + iTerm) > iCeasingAge And iTerm = 15 Then
                MessageBox.Show("Age has to be between " & objParameterToRead.getValueForSArray("CB15_MinApplicantAge", 0) & " and " & objParameterToRead.getValueForSArray("CB15_MaxApplicantAge", 0), StrProductName)
                Return False
            ElseIf (iAge + iTerm) > iCeasingAge And iTerm = 20 Then
                MessageBox.Show("Age has to be between " & objParameterToRead.getValueForSArray("CB20_MinApplicantAge", 0) & " and " & objParameterToRead.getValueForSArray("CB20_MaxApplicantAge", 0), StrProductName)
                Return False
            ElseIf ((iAge > i20MaxAge) Or (iAge < i20MinAge)) And iTerm = 20 Or ((iAge > i15MaxAge) Or (iAge < i15MinAge)) And iTerm = 15 Then
                CalcModalPremium = False
                MessageBox.Show("Overaged", StrProductName)
                Exit Function

            Else
                ' True is set early, so every later Exit Function that does not reset it still
                ' reports success.
                CalcModalPremium = True
                '*************<New Prem Cals
                Dim iCalcAge As Integer = iAge
                ' The gender age setback applies only to the base rate lookup: a 30-year-old
                ' female is rated at 28. The critical illness rider later uses the actual age with
                ' separate female and male tables.
                If Gender.ToUpper = "FEMALE" Then iCalcAge -= 2
                ' The volume discount is looked up by the integer sum assured and is subtracted
                ' per 1000 of sum assured in the formulas below.
                dVolume_Discount = objParameterToRead.getValueRangeLookUp("CB_VolumeDiscountFactor", 0, 1, 2, Integer.Parse(txtPODSumAssured.Text))
                If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                    iPremiumFrequency = 0
                ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                    iPremiumFrequency = 1
                ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                    iPremiumFrequency = 3
                Else
                    iPremiumFrequency = 4
                End If
                ' Credit card joins the monthly group here, so all these modes take the modal
                ' discount from key 3. The adjust factor still uses iPremiumFrequency, which gives
                ' 4 for credit card and 3 for the others. Monthly-ECS takes the else branch and
                ' uses 4 for both values.
                If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CREDIT CARD" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                    dModal_Discount = objParameterToRead.getValueRangeLookUp("CB_ModalDisc_AdjFactor", 0, 0, 1, 3)
                    dModal_Adjust_Factor = objParameterToRead.getValueRangeLookUp("CB_ModalDisc_AdjFactor", 0, 0, 2, iPremiumFrequency)
                Else
                    dModal_Discount = objParameterToRead.getValueRangeLookUp("CB_ModalDisc_AdjFactor", 0, 0, 1, iPremiumFrequency)
                    dModal_Adjust_Factor = objParameterToRead.getValueRangeLookUp("CB_ModalDisc_AdjFactor", 0, 0, 2, iPremiumFrequency)
                End If

                'Get the premium rate for the given age/sex/term
                If iTerm = CDbl("15") Then
                    iPolicyTerm = 6
                    ' Scaling by 100, rounding to a whole number and dividing by 100 later rounds
                    ' the table rate to two decimals. For example, a rate of 12.3456 becomes
                    ' 1234.56, then 1235, then 12.35.
                    dBasePremium = (objParameterToRead.getValueRangeLookUp("CB15_PremiumRatesBase", 0, 0, 1, Integer.Parse(iCalcAge)) * 100)
                    dBasePremium = Math.Round(dBasePremium, 0)
                ElseIf iTerm = CDbl("20") Then
                    iPolicyTerm = 11
                    dBasePremium = (objParameterToRead.getValueRangeLookUp("CB20_PremiumRatesBase", 0, 0, 1, Integer.Parse(iCalcAge)) * 100)
                    dBasePremium = Math.Round(dBasePremium, 0)
                Else : Exit Function
                End If

                'Set the Premium Frequency i.e. define i=1 or 2 or 12
                If cmbPODPaymentMode.Text = "Yearly" Then iPremium_Frequency = 1
                If cmbPODPaymentMode.Text = "Half-Yearly" Then iPremium_Frequency = 2
                ' The comparisons are exact and case-sensitive, unlike the ToUpper checks
                ' elsewhere, so any text other than "Yearly" or "Half-Yearly", including every
                ' monthly mode, counts as 12 instalments a year.
                If cmbPODPaymentMode.Text <> "Yearly" And cmbPODPaymentMode.Text <> "Half-Yearly" Then iPremium_Frequency = 12

                'Rider-2 :Additional Death Benefit
                Dim iRidTrm As Integer = iAge + iTerm - objParameterToRead.getValueForSArray("CB_RiderExitAge", 0)
                ' iRidTrm is the number of years by which the policy would run past the rider exit
                ' age. It is clamped at 0 so that riders never get a cover term longer than the
                ' policy.
                If iRidTrm < 0 Then iRidTrm = 0
                ' Rider 1 always mirrors the base policy: its term is the policy term and its end
                ' age is age plus term.
                txtFRDRiderCoverageTerm1.Text = iTerm
                txtFRDRiderCoverageAge1.Text = iTerm + iAge
                ' These branches set dBase_PremAmt, and the Staff block further down sets it again
                ' from the same inputs. The later formula is therefore the value that reaches
                ' ValidPremium and the totals.
                If Staff = True Then
                    If iTerm = CDbl("15") Then
                        'Calculate Basic Premium at Modal Premium
                        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Then
                            dBase_PremAmt = Math.Round(((((Double.Parse(txtPODSumAssured.Text) / 1000) * ((dBasePremium / 100) * (1 - dModal_Discount) * dModal_Adjust_Factor)) - dVolume_Discount) * dStaffDiscount15), 2)
                        Else : dBase_PremAmt = Math.Round((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor * dStaffDiscount15)
                        End If

                    End If
                    If iTerm = CDbl("20") Then
                        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Then
                            dBase_PremAmt = Math.Round((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor * dStaffDiscount20, 2)
                        Else : dBase_PremAmt = Math.Round((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor * dStaffDiscount20)
                        End If

                    End If
                Else
                    If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CREDIT CARD" Then
                        dBase_PremAmt = Math.Round((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor, 2)
                    Else : dBase_PremAmt = (Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor
                    End If

                End If

                ' For staff, the formula is SA/1000 × ((rate/100 × (1 − modal discount) × staff
                ' discount) − volume discount) × modal adjust, rounded to 2 places. For example,
                ' with SA 100000, rate 45.68, no modal discount, staff discount 0.9, volume
                ' discount 1 and adjust 1, the result is 100 × (41.112 − 1) = 4011.2.
                If Staff = True Then
                    If iTerm = CDbl("15") Then
                        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Then
                            dBase_PremAmt = Math.Round(((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount) * dStaffDiscount15 - dVolume_Discount) * dModal_Adjust_Factor)), 2)
                        Else : dBase_PremAmt = Math.Round(((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount) * dStaffDiscount15 - dVolume_Discount) * dModal_Adjust_Factor)), 2)
                        End If

                    End If
                    If iTerm = CDbl("20") Then
                        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Then
                            dBase_PremAmt = Math.Round(((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount) * dStaffDiscount20 - dVolume_Discount) * dModal_Adjust_Factor)), 2)
                        Else : dBase_PremAmt = Math.Round(((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount) * dStaffDiscount20 - dVolume_Discount) * dModal_Adjust_Factor)), 2)
                        End If

                    End If
                Else
                    ' Without staff, the staff factor is dropped. Only these five monthly modes
                    ' are rounded to 2 places, so Yearly, Half-Yearly and Monthly-ECS keep the
                    ' unrounded amount.
                    If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CREDIT CARD" Then
                        dBase_PremAmt = Math.Round((Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor, 2)
                    Else : dBase_PremAmt = (Double.Parse(txtPODSumAssured.Text) / 1000) * (((dBasePremium / 100) * (1 - dModal_Discount)) - dVolume_Discount) * dModal_Adjust_Factor
                    End If
                End If

                dBase_PremAmt = dBase_PremAmt
                ' ValidPremium receives the final base amount, and a False result ends the
                ' calculation before any rider is priced.
                If ValidPremium(dBase_PremAmt) = False Then
                    Return False
                End If


                ' Rider premium is SA/1000 times the rider rate, times the staff discount for
                ' staff, times the modal adjust factor. The text "0", a blank or a non-numeric
                ' rider sum assured skips pricing and leaves the reset 0.
                If chkFRDRider2.Checked = True Then
                    ' Riders 2 to 4 share the same cover. With age 50, term 20 and a rider exit
                    ' age of 65, iRidTrm is 5, so the rider term is 15 years and the cover ends at
                    ' age 65.
                    txtFRDRiderCoverageTerm2.Text = iTerm - iRidTrm
                    txtFRDRiderCoverageAge2.Text = (iTerm + iAge - iRidTrm)
                    If txtFRDRiderSumAssured2.Text <> "0" AndAlso Double.TryParse(txtFRDRiderSumAssured2.Text, Nothing) Then
                        If Staff = True Then
                            If iTerm = CDbl("15") Then
                                dADBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADBR", 0) * dStaffDiscount15 * dModal_Adjust_Factor)), 2)
                            ElseIf iTerm = CDbl("20") Then
                                dADBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADBR", 0) * dStaffDiscount20 * dModal_Adjust_Factor)), 2)
                            End If
                        Else : dADBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured2.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADBR", 0) * dModal_Adjust_Factor)), 2)
                        End If

                    End If
                End If

                ' This rider follows the same pattern as rider 2 but prices from the CB_ADB
                ' parameter into dABR_PremAmt.
                If chkFRDRider3.Checked = True Then
                    txtFRDRiderCoverageTerm3.Text = iTerm - iRidTrm
                    txtFRDRiderCoverageAge3.Text = (iTerm + iAge - iRidTrm)

                    If txtFRDRiderSumAssured3.Text <> "0" AndAlso Double.TryParse(txtFRDRiderSumAssured3.Text, Nothing) Then

                        If Staff = True Then

                            If iTerm = CDbl("15") Then
                                dABR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADB", 0) * dStaffDiscount15 * dModal_Adjust_Factor)), 2)
                            ElseIf iTerm = CDbl("20") Then
                                dABR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADB", 0) * dStaffDiscount20 * dModal_Adjust_Factor)), 2)
                            End If
                        Else : dABR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured3.Text) / 1000) * (objParameterToRead.getValueForSArray("CB_ADB", 0) * dModal_Adjust_Factor)), 2)

                        End If

                    End If
                End If
                'Rider-4 :Critical Illness Benefit
                If chkFRDRider4.Checked = True Then
                    txtFRDRiderCoverageTerm4.Text = iTerm - iRidTrm
                    txtFRDRiderCoverageAge4.Text = (iTerm + iAge - iRidTrm)
                    If txtFRDRiderSumAssured4.Text <> "0" AndAlso Double.TryParse(txtFRDRiderSumAssured4.Text, Nothing) Then
                        Dim iStaffDisc As Double
                        ' iStaffDisc is used only on the staff path. Terms other than 15 or 20
                        ' cannot reach this point because the base rate step exits on them.
                        If Staff = True Then
                            If iTerm = CDbl("15") Then
                                iStaffDisc = dStaffDiscount15
                            ElseIf iTerm = CDbl("20") Then
                                iStaffDisc = dStaffDiscount20
                            End If
                            If Gender.ToUpper = "FEMALE" Then
                                ' The critical illness rate comes from a two-way table. The row is
                                ' the actual age and the column is the rider term, which is read
                                ' back from the text box filled a few lines above, so the two must
                                ' stay in step.
                                dCIBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (objParameterToRead.getValueByRowColLookup("CB_PremiumRatesCIF", iAge, Double.Parse(txtFRDRiderCoverageTerm4.Text)) * iStaffDisc * dModal_Adjust_Factor)), 2)
                            Else
                                dCIBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (objParameterToRead.getValueByRowColLookup("CB_PremiumRatesCIM", iAge, Double.Parse(txtFRDRiderCoverageTerm4.Text)) * iStaffDisc * dModal_Adjust_Factor)), 2)
                            End If
                        Else

                            If Gender.ToUpper = "FEMALE" Then
                                dCIBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (objParameterToRead.getValueByRowColLookup("CB_PremiumRatesCIF", iAge, Double.Parse(txtFRDRiderCoverageTerm4.Text)) * dModal_Adjust_Factor)), 2)
                            Else
                                dCIBR_PremAmt = Math.Round(((Double.Parse(txtFRDRiderSumAssured4.Text) / 1000) * (objParameterToRead.getValueByRowColLookup("CB_PremiumRatesCIM", iAge, Double.Parse(txtFRDRiderCoverageTerm4.Text)) * dModal_Adjust_Factor)), 2)
                            End If
                        End If

                        ' The critical illness premium is rounded twice, first to 2 places and
                        ' then to a whole amount. The other riders keep their 2 decimal places.
                        dCIBR_PremAmt = Math.Round(dCIBR_PremAmt, 0)


                    End If
                End If

                If ValidPremium(dBase_PremAmt) = False Then
                    Return False
                End If


                ' Non-age-standard proof charges are not part of dFinalPremium. They are added
                ' only to the XRT totals and used as the base for service tax.
                dFinalPremium = dBase_PremAmt + dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt


                ' The rider total is rejected at or above 30% of the base premium. With a base of
                ' 10000, riders of 3000 fail and riders of 2999 pass, and zero riders always pass.
                If (dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt) > 0 And (dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt) >= 0.3 * dBase_PremAmt Then
                    MessageBox.Show("Rider Premium is Greater Than  30% Base Premium", StrProductName)
                    Return False
                End If

                ' BackDatedMonth returns the number of months by which the commencement date from
                ' the day, month and year combos is back-dated. Zero means the date is not
                ' back-dated.
                Dim iBackDatedMonth As Integer = Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                If Common.AgeProofType(AgeProof) = True Then
                    dNSAPCharges = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, Double.Parse(txtPODSumAssured.Text))
                Else
                    dNSAPCharges = 0
                End If

                'Service Tax 
                If NoServiceTax = True Then
                    dServiceTax = 0
                    dEduCess = 0
                Else
                    ' Tax is 3% of base plus age-proof charges and 12% of rider premiums, rounded
                    ' to a whole amount, and cess is 3% of that tax. For example, base 10000 with
                    ' riders of 1000 gives 300 + 120 = 420 in tax and 12.6, rounded to 13, in
                    ' cess.
                    dServiceTax = Math.Round((dBase_PremAmt + dNSAPCharges) * 0.03 + (((dADBR_PremAmt + dABR_PremAmt + dCIBR_PremAmt)) * 0.12))
                    dEduCess = Math.Round(0.03 * dServiceTax)
                End If
                'Total Premium
                dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
                ' The WOXRT total above leaves out the age-proof charges, while this one adds
                ' them. Both totals carry the same tax, which was computed with those charges
                ' included.
                dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

                Dim iPremium As Double = dFinalPremium

                ' On a back-dated policy, the arrear includes the age-proof charges only when the
                ' proof type attracts them.
                If iBackDatedMonth <> 0 Then
                    If Common.AgeProofType(AgeProof) = True Then
                        dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, dFinalPremium + dNSAPCharges, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                    Else
                        dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                    End If

                    If dPremiumArrear <> 0 Then


                        ' Tax arrear is the monthly tax and cess multiplied by the back-dated
                        ' months. The Half-Yearly mode counts a single instalment whatever the
                        ' number of months.
                        If cmbPODPaymentMode.Text <> "Half-Yearly" Then
                            dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * (iBackDatedMonth)
                            dInterestAmount = Common.InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                        Else
                            dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * (1)
                            dInterestAmount = Common.InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                        End If
                    Else
                        dSTEduCessArrear = 0
                        ' With no arrear, interest is still computed on the current premium, using
                        ' the same commencement date.
                        dInterestAmount = Common.InterestAmt(iPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    End If
                Else
                    dPremiumArrear = 0
                    dSTEduCessArrear = 0
                    dInterestAmount = Common.InterestAmt(iPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If

                ' The arrear, the tax arrear and the interest are passed together as one extra
                ' amount. They are combined with the modal total by the common first-instalment
                ' routine for both the WOXRT and the XRT figures.
                dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                CalcModalPremium = True

            End If

        End If
        ' The parameter reader is released only on paths that reach the end of the function. Every
        ' Return False above leaves it assigned.
        objParameterToRead = Nothing
    End Function

#End Region


#Region "Windows Form Designer generated code "
#End Region


End Class
