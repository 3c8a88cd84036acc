' Works out sum-assured limits and related form defaults for a product sold with three premium
' payment options ("One pay", "Five pay" and "Regular Pay") chosen in CmbPPo. When the payment
' option changes, the handler rebuilds the term list, looks up a sum-assured multiple from age and
' rider choices, recomputes the sum assured from the annual premium, and then sets the product
' code and control visibility for that option. calculateSAmultiple leaves its result in the shared
' field saMult, which populatePremiumAmount and setBoundaryValues read, so it must run first for
' them to use a current multiple. Every routine here except calculateSAmultiple and the empty text
' handler does nothing until LoadComplete is True.
Partial Public Class EliteLifeII
    Inherits Product


    ''' <summary>
    ''' Sets saMult for "Regular Pay" and "Five pay" only; for "One pay" saMult keeps whatever value
    ''' it already had. The age bands are separate If blocks that do not overlap, so at most one of
    ''' them assigns. Inside a band, rider text "NO" or both rider boxes unchecked gives the base
    ''' multiple, and otherwise the first matching ElseIf wins. For example, age 28 with rider "YES"
    ''' and only the accident rider checked gives 70. In the 18 to 55 bands, a box checked with
    ''' rider text that is neither "YES" nor "NO" matches no branch and leaves saMult unchanged.
    ''' </summary>
    Public Sub calculateSAmultiple()
        If ((CmbPPo.Text = "Regular Pay") Or (CmbPPo.Text = "Five pay")) Then
            If Age <= 17 Then
                ' At 17 or younger, any rider choice other than the base case drops the multiple
                ' to 1.
                If (cmbRider.Text.ToUpper = "NO" Or Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            If Age >= 18 And Age <= 25 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 40
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 100
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 30
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 85
                End If
            End If

            If Age >= 26 And Age <= 30 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 40
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 70
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 30
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 55
                End If
            End If
            If Age >= 31 And Age <= 35 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 45
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 30
                End If
            End If
            If Age >= 36 And Age <= 40 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 25
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 15
                End If
            End If
            If Age >= 41 And Age <= 43 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 20
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 10
                End If
            End If
            If Age >= 44 And Age <= 50 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 10
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 15
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 10
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 10
                End If
            End If
            If Age >= 51 And Age <= 55 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 10
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) Then
                    saMult = 10
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkIncomeRider.Checked) Then
                    saMult = 10
                ElseIf (cmbRider.Text.ToUpper = "YES") And (chkAccidentrider.Checked) And (chkIncomeRider.Checked) Then
                    saMult = 10
                End If
            End If
            ' From 56 upward there are only two outcomes: the base multiple (10, or 7 from age 66)
            ' or 1 when a rider is chosen.
            If Age >= 56 And Age <= 60 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            If Age >= 61 And Age <= 65 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 10
                Else
                    saMult = 1
                End If
            End If
            If Age >= 66 Then
                If (cmbRider.Text.ToUpper = "NO") Or (Not chkAccidentrider.Checked And Not chkIncomeRider.Checked) Then
                    saMult = 7
                Else
                    saMult = 1
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets the minimum and maximum sum assured, the minimum annual premium, and the maximum entry
    ''' and maturity ages from the payment option, age, annual premium, term and sales channel. It
    ''' also replaces objParameterToRead with a new EBIParameters.
    ''' </summary>
    Public Sub setBoundaryValues()
        If LoadComplete = True Then
            objParameterToRead = New EBIParameters
            Dim ssc As String = cmbSalesChannel.Text

            If CmbPPo.Text = "One pay" Then
                ' For "One pay" both limits are multiples of the premium. With a premium of 200000
                ' at age 30, the minimum is 250000 and the maximum is 2000000. Above 39 both are
                ' 1.25 times the premium, so the range narrows to one value.
                intMinSA = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
                If Age <= 39 Then
                    intMaxSA = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                Else
                    intMaxSA = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
                End If
                ' A sales channel whose upper-cased text contains "PROP" needs a minimum annual
                ' premium of 300000 instead of 200000.
                If ssc.ToUpper.Contains("PROP") Then
                    intMinAnnualPremium = 300000
                Else
                    intMinAnnualPremium = 200000
                End If
            Else
                ' The maximum depends on saMult, so calculateSAmultiple must already have run for
                ' the current age and rider choices.
                intMaxSA = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
                ' Below 45 the minimum is the larger of 10 times the premium and half the premium
                ' times the term. For a premium of 100000 and a term of 25 that is max(1000000,
                ' 1250000) = 1250000. From 45 the factors become 7 and 0.25. An empty premium or
                ' term text counts as 0 in this expression.
                If Age < 45 Then
                    intMinSA = Math.Max(10 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.5 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
                Else
                    intMinSA = Math.Max(7 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
                End If

                ' Keeps the range from inverting. With saMult 1 and a premium of 100000, the
                ' maximum of 100000 falls below a minimum of 1000000, so the maximum is raised to
                ' 1000000.
                If intMaxSA < intMinSA Then
                    intMaxSA = intMinSA
                End If
                ' Under a "PROP" channel every listed payment mode gives 300000. Otherwise yearly
                ' and half-yearly modes give 200000 and the monthly variants give 300000. A mode
                ' text not listed leaves intMinAnnualPremium at its previous value.
                If ssc.ToUpper.Contains("PROP") Then
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        intMinAnnualPremium = 300000
                    ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                        intMinAnnualPremium = 300000
                    ElseIf cmbPODPaymentMode.Text = "Monthly" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                        intMinAnnualPremium = 300000
                    ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
                        intMinAnnualPremium = 300000
                    End If
                Else
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        intMinAnnualPremium = 200000
                    ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                        intMinAnnualPremium = 200000
                    ElseIf cmbPODPaymentMode.Text = "Monthly" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                        intMinAnnualPremium = 300000
                    ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
                        intMinAnnualPremium = 300000
                    End If
                End If
            End If
            ' "Five pay" limits entry to age 55 and maturity to age 75; every other option allows
            ' 69 and 79.
            If CmbPPo.Text = "One pay" Then
                intMaxAge = 69
                intMaxAgeAtMaturity = 79
            ElseIf CmbPPo.Text = "Five pay" Then
                intMaxAge = 55
                intMaxAgeAtMaturity = 75
            Else
                intMaxAge = 69
                intMaxAgeAtMaturity = 79
            End If

        End If
    End Sub

    ''' <summary>
    ''' For "One pay" the modal premium becomes both the annual and the total first premium. Up to
    ''' age 39 the sum assured is that premium times the selected percentage divided by 100, so
    ''' 400000 with 1000 gives 4000000. Above 39 the factor is fixed at 1.25. The result is written
    ''' back to the text box and copied into dSumAssured.
    ''' </summary>
    Public Sub populatePremiumAmount()

        If LoadComplete = True Then
            If CmbPPo.Text.ToUpper = "ONE PAY" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                If Age <= 39 Then
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * (Double.Parse(cmbPODSAPerc.Text) / 100)
                Else
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
                End If
            Else
                ' For other options, ages 46 to 65 use a fixed multiple of 10 instead of saMult,
                ' and every other age uses saMult. UpDatePremiumAmount then runs after the new sum
                ' assured has been written.
                If Age >= 46 And Age <= 65 Then
                    txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                Else
                    txtPODSumAssured.Text = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
                End If
                UpDatePremiumAmount()

            End If
            ' dSumAssured takes the text box value through implicit conversion, so it relies on
            ' that text being numeric.
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form for the payment option. "One pay" maps to code UA1 with a premium paying
    ''' term of 1. Its sum assured is locked, since populatePremiumAmount derives it from the
    ''' percentage combo, and the payment mode is hidden but reset to its first item. "Five pay" and
    ''' "Regular Pay" map to UA2 with an editable sum assured and a visible payment mode.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete = True Then
            If CmbPPo.Text = "One pay" Then
                txtPODSumAssured.Enabled = False
                txtPODPPT.Text = 1
                strProductCode = "UA1"
                StrProductName = "Elite Life II"
                lblInfo.Text = "OBTERO Talnerix Elite Life II(UA1)"
                cmbPODSAPerc.Visible = True
                cmbPODPaymentMode.Visible = False
                cmbPODPaymentMode.SelectedIndex = 0
                Label17.Visible = True
                txtPPo.Visible = True
            ElseIf CmbPPo.Text.ToUpper = "FIVE PAY" Or CmbPPo.Text.ToUpper = "REGULAR PAY" Then
                txtPODSumAssured.Enabled = True
                cmbPODSAPerc.Visible = False
                Label17.Visible = False
                ' IIf evaluates both arguments, so cmbTerm.Text is converted to a number even for
                ' "Five pay" and must hold a numeric term. The paying term is 5 for "Five pay" and
                ' equals the policy term for "Regular Pay".
                txtPODPPT.Text = IIf(CmbPPo.Text = "Five pay", 5, Convert.ToDouble(cmbTerm.Text))
                ' Puts 0 in an empty annual premium so that later unguarded numeric conversions of
                ' this box receive a number.
                If txtPODAnnualPremium.Text = "" Then
                    txtPODAnnualPremium.Text = 0
                End If
                strProductCode = "UA2"
                StrProductName = "Elite Life II"
                lblInfo.Text = "OBTERO Talnerix Elite Life II(UA2)"
                cmbPODPaymentMode.Visible = True
                cmbPODPaymentMode.SelectedIndex = 0
                txtPPo.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the term list from the payment option and age. "One pay" offers only 10. "Five pay"
    ''' offers 10 to 30 up to age 43 and 10 to 20 above that. "Regular Pay" offers 10 to 30 up to
    ''' 43, 10 to 20 up to 55, and only 10 above 55. The previously chosen term is captured before
    ''' the list is cleared.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        If LoadComplete = True Then
            Dim _term As String
            _term = cmbTerm.Text
            Dim age1 As Integer
            age1 = CInt(Age)
            If CmbPPo.Text = "One pay" Then
                cmbTerm.Items.Clear()
                cmbTerm.Items.Add(10)

            ElseIf CmbPPo.Text = "Five pay" Then
                If Age <= 43 Then
                    intMaxTerm2 = 30
                ElseIf Age > 43 And Age <= 55 Then
                    intMaxTerm2 = 20
                Else
                    intMaxTerm2 = 20
                End If
                cmbTerm.Items.Clear()
                For i As Integer = 10 To intMaxTerm2
                    cmbTerm.Items.Add(i)
                Next
            Else
                If Age <= 43 Then
                    intMaxTerm2 = 30
                ElseIf Age > 43 And Age <= 55 Then
                    intMaxTerm2 = 20
                ElseIf Age > 55 And Age <= 69 Then
                    intMaxTerm2 = 10
                Else
                    intMaxTerm2 = 10
                End If
                cmbTerm.Items.Clear()
                For i As Integer = 10 To intMaxTerm2
                    cmbTerm.Items.Add(i)
                Next
            End If

            ' Looks for the old term in the new list. A result of -1 is treated as not found and
            ' falls back to the first item.
            If _term <> "" And _term <> "Select" Then

                If cmbTerm.Items.Count > 0 Then
                    cmbTerm.SelectedIndex = IIf(Common.GetComboText(_term, cmbTerm) = -1, 0, Common.GetComboText(_term, cmbTerm))
                End If
            Else
                If cmbTerm.Items.Count > 0 Then
                    cmbTerm.SelectedIndex = 0
                End If
            End If

            ' The sum-assured percentage offers 125 or 1000. Above age 39 it is locked at 125,
            ' which matches the 1.25 factor populatePremiumAmount uses at those ages.
            cmbPODSAPerc.Items.Clear()
            cmbPODSAPerc.Items.Add(125)
            cmbPODSAPerc.Items.Add(1000)
            cmbPODSAPerc.SelectedIndex = 0

            If Age > 39 Then
                cmbPODSAPerc.SelectedIndex = 0
                cmbPODSAPerc.Enabled = False
            Else
                cmbPODSAPerc.Enabled = True
            End If

            ' Runs after the restore step, so the term selection always ends on the first item,
            ' 10.
            cmbTerm.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills the rider sum-assured and term boxes from the base sum assured. An unchecked rider
    ''' gets 0 for both. An income rider below age 19 shows a message, is unchecked, and exits
    ''' before the accident rider section runs. Comparing the sum-assured text with 3000000 relies
    ''' on implicit numeric conversion.
    ''' </summary>
    Public Sub populateRider()
        If LoadComplete = True Then
            If chkIncomeRider.CheckState = CheckState.Checked Then

                If Age < 19 Then
                    MsgBox("Age must be greater than 18 for rider.")
                    chkIncomeRider.CheckState = CheckState.Unchecked
                    Exit Sub
                End If
                If txtPODSumAssured.Text > 3000000 Then
                    txtIncomeriderTerm.Text = 10
                    txtIncomeSArider.Text = 3000000
                Else
                    txtIncomeSArider.Text = txtPODSumAssured.Text
                End If
                ' The income rider term is the smallest of 25, the policy term and 65 minus age.
                ' At age 40 with a 30-year term that is min(25, 30, 25) = 25.
                txtIncomeriderTerm.Text = Math.Min(25, Math.Min(System.Convert.ToDouble(cmbTerm.Text), (65 - Age)))
            Else
                txtIncomeriderTerm.Text = 0
                txtIncomeSArider.Text = 0

            End If

            If chkAccidentrider.CheckState = CheckState.Checked Then
                ' The accident rider always gets a term of 10. Its sum assured equals the base sum
                ' assured, or 2500000 once the base exceeds 3000000.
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

        End If
    End Sub

    ''' <summary>
    ''' The order matters. The term list is rebuilt first, then saMult is set before
    ''' populatePremiumAmount reads it. PopulateUpfront runs last, so its empty-premium-to-0 step
    ''' has not yet applied when populatePremiumAmount converts the premium text.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        If LoadComplete = True Then
            PopulateTerm()
            calculateSAmultiple()

            populatePremiumAmount()
            PopulateUpfront()

        End If
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

    End Sub
End Class
