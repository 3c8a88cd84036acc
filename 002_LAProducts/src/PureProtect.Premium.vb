' Computes and validates premiums for the PureProtect product form. CalcModalPremium reads rates,
' discounts and limits through EBIParameters and checks age, maturity and sum-assured bounds. It
' then builds the base, ADBR and WOP premiums, taxes, backdating arrears and first-instalment
' totals into shared fields. ValidateInputData runs the form-level checks in a fixed order and
' calls ValidateSA before CalcModalPremium, so the rider limits it checks are whatever those
' fields hold at that moment. Event handlers keep payment mode, ECS city and rider amounts in step
' and call PopulateUpfront once loading is complete.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports LAProducts.CurrencyConversion
Imports VB = Microsoft.VisualBasic
Partial Public Class PureProtect
    Inherits Product

    ''' <summary>
    ''' Returns False and stops at the first failed check. bShowMessage hides some messages, but the
    ''' rounding prompts and the annual-minimum checks near the end still show theirs. On success
    ''' the premium, tax, arrear and first-instalment fields hold the new figures.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim dTempPremium As Double = 0
        Dim dRider2Premium As Double = 0
        Dim dFinalPremiumBeforeSApeer As Double
        Dim iPaymentCode As Integer
        Dim dModalDisc_AdjFactor, dFinalSA As Double
        Dim dPremium_Percent, dVolumeDiscount As Double
        Dim dModalGroup, dADBRGroup As Double
        Dim dADBRRiderPremium As Double = 0

        ' Clears the premium fields first so base or rider amounts from an earlier run do not
        ' carry into this one.
        dRider2Premium = 0
        dPureProtectPremium = 0
        dADBRPremium = 0
        dWOPRPremium = 0
        dFinalPremium = 0

        objParameterToRead = New EBIParameters
        iAge = Age
        ' Integer.Parse throws on an empty term; ValidateInputData checks that a term is selected
        ' before it calls this method.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        ' Per-mode minimum instalments, checked at the end only when Combo is False.
        Dim iMinHalfYAP As Integer = objParameterToRead.getValueForSArray("PPC_MinHalfYearlyPremium", 0)
        Dim iMinMonthlyAP As Integer = objParameterToRead.getValueForSArray("PPC_MinMonthlyPremium", 0)

        If iAge < iMinAge Or iAge > iMaxAge Then
            If bShowMessage = True Then
                MessageBox.Show("The minimum age at entry is " & iMinAge & " Years and the maximum age of entry " & iMaxAge & " Years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If
        ' The pricing block runs only for a numeric sum assured once loading is complete. When it
        ' is skipped, iPaymentCode stays 0, so none of the minimum checks below match and the
        ' method returns True with zero premiums.
        If txtPODSumAssured.Text <> "" And IsNumeric(txtPODSumAssured.Text) = True And LoadComplete = True Then
            txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
            ' Age plus term may equal iMaxMaturityAge; only a larger sum fails.
            If iAge + iTerm > iMaxMaturityAge Then
                If bShowMessage Then
                    MessageBox.Show("Greater than Maximum Maturity Age", StrProductName)
                End If
                CalcModalPremium = False
                Exit Function
            End If
            ''''''FEMALE BENEFIT NA PURE PROTECT HENCE ALL AGE ARE REDUCED BY 2 YRS'''''''''
            If Gender.ToUpper = "FEMALE" Then
                ' Example: entered ages 18 and 19 both price as 18, while 30 prices as 28.
                If iAge < 20 Then
                    iAge = 18
                Else
                    iAge = iAge - 2
                End If
            End If
            ' The payment code is used only by the minimum-premium checks at the end. Any mode
            ' other than Yearly or Half-Yearly, including every Monthly variant, maps to 12.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                iPaymentCode = 1
            ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                iPaymentCode = 2
            Else
                iPaymentCode = 12
            End If

            ' The comparison includes the trailing space, so the combo item must match exactly;
            ' any other text loads the PPE limits.
            If (cmbPODProductType.Text = "Pure Protect Classic ") Then
                dMaxSA_PPC = objParameterToRead.getValueForSArray("PPC_MaxSA", 0)
                dMinSA_PPC = objParameterToRead.getValueForSArray("PPC_MinSA", 0)
                dMinADBRSA = objParameterToRead.getValueForSArray("PPC_MinRiderADBR", 0)
                dMaxADBRSA = objParameterToRead.getValueForSArray("PPC_MaxRiderADBR", 0)
            Else
                dMaxSA_PPE = objParameterToRead.getValueForSArray("PPE_MaxSA", 0)
                dMinSA_PPE = objParameterToRead.getValueForSArray("PPE_MinSA", 0)
                dMinADBRSA = objParameterToRead.getValueForSArray("PPE_MinRiderSAADBR", 0)
                dMaxADBRSA = objParameterToRead.getValueForSArray("PPE_MaxRiderSAADBR", 0)
            End If

            'Rounded off SA to proper value
            i = Double.Parse(txtPODSumAssured.Text) Mod (1000)
            ' i is the part of the sum assured below 1000, and amounts round to the nearest
            ' thousand, half up. Example: 1,234,400 gives i = 400 and offers 1,234,000; 1,234,600
            ' gives i = 600 and offers 1,235,000. Cancel keeps the entered amount and only moves
            ' focus, and the calculation continues with it.
            If i > 0 And i < 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - i & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    txtPODSumAssured.Text = Double.Parse(txtPODSumAssured.Text) - i
                Else : txtPODSumAssured.Focus()
                End If
            ElseIf i >= 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - i + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    txtPODSumAssured.Text = Double.Parse(txtPODSumAssured.Text) - i + 1000
                Else : txtPODSumAssured.Focus()
                End If
            End If

            ' Classic amounts are checked against dMaxSA_PPC; other types are checked against both
            ' PPE bounds. When messages are on, a too-small amount is reset to the minimum before
            ' returning False.
            If cmbPODProductType.Text = "Pure Protect Classic " Then
                If Int32.Parse(txtPODSumAssured.Text) > dMaxSA_PPC Then
                    If bShowMessage Then
                        MessageBox.Show("For Pure Protect Classic Plan the Maximum Sum Assured is Rs." & dMaxSA_PPC, StrProductName)
                        txtPODSumAssured.Focus()
                    End If
                    CalcModalPremium = False
                    Exit Function
                End If
            Else
                If Int32.Parse(txtPODSumAssured.Text) > dMaxSA_PPE Then
                    If bShowMessage Then
                        MessageBox.Show("For Pure Protect Elite Plan the Maximum Sum Assured is Rs." & dMaxSA_PPE, StrProductName)
                        txtPODSumAssured.Focus()
                    End If
                    CalcModalPremium = False
                    Exit Function
                End If

                If Int32.Parse(txtPODSumAssured.Text) < dMinSA_PPE Then
                    If bShowMessage Then
                        MessageBox.Show("For Pure Protect Elite Plan the Minimum Sum Assured is Rs." & dMinSA_PPE, StrProductName)
                        txtPODSumAssured.Text = dMinSA_PPE
                    End If
                    CalcModalPremium = False
                    Exit Function
                End If
            End If

            ' The modal table is read twice with the same final argument: fourth argument 1 gives
            ' the adjustment factor and 2 gives the group value. The final argument follows the
            ' mode: 3 for card, direct debit or ECS monthly; 2 for cash, cheque, demand draft or
            ' PDC monthly; 0 for yearly; 1 for anything else, such as half-yearly.
            If cmbPODPaymentMode.Text.Trim.ToUpper = "MONTHLY-CREDIT CARD" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-ECS" Then
                dModalDisc_AdjFactor = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 1, 3)
                dModalGroup = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 2, 3)
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text.Trim.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                dModalDisc_AdjFactor = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 1, 2)
                dModalGroup = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 2, 2)
            ElseIf cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                dModalDisc_AdjFactor = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 1, 0)
                dModalGroup = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 2, 0)
            Else
                dModalDisc_AdjFactor = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 1, 1)
                dModalGroup = objParameterToRead.getValueRangeLookUp("PPC_ModalDisc_AdjFactor", 0, 0, 2, 1)
            End If

            ' Classic rates and volume discounts apply only below 2,500,000; from that amount up,
            ' or for any other type, the PPE tables are used. The rate is rounded to two decimals
            ' and scaled by 100, then divided by 100 again below, so 1.2345 ends as 1.23.
            If cmbPODProductType.Text = "Pure Protect Classic " And Int32.Parse(txtPODSumAssured.Text) < 2500000 Then
                dVolumeDiscount = objParameterToRead.getValueRangeLookUp("PPC_VolumeDiscountFactor", 0, 1, 2, Int32.Parse(txtPODSumAssured.Text))
                dPremium_Percent = System.Math.Round(objParameterToRead.getValueByRowColLookup("PPC_PremiumRatesBase", iAge, iTerm), 2) * 100
            Else
                dVolumeDiscount = objParameterToRead.getValueRangeLookUp("PPE_VolumeDiscountFactor", 0, 1, 2, Int32.Parse(txtPODSumAssured.Text))
                dPremium_Percent = System.Math.Round(objParameterToRead.getValueByRowColLookup("PPE_PremiumRatesBase", iAge, iTerm), 2) * 100
            End If
            ' The ADBR premium is the rider amount times the ADBR value times 100, times the group
            ' over 100,000. It stays 0 when the rider box is empty or zero. Example: 500,000 with
            ' a value of 0.01 and a group of 1 gives 500,000 × 1 × 1/100,000 = 5.
            If txtPODRiderAmountCover2.Text <> "" AndAlso Integer.Parse(txtPODRiderAmountCover2.Text) <> 0 Then
                dADBRRiderPremium = ((Integer.Parse(txtPODRiderAmountCover2.Text) * (objParameterToRead.getValueForSArray("PPC_ADBR_Value", 0) * 100) * (dModalGroup / 100000)))
            End If
            ' The staff discount is taken off the rate multiplier together with the modal factor,
            ' not off the finished premium.
            If Staff = True Then
                dStaffDiscount = objParameterToRead.getValueForSArray("PPC_StaffDiscount", 0)
            Else : dStaffDiscount = 0
            End If
            ''Base Product Premium Calculation
            If cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then

                ' Base premium = SA × (rate × (1 − modal factor − staff discount) − volume
                ' discount) × group / 1000. Example: SA 1,000,000 and rate 1.23, with factors and
                ' discounts of 0 and a group of 1, give 1,000,000 × 1.23 × 1/1000 = 1,230.
                dTempPremium = (Integer.Parse(txtPODSumAssured.Text) * (((dPremium_Percent / 100) * (1 - dModalDisc_AdjFactor - (dStaffDiscount))) - dVolumeDiscount) * (dModalGroup / 1000))
            Else
                dTempPremium = (Integer.Parse(txtPODSumAssured.Text) * (((dPremium_Percent / 100) * (1 - dModalDisc_AdjFactor - (dStaffDiscount))) - dVolumeDiscount) * (dModalGroup / 1000))
            End If
            ' Kept unrounded; this value feeds the WOP premium, the tax and the minimum-premium
            ' checks.
            dPureProtectPremium = dTempPremium
            If chkPODRider3.Checked = True Then
                ' This undoes the earlier female adjustment so the WOP table is read at the
                ' entered age. For example, 30 goes to 28 and back to 30, while 18 to 21 go back
                ' to the entered age.
                If Gender.ToUpper = "FEMALE" Then
                    If iAge < 20 Then
                        iAge = Age
                    Else
                        iAge = iAge + 2
                    End If
                End If
                ' WOP is priced only for terms of 10 or more, as a percentage of the base premium
                ' looked up by age and WOP rider term. dRider2Premium keeps the unrounded amount
                ' for the 30% test.
                If iTerm >= 10 Then
                    dRider2Premium = (dPureProtectPremium * objParameterToRead.getValueByRowColLookup("PPC_WOP", iAge, Int32.Parse(txtPODRiderTerm3.Text)) / 100)
                    dWOPRPremium = System.Math.Round(dRider2Premium, 0)
                Else : dWOPRPremium = 0
                End If
            End If

            ' Combined rider premium is capped at 30% of the base, so with a base of 10,000 riders
            ' above 3,000 fail. The early exit happens only when messages are on.
            If System.Math.Round(dRider2Premium + dADBRRiderPremium, 0) > 0.3 * (dTempPremium) Then
                If bShowMessage = True Then
                    MsgBox("Rider Premium cannot be greater that 30% of the base premium", MsgBoxStyle.Information, "Modal Premium")
                    CalcModalPremium = False
                    Exit Function
                End If
            End If
            CalcModalPremium = True

        End If

        ' If riders are not below 30% of the base, which can still happen here when messages are
        ' off, the ADBR premium becomes 0 and only WOP stays in the total.
        If dRider2Premium + dADBRRiderPremium < dTempPremium * 0.3 Then
            dADBRRiderPremium = dADBRRiderPremium
        Else
            dADBRRiderPremium = 0
        End If
        dADBRPremium = System.Math.Round(dADBRRiderPremium, 0)
        dFinalPremium = dADBRPremium + dWOPRPremium + dPureProtectPremium

        dNSAPCharges = 0

        ' Service tax is 12% of base plus riders, and cess is 3% of that tax; the Val fields hold
        ' base-only amounts for the minimum checks. Example: a base of 10,000 and riders of 500
        ' give tax round(1,200 + 60) = 1,260 and cess round(37.8) = 38, with base-only values of
        ' 1,200 and 36.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = System.Math.Round((dPureProtectPremium * 0.12) + ((dADBRPremium + dWOPRPremium) * 0.12))
            dEduCess = System.Math.Round(0.03 * (dServiceTax))
            dServiceTaxVal = System.Math.Round(dPureProtectPremium * 0.12)
            dEduCessVal = System.Math.Round(0.03 * (dServiceTaxVal))
        End If

        dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
        dTotalPremiumXRT = dFinalPremium + dServiceTax + dEduCess

        ' Arrear, tax arrear and interest apply only when BackDatedMonth returns a nonzero count
        ' and PremiumArear a nonzero amount; otherwise all three are 0.
        Dim iMonthsBackDated As Integer = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        If iMonthsBackDated <> 0 Then
            dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            If dPremiumArrear <> 0 Then
                ' Non-half-yearly modes multiply the rounded tax and cess by the months backdated,
                ' for example 1,298 × 3 = 3,894 for three months; half-yearly charges it once.
                If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then
                    dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * iMonthsBackDated
                    dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                Else
                    dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * 1
                    dInterestAmount = InterestAmt(dPremiumArrear, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
            Else
                dSTEduCessArrear = 0
                dInterestAmount = 0
            End If
        Else
            dPremiumArrear = 0
            dSTEduCessArrear = 0
            dInterestAmount = 0
        End If

        ' Both first-instalment totals add the same sum of arrear, tax arrear and interest to the
        ' regular totals through DisplayFInstAmtwrtPremFreqNew.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        ' PPC_MinAP is compared per instalment against base plus base-only tax and cess: one
        ' twelfth for monthly, half for half-yearly, the full amount for yearly. Example: a
        ' minimum of 6,000 fails any monthly instalment of 500 or less, since the test is <=. Each
        ' failure clears the rider cover display and returns False.
        If (dTempPremium = 0) Or (System.Math.Round(dTempPremium + dServiceTaxVal + dEduCessVal) <= Int32.Parse(objParameterToRead.getValueForSArray("PPC_MinAP", 0) / 12)) Then
            If iPaymentCode = 12 Then
                MessageBox.Show("The base premium has to be greater than Rs. " & objParameterToRead.getValueForSArray("PPC_MinAP", 0) & " per annum.Please ReEnter the Sum Assured.", StrProductName)
                txtPODRiderAmountCover1.Text = ""
                Return False
            End If
        End If
        If (dTempPremium = 0) Or (System.Math.Round(dTempPremium + dServiceTaxVal + dEduCessVal) <= Int32.Parse(objParameterToRead.getValueForSArray("PPC_MinAP", 0) / 2)) Then
            If iPaymentCode = 2 Then
                MessageBox.Show("The base premium has to be greater than Rs. " & objParameterToRead.getValueForSArray("PPC_MinAP", 0) & " per annum.Please ReEnter the Sum Assured.", StrProductName)
                txtPODRiderAmountCover1.Text = ""
                Return False
            End If
        End If
        If (dTempPremium = 0) Or (System.Math.Round(dTempPremium + dServiceTaxVal + dEduCessVal) <= objParameterToRead.getValueForSArray("PPC_MinAP", 0)) Then
            If iPaymentCode = 1 Then
                MessageBox.Show("The base premium has to be greater than Rs. " & objParameterToRead.getValueForSArray("PPC_MinAP", 0) & " per annum.Please ReEnter the Sum Assured.", StrProductName)
                txtPODRiderAmountCover1.Text = ""
                Return False
            End If
        End If
        ' Outside a combo the per-mode minimums read at the start also apply, this time with a
        ' strict < test.
        If Combo = False Then
            If (iPaymentCode = 2 And System.Math.Round(dTempPremium + dServiceTaxVal + dEduCessVal) < iMinHalfYAP) Or (iPaymentCode = 12 And System.Math.Round(dTempPremium + dServiceTaxVal + dEduCessVal) < iMinMonthlyAP) Then
                If bShowMessage Then
                    If iPaymentCode = 2 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " & iMinHalfYAP & " for half-yearly.Please ReEnter the Sum Assured.", StrProductName)
                    ElseIf iPaymentCode = 12 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " & iMinMonthlyAP & " per month.Please ReEnter the Sum Assured.", StrProductName)
                    End If
                End If
                txtPODRiderAmountCover1.Text = ""
                Return False
            End If
        End If

        ' Releases the parameter reader on the success path.
        objParameterToRead = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Checks an ADBR amount only while its rider box is checked and the base sum assured is
    ''' positive. The amount must not exceed the base amount, must be nonzero and at least
    ''' dMinADBRSA, and at most dMaxADBRSA. CalcModalPremium loads those bounds for the selected
    ''' product type; any other case returns True.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If chkPODRider2.Checked = True Then
            If Int32.Parse(txtPODSumAssured.Text) > 0 Then
                If Int32.Parse(txtBox.Text) > Int32.Parse(txtPODSumAssured.Text) Then
                    MessageBox.Show("Rider cannot be greater than Sum Assured " & Int32.Parse(txtPODSumAssured.Text), StrProductName)
                    ValidateSA = False
                    Exit Function
                End If
                If Int32.Parse(txtBox.Text) < dMinADBRSA Or Int32.Parse(txtBox.Text) = 0 Then
                    MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                    ValidateSA = False
                    Exit Function
                End If
                If Int32.Parse(txtBox.Text) > dMaxADBRSA Then
                    MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
                    ValidateSA = False
                    Exit Function
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' When the ADBR amount box loses focus, a valid amount refreshes the upfront figures; an
    ''' invalid one leaves them unchanged after ValidateSA's message.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODRiderAmountCover2.Validated
        If chkPODRider2.Checked = True And ValidateSA(CType(sender, TextBox)) = True Then
            PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' Sums above the Classic maximum switch the product combo to its second entry and set
    ''' flgEllite. A sum at or below it selects the first entry, with a message only when the flag
    ''' was set before.
    ''' </summary>
    Private Sub SumAssured_Changed()
        If Int32.Parse(txtPODSumAssured.Text) > dMaxSA_PPC Then
            cmbPODProductType.SelectedIndex = 1
            flgEllite = True
        Else
            If flgEllite = True Then MessageBox.Show("Select a Sum Assured of Rs 25 lacs & above to get higher protection, at a very nominal additional premium", StrProductName)
            cmbPODProductType.SelectedIndex = 0
            flgEllite = False
        End If
    End Sub
    ''' <summary>
    ''' While the form is loaded, an unchecked ADBR rider with a zero amount and an in-range age
    ''' refreshes the upfront figures.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODRiderAmountCover2.TextChanged
        If LoadComplete And (LoadEXE = True) Then
            If chkPODRider2.Checked = False AndAlso Int32.Parse(txtPODRiderAmountCover2.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                PopulateUpfront()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Remembers the base product's ECS city and payment mode unless blnShowDeleteButton is set.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
    End Sub
    ''' <summary>
    ''' ECS city controls are shown only for Monthly-ECS, defaulting to the first city when none is
    ''' selected. The base mode is recorded unless blnShowDeleteButton is set, and figures refresh
    ''' once loading is complete.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: basic input (a True result from it fails
    ''' here), age, mode, term presence and range, ECS city, sum assured, ADBR amount, maturity,
    ''' rider amount, age proof, premium calculation and back date. The term is confirmed selected
    ''' before any parse, and CalcModalPremium runs second to last with messages on.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then Return False

        If (Age < iMinAge) Or (Age > iMaxAge) Then
            MessageBox.Show("The minimum age at entry is " & iMinAge & " Years and the maximum age of entry is " & iMaxAge & " Years", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Integer.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Integer.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
        If txtPODSumAssured.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured ", StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If
        If chkPODRider2.Checked = True Then
            If txtPODRiderAmountCover2.Text = "" Then
                MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
                txtPODRiderAmountCover2.Focus()
                Return False
            End If
        End If
        ' As in CalcModalPremium, Age plus term equal to iMaxMaturityAge passes; only a larger sum
        ' fails.
        If Int32.Parse(cmbPODTermofIllustration.Text) + Int32.Parse(Age) > iMaxMaturityAge Then
            MessageBox.Show("(Age + Term) should be less than  " & iMaxMaturityAge, StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Not ValidateSA(txtPODRiderAmountCover2) Then
            Return False
        End If
        ' AgeProofType returning True rejects the selected proof.
        If AgeProofType(AgeProof) = True Then
            MessageBox.Show("Please select standard Age Proof", StrProductName)
            Return False
        End If

        If Not CalcModalPremium() Then Return False

        If Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then Return False
        Return True
    End Function
    Private Sub EDRiders()
    End Sub
    ''' <summary>
    ''' The base rider term follows the policy term, while ADBR and WOP terms are capped at
    ''' iMaxRiderAxitAge minus iAge. Example: a term of 20, a limit of 65 and an age of 50 give 15.
    ''' </summary>
    Private Sub RiderTerm_changed()
        txtPODRiderTerm1.Text = cmbPODTermofIllustration.Text
        If chkPODRider2.Checked = True Then
            txtPODRiderTerm2.Text = Math.Min(Int32.Parse(cmbPODTermofIllustration.Text), iMaxRiderAxitAge - iAge)
        End If
        If chkPODRider3.Checked = True Then
            txtPODRiderTerm3.Text = Math.Min(Int32.Parse(cmbPODTermofIllustration.Text), iMaxRiderAxitAge - iAge)
        End If
    End Sub
End Class
