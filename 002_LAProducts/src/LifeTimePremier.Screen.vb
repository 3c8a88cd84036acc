' A product entry screen that, on load, fills the sales-channel, payment-mode, city and proof
' dropdowns, reads age, term, premium and sum-assured limits from EBIParameters, then sets
' defaults and derives the premium figures. The modal premium drives the annual and first premium
' through UpDatePremiumAmount, keyed on the payment mode text. ValidateBaseSA checks the sum
' assured against an age-dependent minimum built from annual premium and term, and against a
' maximum of annual premium times an age factor, then offers rounding to a multiple of 1000. The
' LoadComplete flag is shared state: while it is False, PopulateTerm rebuilds the term list and
' ValidateBaseSA does nothing. The rider validators apply the same rounding and check each rider
' against the base sum assured and that rider's own limits.
Imports LAProducts.Common
Partial Public Class LifeTimePremier
    Inherits Product


#Region "Event Handlers"

    ''' <summary>
    ''' LoadComplete is False from this point until the very end, so PopulateTerm and ValidateBaseSA
    ''' act in load mode while the defaults are written. Any edit-mode data also loads before the
    ''' flag turns True.
    ''' </summary>
    Private Sub LifeTimePremier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' blnShowDeleteButton also decides, in the payment mode and ECS city handlers, whether the
        ' choice is copied to BaseProdPaymentMode and BaseProdECSCityIndex.
        btnDelete.Visible = blnShowDeleteButton
        flgRGF = False
        cmbSalesChannel.Items.Clear()
        ' Which channel list appears depends on B_OBTERO_SaleChannel; the first entry of either
        ' list is selected near the end of load.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        ' The third rider's controls and labels are shown, and the first rider's term box is
        ' hidden.
        chkFRDRider3.Visible = True
        txtFRDRiderSA3.Visible = True
        txtFRDRiderTerm3.Visible = True
        txtFRDRiderPremium3.Visible = True

        lblFRDinfo2.Visible = True
        lblFRDinfo3.Visible = True

        Label6.Visible = True
        Label7.Visible = True
        Label9.Visible = True
        Label8.Visible = True
        Label10.Visible = True

        txtFRDRiderPremium3.Visible = True
        txtFRDRiderNSAGE.Visible = True
        txtFRDRiderST.Visible = True
        txtFRDRiderEC.Visible = True
        txtFRDRiderTotalPremium.Visible = True

        txtFRDRiderTerm1.Visible = False

        ' While False, PopulateTerm clears and refills the term list, and ValidateBaseSA skips
        ' every check and returns its default False.
        LoadComplete = False
        If blnSetData Then
            Call UpdateLASection()
        End If
        '============================
        objParameterToRead = New EBIParameters

        ' Limits come from the parameter store at index 0; the reader object is dropped once the
        ' defaults below are set.
        intMaxAge = objParameterToRead.getValueForSArray("LTP_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("LTP_MinApplicantAge", 0)
        intVestingAge = objParameterToRead.getValueForSArray("LTP_MaxAgeAtMaturity", 0)

        intMinTerm = objParameterToRead.getValueForSArray("LTP_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("LTP_MaxTerm", 0)

        intMinAP = objParameterToRead.getValueForSArray("LTP_MinAnnualPremium", 0)
        intMinSA = objParameterToRead.getValueForSArray("LTP_MinSA", 0)
        intMinMonthly = objParameterToRead.getValueForSArray("LTP_MinAPMonthly", 0)

        'Rider eligibility details

        intMinRiderEntryAge = 18
        ' Rider entry ages and sum-assured bounds are fixed values here rather than parameters.
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        ' Runs with LoadComplete False, so the term list is rebuilt and the premium-paying term is
        ' filled from it.
        Call PopulateTerm()

        ' Each combo is filled from its DropDownName list; only the payment-mode call passes
        ' blnShowDeleteButton as the third argument, while the others pass True.
        Call PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeOnlyYrly, blnShowDeleteButton)
        Call PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Call PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        Call PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Call PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Setting the payment mode index raises its SelectedIndexChanged handler, which puts 0
        ' into an empty premium box before parsing. Setting the premium and sum-assured text
        ' raises their TextChanged handlers, which rerun the rider handlers.
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODTermofIllustration.SelectedIndex = 0
        txtPODModalPremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = intMinSA.ToString
        ' Age bands set the sum-assured multiplier: under 26 gives 90, 26–30 gives 70, 31–35 gives
        ' 55, 36–40 gives 35, 41–45 gives 20, and every age from 46 up gives 10.
        If Age < 26 Then
            intSAMultiFactor = 90
        ElseIf Age < 31 Then
            intSAMultiFactor = 70

        ElseIf Age < 36 Then
            intSAMultiFactor = 55
        ElseIf Age < 41 Then
            intSAMultiFactor = 35
        ElseIf Age < 46 Then
            intSAMultiFactor = 20
        ElseIf Age < 51 Then
            intSAMultiFactor = 10
        ElseIf Age < 56 Then
            intSAMultiFactor = 10
        Else
            intSAMultiFactor = 10
        End If
        ' The load-time maximum is based on the minimum annual premium; for example, a premium of
        ' 20000 at age 30 gives 20000 × 70 = 1400000. ValidateBaseSA later recomputes it from the
        ' entered annual premium.
        intMaxSA = Math.Round((intMinAP * intSAMultiFactor))
        Call UpDatePremiumAmount()
        objParameterToRead = Nothing
        ' flgRGF was set False at the start of load and nothing in between changes it, so the RGF
        ' checkbox stays hidden.
        chkFRDRGF.Visible = flgRGF
        ChkRegular.Checked = True
        Me.cmbPODPortfolioStratergy.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0
        Me.cmbPODTermofIllustration.SelectedIndex = 0
        Call PremiumPortfolio()
        Call CalculateSumAssured()
        ' In edit mode the stored application is loaded after the defaults, so its values replace
        ' them. This happens while LoadComplete is still False, so any ValidateBaseSA call it
        ' raises stays silent.
        If objFrmProduct.Tag.ToString = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)
        LoadComplete = True


    End Sub


    ''' <summary>
    ''' Builds the report from the QPE_ULIP report file for the owning product form.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub


    ''' <summary>
    ''' Derives the annual and first premium from the modal premium and the mode text. With a modal
    ''' premium of 2000: Yearly gives 2000 and 2000, Half-Yearly gives 4000 and 2000, monthly cash,
    ''' cheque or draft gives 24000 and 8000, and any other text, such as Monthly-ECS, gives 24000
    ''' and 4000. Double.Parse throws on empty text, so callers put 0 into an empty box first.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        ' The ECS city picker is shown only for Monthly-ECS, and the first city is selected if
        ' none is chosen yet.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
        Else
            ' It means it is "Monthly-ECS" Case
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If
    End Sub

    ''' <summary>
    ''' When the annual premium is above 100000 and the address proof is PAN, the identity proof
    ''' list in cmbLAIdentityProof is refilled.
    ''' </summary>
    Public Function PANCheck(ByVal AnnualPremium As Double, ByVal AddressProof As String, ByRef IdentityCombo As System.Windows.Forms.ComboBox)


        If AnnualPremium > 100000 Then
            If AddressProof.ToUpper = "PAN" Then
                Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
            End If

        End If


    End Function

    ''' <summary>
    ''' Both branches zero all seven fund boxes, so any change of strategy clears a manual
    ''' allocation. Index 0 hides the allocation panel and any other index shows it.
    ''' </summary>
    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        If cmbPODPortfolioStratergy.SelectedIndex = 0 Then
            pnlFundAllocation.Visible = False
            txtMultiCapGrowth.Text = 0
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 0
            txtMoneyMarket.Text = 0
        Else
            pnlFundAllocation.Visible = True
            txtMultiCapGrowth.Text = 0
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 0
            txtMoneyMarket.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' An empty premium is replaced by 0 before UpDatePremiumAmount parses it.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
        Call UpDatePremiumAmount()
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    ''' <summary>
    ''' The ECS city index is recorded only when the Monthly-ECS mode is active and
    ''' blnShowDeleteButton is False, matching the payment-mode handler.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub

    ''' <summary>
    ''' Only rebuilds the term list while LoadComplete is False; afterwards it only recalculates the
    ''' riders.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim intTermLoopCounter As Integer

        If LoadComplete = False Then
            cmbPODTermofIllustration.Items.Clear()
            ' Gives five terms: 10, 15, 20, 25 and 30.
            For intTermLoopCounter = 10 To 30 Step 5
                cmbPODTermofIllustration.Items.Add(intTermLoopCounter.ToString)
            Next
            cmbPODTermofIllustration.SelectedIndex = 0
            txtPODPremiumPayingTerm.Text = cmbPODTermofIllustration.Text

            ' A limited-pay plan uses a fixed five-year premium-paying term and switches
            ' strProductCode to U79.
            If ChkLimited.Checked = True Then
                txtPODPremiumPayingTerm.Text = 5
                Me.strProductCode = "U79"
            End If
        End If

        EDRiders()
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' Writing "0" raises this handler once more with non-empty text; each call then recalculates
    ''' the third rider from the new premium.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
        Call chkFRDRider3_CheckedChanged(sender, e)


    End Sub

    ''' <summary>
    ''' Order matters: the premium is validated first, then the sum assured, then the portfolio, and
    ''' the annual and first premium are refreshed last.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Call ValidateModalPremium()
        Call ValidateBaseSA()
        Call PremiumPortfolio()
        Call UpDatePremiumAmount()
    End Sub

    ''' <summary>
    ''' onlynumber decides whether the key is swallowed; a True result sets Handled, so the
    ''' character is not entered.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)


    End Sub

    ''' <summary>
    ''' This is a single-line If, so all three rider calls belong to the Else part. Empty text
    ''' becomes "0", which raises this handler again and then reruns the riders with 0.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then txtPODSumAssured.Text = 0 _
           Else Call chkFRDRider1_CheckedChanged(sender, e) : Call chkFRDRider2_CheckedChanged(sender, e) : Call chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The result is not used; the messages and text corrections made inside ValidateBaseSA are the
    ''' effect.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim blnReply As Boolean
        blnReply = ValidateBaseSA()
        If blnReply = True Then
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Any correction, cancel or limit breach returns
    ''' False, and the text box may be reset to a limit. String text is coerced implicitly into
    ''' arithmetic.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        If LoadComplete = True Then
            ValidateBaseSA = True

            ' The minimum is the larger of 10 × annual premium and a term-based figure: 0.5 × term
            ' × annual premium under age 45, and 0.25 × term × annual premium at 45 and above. For
            ' example, an annual premium of 20000 with term 30 at age 30 gives max(200000, 300000)
            ' = 300000.
            If Age < 45 Then

                ' The term check runs only when a real term is selected, not an empty box or the
                ' "Select" placeholder.
                If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
                    If Double.Parse(txtPODSumAssured.Text) < Math.Max((10 * txtPODAnnualPremium.Text), (0.5 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text)) Then
                        intMinSA = Math.Max((10 * txtPODAnnualPremium.Text), (0.5 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text))
                        MessageBox.Show("The minimum Sum Assured allowed is Rs. " & Math.Max((10 * txtPODAnnualPremium.Text), (0.5 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text)) & ".", StrProductName)

                        ' Writing the minimum back raises TextChanged, which reruns the rider
                        ' handlers before this returns False.
                        txtPODSumAssured.Text = Math.Max((10 * txtPODAnnualPremium.Text), (0.5 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text))
                        Return False

                    End If

                End If


            Else
                intMinSA = Math.Max((10 * txtPODAnnualPremium.Text), (0.25 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text))

                If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
                    If Double.Parse(txtPODSumAssured.Text) < Math.Max((10 * txtPODAnnualPremium.Text), (0.25 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text)) Then
                        intMinSA = Math.Max((10 * txtPODAnnualPremium.Text), (0.25 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text))
                        MessageBox.Show("The minimum Sum Assured allowed is Rs. " & Math.Max((10 * txtPODAnnualPremium.Text), (0.25 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text)) & ".", StrProductName)

                        txtPODSumAssured.Text = Math.Max((10 * txtPODAnnualPremium.Text), (0.25 * cmbPODTermofIllustration.Text * txtPODAnnualPremium.Text))
                        Return False

                    End If
                End If

            End If


            ' Uses the same age bands as the load handler, but the maximum now uses the current
            ' annual premium; for example, 20000 at age 38 gives 20000 × 35 = 700000.
            If Age < 26 Then
                intSAMultiFactor = 90
            ElseIf Age < 31 Then
                intSAMultiFactor = 70

            ElseIf Age < 36 Then
                intSAMultiFactor = 55
            ElseIf Age < 41 Then
                intSAMultiFactor = 35
            ElseIf Age < 46 Then
                intSAMultiFactor = 20
            ElseIf Age < 51 Then
                intSAMultiFactor = 10
            ElseIf Age < 56 Then
                intSAMultiFactor = 10
            Else
                intSAMultiFactor = 10
            End If

            intMaxSA = Math.Round(txtPODAnnualPremium.Text * intSAMultiFactor)

            ' Above the maximum, the text is clamped to intMaxSA. Below intMinSA, it is clamped to
            ' intMinSA, which holds either the parameter value or the last minimum computed above.
            If Double.Parse(txtPODSumAssured.Text) > intMaxSA Then
                MessageBox.Show("The maximum Sum Assured allowed is Rs." & intMaxSA, StrProductName)

                txtPODSumAssured.Text = intMaxSA
                Return False
            ElseIf Double.Parse(txtPODSumAssured.Text) < intMinSA Then
                MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
                txtPODSumAssured.Text = intMinSA
                Return False
            Else
                Dim intDiv As Integer

                ' The remainder modulo 1000 picks the rounding direction: 123400 has remainder 400
                ' and rounds down to 123000, while 123600 has remainder 600 and rounds up to
                ' 124000. Cancel leaves the text unchanged and returns False.
                intDiv = CInt(Double.Parse(txtPODSumAssured.Text) Mod 1000)
                If intDiv > 0 And intDiv < 500 Then
                    If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & (Double.Parse(txtPODSumAssured.Text) - intDiv) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        ' Only the downward rounding is checked again, against intMinSA.
                        If (Double.Parse(txtPODSumAssured.Text) - intDiv) < intMinSA Then
                            MessageBox.Show("Your Minimum Sum Assured should be " & intMinSA & ", change to higher sum Assured, in multiple of 1000", StrProductName, MessageBoxButtons.OK)
                            Return False
                        Else
                            txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intDiv).ToString
                        End If

                    Else
                        Return False
                    End If
                ElseIf intDiv >= 500 Then
                    If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & (Double.Parse(txtPODSumAssured.Text) - intDiv + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intDiv + 1000).ToString
                    Else
                        Return False
                    End If
                End If

                ' The last rule is that the annual premium may not exceed the sum assured.
                If Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
                    MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)

                    Return False
                End If
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' The premium-paying term follows the chosen term unless the plan is limited-pay, in which
    ''' case it is 5. The sum assured is then revalidated because its minimum depends on the term.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        If ChkLimited.Checked = True Then
            txtPODPremiumPayingTerm.Text = 5
        Else
            txtPODPremiumPayingTerm.Text = cmbPODTermofIllustration.Text
        End If

        Call ValidateBaseSA()

    End Sub

    ''' <summary>
    ''' Keeps the first rider's sum assured to keys accepted by onlynumber.
    ''' </summary>
    Private Sub txtFRDRiderSA1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    ''' <summary>
    ''' Applies the same key filter to the second rider's sum assured.
    ''' </summary>
    Private Sub txtFRDRiderSA2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Checks the rider minimum first, then offers rounding to a multiple of 1000. Cancelling the
    ''' rounding keeps the unrounded value and validation continues, unlike the base sum assured.
    ''' The value must then not exceed the base sum assured or intMaxADBRRiderSA. The rounded value
    ''' is written back only on success; for example, 75300 accepted becomes 75000.
    ''' </summary>
    Private Function ValidateADBRRiders(ByRef txtRider As System.Windows.Forms.TextBox, ByVal strRiderName As String) As Boolean
        Dim dblSumAssured As Double
        Dim dblMaxSA As Double
        Dim intDiv As Integer
        dblSumAssured = Double.Parse(txtRider.Text)

        If dblSumAssured < intMinADBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinADBRRiderSA, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            intDiv = CInt(Double.Parse(txtRider.Text) Mod 1000)
            If intDiv > 0 And intDiv < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - intDiv) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    dblSumAssured = dblSumAssured - intDiv
                End If
            ElseIf intDiv >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - intDiv + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    dblSumAssured = dblSumAssured - intDiv + 1000
                End If
            End If
            If dblSumAssured > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                ValidateADBRRiders = True
                dblMaxSA = intMaxADBRRiderSA
                If dblSumAssured > dblMaxSA Then
                    MessageBox.Show(strRiderName & " Cannot exceed " & dblMaxSA, StrProductName, MessageBoxButtons.OK)


                    Return False
                Else
                    ValidateADBRRiders = True
                    txtRider.Text = dblSumAssured.ToString ' Setting Value of Rounded Off SA
                End If
            End If
        End If


    End Function


    ''' <summary>
    ''' Follows the same steps as ValidateADBRRiders, but uses the intMinCIBRRiderSA and
    ''' intMaxCIBRRiderSA bounds.
    ''' </summary>
    Private Function ValidateCIBRRiders(ByRef txtRider As System.Windows.Forms.TextBox, ByVal strRiderName As String) As Boolean
        Dim dblSumAssured As Double
        Dim dblMaxSA As Double
        Dim intDiv As Integer
        dblSumAssured = Double.Parse(txtRider.Text)

        If dblSumAssured < intMinCIBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinCIBRRiderSA, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            intDiv = CInt(Double.Parse(txtRider.Text) Mod 1000)
            If intDiv > 0 And intDiv < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - intDiv) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    dblSumAssured = dblSumAssured - intDiv
                End If
            ElseIf intDiv >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - intDiv + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    dblSumAssured = dblSumAssured - intDiv + 1000
                End If
            End If
            If dblSumAssured > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                ValidateCIBRRiders = True
                dblMaxSA = intMaxCIBRRiderSA
                If dblSumAssured > dblMaxSA Then
                    MessageBox.Show(strRiderName & " Cannot exceed " & dblMaxSA, StrProductName, MessageBoxButtons.OK)


                    Return False
                Else
                    ValidateCIBRRiders = True
                    txtRider.Text = dblSumAssured.ToString ' Setting Value of Rounded Off SA
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Keeps fund allocation boxes to keys accepted by onlynumber.
    ''' </summary>
    Private Sub txtFund_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)


    End Sub

    ''' <summary>
    ''' sender is late-bound, so any control with a Text property works; an empty box is set to 0 so
    ''' later parsing has a number.
    ''' </summary>
    Private Sub txtFund_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub
End Class
