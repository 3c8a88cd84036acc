' Works out the sum-assured limits, default sum assured, term list and rider amounts for a savings
' product, reading its inputs from form controls and writing results back to them and to shared
' fields. calculateSAmultiple picks the multiple saMult from the payment option, Age and the rider
' choices. It then calls setBoundaryValues, which turns saMult and the premium into the min/max
' sum assured and the age limits, and then PopulateUpfront. PopulateUpfront sets the product code,
' the visible controls, the premium payment term and the default sum assured. PopulateTerm
' rebuilds the term list before PopulateUpfront runs, so the default sum assured uses the new
' term, and populateRider copies the sum assured into the rider fields with caps.
Partial Public Class WealthBuilderII1
    Inherits Product


    'This function sets the SA Multiple based on Age and term and the Rider Option 
    Public Sub calculateSAmultiple()
        ' Only these four options pick a multiple here; for any other option (such as "One Pay")
        ' saMult keeps its previous value and setBoundaryValues applies its own One Pay limits
        ' instead.
        If CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then
            ' Under 18, the multiple is 10 with no rider and 1 for any other rider text, whichever
            ' rider boxes are ticked.
            If Age <= 17 Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                Else
                    saMult = 1

                End If

            End If
            ' The ElseIf chain stops at the first match, so ticking both boxes takes the
            ' accident-rider branch (age 22 gives 55). With rider YES and no box ticked, saMult
            ' stays unchanged.
            If (Age >= 18 And Age <= 25) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 30
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 55
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 30
                End If

            End If
            If (Age >= 26 And Age <= 30) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 25
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 35
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 20
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 25
                End If

            End If
            If (Age >= 31 And Age <= 35) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 25
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 15
                End If

            End If
            ' This band is 36 to 39 exclusive of 40, so age 40 falls into the next band.
            If (Age >= 36 And Age < 40) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkIncomeRider.Checked = True Then
                    saMult = 15
                ElseIf cmbRider.Text.ToUpper = "YES" And chkAccidentrider.Checked = True And chkIncomeRider.Checked = True Then
                    saMult = 10
                End If

            End If
            If (Age >= 40 And Age <= 45) Then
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
            If (Age >= 46 And Age <= 50) Then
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
            If (Age >= 51 And Age <= 55) Then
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
            ' From 56 onward the rider boxes are not consulted: NO gives the listed multiple and
            ' any other rider text gives 1.
            If (Age >= 56 And Age <= 60) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                Else
                    saMult = 1

                End If

            End If
            If (Age >= 61 And Age <= 63) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 10
                Else
                    saMult = 1

                End If

            End If
            If (Age >= 64 And Age <= 65) Then
                If cmbRider.Text.ToUpper = "NO" Then
                    saMult = 7
                Else
                    saMult = 1

                End If

            End If
        End If
        ' setBoundaryValues reads saMult, so it must run after the multiple is chosen, and
        ' PopulateUpfront then refreshes the default sum assured.
        setBoundaryValues()
        PopulateUpfront()
    End Sub

    'This function Sets the Multilevel variables with their threshold values for the Products
    Public Sub setBoundaryValues()
        If CmbPPo.Text = "Regular Pay" Or CmbPPo.Text = "Limited Pay-5" Or CmbPPo.Text = "Limited Pay-7" Or CmbPPo.Text = "Limited Pay-10" Then
            intMinAge = 0
            intMinAgeAtMaturity = 18
            intMinAnnualPremium = 24000

            ' Limited options cap entry age at 55 and maturity age at 69; Regular Pay allows 65
            ' and 75.
            If CmbPPo.Text.ToUpper.IndexOf("LIMITED") >= 0 Then   'For Limited PayMent Terms
                intMaxAge = 55
                intMaxAgeAtMaturity = 69
            Else
                intMaxAge = 65
                intMaxAgeAtMaturity = 75
            End If    'Limited Pay

            ' The maximum sum assured is saMult times the annual premium, e.g. 30 × 24000 =
            ' 720000.
            intMaxSumAssured = saMult * System.Convert.ToDouble(txtPODAnnualPremium.Text)
            ' The minimum is the larger of 10× premium and a quarter of premium × term; empty text
            ' counts as 0. Example: premium 24000, term 20 gives max(240000, 120000) = 240000.
            If Age < 45 Then
                intMinSumAssured = Math.Max(10 * System.Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * System.Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * System.Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            Else
                ' From 45, the flat factor drops to 7: premium 24000, term 25 gives max(168000,
                ' 150000) = 168000.
                intMinSumAssured = Math.Max(7 * System.Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)), 0.25 * System.Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * System.Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            End If

        Else      'For One Pay
            intMinAge = 0
            intMaxAge = 69
            intMaxAgeAtMaturity = 79
            intMinAgeAtMaturity = 18
            intMinAnnualPremium = 48000

            ' The single premium gives a minimum of 1.25× premium. Up to 33 the maximum is 10×;
            ' above 33 it equals the minimum. Example: premium 48000 at age 30 allows 60000 to
            ' 480000.
            intMinSumAssured = 1.25 * System.Convert.ToDouble(txtPODAnnualPremium.Text)
            If Age <= 33 Then
                intMaxSumAssured = 10 * System.Convert.ToDouble(txtPODAnnualPremium.Text)
            Else
                intMaxSumAssured = 1.25 * System.Convert.ToDouble(txtPODAnnualPremium.Text)

            End If
        End If
    End Sub

    'This sub populates the onetime deposit SA if Product Payment term is one Pay. Else populates Default SA
    Public Overrides Sub PopulateUpfront()
        ' The payment option decides the product code, which controls are shown and whether the
        ' sum assured can be edited.
        If CmbPPo.Text = "One Pay" Then
            strProductCode = "UA5"
            StrProductName = "Wealth Builder II"
            lblInfo.Text = "OBTERO Talnerix Wealth Builder II (UA5)"
            txtPPo.Visible = True
            cmbPODPaymentMode.Visible = False
            cmbPODSAPerc.Visible = True
            lblSAmultiple.Visible = True

            ' A single payment always means a premium payment term of 1.
            txtPODPPT.Text = 1
            txtPODSumAssured.Enabled = False

            ' The sum assured follows the percentage choice: "125" gives 1.25× premium and any
            ' other value gives 10×, e.g. premium 100000 gives 125000 or 1000000.
            If cmbPODSAPerc.Text = "125" Then
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
            Else

                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            End If
        Else

            strProductCode = "UA6"
            StrProductName = "Wealth Builder II"
            lblInfo.Text = "OBTERO Talnerix Wealth Builder II(UA6)"
            txtPPo.Visible = False
            cmbPODPaymentMode.Visible = True
            cmbPODSAPerc.Visible = False
            lblSAmultiple.Visible = False

            ' An empty premium becomes 0 so the Int64 conversions below succeed and the default
            ' sum assured comes out as 0.
            If txtPODAnnualPremium.Text = "" Then txtPODAnnualPremium.Text = 0

            'Sets Default SA 
            If Age > 0 And Age < 45 Then
                ' Under 45 the default is the larger of 10× premium and half of term × premium:
                ' premium 30000, term 25 gives max(300000, 375000) = 375000. Age 0 takes the Else
                ' branch.
                txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.5 * Convert.ToInt64(cmbTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            Else
                ' Age 45 and above uses 7× and a quarter, e.g. premium 30000, term 10 gives
                ' max(210000, 75000) = 210000.
                txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 7, 0.25 * Convert.ToInt64(cmbTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            End If


            ' Regular Pay pays for the whole term, while the limited options fix the payment term
            ' at 5, 7 or 10 years.
            If CmbPPo.Text = "Regular Pay" Then     'Set PPT
                txtPODPPT.Text = cmbTerm.Text
                'Changes to have discrete set of Premium payment terms
            ElseIf CmbPPo.Text = "Limited Pay-5" Then
                txtPODPPT.Text = 5
            ElseIf CmbPPo.Text = "Limited Pay-7" Then
                txtPODPPT.Text = 7
            ElseIf CmbPPo.Text = "Limited Pay-10" Then
                txtPODPPT.Text = 10
            End If

            ' Regular options leave the sum assured editable, unlike One Pay, which locks it.
            txtPODSumAssured.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the term choices by age and selects the first one; under One Pay the list is left
    ''' as it was. PopulateUpfront runs last so the default sum assured uses the selected term.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        If CmbPPo.Text <> "One Pay" Then
            If (CmbPPo.Text.ToUpper.IndexOf("LIMITED") > 0) Then
                ' Up to 39 the choices are 10 to 25 years, from 40 to 54 they are 10 or 15, and
                ' from 55 only 15 is offered.
                If Age <= 39 Then
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(10)
                    cmbTerm.Items.Add(15)
                    cmbTerm.Items.Add(20)
                    cmbTerm.Items.Add(25)
                    cmbTerm.SelectedIndex = 0
                ElseIf (Age >= 40 And Age <= 54) Then
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(10)
                    cmbTerm.Items.Add(15)
                    cmbTerm.SelectedIndex = 0
                Else
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(15)
                    cmbTerm.SelectedIndex = 0
                End If
            Else        'Regular Pay
                ' The Regular Pay term choices use the same age bands.
                If Age <= 39 Then
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(10)
                    cmbTerm.Items.Add(15)
                    cmbTerm.Items.Add(20)
                    cmbTerm.Items.Add(25)
                    cmbTerm.SelectedIndex = 0
                ElseIf (Age >= 40 And Age <= 54) Then
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(10)
                    cmbTerm.Items.Add(15)
                    cmbTerm.SelectedIndex = 0
                Else
                    cmbTerm.Items.Clear()
                    cmbTerm.Items.Add(15)
                    cmbTerm.SelectedIndex = 0
                End If
            End If
        End If
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Fills each ticked rider with a 10-year term and a sum assured taken from the base sum
    ''' assured, capped; unticked riders get 0 for both.
    ''' </summary>
    Public Sub populateRider()

        If chkIncomeRider.CheckState = CheckState.Checked Then
            ' The income rider is capped at 3000000: a base of 4000000 gives 3000000, and a base
            ' of 2000000 is copied as is.
            If CDbl(txtPODSumAssured.Text) > 3000000 Then
                txtIncomeriderTerm.Text = 10
                txtIncomeSArider.Text = 3000000
            Else
                txtIncomeriderTerm.Text = 10
                txtIncomeSArider.Text = txtPODSumAssured.Text

            End If

        Else
            txtIncomeriderTerm.Text = 0
            txtIncomeSArider.Text = 0

        End If

        If chkAccidentrider.CheckState = CheckState.Checked Then
            ' Above 3000000 the accident rider is set to 2500000; at or below 3000000 the base is
            ' copied, so a base of 2800000 gives 2800000.
            If CDbl(txtPODSumAssured.Text) > 3000000 Then
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = 2500000
            Else
                txtFRDRiderTerm3.Text = 10
                txtFRDRiderSA3.Text = txtPODSumAssured.Text
            End If
        Else
            ' Zeroing the term and the sum assured marks the rider as not taken.
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderSA3.Text = 0
        End If
    End Sub
End Class
