' Computes the optional rider premium for this product, builds the term and sum-assured choices,
' and keeps related form fields in step. PopulateTerm runs EDRiders and then CalculateRider3
' before rebuilding cmbTerm, and cmbTerm's selection event copies the term and recalculates the
' sum assured through CalculateSA. CalculateRider3 reads the rider term from PopulateRiderTermWOP
' and checks its total against the modal premium. The rider, term and sum-assured routines return
' early or skip work until LoadComplete is set. The PAN, Form 60 and NRI flags are kept mutually
' exclusive by their check handlers and cleared together by Enable_PAn.
#Region " Default NameSpace imports "
Imports System.Data.OleDb
#End Region

Partial Public Class EliteAdvantage
    Inherits Product

    ' Variables for Rider Entry & Exit Age

    Public Sub CalculateRider3()
        ' Skipping until LoadComplete is set keeps control events raised while the form is filling
        ' from recalculating half-loaded fields. The rider premium comes from a rate lookup keyed
        ' on term and age, times a modal factor, loading, tax and cess.
        If LoadComplete = False Then
            Exit Sub
        End If


        Dim RiderAmount2, RiderFactor As Double
        Dim PayMode, NSAGE, ServiceTax, ECess, TotalPrem As Double
        Dim Base_Prem As Double
        Dim Quarter2, RiderAmount, RiderFactor2 As Double '' Variables to Calculate the Modal factors for the Benefit.
        Dim objpara As New EBIParameters

        RiderFactor = 0
        NSAGE = 0
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        If chkFRDRider3.Checked = True Then
            ' The rider term is filled only when Age is within the rider entry-age range.
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP() '' Populate rider term WOP instead of Combo term
            End If

            ' The rider sum assured is always the annual premium shown on the form.
            txtFRDRiderSA3.Text = txtPODAnnualPremium.Text
            Dim age2 As Int32 = ageCalculation(DateOfBirth)

            ' The loading factor depends on the age band and applies only when AgeProofType is
            ' true. For example, Age 45 with AgeProofType true gives 0.25, and AgeProofType false
            ' gives 0 at any age.
            If AgeProofType(AgeProof) = True Then
                If Age <= 40 Then

                    RiderFactor = 0.15
                ElseIf Age <= 55 Then
                    RiderFactor = 0.25

                Else
                    RiderFactor = 0.35
                End If
            Else
                RiderFactor = 0
            End If
            If Gender.ToUpper = "MALE" Then
                ' The rate table is chosen by gender. The first key is the rider term minus 4 and
                ' the second is Age, and the rate is rounded to 2 places.
                RiderAmount2 = System.Math.Round(objpara.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt64(txtFRDRiderTerm3.Text) - 4, CDbl(Age)), 2)

            Else
                RiderAmount2 = System.Math.Round(objpara.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt64(txtFRDRiderTerm3.Text) - 4, CDbl(Age)), 2)

            End If

            Quarter2 = 0

            ' Yearly uses the full rate. Half-Yearly and any other mode text scale it by the fixed
            ' factors below.
            If cmbPODPaymentMode.Text = "Yearly" Then
                Quarter2 = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                Quarter2 = 0.535
            Else
                Quarter2 = 0.0933
            End If

            ' The rate is per 1000 of sum assured. For example, SA 100000, rate 5.00 and
            ' Half-Yearly give 500 × 0.535 = 267.5. A 0.25 loading adds 66.875, tax is 12% of
            ' 334.375 = 40.125, and cess is 3% of that, 1.20375.
            Base_Prem = (Convert.ToDouble(txtFRDRiderSA3.Text) * RiderAmount2 / 1000) * Quarter2
            NSAGE = Base_Prem * RiderFactor
            ServiceTax = (Base_Prem + NSAGE) * 0.12
            ECess = ServiceTax * 0.03
            ' The rounded rider total must not exceed 30% of the modal premium. With the example
            ' total of about 376, a modal premium below about 1254 fails, and the rider fields are
            ' zeroed and the rider unchecked.
            If (Convert.ToInt64(txtPODModalPremium.Text) * 0.3) < System.Math.Round(Base_Prem + NSAGE + ServiceTax + ECess) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0

                ' Unchecking raises chkFRDRider3_CheckedChanged, which calls this method again and
                ' takes the unchecked branch that zeroes the fields.
                chkFRDRider3.Checked = False
            Else
                txtFRDRiderPremium3.Text = ExcelRound(Base_Prem)
                txtFRDRiderNSAGE.Text = ExcelRound(NSAGE)
                txtFRDRiderST.Text = ExcelRound(ServiceTax)
                txtFRDRiderEC.Text = ExcelRound(ECess)
                ' The total is built from the individually rounded components rather than by
                ' rounding the raw sum.
                txtFRDRiderTotalPremium.Text = ExcelRound(Base_Prem) + ExcelRound(NSAGE) + ExcelRound(ServiceTax) + (ExcelRound(ECess))

            End If

            ''Rider SA is limited to max 10 lac
            If (Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000) And (AgeProofType(AgeProof)) Then
                ' This check runs after the premium step and only when AgeProofType is true. It
                ' reads the sum assured as left by that step, so a rider already rejected for the
                ' 30% limit shows 0 here.
                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0

                chkFRDRider3.Checked = False
            End If
        Else
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If
    End Sub

    Public Overrides Sub PopulateUpfront()
        ' Upfront population only recalculates the rider.
        CalculateRider3()
    End Sub
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If LoadComplete = False Then
            Exit Sub
        End If
        ' The rider is recalculated on every check or uncheck after loading.
        CalculateRider3()

    End Sub


    '' To Enable/ Disable and unselect the Rider on changing age
    Private Sub EDRiders()
        ' The rider stays available only for entry ages in range and a premium paying term above
        ' 1. Otherwise it is disabled and unchecked, which triggers a recalculation through its
        ' CheckedChanged handler.
        If (Integer.Parse(Age) >= intMinRiderEntryAge) And (Integer.Parse(Age) <= intMaxRiderEntryAge) And (Integer.Parse(txtPODPPT.Text) > 1) Then
            chkFRDRider3.Enabled = True
        Else
            chkFRDRider3.Enabled = False
            chkFRDRider3.Checked = False
        End If
    End Sub

    '' To populate Rider Term on changing Age
    Private Function PopulateRiderTerm() As Integer
        ''---------------------------------------------------------------------
        ' Function intended to populate the Rider Term
        ''---------------------------------------------------------------------
        If LoadComplete = False Then
            Exit Function
        End If

        ' An empty term box gives 0. If PPT plus Age stays within the exit age, the term equals
        ' PPT, but only for an in-range entry age and otherwise 0. Past the exit age, the term is
        ' cut to the years remaining until the exit age.
        If txtPODPPT.Text <> "" Then
            Dim intRiderTerm As Integer

            If (Integer.Parse(txtPODPPT.Text) + Age) <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                    intRiderTerm = Integer.Parse(txtPODPPT.Text)
                Else
                    intRiderTerm = 0
                End If



            Else
                intRiderTerm = intRiderExitAge - Age
            End If

            Return intRiderTerm
        Else
            Return 0
        End If

    End Function

    ' To populate Rider Term on changing Age
    Private Function PopulateRiderTermWOP() As Integer
        ''---------------------------------------------------------------------
        ' Function intended to populate the Rider Term
        ''---------------------------------------------------------------------
        If LoadComplete = False Then
            Exit Function
        End If

        ' Same as PopulateRiderTerm, with the result capped at 30. For example, if the exit age
        ' were 65, PPT 20 at Age 50 passes 65 and gives 15, while PPT 35 at Age 25 stays within it
        ' and is capped to 30.
        If txtPODPPT.Text <> "" Then
            Dim intRiderTerm As Integer

            If (Integer.Parse(txtPODPPT.Text) + Age) <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
                    If Integer.Parse(txtPODPPT.Text) >= 30 Then
                        intRiderTerm = 30
                    Else
                        intRiderTerm = Integer.Parse(txtPODPPT.Text)
                    End If
                Else
                    intRiderTerm = 0
                End If
            Else
                intRiderTerm = intRiderExitAge - Age
                If intRiderTerm >= 30 Then intRiderTerm = 30
            End If
            Return intRiderTerm
        Else
            Return 0
        End If

    End Function

    Public Overrides Sub PopulateTerm()
        ''------------------------------------------------------------------------------
        'Function intended to populate the Combo Term 
        ''------------------------------------------------------------------------------
        EDRiders()
        ' Rider availability and premium are refreshed before the term list is rebuilt.
        CalculateRider3()

        Dim i As Integer

        Dim strComboTerm As String
        Dim intStoredAge As Integer
        Dim intTerm As Integer
        ' The current term text is kept so it can be reselected after the list is cleared.
        strComboTerm = cmbTerm.Text

        intStoredAge = Age

        ''----------For Single pay Max  Age at maturity is 80 yrs -----------''

        If CmbPPo.Text = "Single pay" Then
            ' The maximum maturity age is 80 for Single pay and 75 for every other option, and it
            ' bounds the highest term offered below.
            intMaxAgeAtMaturity = 80
        Else
            intMaxAgeAtMaturity = 75
        End If

        ''-------------------------------------------------------------------------''

        If (intStoredAge) < (intMinAgeAtMaturity - intMinTerm) Then ' If entry age is less than (Min Age at Maturity - Min Term)
            ' A young entrant's list starts at the term that reaches the minimum maturity age and
            ' runs to intMaxTerm.
            cmbTerm.Items.Clear()
            For i = intMinAgeAtMaturity - intStoredAge To intMaxTerm
                cmbTerm.Items.Add(i)
            Next
        Else
            cmbTerm.Items.Clear()

            ' When the maximum maturity age cuts the term short, the list ends at that age. For
            ' example, Age 60 with the non-single limit of 75 ends at 15.
            If ((intMaxAgeAtMaturity - intStoredAge) < intMaxTerm) Then 'If (Max Age at Maturity - Entry Age) < Max term then
                For i = intMinTerm To intMaxAgeAtMaturity - intStoredAge
                    cmbTerm.Items.Add(i)
                Next
            Else
                For i = intMinTerm To intMaxTerm
                    cmbTerm.Items.Add(i)
                Next
            End If

        End If

        If strComboTerm <> "" And strComboTerm <> "Select" Then
            ' The previous term is reselected if present. The list falls back to the first item
            ' when GetComboText gives -1, and also when there was no previous choice or it was
            ' "Select".
            If cmbTerm.Items.Count > 0 Then cmbTerm.SelectedIndex = IIf(GetComboText(strComboTerm, cmbTerm) = -1, 0, GetComboText(strComboTerm, cmbTerm))
        Else
            If cmbTerm.Items.Count > 0 Then cmbTerm.SelectedIndex = 0
        End If ''------------------------------------------------------------------------------------------------------

        'Populating Sum Assured percentage of Annualized Premium---------------------->
        cmbPODSAPerc.Items.Clear()
        ' Both age branches add only 125, so 125 is the single choice and is selected below.
        If Age < 8 Or Age > 60 Then   '' Age wise SA Changes
            cmbPODSAPerc.Items.Add(125)
        Else
            cmbPODSAPerc.Items.Add(125)

        End If
        cmbPODSAPerc.SelectedIndex = 0
        ''------------------------------------------------------------------------------------------------------

    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        Dim strTopUp As String = SinglePayValidity()
        If strTopUp.Length > 0 Then
            MessageBox.Show(strTopUp, StrProductName)
            ' When SinglePayValidity returns a message, the sum assured is reset to 1.25 times the
            ' annual premium.
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        End If
    End Sub

    Private Sub txtFRDRGFFund_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRGFFund5.Validated, txtFRDRGFFund10.Validated
        Dim intRGFFund5 As Integer
        ' Blank fund boxes become 0 so the integer conversions below do not fail.
        If txtFRDRGFFund10.Text = "" Then
            txtFRDRGFFund10.Text = 0
        End If
        If txtFRDRGFFund5.Text = "" Then
            txtFRDRGFFund5.Text = 0
        End If
        ''Reset the second fund allocation when no RGF fund is selected.
        If Convert.ToInt32(txtFRDRGFFund5.Text) = 0 And Convert.ToInt32(txtFRDRGFFund10.Text) = 0 Then
            txtFRDGrowth2.Text = 0
            txtFRDMultiplier2.Text = 0
            txtFRDRICH2.Text = 0

            txtFRDFlexiBal2.Text = 0
            txtFRDBalance2.Text = 0

            txtFRDProtecter2.Text = 0
            txtFRDPreserver2.Text = 0
        End If
        intRGFFund5 = CInt(txtFRDRGFFund5.Text)

        ' The second allocation panel is visible only while the two RGF funds together are above
        ' 0.
        If Convert.ToInt32(txtFRDRGFFund5.Text) + Convert.ToInt32(txtFRDRGFFund10.Text) > 0 Then
            SecondPanel.Visible = True
        Else
            SecondPanel.Visible = False
        End If

    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress, txtFRDNAVA.KeyPress, txtFRDNAVB.KeyPress, txtFRDNAVC.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress, txtFRDFlexiBal2.KeyPress, txtFRDRICH2.KeyPress, txtFRDMultiplier2.KeyPress, txtFRDProtecter2.KeyPress, txtFRDGrowth2.KeyPress, txtFRDPreserver2.KeyPress
        Dim C As Integer
        C = Asc(e.KeyChar)
        ' Handled takes onlynumber's result for the key's character code. A True result stops the
        ' key from reaching the box.
        e.Handled = onlynumber(C)

    End Sub

    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        ' The chosen term is copied to txtPODTerm before CalculateSA, which reads the term from
        ' that box.
        txtPODTerm.Text = cmbTerm.Text
        CalculateSA()

    End Sub

    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        ''-------------------------------------------------------------------------------------------
        'Populating Sum Assured on change of the combo sum Assured percentage--------------------->
        CalculateSA()
        ''-------------------------------------------------------------------------------------------
    End Sub

    Public Sub CalculateSA()

        Try
            ' For Single pay, ages 8 to 60 use the percentage combo, where 125 gives 1.25 times
            ' the annual premium, and other ages use 1.25 directly.
            If CmbPPo.Text = "Single pay" Then
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25

                If Age < 8 Or Age > 60 Then   '' Age wise SA Changes
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
                Else
                    txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * (Double.Parse(cmbPODSAPerc.Text) / 100)

                End If


            Else

                ' A blank annual premium is set to 0 before the integer conversions.
                If txtPODAnnualPremium.Text = "" Then
                    txtPODAnnualPremium.Text = 0


                End If

                ' Regular pay takes the larger of 10 times the annual premium and a share of term
                ' times premium: half for ages 8 to 44, a quarter otherwise. For example, premium
                ' 50000, term 25 and Age 30 give max(500000, 625000) = 625000.
                If Age >= 8 And Age < 45 Then
                    txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
                Else
                    txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
                End If

            End If
            ' dSumAssured is updated only when the calculation finishes. Any conversion error is
            ' shown in a message box and leaves the previous value.
            dSumAssured = CDbl(txtPODSumAssured.Text)
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        End Try



    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDMaxV2.TextChanged

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub


    Public Sub Enable_PAn()
        ' Nothing changes while TotalFPD is empty.
        If TotalFPD <> "" Then
            ' The PAN, Form 60 and NRI options open only for the first payment mode with a total
            ' of at least 45000. Otherwise they are disabled and all three flags cleared.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False

                ChkNRI.Enabled = False

            End If
        End If

    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Each of these handlers clears the other two flags when its own flag is True, so at most
        ' one of PAN, Form 60 and NRI declaration stays set.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False

        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub


End Class
