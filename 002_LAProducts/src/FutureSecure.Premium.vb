' Runs the premium side of the FutureSecure product screen: edits to sum assured, term, payment
' mode and commencement date update rider terms, age and upfront figures. CalcPrem turns the
' chosen mode, term, age, gender and sums assured into a rounded base premium and three rider
' premiums, using rate tables read through an EBIParameters instance, then totals and allocates
' them. LoadComplete and LoadEXE gate the calls to PopulateUpfront so they run only once the form
' is loaded. blnShowDeleteButton decides whether this screen records the base product's payment
' mode and ECS city.
Partial Public Class FutureSecure
    Inherits Product

    '------ Declarations

    Private Sub txtFRDRiderSumAssured_TextChanged(sender As Object, e As EventArgs) Handles txtFRDRiderSumAssured4.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged
        ' sender is typed Object, so sender.Text and sender.Name are late-bound calls. An empty
        ' box is skipped because Integer.Parse below would throw on empty text.
        If Equals(sender.Text, String.Empty) Then Exit Sub
        Select Case sender.Name
            Case Is = "txtFRDRiderSumAssured2"
                ' Upfront values are refreshed only when this rider is unticked, its sum assured
                ' is exactly 0 and Age lies within iMinAge..iMaxAge. Any non-integer text makes
                ' Integer.Parse throw.
                If ((Not chkFRDRider2.Checked) And (Integer.Parse(txtFRDRiderSumAssured2.Text) = 0)) And (Age >= iMinAge) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured3"
                If ((Not chkFRDRider3.Checked) And (Integer.Parse(txtFRDRiderSumAssured3.Text) = 0)) And (Age >= iMinAge) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured4"
                If ((Not chkFRDRider4.Checked) And (Integer.Parse(txtFRDRiderSumAssured4.Text) = 0)) And (Age >= iMinAge) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
        End Select
    End Sub

    Private Sub txtFRDRiderSATotal_Validated(sender As Object, e As EventArgs) Handles txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured1.Validated
        ' Leaving any of the four rider sum-assured boxes re-derives the rider terms, box 1
        ' included, even though box 1 has no TextChanged handler here.
        PoPulateRiderTerms()
    End Sub

    ''' <summary>
    ''' Returns False after any correction, and only the first matching rule is applied per call.
    ''' Each rule that resets a value also recomputes the premium and the upfront values at once. No
    ''' rule applies while the base sum assured is 0 or less.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox, ByVal RiderName As String) As Boolean
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            ' A rider sum assured may not exceed the base sum assured. This branch only warns: it
            ' neither changes the box nor recomputes.
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(RiderName.Trim & " cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                Return False
            End If
            'Message for base minimum SA
            If (txtBox.Name = "txtFRDRiderSumAssured1") And (Integer.Parse(txtBox.Text) < dMinSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be less than " & dMinSA, StrProductName)
                txtBox.Text = dMinSA
                CalcPrem()
                AllocateUpfrontValues()
                Return (False)
            End If
            'Changing SA when rider is checked and SA is less than min SA
            If (chkFRDRider2.Checked And txtBox.Name = "txtFRDRiderSumAssured2" And Integer.Parse(txtBox.Text) < dMinADBRSA) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                ValidateSA = False
                txtBox.Text = dMinADBRSA
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            ElseIf (chkFRDRider3.Checked And txtBox.Name = "txtFRDRiderSumAssured3" And Integer.Parse(txtBox.Text) < dMinIBRSA) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be less than " & dMinIBRSA, StrProductName)
                ValidateSA = False
                txtBox.Text = dMinIBRSA
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            ElseIf (chkFRDRider4.Checked And txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) < dMinCIRSA) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be less than " & dMinCIRSA, StrProductName)
                ValidateSA = False
                txtBox.Text = dMinCIRSA
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            ElseIf (txtBox.Name = "txtFRDRiderSumAssured2" And Integer.Parse(txtBox.Text) > dMaxADBRSA) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
                ValidateSA = False
                txtBox.Text = dMaxADBRSA
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            ElseIf (txtBox.Name = "txtFRDRiderSumAssured3" And Integer.Parse(txtBox.Text) > dMaxIBRSA) Then
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be greater than " & dMaxIBRSA, StrProductName)
                ValidateSA = False
                txtBox.Text = dMaxIBRSA
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            ElseIf (txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > dMaxCIRSA) Then
                ' Rider 4 above its maximum is not clamped like riders 2 and 3. Instead it is
                ' unticked and disabled, and the oversized value stays in the box.
                MessageBox.Show(RiderName.Trim & " Sum Assured cannot be greater than " & dMaxCIRSA, StrProductName)
                ValidateSA = False
                chkFRDRider4.Checked = False
                chkFRDRider4.Enabled = False
                CalcPrem()
                AllocateUpfrontValues()
                Exit Function
            End If
        End If
        ValidateSA = True
    End Function

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtFRDRiderSumAssured4.KeyPress, txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured2.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        ' Setting e.Handled to True drops the keystroke. The character is dropped whenever
        ' Common.onlynumber returns True for its character code.
        e.Handled = Common.onlynumber(KeyAsc)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtFRDRiderSumAssured4.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged
        ' Clearing a box puts "0" back into it. That assignment raises TextChanged again, but the
        ' text is no longer empty, so it does not repeat. It also keeps the Integer.Parse calls
        ' elsewhere from seeing empty text.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list of illustration terms for the current Age and then re-selects the previous
    ''' choice where possible.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()

        Dim i As Integer
        ' The current text is captured before Items.Clear so the previous term can be restored
        ' afterwards.
        Dim strTerm As String = cmbPODTermofIllustration.Text
        iAge = CInt(Age)
        ' For a young life, the first term offered is the one that brings age plus term up to
        ' iMinVestingAge. For example, with iMinVestingAge 50, iMinTerm 10 and age 30: 30 < 40, so
        ' the list runs from 20 to iMaxTerm.
        If iAge < (iMinVestingAge - iMinTerm) Then
            cmbPODTermofIllustration.Items.Clear()
            For i = iMinVestingAge - iAge To iMaxTerm
                cmbPODTermofIllustration.Items.Add(i)
            Next
        Else
            cmbPODTermofIllustration.Items.Clear()
            ' In the other branch the top of the list is cut at iMaxVestingAge minus age whenever
            ' that is below iMaxTerm. This keeps age plus term within iMaxVestingAge.
            If (iMaxVestingAge - iAge) < iMaxTerm Then
                For i = iMinTerm To iMaxVestingAge - iAge
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            Else
                For i = iMinTerm To iMaxTerm
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            End If
        End If
        If Not strTerm = "" And Not strTerm = "Select" Then
            If cmbPODTermofIllustration.Items.Count > 0 Then
                ' If Common.GetComboText returns -1, meaning the old term is no longer listed, the
                ' first term is selected instead.
                cmbPODTermofIllustration.SelectedIndex = IIf(Common.GetComboText(strTerm, cmbPODTermofIllustration) = -1, 0, Common.GetComboText(strTerm, cmbPODTermofIllustration))
            End If
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then
                cmbPODTermofIllustration.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is stored as the base product's value only on this screen, when it is
        ' not in delete-button mode. UpdateMode later restores it.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' When ECS is chosen and no city has been picked yet, the first city becomes the
            ' default, so a visible ECS city is never left unset.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        Set_AnnualPremium()
        ' The base product's payment mode is recorded under the same delete-button condition as
        ' the ECS city index.
        If Not blnShowDeleteButton Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        If LoadComplete And LoadEXE Then PopulateUpfront()

    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The report path is relative, so it resolves against the process's current directory.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub


    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        PoPulateRiderTerms()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        ' The age is recalculated first so that PopulateUpfront works with an age matching the new
        ' commencement date.
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Nothing happens until day, month and year are all chosen. An impossible date, such as
        ' day 31 in month 4 (DaysInMonth is 30), shows a message and leaves Age unchanged.
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                Age = ageCalculation_ACBWhole(New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text)))
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Re-fills the payment-mode list and re-selects the earlier mode by passing the old index
    ''' through SetPayModeIndex.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intTRDPayModeIndex As Short = cmbPODPaymentMode.SelectedIndex


        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intTRDPayModeIndex)
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this screen is locked to the base product's
        ' ECS city.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the annual premium is at or below intMinAP, or when the base sum assured
    ''' is under 10 times that premium. The premiums and upfront values are still computed and
    ''' allocated in both cases.
    ''' </summary>
    Private Function CalcPrem() As Boolean
        EDRiders()
        ' iAgeYrs comes from DateOfBirth and drives the rider tables. The base mortality rate
        ' below uses Age, which AgeorPCDChange derives from the commencement date.
        Dim iAgeYrs As Integer = Common.ageCalculation(CDate(DateOfBirth))
        CalcPrem = True
        Dim iPolicyTerm As Integer
        Dim iPremFSIBR, dMortalityRate, dADBRRatePer1000 As Double
        Dim dPaymentFactor, dPaymentDiscount, dMortalityFactor, dSAFactor As Double
        Dim dADBRModalFactor, dVolumeDiscountFactor As Double
        ' iPremFrequency_FS is the number of instalments per year. Any mode text not listed falls
        ' back to one instalment a year with modal discount code 4.
        Select Case cmbPODPaymentMode.Text.ToUpper
            Case "ANNUAL", "YEARLY"
                iPremFrequency_FS = 1 : intModalDiscount = 1
            Case "HALF-YEARLY"
                iPremFrequency_FS = 2 : intModalDiscount = 2
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                iPremFrequency_FS = 12 : intModalDiscount = 3
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-DEMAND DRAFT", "MONTHLY-ECS", "MONTHLY-PDC"
                iPremFrequency_FS = 12 : intModalDiscount = 4
            Case Else
                iPremFrequency_FS = 1 : intModalDiscount = 4
        End Select
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = CInt(Age)
        Dim intTRDGender As Short
        If Gender.ToUpper = "MALE" Then
            intTRDGender = 1
        Else
            intTRDGender = 2
        End If

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dPaymentDiscount = 0.0
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dPaymentDiscount = 0.025
        Else
            dPaymentDiscount = 0.045
        End If

        ' Sum-assured band for the reduction applied to the base rate per 1000. For example, a sum
        ' assured of 250,000 gives 3.5.
        If (Double.Parse(txtPODSumAssured.Text) >= 100000 And Double.Parse(txtPODSumAssured.Text) <= 199999) Then
            dSAFactor = 0.0
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 200000 And Double.Parse(txtPODSumAssured.Text) <= 299999) Then
            dSAFactor = 3.5
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 300000 And Double.Parse(txtPODSumAssured.Text) <= 499999) Then
            dSAFactor = 4.7
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 500000 And Double.Parse(txtPODSumAssured.Text) <= 999999) Then
            dSAFactor = 5.7
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 1000000 And Double.Parse(txtPODSumAssured.Text) <= 20000000) Then
            dSAFactor = 6.4
        Else
            dSAFactor = 6.4
        End If

        objParameterToRead = New EBIParameters
        dMortalityRate = Math.Round(objParameterToRead.getPremiumFactorForFutureSecure(CShort(iTerm), CShort(Age), intTRDGender), 2)
        dVolumeDiscountFactor = objParameterToRead.getVolDiscFactorForSnPR(Double.Parse(txtPODSumAssured.Text))

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dPaymentFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 1)
            dMortalityFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 2)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
            dPaymentFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", 2, 1)
            dMortalityFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", 2, 2)
        Else
            dPaymentFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", 3, 1)
            dMortalityFactor = objParameterToRead.getValueForDArray("FS_PaymentModeFactors", 3, 2)
        End If

        Call PoPulateRiderTerms()

        dADBRRatePer1000 = objParameterToRead.getValueForSArray("FS_ADBRPremiumFactor", 0)

        ' Rider terms are capped so that age plus term stays within 65. For example, age 40 with
        ' term 30 gives a policy term of 25.
        If iAgeYrs + iTerm <= 65 Then
            iPolicyTerm = iTerm
        Else
            iPolicyTerm = 65 - iAgeYrs
        End If

        If Gender.ToUpper = "MALE" Then
            iPremFSIBR = objParameterToRead.getValueByRowColLookup("FS_PremiumRatesFIBR", CShort(iAgeYrs), CShort(iPolicyTerm))
        Else
            ' Female lives are rated two years younger, but never below row 18. For example, age
            ' 19 gives 17, which is under 18, so row 18 is used.
            If (iAgeYrs - 2) < 18 Then
                iPremFSIBR = objParameterToRead.getValueByRowColLookup("FS_PremiumRatesFIBR", 18, CShort(iPolicyTerm))
            Else
                iPremFSIBR = objParameterToRead.getValueByRowColLookup("FS_PremiumRatesFIBR", CShort(iAgeYrs - 2), CShort(iPolicyTerm))
            End If
        End If

        Dim iPremFSCIR As Double
        ' iPremFSCIR stays 0 while rider 4 is unticked, so the CIR premium below comes out as 0.
        If chkFRDRider4.Checked Then
            ' Two CIR tables are used. The standard one (row = cover term − 4, column = age − 17)
            ' applies when age plus term is 55 or less. The extended one applies otherwise. For
            ' example, age 30 with cover term 20 in the standard table reads row 16, column 13.
            If iAgeYrs + iTerm <= 55 Then
                If intTRDGender = 1 Then
                    iPremFSCIR = objParameterToRead.getCIRPremiumFactorForFS("FS_CIRMalePrem", CShort(Integer.Parse(txtFRDRiderCoverageTerm4.Text) - 4), CShort(iAgeYrs - 17))
                Else
                    iPremFSCIR = objParameterToRead.getCIRPremiumFactorForFS("FS_CIRFemalePrem", CShort(Integer.Parse(txtFRDRiderCoverageTerm4.Text) - 4), CShort(iAgeYrs - 17))
                End If
            Else
                If intTRDGender = 1 Then
                    iPremFSCIR = objParameterToRead.getCIRPremiumFactorForFS("FS_CIRMalePremExtended", CShort(65 - iAgeYrs - Integer.Parse(txtFRDRiderCoverageTerm4.Text) + 1), CShort(iAgeYrs - 19))
                Else
                    iPremFSCIR = objParameterToRead.getCIRPremiumFactorForFS("FS_CIRFemalePremExtended", CShort(65 - iAgeYrs - Integer.Parse(txtFRDRiderCoverageTerm4.Text) + 1), CShort(iAgeYrs - 19))
                End If
            End If
        End If

        If iPremFrequency_FS = 1 Then
            dModalFactor = 1.0
        ElseIf iPremFrequency_FS = 2 Then
            ' The base modal factors load instalments: half-yearly 0.5125 and monthly 0.0871 (from
            ' 0.0870833…). Rider factors below are plain fractions of the year.
            dModalFactor = Math.Round(0.5125, 4)
        Else
            dModalFactor = Math.Round(0.08708333333333333, 4)
        End If

        If iPremFrequency_FS = 1 Then
            dADBRModalFactor = 1.0
        ElseIf iPremFrequency_FS = 2 Then
            dADBRModalFactor = Math.Round(0.5, 4)
        Else
            dADBRModalFactor = Math.Round(0.08333333333333333, 4)
        End If

        ' Base premium per instalment is SA/1000 × (rate − band reduction) × modal factor. For
        ' example, SA 250,000, rate 50 and yearly mode give 250 × 46.5 × 1 = 11,625.
        dFSPremDouble = Math.Round(((Double.Parse(txtPODSumAssured.Text) / 1000) * (dMortalityRate - dSAFactor) * dModalFactor), 2)

        ' Math.Round defaults to banker's rounding, which would send 122.5 down to 122. Exact
        ' halves are therefore forced up with Ceiling (122.5 becomes 123), while other values
        ' round normally.
        If dFSPremDouble Mod 0.5 = 0 Then
            dFSPremDouble = Math.Ceiling(dFSPremDouble)
        Else
            dFSPremDouble = Math.Round(dFSPremDouble)
        End If

        ' Rider premiums are left unrounded. ADBR takes its rate per 100,000 of sum assured, while
        ' IBR and CIR take their rates per 1000.
        dADBRPremDouble = (Double.Parse(txtFRDRiderSumAssured2.Text) * (dADBRRatePer1000 / 100000) * dADBRModalFactor)
        dIBRPremDouble = (Double.Parse(txtFRDRiderSumAssured3.Text) * iPremFSIBR / 1000 * dADBRModalFactor)
        dCIRPremDouble = (Double.Parse(txtFRDRiderSumAssured4.Text) * iPremFSCIR / 1000 * dADBRModalFactor)

        CalcTotalPre()

        If CalcAnnualPremium(CInt(dFSPremDouble)) <= intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            CalcPrem = False
        End If

        AllocateUpfrontValues()

        ' For example, SA 250,000 against an annual premium of 30,000 gives a ratio of 8.33. That
        ' is under 10, so the tax-benefit message is shown.
        If (Double.Parse(txtPODSumAssured.Text) / CalcAnnualPremium(CInt(dFSPremDouble))) < 10 Then
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            CalcPrem = False
        End If
        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' Only "YEARLY" returns the instalment unchanged and "HALF-YEARLY" doubles it. Any other mode
    ''' text, including "ANNUAL", is multiplied by 12.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer) As Object
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return (intprem)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return (intprem * 2)
        Else
            Return (intprem * 12)
        End If
    End Function

End Class
