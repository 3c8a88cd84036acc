' The WholeLife screen reads product limits from an EBIParameters instance when it loads, fills
' the sales-channel, payment and proof dropdowns, sets the date and sum assured defaults, and then
' computes the annual premium. Riders 2 to 4 each link a checkbox to a sum assured box. Checking a
' rider lets its amount be entered when the age is within its entry window, and unchecking it
' resets its amount, term and coverage age to "0". When a rider box is validated, two handlers
' run. One checks the amount against the base sum assured and the limits read at load, then calls
' PopulateUpfront and checks multiples of 1000 and a 30% premium cap. The other recomputes rider
' terms and coverage ages from the commencement date and the selected term. All limits must be
' read during load, because the parameter object is released at the end of it.
Partial Public Class WholeLife
    Inherits Product

    ''' <summary>
    ''' LoadComplete stays False while the controls are filled and is set True just before
    ''' Set_AnnualPremium, so that call is the first one made with the flag set.
    ''' </summary>
    Private Sub WholeLife_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' The parameter object exists only for the length of this method and is set to Nothing at
        ' the end, so every limit has to be read between here and there.
        objParameterToRead = New EBIParameters
        If blnSetData = True Then
            UpdateLASection()
        End If
        ' Items are cleared before the list is added, so loading again does not duplicate the
        ' channels; B_OBTERO_SaleChannel picks one of the two fixed lists.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange _
                (New Object() {"Proprietary", "Agency", "CA,Brokers & Others"})

        Else

            cmbSalesChannel.Items.AddRange _
                (New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If


        ' The stored value is turned into its complement, so a stored 0.05 gives 0.95.
        dStaffDiscount = (objParameterToRead.getValueForSArray("WL_StaffDiscount", 0))
        'common discount should be deducted
        dStaffDiscount = 1 - dStaffDiscount
        ' The maximum base sum assured is a fixed number; only the minimum comes from the
        ' parameters.
        dSNPMaxSA = 99999999
        dSNPMinSA = objParameterToRead.getValueForSArray("WL_MinSumAssured", 0)


        ' These bounds are used by ValidateSA: ADBR applies to rider 2, IBR to rider 3 and CIR to
        ' rider 4.
        dMinADBRSA = objParameterToRead.getValueForSArray("WL_MinADBRRiderSA", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("WL_MaxADBRRiderSA", 0)
        dMinIBRSA = objParameterToRead.getValueForSArray("WL_MinIBRRiderSA", 0)
        dMaxIBRSA = objParameterToRead.getValueForSArray("WL_MaxIBRRiderSA", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("WL_MinCIRRiderSA", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("WL_MaxCIRRiderSA", 0)


        iMaxVestingAge = objParameterToRead.getValueForSArray("WL_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("WL_MinVestingAge", 0)

        iMinTerm = objParameterToRead.getValueForSArray("WL_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("WL_MaxTerm", 0)

        iMaxAge = objParameterToRead.getValueForSArray("WL_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("WL_MinApplicantAge", 0)

        intMinAP = objParameterToRead.getValueForSArray("WL_MinAP", 0)

        ' These are the entry-age windows, both ends inclusive, used by EDRiders and
        ' chkFRDRider_CheckedChanged. The ADBR and CIBR upper ages are fixed at 55 and 60, while
        ' both IBR ages are read from the parameters.
        intMinADBRRiderEntryAge = objParameterToRead.getValueForSArray("WL_MinAgeADBRRiders", 0)
        intMaxADBRRiderEntryAge = 55
        intMinCIBRRiderEntryAge = objParameterToRead.getValueForSArray("WL_MinAgeCIRRiders", 0)
        intMaxCIBRRiderEntryAge = 60

        intMinIBRRiderEntryAge = objParameterToRead.getValueForSArray("WL_MinAgeIBRRiders", 0)
        intMaxIBRRiderEntryAge = objParameterToRead.getValueForSArray("WL_MaxAgeIBRRiders", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The index is the day of the month minus one, so the 15th selects index 14, the fifteenth
        ' entry.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1

        ' The index is the month number minus one, so March selects index 2.
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' From April onward only the current year is listed. From January to March the previous
        ' year is also offered. In both cases index 0, the current year, is selected.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        ' The base sum assured defaults to 225000, and rider 1 gets the same amount.
        txtPODSumAssured.Text = "225000"


        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

        ' txtFRDRiderSumAssured2, txtFRDRiderSumAssured3, txtFRDRiderSumAssured4 have to be dynammically Entered in Open Stare base

        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        ' Coverage age is the term plus Age, so a 20-year term at age 35 gives 55.
        txtFRDRiderCoverageAge1.Text = (iTerm + CInt(Age)).ToString
        ' Calling the handler directly applies the read-only and reset state that matches each
        ' rider checkbox before the user edits anything.
        chkFRDRider_CheckedChanged(sender, e)

        cmbSalesChannel.SelectedIndex = 0
        LoadComplete = True
        Set_AnnualPremium()
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Vesting age comes from the commencement date chosen in the day, month and year combos. If no
    ''' term is selected, a message is shown and nothing is changed. Because iAge is set to
    ''' vestingAge, vestingAge + iTerm - iAge equals iTerm. For example, at age 40 a 20-year term
    ''' gives 60, which is within 65, so rider 2 gets term 20 and age 60. A 30-year term passes 65,
    ''' so the term becomes 25 and the age 65.
    ''' </summary>
    Private Sub PoPulateRiderTerms()
        Dim vestingAge As Integer
        Dim currentAge As Integer = ageCalculation(DateOfBirth)
        Dim rider4Age As Integer
        ' The text is built as month/day/year and parsed with the invariant culture, so the month
        ' combo text has to parse under that culture.
        vestingAge = ageCalculation_ACBWhole(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString)
        With cmbPODTermofIllustration
            If .SelectedIndex = -1 Then
                MessageBox.Show("Please Select Term", StrProductName)
                Exit Sub
            End If
            iTerm = Integer.Parse(Me.cmbPODTermofIllustration.Text)
            iAge = vestingAge
            If cmbPODTermofIllustration.SelectedIndex <> -1 Then

                iTerm = Integer.Parse(Me.cmbPODTermofIllustration.Text)
                txtFRDRiderCoverageTerm1.Text = iTerm
                txtFRDRiderCoverageAge1.Text = iTerm + vestingAge


                If chkFRDRider1.Checked Then
                    ' A vesting age above 65 replaces the rider 1 term just written with
                    ' "OverAged".
                    If vestingAge > 65 Then
                        txtFRDRiderCoverageTerm1.Text = "OverAged"
                    End If
                End If

                If chkFRDRider2.Checked Then
                    ' Rider 2 is offered only up to entry age 55, and its cover is capped to end
                    ' at 65.
                    If iAge <= 55 Then
                        If (iAge + iTerm <= 65) Then
                            txtFRDRiderCoverageTerm2.Text = vestingAge + iTerm - iAge
                            txtFRDRiderCoverageAge2.Text = iAge + (vestingAge + iTerm - iAge)

                        Else
                            txtFRDRiderCoverageTerm2.Text = 65 - iAge
                            txtFRDRiderCoverageAge2.Text = iAge + (65 - iAge)

                        End If
                    Else
                        txtFRDRiderCoverageTerm2.Text = "N.A at this age"
                    End If
                    ' The coverage age is overridden after the term branch: it becomes "0" when
                    ' the sum assured is zero, or "NA" when the age is outside 18 to 60. Rider 3
                    ' below uses 18 to 55 instead.
                    If Val(txtFRDRiderSumAssured2.Text) = 0 Then
                        txtFRDRiderCoverageAge2.Text = "0"
                    ElseIf iAge < 18 Or iAge > 60 Then
                        txtFRDRiderCoverageAge2.Text = "NA"
                    End If
                End If
                If chkFRDRider3.Checked Then
                    If iAge <= 55 Then
                        If (iAge + iTerm <= 65) Then
                            txtFRDRiderCoverageTerm3.Text = vestingAge + iTerm - iAge
                            txtFRDRiderCoverageAge3.Text = iAge + (vestingAge + iTerm - iAge)

                        Else
                            txtFRDRiderCoverageTerm3.Text = 65 - iAge
                            txtFRDRiderCoverageAge3.Text = iAge + (65 - iAge)

                        End If
                    Else
                        txtFRDRiderCoverageTerm3.Text = "N.A at this age"
                    End If
                    If Val(txtFRDRiderSumAssured3.Text) = 0 Then
                        txtFRDRiderCoverageAge3.Text = 0
                    ElseIf iAge < 18 Or iAge > 55 Then
                        txtFRDRiderCoverageAge3.Text = "NA"
                    End If

                End If

                ' For rider 4, the age check comes first. Outside 18 to 60 the term shows the NA
                ' text; otherwise the same cap at 65 applies as for riders 2 and 3.
                rider4Age = iAge + iTerm
                If chkFRDRider4.Checked Then

                    If iAge < 18 Or iAge > 60 Then
                        txtFRDRiderCoverageTerm4.Text = "NA at this age"
                    ElseIf (rider4Age <= 65) Then
                        txtFRDRiderCoverageTerm4.Text = vestingAge + iTerm - iAge
                        txtFRDRiderCoverageAge4.Text = iAge + (vestingAge + iTerm - iAge)

                    Else
                        txtFRDRiderCoverageTerm4.Text = 65 - iAge
                        txtFRDRiderCoverageAge4.Text = iAge + (65 - iAge)
                    End If
                    If Val(txtFRDRiderSumAssured4.Text) = 0 Then
                        txtFRDRiderCoverageAge4.Text = "0"
                    ElseIf iAge < 18 Or iAge > 60 Then
                        txtFRDRiderCoverageAge4.Text = "NA"
                    End If

                End If


            Else
                txtFRDRiderCoverageTerm2.Text = ""
                txtFRDRiderCoverageTerm3.Text = ""
                txtFRDRiderCoverageTerm4.Text = ""
            End If
        End With

    End Sub

    ''' <summary>
    ''' Takes the selected term and Age, and also stores them in iTerm and iAge. For example, at age
    ''' 50 with term 20, 65-50-20 is -5, so 15 is returned. At age 30 with term 20, 50 is within 55,
    ''' so 20 is returned. At age 40 with term 20, 65-60 gives 5.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iTerm = Integer.Parse(Me.cmbPODTermofIllustration.Text)
        iAge = Age
        If (65 - iAge - iTerm) < 0 Then
            Return 65 - iAge
        ElseIf (iTerm + iAge <= 55) Then
            Return iTerm
        Else
            Return 65 - iAge - iTerm
        End If

    End Function

    ''' <summary>
    ''' Each rider checkbox is enabled only when the current age from DateOfBirth is inside its
    ''' window. Otherwise it is disabled and unchecked, which raises CheckedChanged and resets the
    ''' rider's fields. For example, at age 58 rider 2 (maximum 55) is turned off, while rider 4
    ''' (maximum 60) stays available.
    ''' </summary>
    Private Sub EDRiders()
        Dim currentAge As Integer = ageCalculation(DateOfBirth)
        iAge = currentAge
        If (Integer.Parse(iAge) >= intMinADBRRiderEntryAge) And Integer.Parse(iAge) <= intMaxADBRRiderEntryAge Then
            Me.chkFRDRider2.Enabled = True
        Else
            Me.chkFRDRider2.Enabled = False
            chkFRDRider2.Checked = False
        End If
        If (Integer.Parse(iAge) >= intMinIBRRiderEntryAge) And Integer.Parse(iAge) <= intMaxIBRRiderEntryAge Then
            Me.chkFRDRider3.Enabled = True
        Else
            Me.chkFRDRider3.Enabled = False
            chkFRDRider3.Checked = False
        End If
        If (Integer.Parse(iAge) >= intMinCIBRRiderEntryAge) And Integer.Parse(iAge) <= intMaxCIBRRiderEntryAge Then

            Me.chkFRDRider4.Enabled = True
        Else
            Me.chkFRDRider4.Enabled = False
            chkFRDRider4.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' A checked rider becomes editable only when Age is inside its window; otherwise its read-only
    ''' state is left as it was. An unchecked rider has its amount, coverage age and term set to "0"
    ''' and is removed from the tab order. Writing "0" raises the TextChanged handlers.
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider4.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider2.CheckedChanged

        If (chkFRDRider2.Checked = True) Then
            If Age >= intMinADBRRiderEntryAge And Age <= intMaxADBRRiderEntryAge Then
                txtFRDRiderSumAssured2.ReadOnly = False
                txtFRDRiderSumAssured2.TabStop = True
            End If

        Else
            txtFRDRiderSumAssured2.ReadOnly = True
            txtFRDRiderSumAssured2.Text = "0"
            txtFRDRiderCoverageAge2.Text = "0"
            txtFRDRiderCoverageTerm2.Text = "0"
            txtFRDRiderSumAssured2.TabStop = False
        End If

        If (chkFRDRider3.Checked = True) Then
            If Age >= intMinIBRRiderEntryAge And Age <= intMaxIBRRiderEntryAge Then
                txtFRDRiderSumAssured3.ReadOnly = False
                txtFRDRiderSumAssured3.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured3.ReadOnly = True
            txtFRDRiderSumAssured3.Text = "0"
            txtFRDRiderSumAssured3.TabStop = False
            txtFRDRiderCoverageAge3.Text = "0"
            txtFRDRiderCoverageTerm3.Text = "0"


        End If

        If (chkFRDRider4.Checked = True) Then
            If Age >= intMinCIBRRiderEntryAge And Age <= intMaxCIBRRiderEntryAge Then
                txtFRDRiderSumAssured4.ReadOnly = False
                txtFRDRiderSumAssured4.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured4.ReadOnly = True
            txtFRDRiderSumAssured4.Text = "0"
            txtFRDRiderCoverageAge4.Text = "0"
            txtFRDRiderCoverageTerm4.Text = "0"
            txtFRDRiderSumAssured4.TabStop = False
        End If

    End Sub

    ''' <summary>
    ''' AndAlso stops at the checkbox, so ValidateSA runs, and can show its messages, only when the
    ''' rider is checked. PopulateUpfront runs only when the rider is checked and ValidateSA
    ''' passes.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated

        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If chkFRDRider2.Checked AndAlso ValidateSA(sender) Then PopulateUpfront()

            Case "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked AndAlso ValidateSA(sender) Then PopulateUpfront()

            Case "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked AndAlso ValidateSA(sender) Then PopulateUpfront()
        End Select

        ' This runs for every sender, whatever the branch above returned, and it checks all three
        ' rider boxes, not just the sender.
        ValidateRiderSumAssured(sender.Name)
    End Sub


    ''' <summary>
    ''' The upfront figures are refreshed when a rider is unchecked, its amount is 0 and Age is
    ''' within the applicant range, which is the state the uncheck path leaves behind. The operators
    ''' are evaluated left to right, so Integer.Parse runs only for an unchecked rider.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged

        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If chkFRDRider2.Checked = False AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 _
                    And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
            Case "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked = False AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 _
                    And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
            Case "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked = False AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 _
                    And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
        End Select

    End Sub



    ''' <summary>
    ''' This second Validated handler covers the same rider boxes plus rider 1 and recomputes terms
    ''' after any amount is edited.
    ''' </summary>
    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured1.Validated
        PoPulateRiderTerms()
    End Sub

    ''' <summary>
    ''' Stops at the first box whose amount is not a multiple of 1000, shows a message and focuses
    ''' that box; for example, 150500 Mod 1000 is 500. Only when all three pass are the rider
    ''' premiums compared with 30% of dWLPremDouble. For example, a base of 10000 with riders
    ''' totalling 3000 reaches the limit, and the message appears only if some rider is checked.
    ''' </summary>
    Private Sub ValidateRiderSumAssured(ByVal senderName As String)
        If double.Parse(txtFRDRiderSumAssured2.Text) Mod 1000 > 0 Then
            MessageBox.Show("Your Rider Sum Assured must be in multiple of Thousand", StrProductName)
            txtFRDRiderSumAssured2.Focus()
        ElseIf double.Parse(txtFRDRiderSumAssured3.Text) Mod 1000 > 0 Then
            MessageBox.Show("Your Rider Sum Assured must be in multiple of Thousand", StrProductName)
            txtFRDRiderSumAssured3.Focus()
        ElseIf double.Parse(txtFRDRiderSumAssured4.Text) Mod 1000 > 0 Then
            MessageBox.Show("Your Rider Sum Assured must be in multiple of Thousand", StrProductName)
            txtFRDRiderSumAssured4.Focus()
        ElseIf dADBRPremDouble + dIBRPremDouble + dCIRPremDouble >= 0.3 * dWLPremDouble Then
            If chkFRDRider2.Checked = True Or chkFRDRider3.Checked = True Or chkFRDRider4.Checked = True Then

                MessageBox.Show("Rider Premium cannot be greater than 30% of Base Premium", StrProductName)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Checks run only when the base sum assured is positive, and the order matters. First the
    ''' amount is compared with the base sum assured, then it is checked for being below the rider
    ''' minimum or zero, then for being above the maximum. For example, 250000 against a base of
    ''' 225000 fails the first check. Every failure after the first resets the box to 0 and unchecks
    ''' the rider, which clears its fields through CheckedChanged.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        If Integer.Parse(txtPODSumAssured.Text) > 0 Then

            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                Return False
            ElseIf txtBox.Name = "txtFRDRiderSumAssured2" And (Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show("Rider Sum Assured cannot be less than " + CStr(dMinADBRSA), StrProductName)
                txtFRDRiderSumAssured2.Text = 0
                chkFRDRider2.Checked = False
                chkFRDRider2.Focus()
                Return False
            ElseIf txtBox.Name = "txtFRDRiderSumAssured3" And (Integer.Parse(txtBox.Text) < dMinIBRSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show("Rider Sum Assured cannot be less than " + CStr(dMinIBRSA), StrProductName)
                txtFRDRiderSumAssured3.Text = 0
                chkFRDRider3.Checked = False
                chkFRDRider3.Focus()
                Return False

            ElseIf txtBox.Name = "txtFRDRiderSumAssured4" And (Integer.Parse(txtBox.Text) < dMinCIRSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show("Rider Sum Assured cannot be less than " + CStr(dMinCIRSA), StrProductName)
                txtFRDRiderSumAssured4.Text = 0
                chkFRDRider4.Checked = False
                chkFRDRider4.Focus()
                Return False


            ElseIf txtBox.Name = "txtFRDRiderSumAssured2" And Integer.Parse(txtBox.Text) > dMaxADBRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " + CStr(dMaxADBRSA), StrProductName)
                txtFRDRiderSumAssured2.Text = 0
                chkFRDRider2.Checked = False
                chkFRDRider2.Focus()
                Return False

            ElseIf txtBox.Name = "txtFRDRiderSumAssured3" And Integer.Parse(txtBox.Text) > dMaxIBRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " + CStr(dMaxIBRSA), StrProductName)
                txtFRDRiderSumAssured3.Text = 0
                chkFRDRider3.Checked = False
                chkFRDRider3.Focus()
                Return False
            ElseIf txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > dMaxCIRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " + CStr(dMaxCIRSA), StrProductName)
                txtFRDRiderSumAssured4.Text = 0
                chkFRDRider4.Checked = False
                chkFRDRider4.Focus()
                Return False

            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The result of onlynumber becomes e.Handled, and a True value keeps the key out of the box.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtFRDRiderSumAssured4.KeyPress, txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' An emptied box is set back to 0. Assigning Text raises TextChanged once more, and that pass
    ''' stops because the text is no longer empty.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtFRDRiderSumAssured4.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged
        If sender.Text = String.Empty Then sender.Text = 0
    End Sub

End Class
