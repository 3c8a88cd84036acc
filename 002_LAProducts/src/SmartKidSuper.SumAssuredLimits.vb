' Works out sum-assured and premium limits for this product from the pay option, age, rider
' choices, sales channel and payment mode, and keeps the dependent form fields in step.
' calculateSAmultiple picks the multiple saMult, then calls setBoundaryValues, which combines it
' with the entered annual premium and term to set the minimum and maximum annual premium and sum
' assured, and then PopulateUpfront switches product code and control visibility.
' populatePremiumAmount fills the premium and sum-assured fields, and populateRider derives rider
' sums and terms from the sum assured. The shared state is saMult, the int* limit fields and
' LoadComplete, which keeps the event handlers from recalculating until loading is done.
#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

#End Region

Partial Public Class SmartKidSuper
    Inherits Product

#Region " Variables "

#End Region

    ''' <summary>
    ''' Sets saMult from the age band and rider choice for the regular and limited pay options. The
    ''' first matching ElseIf wins, so age 28 with riders "Yes" and the accident box ticked gives
    ''' 35. If nothing matches (one pay, age outside 20 to 54, or "Yes" with neither box ticked),
    ''' saMult keeps whatever value it held before.
    ''' </summary>
    Sub calculateSAmultiple()
        If cmbPPo.Text = "Regular Pay" Or cmbPPo.Text = "Limited Pay-5" Or _
           cmbPPo.Text = "Limited Pay-7" Or cmbPPo.Text = "Limited Pay-10" Then
            If Age >= 20 And Age <= 25 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 30
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 55
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 30
                End If

            ElseIf Age >= 26 And Age <= 30 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 25
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 35
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 25
                End If

            ElseIf Age >= 31 And Age <= 35 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 25
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 15
                End If

            ElseIf Age >= 36 And Age <= 40 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If

            ElseIf Age >= 41 And Age <= 44 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 10
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If
            ElseIf Age >= 45 And Age <= 54 Then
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
        End If
        ' Limits are set after saMult because the maximum sum assured for these options is built
        ' from it.
        setBoundaryValues()
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Age limits are the same for every pay option; only the premium and sum-assured limits below
    ''' vary.
    ''' </summary>
    Sub setBoundaryValues()
        intMinAge = 20
        intMinAgeAtMaturity = 30
        intMaxAge = 54
        intMaxAgeAtMaturity = 64

        If cmbPPo.Text = "Regular Pay" Or cmbPPo.Text = "Limited Pay-5" Or _
            cmbPPo.Text = "Limited Pay-7" Or cmbPPo.Text = "Limited Pay-10" Then
            ' For ages 20 to 49, a sales channel whose name contains both words gets the lower
            ' minimum: 48000 for half-yearly or monthly modes and 45000 otherwise. Every other
            ' channel needs 100000.
            If Age >= 20 And Age <= 49 Then
                If cmbSalesChannel.Text.ToUpper.Contains("OBRITIA") And cmbSalesChannel.Text.ToUpper.Contains("CAPITAL") Then
                    If cmbPODPaymentMode.Text.ToUpper.Contains("HALF") Or cmbPODPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
                        intMinAnnualPremium = 48000
                    Else
                        intMinAnnualPremium = 45000
                    End If
                Else
                    intMinAnnualPremium = 100000
                End If
            ElseIf Age >= 50 And Age <= 52 Then
                intMinAnnualPremium = 120000
            ElseIf Age >= 53 And Age <= 54 Then
                intMinAnnualPremium = 500000
            Else
                intMinAnnualPremium = 45000
            End If
            ' Maximum sum assured is the multiple times the annual premium, e.g. 30 x 100000 =
            ' 3000000. This line converts the premium text directly, while the minimum below
            ' treats an empty premium or term as 0.
            intMaxSumAssured = saMult * Convert.ToDouble(txtPODAnnualPremium.Text)
            If Age < 45 Then
                ' Under 45 the minimum is the larger of 10 x premium and half of premium x term:
                ' premium 100000 with term 25 gives max(1000000, 1250000) = 1250000.
                intMinSumAssured = System.Math.Max(10 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.5 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            Else
                ' From 45 the factors drop to 7 and 0.25: premium 100000 with term 20 gives
                ' max(700000, 500000) = 700000.
                intMinSumAssured = System.Math.Max(7 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            End If
            ' Keeps the range from inverting when a low multiple times the premium falls under the
            ' minimum.
            If intMaxSumAssured < intMinSumAssured Then
                intMaxSumAssured = intMinSumAssured
            End If

        Else
            If Age >= 20 And Age <= 49 Then
                If cmbSalesChannel.Text.ToUpper.Contains("OBRITIA") And cmbSalesChannel.Text.ToUpper.Contains("CAPITAL") Then
                    If cmbPODPaymentMode.Text.ToUpper.Contains("HALF") Or cmbPODPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
                        intMinAnnualPremium = 48000
                    Else
                        intMinAnnualPremium = 45000
                    End If
                Else
                    intMinAnnualPremium = 100000
                End If
            ElseIf Age >= 50 And Age <= 54 And cmbPODSAPerc.Text = 125 Then
                intMinAnnualPremium = 100000
            ElseIf Age >= 20 And Age <= 28 And cmbPODSAPerc.Text = 1000 Then
                intMinAnnualPremium = 100000
            ElseIf Age >= 29 And Age <= 35 And cmbPODSAPerc.Text = 1000 Then
                intMinAnnualPremium = 125000
            Else
                intMinAnnualPremium = 48000
            End If
            ' One pay bounds the sum assured between 1.25 and 10 times the premium up to age 35,
            ' e.g. 200000 gives 250000 to 2000000. Above 35 both bounds are 1.25 times, so only
            ' one value fits.
            intMinSumAssured = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
            If Age <= 35 Then
                intMaxSumAssured = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
            Else
                intMaxSumAssured = 1.25 * Convert.ToDouble(txtPODAnnualPremium.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only after loading. For one pay, annual and first premium copy the modal premium and
    ''' the sum assured is premium x percentage / 100, e.g. 200000 x 1000 / 100 = 2000000. Above 35
    ''' the factor is fixed at 1.25. Other options recompute the premium, refresh the limits and
    ''' default the sum assured to the new minimum.
    ''' </summary>
    Sub populatePremiumAmount()
        If LoadComplete = True Then
            If CmbPPo.Text.ToUpper = "ONE PAY" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
                If Age <= 35 Then
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * (Double.Parse(cmbPODSAPerc.Text) / 100)
                Else
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
                End If
            Else
                UpDatePremiumAmount()
                setBoundaryValues()
                txtPODSumAssured.Text = intMinSumAssured
            End If
            ' Stores the displayed sum assured in dSumAssured once either branch has filled it.
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub

    ''' <summary>
    ''' Switches the product code, name and label by pay option. One pay hides and resets the
    ''' payment mode, fixes the premium term at 1 and disables the sum-assured field, since
    ''' populatePremiumAmount derives it. Regular pay ties the premium term to the policy term, and
    ''' limited pay fixes it at 5, 7 or 10.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If CmbPPo.Text = "One Pay" Then
            strProductCode = "UA9"
            StrProductName = "Smart Life"
            lblInfo.Text = "OBTERO Pru Smart Life (UA9)"
            txtPPo.Visible = True
            cmbPODPaymentMode.Visible = False
            cmbPODPaymentMode.SelectedIndex = 0
            cmbPODSAPerc.Visible = True
            lblSAmultiple.Visible = True
            txtPODPPT.Text = 1
            txtPODSumAssured.Enabled = False
        ElseIf CmbPPo.Text = "Regular Pay" Or cmbPPo.Text = "Limited Pay-5" Or _
               cmbPPo.Text = "Limited Pay-7" Or cmbPPo.Text = "Limited Pay-10" Then
            strProductCode = "UA8"
            StrProductName = "Smart Life"
            lblInfo.Text = "OBTERO Pru Smart Life (UA8)"
            txtPPo.Visible = False
            cmbPODPaymentMode.Visible = True
            cmbPODSAPerc.Visible = False
            lblSAmultiple.Visible = False
            If CmbPPo.Text = "Regular Pay" Then
                txtPODPPT.Text = cmbTerm.Text
            ElseIf cmbPPo.Text = "Limited Pay-5" Then
                txtPODPPT.Text = 5
            ElseIf cmbPPo.Text = "Limited Pay-7" Then
                txtPODPPT.Text = 7
            ElseIf cmbPPo.Text = "Limited Pay-10" Then
                txtPODPPT.Text = 10
            End If
            txtPODSumAssured.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' One pay offers only a 10 year term; the other options offer 10 to 25, with the first entry
    ''' selected.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim intCount As Integer
        If cmbPPo.Text = "One Pay" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.Add(10)
            cmbTerm.SelectedIndex = 0
        Else
            cmbTerm.Items.Clear()
            For intCount = 10 To 25
                cmbTerm.Items.Add(intCount)
            Next
            cmbTerm.SelectedIndex = 0
        End If

        ' The sum-assured percentages are 125 or 1000. Above age 35 the list is locked on 125,
        ' matching the fixed 1.25 factor in populatePremiumAmount.
        cmbPODSAPerc.Items.Clear()
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.Items.Add(1000)
        cmbPODSAPerc.SelectedIndex = 0
        If Age > 35 Then
            cmbPODSAPerc.SelectedIndex = 0
            cmbPODSAPerc.Enabled = False
        Else
            cmbPODSAPerc.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Derives rider fields from the base sum assured, whose text is compared with numbers after
    ''' Visual Basic converts it. The income rider sum is capped at 3000000. The age check runs only
    ''' when that cap applies, and unticking the box exits before the accident rider is handled.
    ''' </summary>
    Sub populateRider()
        If chkIncomeRider.CheckState = CheckState.Checked Then
            If (txtPODSumAssured.Text > 3000000) Then
                If Age < 19 Then
                    MsgBox("Age must be greater than 18 for rider.")
                    chkIncomeRider.CheckState = CheckState.Unchecked
                    Exit Sub
                End If
                If txtPODSumAssured.Text > 3000000 Then
                    txtIncomeSArider.Text = 3000000
                Else
                    txtIncomeSArider.Text = txtPODSumAssured.Text
                End If
            Else : txtIncomeSArider.Text = txtPODSumAssured.Text
            End If
            ' Income rider term is the smallest of 25, the policy term and 65 minus age, e.g. age
            ' 45 with term 25 gives 20.
            txtIncomeriderTerm.Text = Math.Min(25, Math.Min(Convert.ToDouble(cmbTerm.Text), CDbl(65 - Age)))
        Else
            txtIncomeriderTerm.Text = 0
            txtIncomeSArider.Text = 0
        End If
        ' Accident rider term is 10 and its sum follows the base sum assured. It is set to 2500000
        ' once the base exceeds 3000000, and an unticked box zeroes both fields.
        If chkAccidentrider.CheckState = CheckState.Checked Then
            If (txtPODSumAssured.Text > 3000000) Then
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = 2500000
            Else
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = txtPODSumAssured.Text
            End If
        Else : txtFRDRiderTerm3.Text = 0
            txtFRDRiderSA3.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' A sales channel change reaches the minimum premium, so limits are recomputed before the
    ''' change is passed on with the total first premium.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete = True Then
            Me.setBoundaryValues()
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtPODTotalFirstpremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' BaseProdPaymentMode is updated only while blnShowDeleteButton is False, but the change
    ''' notification goes out either way.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If

            NotifyPropertyChange(cmbPODPaymentMode.SelectedIndex, "ppMode", txtPODTotalFirstpremium.Text)
        End If
    End Sub

End Class
