' Works out the sum-assured multiple, the sum-assured and premium limits, the term choices and the
' rider amounts for one life product form, all from its controls: the premium payment option in
' CmbPPo, Age, the rider combo and check boxes, the term and the sales channel.
' calculateSAmultiple stores its result in saMult, which setBoundaryValues and
' populatePremiumAmount then read, so it must run before them for those results to reflect the
' current age and riders. The populate methods and the two handlers act only once LoadComplete is
' True. Results pass between methods through shared fields (saMult, intMaxSA, intMinSA,
' dSumAssured) and through control text.
Partial Public Class EliteWealthII
    Inherits Product

    ''' <summary>
    ''' Runs only for the exact texts "Regular Pay" and "Five pay", since the comparison is
    ''' case-sensitive; for any other option, saMult keeps whatever value it had before. The age
    ''' bands do not overlap, so at most one band assigns. Within a band the ElseIf tests run in
    ''' order and the first true one decides.
    ''' </summary>
    Public Sub calculateSAmultiple()
        If CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Five pay" Then
            If Age <= 17 Then
                ' Under 18, the multiple is 10 when the rider combo says NO or neither rider box
                ' is checked; any rider selection drops it to 1.
                If cmbRider.Text.ToUpper = "NO" Or (chkAccidentrider.Checked = False And chkIncomeRider.Checked = False) Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If

            If Age >= 18 And Age <= 25 Then
                ' In the 18–25 band an unchecked pair of boxes counts as no rider even when the
                ' combo says YES. The later bands test only the combo text, so YES with no box
                ' checked assigns nothing there and saMult keeps its previous value.
                If cmbRider.Text.ToUpper = "NO" Or (chkAccidentrider.Checked = False And chkIncomeRider.Checked = False) Then
                    saMult = 40
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 100
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 30
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 85
                End If
            End If

            If Age >= 26 And Age <= 30 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 40
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 70
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 30
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 55
                End If
            End If

            If Age >= 31 And Age <= 35 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 45
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 30
                End If
            End If

            If Age >= 36 And Age <= 40 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 25
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 15
                End If
            End If

            If Age >= 41 And Age <= 45 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If

            If Age >= 46 And Age <= 50 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If

            If Age >= 51 And Age <= 55 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            End If

            ' From age 56 the check boxes are ignored: NO gives 10 (7 from 66), and any other
            ' combo text gives 1.
            If Age >= 56 And Age <= 60 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If

            If Age >= 61 And Age <= 65 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If

            If Age >= 66 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 7
                Else
                    saMult = 1
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the sum-assured range and the age and premium limits. For single or one pay, max is 10×
    ''' the annual premium up to age 41 and 1.25× above it, and min is 1.25×. Otherwise max is
    ''' saMult × premium and min is the larger of a premium multiple and a share of premium × term.
    ''' The premium text must parse as a number wherever it is converted without the IIf guard.
    ''' </summary>
    Public Sub setBoundaryValues()
        Dim StrSalesChannel As String = cmbSalesChannel.Text
        If CmbPPo.Text.ToUpper = "SINGLE PAY" Or CmbPPo.Text.ToUpper = "ONE PAY" Then
            If Age <= 41 Then
                intMaxSA = 10.0 * Convert.ToDouble(txtPODAnnualPremium.Text)
            Else
                intMaxSA = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
            End If
            txtPODPPT.Text = 1

            intMinSA = (1.25 * Convert.ToDouble(txtPODAnnualPremium.Text))

        Else
            intMaxSA = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
            If Age < 45 Then
                ' Example: premium 1,000,000, term 30, age 30 gives Max(10,000,000,
                ' 0.5×1,000,000×30 = 15,000,000) = 15,000,000. An empty premium or term is read as
                ' 0. IIf evaluates both arms, but the guard still works because it picks the value
                ' before conversion.
                intMinSA = Math.Max(10.0 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.5 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            Else
                intMinSA = Math.Max(7.0 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            End If
            ' Keeps the range non-empty: with saMult 10 in the example above, max 10,000,000 is
            ' raised to the 15,000,000 minimum.
            If intMaxSA < intMinSA Then
                intMaxSA = intMinSA
            End If
        End If

        ' Maximum entry age and age at maturity: five pay allows 55 and 75, and every other option
        ' allows 70 and 80.
        If CmbPPo.Text = "One pay" Or CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            intMaxAge = 70
            intMaxAgeAtMaturity = 80
        ElseIf CmbPPo.Text = "Five pay" Then
            intMaxAge = 55
            intMaxAgeAtMaturity = 75
        Else
            intMaxAge = 70
            intMaxAgeAtMaturity = 80
        End If

        ' The channel match is case-insensitive and by substring. Channels containing PROP or
        ' AGENCY need an annual premium of at least 1,000,000, and all others 500,000.
        If StrSalesChannel.ToUpper.Contains("PROP") Or StrSalesChannel.ToUpper.Contains("AGENCY") Then
            intMinAnnualPremium = 1000000
        Else
            intMinAnnualPremium = 500000
        End If

    End Sub

    ''' <summary>
    ''' Fills the sum assured from the premium and then syncs dSumAssured from the text box. For one
    ''' pay the annual and total first premium are copied from the modal premium. The SA percent
    ''' option is divided by 100, so 125 gives 1.25× and 1000 gives 10×; above age 41 the factor is
    ''' fixed at 1.25.
    ''' </summary>
    Public Sub populatePremiumAmount()
        If LoadComplete = True Then
            If CmbPPo.Text.ToUpper = "ONE PAY" Then 'Single
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                If Age <= 41 Then
                    txtPODSumAssured.Text = (Convert.ToInt64(txtPODAnnualPremium.Text)) * (Double.Parse(cmbPODSAPerc.Text) / 100)
                Else
                    txtPODSumAssured.Text = (Convert.ToInt64(txtPODAnnualPremium.Text)) * 1.25
                End If
            Else  'Other pay
                ' For other options, ages 44–65 always get 10× the premium whatever saMult holds.
                ' For example, at age 50 with the accident rider, 1,000,000 gives 10,000,000, not
                ' 15×. UpDatePremiumAmount runs after the sum assured is written.
                If Age >= 44 And Age <= 65 Then
                    txtPODSumAssured.Text = 10.0 * Convert.ToDouble(txtPODAnnualPremium.Text)
                Else
                    txtPODSumAssured.Text = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
                End If

                UpDatePremiumAmount()

            End If
            dSumAssured = CDbl(txtPODSumAssured.Text)
        End If
    End Sub

    ''' <summary>
    ''' Switches the form between the regular/five pay layout (code UA4) and the one pay layout
    ''' (code UA3). One pay hides the payment mode and resets it to the first entry. It also locks
    ''' the sum assured, which populatePremiumAmount then computes, and shows the SA percent
    ''' selector. Any other option text changes only dSumAssured.
    ''' </summary>
    Overrides Sub PopulateUpfront()

        If LoadComplete = True Then

            If CmbPPo.Text = "Five pay" Or CmbPPo.Text = "Regular Pay" Then
                cmbPODPaymentMode.Visible = True
                txtPPo.Visible = False
                txtPODSumAssured.Enabled = True
                ' IIf evaluates both arms, so cmbTerm.Text is converted even for five pay and must
                ' hold a number here.
                txtPODPPT.Text = IIf(CmbPPo.Text = "Five pay", 5, Convert.ToDouble(cmbTerm.Text))

                cmbPODSAPerc.Visible = False
                Label17.Visible = False

                strProductCode = "UA4"
                StrProductName = "Elite Wealth II"
                lblInfo.Text = "OBTERO Talnerix Elite Wealth II (UA4)"
            ElseIf CmbPPo.Text = "One pay" Then
                cmbPODPaymentMode.Visible = False
                cmbPODPaymentMode.SelectedIndex = 0
                txtPPo.Visible = True
                txtPODSumAssured.Enabled = False
                txtPODPPT.Text = 1

                strProductCode = "UA3"
                StrProductName = "Elite Wealth II"
                lblInfo.Text = "OBTERO Talnerix Elite Wealth II (UA3)"

                cmbPODSAPerc.Visible = True
                Label17.Visible = True
            End If
            dSumAssured = CDbl(txtPODSumAssured.Text)
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the term list from the payment option and age, then restores the previous term
    ''' where it still exists. Single or one pay offers only 10. Five pay runs from 10 to 30 up to
    ''' age 45 and to 20 above it. Regular pay runs to 30, 20 or 10 for ages up to 45, 46–55 and
    ''' over 55.
    ''' </summary>
    Overrides Sub PopulateTerm()
        If LoadComplete = True Then
            Dim strTerm As String = cmbTerm.Text
            Dim intAge As Integer = Age
            If CmbPPo.Text = "One pay" Or CmbPPo.Text.ToUpper = "SINGLE PAY" Then
                cmbTerm.Items.Clear()
                cmbTerm.Items.Add(10)
            ElseIf CmbPPo.Text = "Five pay" Then
                If Age <= 45 Then
                    intMaxTerm2 = 30
                ElseIf Age > 45 Then
                    intMaxTerm2 = 20
                End If

                cmbTerm.Items.Clear()
                For i As Integer = 10 To intMaxTerm2
                    cmbTerm.Items.Add(i)
                Next
            Else
                If Age <= 45 Then
                    intMaxTerm2 = 30
                ElseIf Age > 45 And Age <= 55 Then
                    intMaxTerm2 = 20
                ElseIf Age > 55 Then
                    intMaxTerm2 = 10
                End If

                cmbTerm.Items.Clear()
                For i As Integer = 10 To intMaxTerm2
                    cmbTerm.Items.Add(i)
                Next
            End If
            If strTerm <> "" And strTerm <> "Select" Then
                ' A GetComboText result of -1 is mapped to index 0, the first term in the list.
                If cmbTerm.Items.Count > 0 Then cmbTerm.SelectedIndex = IIf(GetComboText(strTerm, cmbTerm) = -1, 0, GetComboText(strTerm, cmbTerm))
            Else
                If cmbTerm.Items.Count > 0 Then cmbTerm.SelectedIndex = 0
            End If

            ' The two SA percent options match the 1.25× and 10× factors that
            ' populatePremiumAmount applies. Above age 41 the 125 option is locked in, matching
            ' the 1.25× maximum that setBoundaryValues uses past that age.
            cmbPODSAPerc.Items.Clear()
            cmbPODSAPerc.Items.Add(125)
            cmbPODSAPerc.Items.Add(1000)
            cmbPODSAPerc.SelectedIndex = 0
            cmbTerm.SelectedIndex = 0
            If Age > 41 Then
                cmbPODSAPerc.SelectedIndex = 0
                cmbPODSAPerc.Enabled = False
            Else
                cmbPODSAPerc.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives the rider sums and terms from the base sum assured; unchecked riders are zeroed.
    ''' </summary>
    Public Sub populateRider()
        If LoadComplete = True Then
            If chkIncomeRider.CheckState = CheckState.Checked Then
                ' Under 19 the income rider is unchecked with a message, and Exit Sub also skips
                ' the accident rider update below.
                If Age < 19 Then
                    MsgBox("Age must be greater than 18 for rider.")
                    chkIncomeRider.CheckState = CheckState.Unchecked
                    Exit Sub
                ElseIf CDbl(txtPODSumAssured.Text) > 3000000.0 Then
                    txtIncomeSArider.Text = 3000000
                Else
                    txtIncomeSArider.Text = txtPODSumAssured.Text
                End If
                ' The term is the smallest of 25, the policy term and the years left to age 65.
                ' Example: age 50, term 20 gives Min(25, Min(20, 15)) = 15.
                txtIncomeriderTerm.Text = Math.Min(25.0, Math.Min(Convert.ToDouble(cmbTerm.Text), 65 - Age))
            Else
                txtIncomeriderTerm.Text = 0
                txtIncomeSArider.Text = 0
            End If


            If chkAccidentrider.CheckState = CheckState.Checked Then
                ' The accident rider always runs for 10 years. Its sum copies the base sum
                ' assured, but becomes 2,500,000 once the base exceeds 3,000,000.
                If CDbl(txtPODSumAssured.Text) > 3000000.0 Then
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
        End If
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.TextChanged

    End Sub

    ''' <summary>
    ''' A channel change can move the minimum premium, so the boundaries are recomputed before the
    ''' change is reported with the total first premium.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete = True Then
            setBoundaryValues()
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtPODTotalFirstpremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' A payment mode change recomputes the sum assured and premium. The base payment mode is
    ''' stored only while blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            populatePremiumAmount()
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
            NotifyPropertyChange(cmbPODPaymentMode.SelectedIndex, "ppMode", txtPODTotalFirstpremium.Text)
        End If
    End Sub
End Class
