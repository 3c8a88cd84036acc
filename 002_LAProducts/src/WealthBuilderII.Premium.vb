' Sets up the WealthBuilderII premium screen for the chosen premium paying option, switching
' between a one-pay variant and regular or limited-pay variants. calculateSAmultiple picks a
' sum-assured multiple from Age and the rider choices and stores it in saMult. It then calls
' setBoundaryValues, which turns that multiple and the annual premium into age, premium and
' sum-assured limits, and PopulateUpfront, which sets the product code, premium paying term and
' which controls are visible. populatePremiumAmount reads the same saMult and Age to fill in the
' default sum assured, so the multiple must be calculated first for that value to match the
' current age and riders. populateRider derives rider sums and terms from the entered sum assured,
' and the two SelectedIndexChanged handlers act only once LoadComplete is set, reporting each
' change through NotifyPropertyChange.
Partial Public Class WealthBuilderII
    Inherits Product


#Region "Declarations"

#End Region


#Region "Methods"



    ''' <summary>
    ''' Sets the multiple by age band only for regular and limited-pay options; for any other option
    ''' saMult keeps its earlier value, but the boundary and upfront steps at the end still run.
    ''' </summary>
    Public Sub calculateSAmultiple()
        If CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then
            'Age 17 and below
            If Age <= 17 Then
                ' Up to age 17 the multiple is 10 when riders are declined or neither rider box is
                ' ticked, and 1 once either rider is ticked.
                If cmbRider.Text.ToUpper() = "NO" Or (chkAccidentrider.Checked = False And chkIncomeRider.Checked = False) Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            'Age 18 to 25
            If Age >= 18 And Age <= 25 Then
                ' Within each band the branches are tested in order and the first match wins;
                ' "YES" with neither box ticked matches none and leaves saMult unchanged. Example:
                ' age 28, "YES" with only the income rider ticked gives 20.
                If (cmbRider.Text.ToUpper() = "NO") Then
                    saMult = 30
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True) Then
                    saMult = 55
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True) Then
                    saMult = 20
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True) Then
                    saMult = 30
                End If
            End If
            'Age 26 to 30
            If Age >= 26 And Age <= 30 Then
                If (cmbRider.Text.ToUpper() = "NO") Then
                    saMult = 25
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True) Then
                    saMult = 35
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True) Then
                    saMult = 20
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True) Then
                    saMult = 25
                End If
            End If
            'Age 31 to 35
            If Age >= 31 And Age <= 35 Then
                If (cmbRider.Text.ToUpper() = "NO") Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True) Then
                    saMult = 25
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True) Then
                    saMult = 15
                End If
            End If
            'Age 36 to 39
            If Age >= 36 And Age < 40 Then
                ' From 36 to 55 a ticked rider gives the same first-matching value as declining
                ' riders: 15 up to 39 and 10 from 40.
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If
            'Age 40 to 45
            If Age >= 40 And Age <= 45 Then
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If
            'Age 46 to 50
            If Age >= 46 And Age <= 50 Then
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If
            'Age 51 to 55
            If Age >= 51 And Age <= 55 Then
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper() = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If
            'Age 56 to 60
            If Age >= 56 And Age <= 60 Then
                ' From 56 on only "NO" versus any other rider text matters: declining gives 10 (7
                ' from 64), anything else gives 1.
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            'Age 61 to 63
            If Age >= 61 And Age <= 63 Then
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            '64 and above
            If Age >= 64 Then
                If cmbRider.Text.ToUpper() = "NO" Then
                    saMult = 7
                Else
                    saMult = 1
                End If
            End If
        End If
        ' setBoundaryValues must come after saMult is set because it multiplies saMult into the
        ' maximum sum assured.
        setBoundaryValues()
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Fills the intMin and intMax limits for the current option from Age, the annual premium and
    ''' the term.
    ''' </summary>
    Public Sub setBoundaryValues()

        If CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then
            intMinAge = 0
            intMinAgeAtMaturity = 18
            intMinAnnualPremium = 24000

            ' Limited-pay options cap entry age at 55 and maturity age at 69; regular pay caps
            ' them at 65 and 75.
            If CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then

                intMaxAge = 55
                intMaxAgeAtMaturity = 69
            Else
                intMaxAge = 65
                intMaxAgeAtMaturity = 75
            End If
            intMaxSumAssured = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
            If Age < 45 Then
                ' Below age 45 the minimum is the larger of 10 times the premium and half the
                ' premium times the term, with an empty premium or term counted as 0. Example:
                ' premium 24000 and term 25 give max(240000, 300000) = 300000.
                intMinSumAssured = Math.Max(10 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.5 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            Else
                ' From 45 the factors drop to 7 and 0.25, so premium 24000 and term 15 give
                ' max(168000, 90000) = 168000.
                intMinSumAssured = Math.Max(7 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            End If
            ' The maximum is never left below the minimum: with saMult 10, premium 24000 and term
            ' 25, the maximum of 240000 is raised to 300000.
            If intMaxSumAssured < intMinSumAssured Then
                intMaxSumAssured = intMinSumAssured
            End If
        Else
            ' Any other option, such as "One Pay", gets wider age limits, a minimum premium of
            ' 48000 and sum-assured bounds tied only to the premium.
            intMinAge = 0
            intMaxAge = 69
            intMaxAgeAtMaturity = 79
            intMinAgeAtMaturity = 18
            intMinAnnualPremium = 48000
            intMinSumAssured = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)

            ' Up to age 33 cover can reach 10 times the premium, matching the 1000 percent choice;
            ' above 33 both bounds are 1.25 times, so 100000 gives 125000 for each.
            If Age <= 33 Then
                intMaxSumAssured = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
            Else
                intMaxSumAssured = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the annual premium and the default sum assured; nothing happens until LoadComplete is
    ''' set.
    ''' </summary>
    Public Sub populatePremiumAmount()

        If LoadComplete Then
            If CmbPPo.Text.ToUpper = "ONE PAY" Then
                ' For one pay the modal premium is the whole premium, so it is copied into both
                ' the annual and total first premium fields.
                txtPODAnnualPremium.Text = System.Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                txtPODTotalFirstpremium.Text = System.Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                If Age <= 33 Then
                    ' cmbPODSAPerc holds 125 or 1000, giving 1.25 or 10 times the premium; for
                    ' example, 100000 at 1000 gives 1000000.
                    txtPODSumAssured.Text = (Convert.ToInt64(txtPODAnnualPremium.Text)) * (Double.Parse(cmbPODSAPerc.Text) / 100)
                Else
                    txtPODSumAssured.Text = (Convert.ToInt64(txtPODAnnualPremium.Text)) * 1.25
                End If
            Else
                ' Regular and limited pay get their annual premium from UpDatePremiumAmount, then
                ' a sum assured of 10 times that premium between ages 40 and 62 and saMult times
                ' it otherwise.
                UpDatePremiumAmount()
                If Age >= 40 And Age <= 62 Then
                    txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)

                Else
                    txtPODSumAssured.Text = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
                End If

            End If
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub
    ''' <summary>
    ''' Switches the product code, label and controls between the one-pay variant UA5 and the
    ''' regular or limited-pay variant UA6; any other option text leaves them untouched.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If CmbPPo.Text = "One Pay" Then
            strProductCode = "UA5"
            StrProductName = "Wealth Builder II"
            lblInfo.Text = "Northwind Life Wealth Builder II (UA5)"
            txtPPo.Visible = True
            ' One pay has no payment-mode choice, so the combo is hidden and reset to its first
            ' entry, the paying term is 1, and the derived sum assured is locked.
            cmbPODPaymentMode.Visible = False
            cmbPODPaymentMode.SelectedIndex = 0
            cmbPODSAPerc.Visible = True
            lblSAmultiple.Visible = True
            txtPODPPT.Text = 1
            txtPODSumAssured.Enabled = False
        ElseIf CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then
            strProductCode = "UA6"
            StrProductName = "Wealth Builder II"
            lblInfo.Text = "Northwind Life Wealth Builder II(UA6)"
            txtPPo.Visible = False
            cmbPODPaymentMode.Visible = True
            cmbPODSAPerc.Visible = False
            lblSAmultiple.Visible = False
            ' Regular pay pays over the whole policy term, while limited pay fixes the paying term
            ' at 5, 7 or 10 years.
            If CmbPPo.Text = "Regular Pay" Then
                txtPODPPT.Text = cmbTerm.Text
            ElseIf CmbPPo.Text = "Limited Pay-5" Then
                txtPODPPT.Text = 5
            ElseIf CmbPPo.Text = "Limited Pay-7" Then
                txtPODPPT.Text = 7
            ElseIf CmbPPo.Text = "Limited Pay-10" Then
                txtPODPPT.Text = 10

            End If
            txtPODSumAssured.Enabled = True


        End If
    End Sub
    Public Overrides Sub PopulateTerm()
        ' One pay offers only a 10-year term; otherwise ages up to 39 get 10 to 25, ages 40 to 54
        ' get 10 or 15, and 55 and above get only 10, with the first entry selected.
        If CmbPPo.Text = "One Pay" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.Add(10)
            cmbTerm.SelectedIndex = 0
        ElseIf Age <= 39 Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.Add(10)
            cmbTerm.Items.Add(15)
            cmbTerm.Items.Add(20)
            cmbTerm.Items.Add(25)
            cmbTerm.SelectedIndex = 0

        ElseIf Age >= 40 And Age <= 54 Then

            cmbTerm.Items.Clear()
            cmbTerm.Items.Add(10)
            cmbTerm.Items.Add(15)
            cmbTerm.SelectedIndex = 0
        Else
            cmbTerm.Items.Clear()
            cmbTerm.Items.Add(10)
            cmbTerm.SelectedIndex = 0

        End If

        ' The 125 and 1000 entries are percentages read by populatePremiumAmount; above age 33 the
        ' picker stays locked on 125, matching the 1.25 times bounds in setBoundaryValues.
        cmbPODSAPerc.Items.Clear()
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.Items.Add(1000)
        cmbPODSAPerc.SelectedIndex = 0
        If Age > 33 Then
            cmbPODSAPerc.SelectedIndex = 0
            cmbPODSAPerc.Enabled = False
        Else
            cmbPODSAPerc.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Derives the income and accident rider sums and terms from the base sum assured and term; an
    ''' unchecked rider gets 0 for both.
    ''' </summary>
    Public Sub populateRider()
        If chkIncomeRider.CheckState = CheckState.Checked Then
            ' The text is converted to a number for the comparison; the income rider's age check
            ' is made only when the sum assured exceeds 3000000, and its sum is then capped at
            ' 3000000.
            If txtPODSumAssured.Text > 3000000 Then ''''' if given sa in mulitple of 1000 in 1 pay,its exceeding 3 crore,therefor reducing to 3 crore
                If Age < 19 Then
                    ' Under 19 the rider is refused: the box is unticked and the method returns
                    ' before the accident rider is handled.
                    MsgBox("Age must be greater than 18 for rider.")
                    chkIncomeRider.CheckState = CheckState.Unchecked
                    Exit Sub

                ElseIf txtPODSumAssured.Text > 3000000 Then
                    ''''''if given sa in 1 pay is exceeding 3 cr,therefore given the SA a max of 3 cr for rider
                    txtIncomeSArider.Text = 3000000
                Else
                    txtIncomeSArider.Text = txtPODSumAssured.Text
                End If

            Else
                txtIncomeSArider.Text = txtPODSumAssured.Text
            End If
            ' The rider term is the smallest of 25, the policy term and the years left to age 65;
            ' age 45 with a 25-year term gives min(25, 25, 20) = 20.
            txtIncomeriderTerm.Text = Math.Min(25, Math.Min(Convert.ToDouble(cmbTerm.Text), CDbl(65 - Age)))

        Else
            txtIncomeriderTerm.Text = 0
            txtIncomeSArider.Text = 0
        End If


        If chkAccidentrider.CheckState = CheckState.Checked Then
            ' The accident rider always runs 10 years; its sum equals the base sum assured up to
            ' 3000000 and is set to 2500000 above that.
            If txtPODSumAssured.Text > 3000000 Then
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = 2500000
            Else
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = txtPODSumAssured.Text
            End If

        Else
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderSA3.Text = 0
        End If
    End Sub
#End Region
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            ' Reports the new sales channel index under "saleschannel" together with the current
            ' total first premium.
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtPODTotalFirstpremium.Text)
        End If
    End Sub

    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If (LoadComplete) Then
            ' The premium is recomputed before the notification so that it carries the updated
            ' total first premium.
            populatePremiumAmount()
            ' The mode is stored in the shared Product.BaseProdPaymentMode only while
            ' blnShowDeleteButton is False.
            If Not blnShowDeleteButton Then
                Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
            NotifyPropertyChange(cmbPODPaymentMode.SelectedIndex, "ppMode", txtPODTotalFirstpremium.Text)
        End If
    End Sub

End Class
