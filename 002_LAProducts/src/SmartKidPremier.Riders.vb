' Recalculates a child-plan form's premium, default sum assured and three rider sections whenever
' the modal premium or sum assured text changes. UpDatePremiumAmount turns the modal premium into
' first-year and annual premiums, a sustainability-based maximum sum assured, a default sum
' assured and the child's maturity age. Writing txtPODSumAssured raises its TextChanged handler,
' which re-runs every rider handler. Riders 1 and 2 take a sum assured capped from the base sum
' assured and a term from PopulateRiderTerm. Rider 3 takes the modal premium as its sum assured
' and a term capped at 30 from PopulateRiderTermWOP, then builds its premium from a rate lookup
' plus loading, tax and cess. Most rider routines return at once until LoadComplete is set, which
' keeps these cascades quiet while the form loads.
Imports System.Math
Imports System.Windows.Forms

Partial Public Class SmartKidPremier
    Inherits Product

#Region "Variables"
#End Region

#Region "Controls"
#End Region

    ''' <summary>
    ''' Derives all premium figures from txtPODModalPremium, so that text must parse as a number.
    ''' For example, Monthly-ECS with a modal premium of 1000 gives a first premium of 2000 and an
    ''' annual premium of 12000.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        Dim intPPO As Int16

        ' The ECS city picker is shown only for Monthly-ECS, and the first city is preselected
        ' when none is chosen so the field always holds a value.
        If (cmbPODPaymentMode.Text = "Monthly-ECS") Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If (cmbPODECSCity.SelectedIndex = -1) Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' intPPO is the number of instalments per year. Monthly cash, cheque and demand draft
        ' collect 12/3 = 4 modal premiums up front, and any other mode, Monthly-ECS included,
        ' collects 12/6 = 2. For example, Monthly-Cash at 500 gives a first premium of 2000 and an
        ' annual premium of 6000.
        If cmbPODPaymentMode.Text = "Yearly" Then
            intPPO = 1
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            intPPO = 2
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            intPPO = 12
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * (12 / 3))
        Else
            intPPO = 12
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * (12 / 6))
        End If
        ' The string from Convert.ToString is coerced back to a number by late-bound conversion,
        ' multiplied by intPPO, and stored back as text.
        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text)) * intPPO

        Dim objEBIParameters As New EBIParameters
        Dim intSustainability As Int32 = 0
        Dim intType As Int32

        ' intType picks the row of the sustainability lookup: 1 for "Limited Pay 5", matched
        ' case-insensitively, and 2 for every other payment option.
        If CmbPPo.Text.ToUpper = "LIMITED PAY 5" Then
            intType = 1
        Else
            intType = 2
        End If

        Dim blnSingleOrJoint As Boolean

        If ChkJointLife.Checked = False Then
            blnSingleOrJoint = True
        Else
            blnSingleOrJoint = False
        End If

        Dim intSpAge As Integer

        ' Single life looks up by the insured's own Age. Joint life uses txtSpousAge when gender
        ' index 0 is selected, which GenderChange sets for any non-Male gender, and otherwise uses
        ' the insured's own Age.
        If blnSingleOrJoint = True Then
            intSustainability = objEBIParameters.getValueLookUp("SKP_Sustainability_SINGLE", intType, Me.Age)
        Else
            If (Me.cmbPDGender.SelectedIndex = 0) Then
                intSpAge = Int32.Parse(Me.txtSpousAge.Text)
            Else
                intSpAge = Me.Age
            End If
            intSustainability = objEBIParameters.getValueLookUp("SKP_Sustainability_JOINT", intType, intSpAge)
        End If

        ' Any age above 50 overrides the looked-up factor with 10.
        If (Me.Age > 50) Then
            intSustainability = 10
        End If

        ' intMaxSA is annual premium times the sustainability factor, so an annual premium of
        ' 12000 with factor 10 gives 120000.
        intMaxSA = txtPODAnnualPremium.Text * intSustainability

        ' The default sum assured is the larger of 10 times the annual premium and half the
        ' illustration term times the annual premium. For example, 12000 over 25 years compares
        ' 120000 with 150000 and writes 150000, which fires txtPODSumAssured_TextChanged.
        If (Double.Parse(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10) > (0.5 * Int32.Parse(cmbPODTermOfIllustration.Text) * Int32.Parse(txtPODAnnualPremium.Text)) Then
            txtPODSumAssured.Text = Double.Parse(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10
        Else
            txtPODSumAssured.Text = 0.5 * Int32.Parse(cmbPODTermOfIllustration.Text) * Int32.Parse(txtPODAnnualPremium.Text)
        End If

        Dim intProductTerm As Integer
        ' A blank term counts as 0, so the maturity age then equals the entry age.
        If cmbTerm.Text = "" Then
            intProductTerm = 0
        Else
            intProductTerm = Int32.Parse(cmbTerm.Text)
        End If
        ' A blank entry age is written as 0 before ToInt16 parses it. An entry age of 5 with a
        ' term of 18 gives a maturity age of 23.
        If (txtPODAgeofChildEntry.Text = "") Then
            txtPODAgeofChildEntry.Text = 0
        End If
        txtPODAgeofChildMaturity.Text = System.Convert.ToInt16(txtPODAgeofChildEntry.Text) + intProductTerm
    End Sub

#Region "Common Routines"
    ''' <summary>
    ''' EDRiders runs first so that rider 3 may already be unchecked and cleared when
    ''' CalculateRider3 reads its checkbox.
    ''' </summary>
    Overrides Sub PopulateTerm()
        EDRiders()
        CalculateRider3()
    End Sub

    Overrides Sub GenderChange()
        ' Male maps to gender index 1, and every other value maps to index 0.
        If Gender = "Male" Then
            cmbPDGender.SelectedIndex = 1
        Else
            cmbPDGender.SelectedIndex = 0
        End If
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

#End Region

#Region "Rider"
    ''' <summary>
    ''' Rider eligibility is Age from intMinRiderEntryAge to intMaxRiderEntryAge inclusive. An
    ''' eligible age only trims the terms of checked riders whose illustration term would pass
    ''' intRiderExitAge, for example Age 40, term 30 and exit 65 gives 25. An ineligible age
    ''' disables, unchecks, clears and locks all three riders.
    ''' </summary>
    Private Sub EDRiders()
        If Int32.Parse(Age) >= intMinRiderEntryAge And Int32.Parse(Age) <= intMaxRiderEntryAge Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True

            If chkFRDRider1.Checked = True Then
                If ((Int32.Parse(Me.cmbPODTermOfIllustration.Text) + Age)) > intRiderExitAge Then
                    txtFRDRiderTerm1.Text = intRiderExitAge - Age
                End If
            End If
            If chkFRDRider2.Checked = True Then
                If ((Int32.Parse(Me.cmbPODTermOfIllustration.Text) + Age)) > intRiderExitAge Then
                    txtFRDRiderTerm2.Text = intRiderExitAge - Age
                End If
            End If
            If chkFRDRider3.Checked = True Then
                If ((Int32.Parse(Me.cmbPODTermOfIllustration.Text) + Age)) > intRiderExitAge Then
                    txtFRDRiderTerm3.Text = intRiderExitAge - Age
                End If
            End If

        Else
            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False

            ' After load, unchecking raises each rider's CheckedChanged handler, and the explicit
            ' clearing below leaves the fields blank and locked either way.
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False

            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA3.Text = ""

            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA3.ReadOnly = True
            txtFRDRiderPremium3.ReadOnly = True

            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False
            txtFRDRiderSA3.TabStop = False
            txtFRDRiderPremium3.TabStop = False

            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
            txtFRDRiderTerm3.Text = ""
            txtFRDRiderPremium3.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' The rider-1 fields are reset to blank and read-only first, so that unchecking the box or an
    ''' ineligible age leaves them that way.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged
        If Not LoadComplete Then
            Exit Sub
        End If

        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""

        If chkFRDRider1.Checked = True Then
            If (Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                ' The second comparison overwrites the first, so the result is the base sum
                ' assured capped at intMaxRiderSA. For example, if the cap were 500000 and the sum
                ' assured 800000, the field would get 500000.
                If Double.Parse(Me.txtPODSumAssured.Text) <= intMinRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMinRiderSA
                End If
                If Double.Parse(Me.txtPODSumAssured.Text) <= intMaxRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxRiderSA
                End If
            End If
            ' The term is set even for an ineligible age, and PopulateRiderTerm then returns 0 or
            ' the years left to the exit age.
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If

    End Sub

    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged
        If Not LoadComplete Then
            Exit Sub
        End If

        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""

        If chkFRDRider2.Checked Then
            If (Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                ' Rider 2 caps its sum assured at the fixed amount 1000000 rather than at
                ' intMaxRiderSA.
                If Double.Parse(Me.txtPODSumAssured.Text) <= 1000000 Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = 1000000
                End If

            End If
            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If

    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then
            Exit Sub
        End If

        CalculateRider3()
    End Sub

    ''' <summary>
    ''' Works out a rider-3 premium from GetWOPRCharge_SKP, scaled by a frequency factor. "YEARLY"
    ''' gives 1, "HALF-YEARLY" gives 0.535, and any other text gives 0.09333333. The outcome is left
    ''' in txtFRDRiderPremium3, not returned.
    ''' </summary>
    Private Function CalculateWOPR_SKP(ByVal strFrequency As String) As Double
        If Not LoadComplete Then
            Exit Function
        End If

        Dim dblWOPRiderPremNormal As Double = 0
        Dim dblFreqFactor As Double = 0

        Dim objEBIParameters As New EBIParameters

        If (Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge) Then
            txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
        End If

        ' The rider sum assured is the modal premium when the annual premium is within
        ' intMaxRiderSA, or when that cap is zero or negative. Otherwise it is the cap.
        If Double.Parse(Me.txtPODAnnualPremium.Text) <= intMaxRiderSA Then
            txtFRDRiderSA3.Text = txtPODModalPremium.Text
        Else
            If intMaxRiderSA <= 0 Then
                txtFRDRiderSA3.Text = txtPODModalPremium.Text
            Else
                txtFRDRiderSA3.Text = intMaxRiderSA
            End If
        End If

        If strFrequency.ToUpper = "YEARLY" Then
            dblFreqFactor = 1
        ElseIf strFrequency.ToUpper = "HALF-YEARLY" Then
            dblFreqFactor = 0.535
        Else
            dblFreqFactor = 0.09333333
        End If

        Dim objEBI As New EBIParameters
        If Me.Gender = "Male" Then
            ' txtFRDRiderTerm3 must already hold an integer, because for an ineligible age it
            ' keeps whatever it held before.
            dblWOPRiderPremNormal = dblFreqFactor * objEBI.GetWOPRCharge_SKP(txtFRDRiderSA3.Text, Me.Age, Convert.ToInt32(txtFRDRiderTerm3.Text), "WOPCIR_MALE_RATE")
        Else
            dblWOPRiderPremNormal = dblFreqFactor * objEBI.GetWOPRCharge_SKP(txtFRDRiderSA3.Text, Me.Age, Convert.ToInt32(txtFRDRiderTerm3.Text), "WOPCIR_FEMALE_RATE")
        End If

        ' Adds a 0.1236 loading and rounds, so a base of 1000 becomes 1123.6 and then 1124.
        txtFRDRiderPremium3.Text = Math.Round(dblWOPRiderPremNormal + (dblWOPRiderPremNormal * 0.1236))
    End Function

    ''' <summary>
    ''' Shared by PopulateTerm, PopulateUpfront and the rider-3 handler. It rebuilds every rider-3
    ''' field from the current modal premium, age, gender, age proof and payment mode.
    ''' </summary>
    Public Sub CalculateRider3()
        If Not LoadComplete Then
            Exit Sub
        End If

        Dim objEBIParameters As New EBIParameters

        'Variable Declaration
        Dim dblWOPFactor As Double = 0
        Dim dblWOPRidPremPerK As Double 'WOPR prem per thousand of sum assured
        Dim dblWOPRiderPremNormal As Double 'WOPR Premium amount
        Dim dblFreqFactor As Double
        Dim dblAnnualPrem As Double = 0
        Dim dblServiceTax As Double
        Dim dblEcessCess As Double

        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""

        If chkFRDRider3.Checked = True Then
            ' Unchecking here re-enters this routine through the CheckedChanged handler, which
            ' zeroes all rider-3 fields.
            If Not ValidateInputData() Then
                chkFRDRider3.Checked = False
                Exit Sub
            End If
            If (Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge) Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If

            txtFRDRiderSA3.Text = txtPODModalPremium.Text

            Dim intAge As Integer
            intAge = ageCalculation(DateOfBirth)

            ' The extra factor applies only when AgeProofType(AgeProof) is true, which the later
            ' message ties to non-standard age proof. It is 0.15 up to age 40, 0.25 up to 55, and
            ' 0.35 above that.
            If AgeProofType(AgeProof) = True Then
                If Me.Age <= 40 Then
                    dblWOPFactor = 0.15
                ElseIf Me.Age <= 55 Then
                    dblWOPFactor = 0.25
                Else
                    dblWOPFactor = 0.35
                End If
            Else
                dblWOPFactor = 0
            End If

            'Assign Rate Class
            Dim objWOPR As New EBIParameters
            If Me.Gender.ToUpper = "MALE" Then
                ' The per-thousand rate comes from a lookup whose row is the rider term minus 4
                ' and whose column is Age, rounded to 2 decimals.
                dblWOPRidPremPerK = System.Math.Round(objWOPR.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Me.Age), 2)
            Else
                dblWOPRidPremPerK = System.Math.Round(objWOPR.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Me.Age), 2)
            End If

            dblFreqFactor = 0
            If cmbPODPaymentMode.Text = "Yearly" Then
                dblFreqFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                dblFreqFactor = 0.535
            Else
                dblFreqFactor = 0.0933
            End If

            ' Worked example with sum assured 10000, rate 5.20, yearly mode and factor 0.15: base
            ' 52, extra 7.80, tax 0.12 × 59.80 = 7.176, cess 0.21528. The total of about 67.19
            ' rounds to 67 and is tested against 30% of the modal premium, which is 3000.
            dblWOPRiderPremNormal = Convert.ToDouble(txtFRDRiderSA3.Text) * dblWOPRidPremPerK / 1000 * dblFreqFactor 'Calculate WOP Rider Premium
            dblAnnualPrem = dblWOPRiderPremNormal * dblWOPFactor 'Calculate WOP Rider Annual Premium
            dblServiceTax = (dblWOPRiderPremNormal + dblAnnualPrem) * 0.12 'Service Tax
            dblEcessCess = dblServiceTax * 0.03 'Education Cess

            ' A rounded rider total above 30% of the modal premium rejects the rider: every
            ' rider-3 field is zeroed and the box is unchecked.
            If (Convert.ToInt64(txtPODModalPremium.Text) * 0.3) < (Math.Round(dblWOPRiderPremNormal + dblAnnualPrem + dblServiceTax + dblEcessCess)) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            Else
                txtFRDRiderPremium3.Text = ExcelRound(dblWOPRiderPremNormal)
                txtFRDRiderNSAGE.Text = ExcelRound(dblAnnualPrem)
                txtFRDRiderST.Text = ExcelRound(dblServiceTax)
                txtFRDRiderEC.Text = ExcelRound(dblEcessCess)
                ' The total adds the individually rounded parts, so it matches the figures shown
                ' beside it.
                txtFRDRiderTotalPremium.Text = ExcelRound(dblWOPRiderPremNormal) + ExcelRound(dblAnnualPrem) + ExcelRound(dblServiceTax) + ExcelRound(dblEcessCess)
            End If

            ' Runs after the premium step. A sum assured above 1000000 with AgeProofType true is
            ' also rejected. A rider already zeroed by the 30% check shows 0 here, so this test
            ' does not fire again.
            If ((Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000) And (AgeProofType(AgeProof))) Then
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
            ' An unchecked rider 3 shows 0 in every field, where riders 1 and 2 show blanks.
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If
    End Sub

    Overrides Sub PopulateUpfront()
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' A blank illustration term gives 0. When Age plus term is within intRiderExitAge, the result
    ''' is the term itself for an eligible age and 0 otherwise. When it passes the exit age, the
    ''' result is exit age minus Age for any age. For example, Age 45, term 25 and exit 60 gives 15.
    ''' </summary>
    Private Function PopulateRiderTerm() As Int32
        If Not LoadComplete Then
            Exit Function
        End If

        Dim intProductTerm As Integer
        If Not cmbPODTermOfIllustration.Text = "" Then
            If ((Int32.Parse(Me.cmbPODTermOfIllustration.Text) + Age)) <= intRiderExitAge Then
                If Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge Then
                    intProductTerm = Int32.Parse(Me.cmbPODTermOfIllustration.Text)
                Else
                    intProductTerm = 0
                End If
            Else
                intProductTerm = intRiderExitAge - Age
            End If
            Return intProductTerm
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Follows the same rules as PopulateRiderTerm, but both branches cap the result at 30. For
    ''' example, Age 20, term 35 and exit 65 stays within the exit age and gives 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Int32
        If Not LoadComplete Then
            Exit Function
        End If

        Dim intProductTerm As Integer
        If Not cmbPODTermOfIllustration.Text = "" Then
            If ((Int32.Parse(Me.cmbPODTermOfIllustration.Text) + Age)) <= intRiderExitAge Then
                If Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge Then
                    If Int32.Parse(Me.cmbPODTermOfIllustration.Text) >= 30 Then
                        intProductTerm = 30
                    Else
                        intProductTerm = Int32.Parse(Me.cmbPODTermOfIllustration.Text)
                    End If

                Else
                    intProductTerm = 0
                End If

            Else
                intProductTerm = intRiderExitAge - Age
                If intProductTerm >= 30 Then
                    intProductTerm = 30
                End If
            End If
            Return intProductTerm
        Else
            Return 0
        End If
    End Function

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Deletion is handed to the owning product form, identified by this control's Name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Writing "0" raises this handler again, so a blank premium runs the full recalculation
        ' once for "0" and then once more when the outer call resumes.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            Me.txtPODModalPremium.Text = 0
        End If

        Dim objEbi As New EBIParameters

        UpDatePremiumAmount()

        ' Rider 3 is refreshed because its sum assured comes from the modal premium, and the
        ' handler itself skips the work until LoadComplete is set.
        chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged


        ' A blank sum assured becomes "0", which re-enters this handler and refreshes the riders.
        ' Any other text refreshes all three riders, since their sums assured depend on the base
        ' sum assured.
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            Me.txtPODSumAssured.Text = 0
        Else
            chkFRDRider1_CheckedChanged(sender, e)
            chkFRDRider2_CheckedChanged(sender, e)
            chkFRDRider3_CheckedChanged(sender, e)
        End If
    End Sub
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        ' Passes the payment-option text and a single-life flag, true when joint life is
        ' unchecked, to ValidateBaseSA. A failed validation only ends this handler.
        Dim strProduct As String = CmbPPo.Text
        Dim blnSingleOrJoint As Boolean
        If ChkJointLife.Checked = False Then
            blnSingleOrJoint = True
        Else
            blnSingleOrJoint = False
        End If

        If Not ValidateBaseSA(strProduct, blnSingleOrJoint) Then
            Exit Sub
        End If

    End Sub
End Class
