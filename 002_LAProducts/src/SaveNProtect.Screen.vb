' Drives the input screen for one product, reading its limits from EBIParameters once on load and
' then keeping the term list, rider checkboxes, rider sum-assured boxes and rider cover terms
' consistent as the user edits age, commencement date, term, payment mode and rider amounts.
' Control flows through WinForms events: date changes recompute Age, and term, date and
' payment-mode changes call PopulateUpfront only once LoadComplete and LoadEXE are both True.
' Riders 2 to 4 are gated by the rider entry-age range and checked by ValidateSA, while rider 1
' mirrors the base sum assured. When blnShowDeleteButton is False, the payment mode and ECS city
' are copied into the shared BaseProdPaymentMode and BaseProdECSCityIndex, which UpdateMode later
' reads back.
Imports LAProducts.Common
Partial Public Class SaveNProtect
    Inherits Product

    Private Sub SaveNProtect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept False until the end of this method so that handlers fired by the selections below
        ' skip PopulateUpfront while controls are still being filled.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        ' The parameter reader lives only for the duration of Load and is set to Nothing at the
        ' end, so every limit must be copied into fields here.
        objParameterToRead = New EBIParameters
        If Common.blnSetData Then
            UpdateLASection()
        End If

        cmbSalesChannel.Items.Clear()
        If Not Common.B_OBTERO_SaleChannel Then cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"}) _
        Else : cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        dStaffDiscount = objParameterToRead.getValueForSArray("SnPR_StaffDiscount", 0)
        ' Stored as a multiplier rather than a rate, e.g. a parameter of 0.1 is kept as 0.9.
        dStaffDiscount = 1 - dStaffDiscount
        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        ' The ADB and AB rider minimums reuse the base product's minimum sum assured; only the CIR
        ' rider has its own minimum key.
        dMinADBRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("SnPR_MinCIRRiderSA", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSa", 0)
        iMaxVestingAge = objParameterToRead.getValueForSArray("SnPR_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("SnPR_MinVestingAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("SnPR_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("SnPR_MaxTerm", 0)
        iMaxAge = objParameterToRead.getValueForSArray("SnPR_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("SnPR_MinApplicantAge", 0)

        cmbSalesChannel.SelectedIndex = 0
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0)
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' Selecting index 0 raises cmbPODPaymentMode_SelectedIndexChanged, which sets the ECS city
        ' visibility and annual premium; PopulateUpfront is skipped because LoadComplete is still
        ' False.
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Day and month indexes are zero-based, so today's day 15 selects index 14; these are set
        ' before the year so that AgeorPCDChange, which needs all three selected, first computes
        ' Age when the year is chosen.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From April onward only the current year is offered; in January to March the previous
        ' year is added as a second choice, with the current year still selected.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        txtPODSumAssured.Text = "225000"
        ' Called directly so riders 2 to 4 start read-only with zero amounts when unchecked.
        chkFRDRider_CheckedChanged(sender, e)
        ' Rider 1 starts with the base sum assured and a cover running for the full term, ending
        ' at iTerm + Age.
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = (iTerm + CInt(Age)).ToString
        Set_AnnualPremium()

        LoadComplete = True
        objParameterToRead = Nothing
    End Sub

    Private Sub PoPulateRiderTerms()
        ' With no term selected the user is warned and the method returns, so the rest runs only
        ' with a parsed iTerm.
        If cmbPODTermofIllustration.SelectedIndex = -1 Then MessageBox.Show("Please Select Term", strProductName) : Exit Sub _
        Else : iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Age
        If Not (cmbPODTermofIllustration.SelectedIndex = -1) Then
            iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
            txtFRDRiderCoverageTerm1.Text = iTerm
            txtFRDRiderCoverageAge1.Text = iTerm + iAge
            If chkFRDRider1.Checked Then
                ' Rider 1 keeps the full term unless its box is checked and the age is over 65,
                ' when the term shows "OverAged".
                If iAge > 65 Then
                    txtFRDRiderCoverageTerm1.Text = "OverAged"
                End If
            End If

            If chkFRDRider2.Checked Then
                ' Cover for riders 2 and 3 is capped to end by age 65, e.g. age 40 with a 30-year
                ' term gives 65 - 40 = 25 years; above 55 the term becomes a text marker instead
                ' of a number.
                If iAge <= 55 Then
                    If iAge + iTerm <= 65 Then txtFRDRiderCoverageTerm2.Text = iTerm Else txtFRDRiderCoverageTerm2.Text = 65 - iAge
                Else
                    txtFRDRiderCoverageTerm2.Text = "N.A at this age"
                End If
                ' The cover-age boxes show 0 when the rider amount is 0 and NA outside ages 18 to
                ' 55; otherwise they show iTerm + iAge using the full term rather than the capped
                ' one.
                If Double.Parse(txtFRDRiderSumAssured2.Text) = 0 Then
                    txtFRDRiderCoverageAge2.Text = "0"
                ElseIf iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge2.Text = "NA"
                Else
                    txtFRDRiderCoverageAge2.Text = iTerm + iAge
                End If
            End If

            If chkFRDRider3.Checked Then
                If iAge <= 55 Then
                    If iAge + iTerm <= 65 Then txtFRDRiderCoverageTerm3.Text = iTerm Else txtFRDRiderCoverageTerm3.Text = 65 - iAge
                Else
                    txtFRDRiderCoverageTerm3.Text = "N.A at this age"
                End If
                If Double.Parse(txtFRDRiderSumAssured3.Text) = 0 Then
                    txtFRDRiderCoverageAge3.Text = 0
                ElseIf iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge3.Text = "NA"
                Else
                    txtFRDRiderCoverageAge3.Text = iTerm + iAge
                End If
            End If

            Dim TempTerm As Integer = iAge + iTerm
            If chkFRDRider4.Checked Then
                ' Rider 4 also shows its NA marker for ages under 18, not only above 55, before
                ' applying the same age-65 cap through TempTerm.
                If iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageTerm4.Text = "NA at this age"
                Else
                    If TempTerm <= 65 Then txtFRDRiderCoverageTerm4.Text = iTerm Else txtFRDRiderCoverageTerm4.Text = 65 - iAge
                End If
                If Double.Parse(txtFRDRiderSumAssured4.Text) = 0 Then
                    txtFRDRiderCoverageAge4.Text = "0"
                ElseIf iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge4.Text = "NA"
                Else
                    txtFRDRiderCoverageAge4.Text = iTerm + iAge
                End If
            End If
        Else
            txtFRDRiderCoverageTerm2.Text = ""
            txtFRDRiderCoverageTerm3.Text = ""
            txtFRDRiderCoverageTerm4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Three cases, traced: age 40, term 30 gives 65 - 40 - 30 = -5, so it returns 25; age 30, term
    ''' 20 ends at 50 (at most 55), so it returns 20; age 40, term 20 ends at 60, so it returns 65 -
    ''' 40 - 20 = 5.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Age
        If 65 - iAge - iTerm < 0 Then Return 65 - iAge Else If iTerm + iAge <= 55 Then Return iTerm Else Return 65 - iAge - iTerm
    End Function

    Private Sub EDRiders()
        ' Outside the rider entry-age range riders 2 to 4 are disabled and unchecked; unchecking
        ' raises chkFRDRider_CheckedChanged, which zeroes their amounts and cover values.
        If Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge Then
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True
            chkFRDRider4.Enabled = True
        Else
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False
            chkFRDRider4.Enabled = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False
        End If
    End Sub

    Private Sub chkFRDRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider4.CheckedChanged
        ' A checked rider becomes editable only when Age is in the rider entry range; if it is
        ' checked while out of range, its box keeps its current state. Unchecking resets the
        ' amount, cover age and term to "0" and removes the box from the tab order.
        If chkFRDRider2.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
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

        If chkFRDRider3.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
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

        If chkFRDRider4.Checked Then
            If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then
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

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured4.Validated
        ' VB's And evaluates both sides, so ValidateSA runs and may show messages even for an
        ' unchecked rider; PopulateUpfront follows only when the rider is checked and validation
        ' passes.
        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If chkFRDRider2.Checked And ValidateSA(sender) Then PopulateUpfront()
            Case "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked And ValidateSA(sender) Then PopulateUpfront()
            Case "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked And ValidateSA(sender) Then PopulateUpfront()
        End Select
    End Sub

    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged
        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                ' AndAlso keeps the text from being parsed while the rider is checked; the upfront
                ' figures are recomputed when an unchecked rider's amount returns to 0 and Age is
                ' within the applicant range.
                If ((Not chkFRDRider2.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0) And (Age >= iMinAge)) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured3"
                If ((Not chkFRDRider3.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0) And (Age >= iMinAge)) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured4"
                If ((Not chkFRDRider4.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0) And (Age >= iMinAge)) And (Age <= iMaxAge) Then
                    PopulateUpfront()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Also handles rider 1, so every rider amount change that passes validation refreshes the
    ''' rider cover terms.
    ''' </summary>
    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured1.Validated, txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured4.Validated
        PoPulateRiderTerms()
    End Sub

    ''' <summary>
    ''' Returns False on the first failed rule after showing its message. Per-rider limits apply
    ''' only when the base sum assured is positive: no more than the base, at least dMinABRSA and
    ''' non-zero, at most dMaxABRSA for riders 2 and 3, and at most 1000000 for rider 4.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), strProductName) : Return False
            If Integer.Parse(txtBox.Text) < dMinABRSA Or Integer.Parse(txtBox.Text) = 0 Then MessageBox.Show("Rider Sum Assured cannot be less than " & dMinABRSA, strProductName) : Return False
            If (txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3") And Integer.Parse(txtBox.Text) > dMaxABRSA Then MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxABRSA, strProductName) : Return False
            If txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > 1000000 Then MessageBox.Show("Rider Sum Assured cannot be greater than " & 1000000, strProductName) : Return False
        End If

        ' The combined amount of riders 2 and 3 is checked against dMaxADBRSA and then against the
        ' base sum assured; e.g. with a base of 225000, amounts of 150000 and 100000 total 250000
        ' and fail the second check if the first allows it.
        If Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) > dMaxADBRSA Then MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & dMaxADBRSA, strProductName) : Return False _
        Else : If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) > Integer.Parse(txtPODSumAssured.Text)) Then _
        MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & Integer.Parse(txtPODSumAssured.Text), strProductName) : Return False

        Return True
    End Function

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSumAssured2.KeyPress, txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured4.KeyPress, txtPODSumAssured.KeyPress
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        ' The keystroke is suppressed whenever Common.onlynumber returns True for its character
        ' code.
        e.Handled = Common.onlynumber(iKeyAscii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged
        ' An emptied box is set back to 0 so the Integer.Parse calls in the other handlers never
        ' receive an empty string, which would throw.
        If Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    Public Overrides Sub PopulateTerm()
        ' Rider eligibility is refreshed first, because Age may have changed since the term list
        ' was last built.
        EDRiders()
        Dim tempTerm As String = cmbPODTermofIllustration.Text
        Dim i As Integer
        iAge = Age
        ' A young applicant's list starts at the term needed to reach the minimum vesting age,
        ' e.g. a minimum vesting age of 18 and age 10 start the list at 8; otherwise it starts at
        ' iMinTerm and ends at the earlier of iMaxTerm and the term that reaches the maximum
        ' vesting age.
        If iAge < (iMinVestingAge - iMinTerm) Then
            cmbPODTermofIllustration.Items.Clear()
            For i = (iMinVestingAge - iAge) To iMaxTerm
                cmbPODTermofIllustration.Items.Add(i)
            Next
        Else
            cmbPODTermofIllustration.Items.Clear()
            If (iMaxVestingAge - iAge) < iMaxTerm Then
                For i = iMinTerm To (iMaxVestingAge - iAge)
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            Else
                For i = iMinTerm To iMaxTerm
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            End If
        End If
        ' The previously chosen term is reselected when it is still in the rebuilt list, since
        ' GetComboText's -1 result falls back to the first entry.
        If tempTerm <> "" And tempTerm <> "Select" Then
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = IIf(GetComboText(tempTerm, cmbPODTermofIllustration) = -1, 0, GetComboText(tempTerm, cmbPODTermofIllustration))
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city is recorded only from the screen without a delete button and only in
        ' Monthly-ECS mode; UpdateMode reads it back.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The ECS city picker is shown only for Monthly-ECS and defaults to the first city if none
        ' is selected.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        Set_AnnualPremium()

        If Not blnShowDeleteButton Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        PoPulateRiderTerms()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Runs only once day, month and year are all selected, and the month text must be numeric
        ' for Integer.Parse to accept it.
        If (cmbPODPCMonth.SelectedIndex <> -1) And (cmbPODPCDay.SelectedIndex <> -1) And (cmbPODPCYear.SelectedIndex <> -1) Then
            ' An impossible date such as the 31st in a 30-day month returns focus to the day box
            ' and leaves Age unchanged.
            If System.DateTime.DaysInMonth(Integer.Parse(Me.cmbPODPCYear.Text), Integer.Parse(Me.cmbPODPCMonth.Text)) < Integer.Parse(Me.cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", strProductName)
                Me.cmbPODPCDay.Focus()
            Else
                ' The date is assembled as month/day/year and parsed with the invariant culture so
                ' that order is read the same on any machine; the parsed date's ToString is what
                ' GetAgeCalcBD receives.
                Age = GetAgeCalcBD(Date.Parse(Me.cmbPODPCMonth.Text & "/" & Me.cmbPODPCDay.Text & "/" & Me.cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString)
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the screen without a delete button pushes its payment mode to the owning form.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub

#Region "ShowGrid"
    ''' <summary>
    ''' Rebuilds the payment mode list and reselects the mode mapped through SetPayModeIndex;
    ''' changing the selection raises cmbPODPaymentMode_SelectedIndexChanged again.
    ''' </summary>
    Public Sub UpdateMode()
        Dim Payindex As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(Payindex)
        cmbPODECSCity.Enabled = True
        ' When the stored base mode is Monthly-ECS, the city is forced to the stored base city and
        ' locked so it cannot differ from it.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub


#End Region

End Class
