' Manages the LifestageWealthII product form: rider availability, rider premium calculation, sum
' assured and premium limits, and input validation before an illustration. Changes to the modal
' premium, sum assured or rider checkbox all go through chkFRDRider3_CheckedChanged into
' CalculateRider3. That path does nothing until LoadComplete is set, and it validates the whole
' form through ValidateInputData before pricing the rider. Writing "0" into an emptied text box
' raises TextChanged again, so the handlers rely on that second pass. Validation failures show a
' message and often rewrite the offending field, which starts the recalculation again.
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports Microsoft.Office.Interop.Outlook

Partial Public Class LifestageWealthII
    Inherits Product

    ''' <summary>
    ''' Enables the rider checkbox only when Age is inside the rider entry band. Unchecking it
    ''' outside the band raises CheckedChanged, which zeroes the rider fields once LoadComplete is
    ''' set.
    ''' </summary>
    Private Sub EDRiders()       'Enabling Riders 

        If Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge Then
            chkFRDRider3.Enabled = True
            Exit Sub
        Else
            chkFRDRider3.Enabled = False
            chkFRDRider3.Checked = False

        End If

    End Sub


    ''' <summary>
    ''' Shared entry point for rider recalculation, also called directly by the modal premium and
    ''' sum assured TextChanged handlers. Nothing runs while the form is still loading.
    ''' </summary>
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then
            Exit Sub
        End If
        CalculateRider3()
    End Sub
    ''' <summary>
    ''' The upfront figures for this product are only the rider premium, so this override recomputes
    ''' the rider.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' Prices the rider from the modal premium, the rider term, gender, age and payment mode, then
    ''' writes each premium part to its own box. If any check fails it unchecks the box, which
    ''' re-enters this method through CheckedChanged and takes the unchecked branch that zeroes
    ''' everything.
    ''' </summary>
    Public Sub CalculateRider3()
        If Not LoadComplete Then Exit Sub

        Dim objEBIParameters As EBIParameters = New EBIParameters
        Dim dblMortalityExtraPRate As Double = 0.0
        Dim dblRiderMortalityRate As Double
        Dim intAgeAtExpiry As Integer
        Dim dblRiderMortality As Double
        Dim dblRiderNonSAGE As Double = 0
        Dim dblRiderST As Double
        Dim dblRiderEC As Double
        Dim dblPremiumMultiplier As Double

        'Reseting Rider SA & Term

        txtFRDRiderSA3.Text = ""
        ' Clearing SA and term first means a failed validation below never leaves stale rider
        ' values on screen.
        txtFRDRiderTerm3.Text = ""

        If chkFRDRider3.Checked Then
            ' A failed validation unchecks the box, and that re-entry zeroes the fields before
            ' this call exits.
            If Not ValidateInputData() Then
                chkFRDRider3.Checked = False
                Exit Sub
            End If
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If


            ' The rider sum assured is the modal premium itself, not an amount entered by the
            ' user.
            txtFRDRiderSA3.Text = txtPODModalPremium.Text


            intAgeAtExpiry = Common.ageCalculation(DateOfBirth)

            ' Extra mortality loading applies only when Common.AgeProofType returns True. It is
            ' 15% up to age 40, 25% from 41 to 55 and 35% above that, so age 50 gets 0.25.
            If Common.AgeProofType(AgeProof) Then
                If Age <= 40 Then
                    dblMortalityExtraPRate = 0.15
                ElseIf Age <= 55 Then
                    dblMortalityExtraPRate = 0.25
                Else
                    dblMortalityExtraPRate = 0.35
                End If
            Else
                dblMortalityExtraPRate = 0
            End If

            Dim objEBIParameters_CIR As EBIParameters = New EBIParameters
            If Gender.ToUpper = "MALE" Then
                ' The rate table is keyed by rider term minus four and by Age, and the result is
                ' rounded to two decimals. A blank term text would make Convert.ToInt32 throw
                ' here.
                dblRiderMortalityRate = Math.Round(objEBIParameters_CIR.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)
            Else
                dblRiderMortalityRate = Math.Round(objEBIParameters_CIR.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)
            End If

            dblPremiumMultiplier = 0
            ' The multiplier scales the annual rate to the payment mode: Yearly 1, Half-Yearly
            ' 0.535, and any other text 0.0933.
            If cmbPODPaymentMode.Text = "Yearly" Then
                dblPremiumMultiplier = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                dblPremiumMultiplier = 0.535
            Else
                dblPremiumMultiplier = 0.0933
            End If


            ' NOTE: NSAGE Calc Mortility *extra Mortality  

            dblRiderMortality = Convert.ToDouble(txtFRDRiderSA3.Text) * dblRiderMortalityRate / 1000 * dblPremiumMultiplier
            ' Worked example on yearly mode: an SA of 12000 at rate 2.5 gives 12000*2.5/1000*1 =
            ' 30. With a 0.15 loading the extra is 4.5, ST is (30+4.5)*0.12 = 4.14 and EC is
            ' 4.14*0.03 = 0.1242.
            dblRiderNonSAGE = dblRiderMortality * dblMortalityExtraPRate
            dblRiderST = (dblRiderMortality + dblRiderNonSAGE) * 0.12
            dblRiderEC = dblRiderST * 0.03
            ' NOTE: Rider Premium check of 30# of Base Premium

            If (Convert.ToInt64(txtPODModalPremium.Text) * 0.3) < Math.Round(dblRiderMortality + dblRiderNonSAGE + dblRiderST + dblRiderEC) Then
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
                txtFRDRiderPremium3.Text = ExcelRound(dblRiderMortality)
                txtFRDRiderNSAGE.Text = ExcelRound(dblRiderNonSAGE)
                txtFRDRiderST.Text = ExcelRound(dblRiderST)
                txtFRDRiderEC.Text = ExcelRound(dblRiderEC)
                ' The total is built from the separately rounded parts, so it can differ slightly
                ' from the unrounded sum used in the 30% check.
                txtFRDRiderTotalPremium.Text = ExcelRound(dblRiderMortality) + ExcelRound(dblRiderNonSAGE) + ExcelRound(dblRiderST) + ExcelRound(dblRiderEC)
            End If


            ' This runs after the 30% check. If that check already zeroed the SA it cannot fire,
            ' so it only applies to a rider that passed the premium cap.
            If (Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000) And (Common.AgeProofType(AgeProof)) Then
                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
                Exit Sub

            End If

        Else
            ' When the box is unchecked, every rider output box is reset to 0 rather than left
            ' blank.
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the base term if the policy ends by the rider exit age and Age is in the entry band.
    ''' Outside the band it returns 0. If the term would pass the exit age, it returns the years
    ''' left to that age. It returns 0 while loading or when no term is chosen.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer

        Dim intTerm As Integer
        If Not LoadComplete Then
            Exit Function
        End If
        If cmbTerm.Text <> "" Then
            If (Integer.Parse(cmbTerm.Text) + Age) <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    intTerm = Integer.Parse(cmbTerm.Text)
                Else
                    intTerm = 0
                End If
            Else
                intTerm = intRiderExitAge - Age
            End If
            Return intTerm
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Works out the rider term, capped at 30 years. Example: exit age 65, Age 40, base term 30
    ''' gives 70 &gt; 65, so the term is 65 - 40 = 25. An illustration term of 35 within the exit
    ''' age gives 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer

        Dim intTerm As Integer
        If Not LoadComplete Then
            Exit Function
        End If
        If cmbPODTermOfIllustration.Text <> "" Then
            ' The exit-age test uses the base term combo, while the term value below comes from
            ' the illustration term combo.
            If (Integer.Parse(cmbTerm.Text) + Age) <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(cmbPODTermOfIllustration.Text) >= 30 Then
                        intTerm = 30
                    Else
                        intTerm = Integer.Parse(cmbPODTermOfIllustration.Text)
                    End If
                Else
                    intTerm = 0
                End If
            Else
                intTerm = intRiderExitAge - Age
                If intTerm >= 30 Then
                    intTerm = 30
                End If
            End If
            Return intTerm
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Delete handling is delegated to the parent product form, keyed by this control's name.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    ''' <summary>
    ''' An emptied box is set to "0", which raises TextChanged again before this handler continues.
    ''' The displayed premium amounts are then refreshed and the rider is re-priced, because the
    ''' rider SA equals the modal premium.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        Dim objEBIParamters As EBIParameters = New EBIParameters
        UpDatePremiumAmount()

        chkFRDRider3_CheckedChanged(sender, e)

    End Sub
    ''' <summary>
    ''' The empty case only writes "0". Re-pricing happens on the TextChanged that this assignment
    ''' raises.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        Else
            chkFRDRider3_CheckedChanged(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' The result is not used. Any failure shows up only as the message and the rewritten sum
    ''' assured.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        If Not ValidateBaseSA() Then
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Checks the base sum assured against a minimum and a maximum worked out from the annual
    ''' premium, term and age. On failure it rewrites the box, which fires TextChanged and re-prices
    ''' the rider.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        Dim bOk As Boolean = True

        ' Under age 45 the minimum SA is the larger of 10 times the annual premium and half of
        ' term times annual premium; from 45 up it is a quarter. Example: a premium of 24000 with
        ' a term of 25 gives 300000 under 45, but 240000 at 45 or over because 150000 is smaller.
        If Integer.Parse(Age) < 45 Then
            If Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10 > 0.5 * Integer.Parse(cmbTerm.Text) * Integer.Parse(txtPODAnnualPremium.Text) Then
                intMinSA = Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10
            Else
                intMinSA = 0.5 * Integer.Parse(cmbTerm.Text) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        Else
            If Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10 > (0.25) * Integer.Parse(cmbTerm.Text) * Integer.Parse(txtPODAnnualPremium.Text) Then
                intMinSA = Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10
            Else
                intMinSA = 0.25 * Integer.Parse(cmbTerm.Text) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        End If


        Dim objParamters As EBIParameters = New EBIParameters

        Dim SA_Mult As Integer
        ' The maximum SA multiple comes from the lookup table by Age and is rounded to an integer.
        ' Above age 55 it is fixed at 10 whatever the table says.
        SA_Mult = Math.Round(objParamters.getValueLookUp("LSWII_SumAssuredMultiple", 1, Age))
        If Age > 55 Then
            SA_Mult = 10
        End If


        intMaxSA = txtPODAnnualPremium.Text * SA_Mult

        ' Checks run in order and only the first failure is reported. A too-low SA and a
        ' non-thousand SA are both reset to the minimum, while a too-high SA is reset to the
        ' maximum.
        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMinSA
            bOk = False


        ElseIf Double.Parse(txtPODSumAssured.Text) Mod 1000 <> 0 Then
            MessageBox.Show("Sum Assured should be in multiple of Thousand", StrProductName)

            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMinSA
            bOk = False

        ElseIf Double.Parse(txtPODSumAssured.Text) > intMaxSA Then
            MessageBox.Show("Sum Assured cannot be Greater than Rs." & intMaxSA, StrProductName)
            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMaxSA
            bOk = False

        ElseIf Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)

            bOk = False


        ElseIf cmbPODTermOfIllustration.Text <> "" And cmbPODTermOfIllustration.Text <> "Select" Then
            ' Only checked once an illustration term has been chosen: the SA must be at least five
            ' times the annual premium.
            If Double.Parse(txtPODSumAssured.Text) < (Double.Parse(txtPODAnnualPremium.Text) * 5) Then
                MessageBox.Show("Minimum Sum Assured has to be " & (Double.Parse(txtPODAnnualPremium.Text) * 5).ToString & " subject to Rs. 1 Lac. Max Assured to be as per Sustainability Matrix.", StrProductName)
                bOk = False
                Exit Function
            End If
        End If

        Return bOk
    End Function
    Private Function ValidateAllRidersData() As Boolean

        Dim bOk As Boolean = True


        Return bOk

    End Function
    ''' <summary>
    ''' Rounds the rider SA entered in txtRider to the nearest thousand, with OK to accept or Cancel
    ''' to keep the entry. It then checks the result against the base SA and the rider cap. Example:
    ''' 12400 becomes 12000 and 12600 becomes 13000. The rounded value is written back only if every
    ''' check passes.
    ''' </summary>
    Private Function ValidateRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean

        Dim intTerm As Integer
        Dim dblRiderSA As Double = Double.Parse(txtRider.Text)
        Dim intResult As Integer
        Dim dblMaxRiderSA As Double
        Dim bValid As Boolean

        If dblRiderSA < intMinRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinRiderSA, StrProductName)
            ' Only this failure and the final success path update bValidRiders. The other early
            ' returns leave its earlier value unchanged.
            bValidRiders = False
            Return False

        Else

            intResult = Double.Parse(txtRider.Text) Mod 1000

            If intResult > 0 And intResult < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intResult & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    dblRiderSA = dblRiderSA - intResult
                End If

            ElseIf intResult >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intResult + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    dblRiderSA = dblRiderSA - intResult + 1000
                End If
            End If

            If dblRiderSA > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                bValid = False
                Return bValid
            Else
                bValid = True
            End If

            ' The rider whose box is txtFRDRiderSA2 has a fixed cap of 1000000, and every other
            ' rider uses intMaxRiderSA.
            If txtRider.Name = "txtFRDRiderSA2" Then
                dblMaxRiderSA = 1000000
            Else
                dblMaxRiderSA = intMaxRiderSA
            End If


            If dblRiderSA > dblMaxRiderSA Then
                MessageBox.Show(strRiderName & " Cannot exceed " & dblMaxRiderSA, StrProductName, MessageBoxButtons.OK)
                dblRiderSA = dblMaxRiderSA
                bValid = False
                Return bValid
            Else
                bValid = True
            End If

            If Age + intTerm > intRiderExitAge Then
                MessageBox.Show(strRiderName & " exit age is " & intRiderExitAge, StrProductName, MessageBoxButtons.OK)
                bValid = False
                Return bValid
            Else
                bValid = True
            End If

            txtRider.Text = dblRiderSA.ToString

            bValidRiders = bValid
            Return bValid
        End If

    End Function
    ''' <summary>
    ''' Shared KeyPress filter for the sum assured, modal premium and fund boxes. A True result from
    ''' Common.onlynumber marks the key as handled, so the character is dropped.
    ''' </summary>
    Private Sub txtFRDFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtFRDRICH.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDMultiplier.KeyPress, txtFRDFlexiBal.KeyPress, txtPODModalPremium.KeyPress

        Dim iAscii As Integer
        iAscii = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(iAscii)

    End Sub

    ''' <summary>
    ''' Uses sender late-bound so one handler serves every fund box. An emptied box becomes "0", so
    ''' later fund checks always have a number to parse.
    ''' </summary>
    Private Sub txtFRDFund_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRICH.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged, txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDMultiplier.TextChanged, txtFRDFlexiBal.TextChanged
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Runs the checks in a fixed order and returns False at the first failure, after focusing the
    ''' relevant control where one is named. A True result from ValidateBasicInput on the parent
    ''' form also ends with False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If Me.objFrmProduct.ValidateBasicInput() Then Return False

        If Age < intMinAge Then
            MessageBox.Show("Invalid Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > intMaxAge Then
            MessageBox.Show("Invalid Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Age + Integer.Parse(cmbTerm.SelectedItem) > 75 Then
            MessageBox.Show("Invalid Age, Maturity age above 75", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age + Integer.Parse(cmbTerm.SelectedItem) < intMinMaturityAge Then
            MessageBox.Show("Invalid Age, Maturity age less than " & intMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf Integer.Parse(cmbPODTermOfIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Return False
        ElseIf Integer.Parse(cmbPODTermOfIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return False

        ElseIf Not ValidateBaseSA() Then
            Return False
        ElseIf Not ValidateAllRidersData() Then
            Return False
        ElseIf cmbPortfolio.SelectedItem = "Fixed" Then
            If Not ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName) Then
                Return False
            Else
                Return True
            End If
        Else
            If Not ValidateModalPremium() Then
                Return False
            ElseIf Not CheckSustainability() Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Function CheckSustainability() As Boolean
        Dim bOk As Boolean
        Dim PolicyTerm As Integer = 1
        Dim dblMinSA_CheckSustanability As Double
        Dim dblMaxSA_CheckSustanability As Double

        objParameterToRead = New EBIParameters
        bOk = True

        objParameterToRead = Nothing
        Return bOk

    End Function
    ''' <summary>
    ''' The minimum annual premium depends on the CmbPPo index: 24000 for indexes 0 or 3, 48000 for
    ''' index 1, and 36000 otherwise. That minimum and a ceiling are then converted to
    ''' per-instalment limits for the payment mode.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        Dim bOk As Boolean = True
        Dim intMaxModalPremium As Double
        Dim intMinModalPremium As Double
        Dim dblMaxAnnualPremium As Double = 100000

        If CmbPPo.SelectedIndex = 0 Or CmbPPo.SelectedIndex = 3 Then
            intMinAP = 24000
        ElseIf CmbPPo.SelectedIndex = 1 Then
            intMinAP = 48000
        Else
            intMinAP = 36000
        End If

        ' Worked limits from a minimum of 24000: Yearly 24000 to 100000, Half-Yearly 12000 to
        ' 50000*2 = 100000, and any other mode 2000 to (100000/12)*12 = 100000.
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                intMaxAP = 100000
                intMinModalPremium = intMinAP
                intMaxModalPremium = intMaxAP

            Case "HALF-YEARLY"
                intMaxAP = 50000
                intMinModalPremium = intMinAP / 2
                intMaxModalPremium = intMaxAP * 2

            Case Else
                intMaxAP = 100000 / 12
                intMinModalPremium = intMinAP / 12
                intMaxModalPremium = intMaxAP * 12

        End Select

        ' An annual premium over 100000 resets the modal premium to the minimum, while the other
        ' failures clamp it to whichever limit was crossed. Each reset fires TextChanged and
        ' re-prices the rider.
        If Double.Parse(txtPODAnnualPremium.Text) > dblMaxAnnualPremium Then
            MessageBox.Show("Your Annual Premium cannot be greater than Rs. " & dblMaxAnnualPremium, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinModalPremium).ToString
            bOk = False
            Return bOk
        ElseIf Double.Parse(txtPODModalPremium.Text) < intMinModalPremium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & intMinModalPremium, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinModalPremium).ToString
            bOk = False
            Return bOk
        ElseIf Double.Parse(txtPODModalPremium.Text) > intMaxModalPremium Then
            MessageBox.Show("Your Modal Premium cannot be greater than Rs. " & intMaxModalPremium, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMaxModalPremium).ToString
            bOk = False
            Return bOk
        End If

        Return bOk

    End Function

    ''' <summary>
    ''' Copies the chosen base term into the illustration term, then refreshes the rider term if the
    ''' rider is selected.
    ''' </summary>
    Private Sub ValidateChildAge()

        cmbPODTermOfIllustration.Text = cmbTerm.SelectedItem.ToString
        If chkFRDRider3.Checked Then
            txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
        End If
    End Sub

    ''' <summary>
    ''' The result is ignored. Leaving the field only shows a message and clamps the premium.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ValidateModalPremium()
    End Sub

    ''' <summary>
    ''' Payment mode and ECS city changes update the parent form's pay mode, except while
    ''' blnShowDeleteButton is set.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub
End Class
