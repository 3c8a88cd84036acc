' Drives the data-entry screen for one product. On load it reads limits from a parameter store,
' fills the combos, selects today's date and sets LoadComplete last. After that, date changes
' recompute Age, PopulateTerm rebuilds the term list and then the rider coverage terms and ages,
' and check box and option handlers keep the rider boxes and annuity options matched to age and
' marital status. Handlers call PopulateUpfront only when both LoadComplete and LoadEXE are true,
' so recalculation is held back while load sets the controls one at a time.
#Region " 'Imports Statements "
Imports LAProducts.Common
#End Region

Partial Public Class ForeverLife
    Inherits Product
#Region " Variables "

#Region " 'General varables for Forever Life "
#End Region

#End Region

#Region " Child form  "
#Region " 'General  "

#End Region

#Region " 'Regular LA "

#End Region

#End Region

#Region "PODDetails "

    ''' <summary>
    ''' All three date combos share this handler. Age is recomputed on every change, but
    ''' PopulateUpfront waits for load to finish, because during load each combo is set separately
    ''' and intermediate dates would be priced.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    Public Overrides Sub AgeorPCDChange()
        ' Acts only when all three parts are selected; while any index is -1, Age keeps its
        ' previous value.
        If Not cmbPODPCMonth.SelectedIndex = -1 And Not cmbPODPCDay.SelectedIndex = -1 And Not cmbPODPCYear.SelectedIndex = -1 Then
            ' Integer.Parse needs numeric text in all three combos or it throws a FormatException.
            ' A day past the month's end, such as 31 with month 4 (30 days), shows a message,
            ' returns focus to the day and leaves Age unchanged.
            If System.DateTime.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' The date is built from its year, month and day parts before it is formatted.
                Age = GetAgeCalcBD(New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text)).ToString())
            End If
        End If
    End Sub

#End Region

#Region " Load Methods "

    ''' <summary>
    ''' Load must run before the handlers do real work: it sets LoadComplete to False, reads the
    ''' parameters, fills and selects combos, fires the rider and payment-mode handlers directly,
    ''' and only then sets LoadComplete to True.
    ''' </summary>
    Private Sub ForeverLife_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iCount As Integer
        Dim iMaxAgeS As Integer
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        ' With the flag set, the sales channel combo and its label are hidden, and the channel
        ' selection further down is skipped, so the AGENCY premium override never applies.
        If B_OBTERO_SaleChannel = True Then

            cmbSalesChannel.Visible = False
            Label10.Visible = False
        End If
        objParameterToRead = New EBIParameters
        ' Cleared before any SelectedIndex assignment, so handlers raised by those assignments
        ' skip PopulateUpfront and AnnuityChange.
        LoadComplete = False
        dStaffDiscount = objParameterToRead.getValueForSArray("FEL_StaffDiscount", 0)
        ' The discount is kept as a multiplier: a stored value of 0.1 becomes 0.9.
        dStaffDiscount = 1 - dStaffDiscount
        ' Every limit is read by parameter name with index 0 and kept in a field that
        ' PopulateTerm, EDRiders and the rider handlers read later.
        iMinTerm = objParameterToRead.getValueForSArray("FEL_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("FEL_MaxTerm", 0)
        iInterest_Rate = objParameterToRead.getValueForSArray("FEL_InterestRate", 0)
        iMaxAge = objParameterToRead.getValueForSArray("FEL_MaxApplicantAge", 0)
        iMaxVestingAge = objParameterToRead.getValueForSArray("FEL_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("FEL_MinVestingAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("FEL_MinApplicantAge", 0)
        dMinADBRSA = objParameterToRead.getValueForSArray("FEL_MinRiderADBR", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("FEL_MaxRiderADBR", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("FEL_MinRiderABR", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("FEL_MaxRiderABR", 0)
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("FEL_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("FEL_MaxAgeForRiders", 0)
        intMinAP = objParameterToRead.getValueForSArray("FEL_MinAP", 0)
        intMinSA = objParameterToRead.getValueForSArray("FEL_MinSA", 0)
        iCount = objParameterToRead.getValueForSArray("FEL_MinSpouseAge", 0)
        iMaxAgeS = objParameterToRead.getValueForSArray("FEL_MaxSpouseAge", 0)
        ' Fills the spouse ages inclusive of both bounds, e.g. 18 to 60 gives 43 items. The range
        ' must hold at least one age, because the combo is later set to index 0.
        While iCount <= iMaxAgeS
            cmbFRDSpouseAge.Items.Add(iCount)
            iCount = iCount + 1
        End While
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.SelectedIndex = 0
            ' Only the first channel is checked here, and AGENCY replaces the parameter minimum
            ' premium with 12000.
            If cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                intMinAP = 12000
            End If
        End If


        ' The regular payment-mode list depends on blnShowDeleteButton, unlike the other lists,
        ' which always pass True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbFRDSpouseAge.SelectedIndex = 0
        cmbFRDAnnuityLifeGuarented.SelectedIndex = 0
        cmbFRDFrequencyofPension.SelectedIndex = 0

        ' Index is day minus 1, so the day combo must list 1, 2, 3 in order. The month line works
        ' the same way after DatePart parses the formatted current date back to a month number.
        cmbPODPCDay.SelectedIndex = (DatePart("d", Now) - 1)
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From April on, only the current year is offered. From January to March, the previous
        ' year is added after it, e.g. year Y then Y-1, with Y still selected.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        ' Calling the handlers directly makes the rider boxes, the total and the ECS city
        ' visibility match the initial selections before LoadComplete turns on.
        chkFRDRider_CheckedChanged(sender, e)
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        ' Coverage age is term plus age, e.g. term 10 at age 40 gives 50, using whatever iTerm and
        ' iAge hold at this point.
        txtFRDRiderCoverageAge1.Text = (iTerm + iAge).ToString
        LoadComplete = True
    End Sub

    ''' <summary>
    ''' EDRiders runs first, so riders outside the entry age window are unchecked before the terms
    ''' are rebuilt. The previous term text is saved before the list is cleared. Above iMaxAge the
    ''' list stays empty and the rider terms are not recomputed.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim iCount As Integer
        Dim iFirstTerm As Integer
        EDRiders()
        iAge = Age
        Dim strPreviousTerm As String = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()
        If iAge > iMaxAge Then Exit Sub
        iFirstTerm = iMinTerm
        ' If the minimum term would end before age 50, the first term is moved to reach
        ' iMinVestingAge, e.g. iMinTerm 10 at age 30 gives 40, below 50, so the first term becomes
        ' iMinVestingAge - 30.
        If iFirstTerm + iAge < 50 Then iFirstTerm = iMinVestingAge - iAge
        ' The last term is the smaller of iMaxTerm and iMaxVestingAge - iAge, e.g. max vesting 70
        ' at age 30 gives 40, so an iMaxTerm of 30 caps the list at 30.
        If iMaxVestingAge - iAge > iMaxTerm Then
            iCount = iFirstTerm
            While iCount <= iMaxTerm
                cmbPODTermofIllustration.Items.Add(iCount)
                iCount = iCount + 1
            End While
        Else
            iCount = iFirstTerm
            While iCount <= iMaxVestingAge - iAge
                cmbPODTermofIllustration.Items.Add(iCount)
                iCount = iCount + 1
            End While
        End If
        If Not strPreviousTerm = "" And Not strPreviousTerm = "Select" Then
            ' GetComboText returns -1 when the old term is missing, and the selection then falls
            ' back to index 0. IIf evaluates both branches, so the lookup runs twice.
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = IIf(GetComboText(strPreviousTerm, cmbPODTermofIllustration) = -1, 0, GetComboText(strPreviousTerm, cmbPODTermofIllustration))
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = 0
        End If
        PopulateRiderAgeandTerm()
    End Sub

    ''' <summary>
    ''' Rider 1 always follows the base term. Riders 2 and 3 need age 55 or under, and rider 4 also
    ''' needs age 18 or over. A rider term is min(term, 65 - age), e.g. term 20 at age 50 gives 15.
    ''' Sum-assured boxes must hold integers, since each is parsed.
    ''' </summary>
    Private Sub PopulateRiderAgeandTerm()
        Dim iRiderTermforADBR2, iRiderTermforADBR3, iRiderTermforADBR4 As Integer
        If cmbPODTermofIllustration.SelectedIndex <> -1 Then
            iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
            txtFRDRiderCoverageTerm1.Text = iTerm.ToString
            txtFRDRiderCoverageAge1.Text = (iTerm + iAge).ToString
            ' A zero sum assured marks the rider as unused, so its term and age are shown as 0.
            If Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 Then
                txtFRDRiderCoverageAge2.Text = 0
                txtFRDRiderCoverageTerm2.Text = 0
            Else
                If iAge <= 55 Then
                    If (iAge + iTerm) <= 65 Then
                        txtFRDRiderCoverageTerm2.Text = iTerm.ToString
                        iRiderTermforADBR2 = iTerm

                    Else
                        txtFRDRiderCoverageTerm2.Text = 65 - iAge
                        iRiderTermforADBR2 = 65 - iAge
                    End If
                Else
                    txtFRDRiderCoverageTerm2.Text = "N.A at this age"
                End If
            End If

            'ADBR3

            If Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 Then
                txtFRDRiderCoverageAge3.Text = 0
                txtFRDRiderCoverageTerm3.Text = 0
            Else
                If iAge <= 55 Then
                    If (iAge + iTerm) <= 65 Then
                        txtFRDRiderCoverageTerm3.Text = iTerm.ToString
                        iRiderTermforADBR3 = iTerm

                    Else
                        txtFRDRiderCoverageTerm3.Text = 65 - iAge
                        iRiderTermforADBR3 = 65 - iAge
                    End If
                Else
                    txtFRDRiderCoverageTerm3.Text = "N.A at this age"
                End If
            End If
            If Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 Then
                txtFRDRiderCoverageAge4.Text = 0
                txtFRDRiderCoverageTerm4.Text = 0
            Else
                Dim temp As Integer = iAge + iTerm

                If iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageTerm4.Text = "NA at this age"
                Else

                    If temp <= 65 Then
                        txtFRDRiderCoverageTerm4.Text = iTerm.ToString
                        iRiderTermforADBR4 = iTerm
                    Else
                        txtFRDRiderCoverageTerm4.Text = 65 - iAge
                        iRiderTermforADBR4 = 65 - iAge
                    End If
                End If

            End If
            ' This second pass sets coverage ages from the local rider terms filled in the first
            ' pass, e.g. rider term 15 at age 50 gives 65. Above age 55 the term reads as not
            ' available and the age reads "NA".
            If Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 Then
                txtFRDRiderCoverageAge2.Text = 0
                txtFRDRiderCoverageTerm2.Text = 0
            Else
                If iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge2.Text = "NA"
                Else
                    txtFRDRiderCoverageAge2.Text = iRiderTermforADBR2 + iAge
                End If
            End If
            If Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 Then
                txtFRDRiderCoverageAge3.Text = 0
                txtFRDRiderCoverageTerm3.Text = 0
            Else
                If iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge3.Text = "NA"
                Else
                    txtFRDRiderCoverageAge3.Text = iRiderTermforADBR3 + iAge
                End If
            End If
            If Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 Then
                txtFRDRiderCoverageAge4.Text = 0
                txtFRDRiderCoverageTerm4.Text = 0
            Else
                If iAge < 18 Or iAge > 55 Then
                    txtFRDRiderCoverageAge4.Text = "NA"
                Else
                    txtFRDRiderCoverageAge4.Text = iRiderTermforADBR4 + iAge

                End If
            End If
        Else
            ' With no term selected, rider terms are zeroed but their coverage ages are left as
            ' they were.
            txtFRDRiderCoverageTerm2.Text = 0
            txtFRDRiderCoverageTerm3.Text = 0
            txtFRDRiderCoverageTerm4.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Indexes 0 to 3 pass straight to iPType. Index 4 maps the guaranteed period 5, 10 or 15 to 4,
    ''' 5 or 6; any other text leaves iPType unchanged. No value is returned.
    ''' </summary>
    Private Function findpensionType(ByVal i As Integer)
        If Not i = 4 Then
            iPType = i
        Else
            If Not cmbFRDAnnuityLifeGuarented.Text = "" Then
                If cmbFRDAnnuityLifeGuarented.Text = "5" Then
                    iPType = 4
                ElseIf cmbFRDAnnuityLifeGuarented.Text = "10" Then
                    iPType = 5
                ElseIf cmbFRDAnnuityLifeGuarented.Text = "15" Then
                    iPType = 6
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Unchecking the riders raises chkFRDRider_CheckedChanged, which zeroes their boxes and
    ''' recomputes the total. Age is parsed, so it must hold an integer.
    ''' </summary>
    Private Sub EDRiders()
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

#End Region

#Region " Checked Changed Methods "

    ''' <summary>
    ''' A checked rider's box is unlocked only inside the rider entry age window. Unchecked riders
    ''' are reset to "0", which keeps the parse in the total valid, e.g. 100000 + 50000 + 0 + 0
    ''' gives 150000.
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider4.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider2.CheckedChanged

        Dim total As Integer
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text

        If chkFRDRider2.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured2.ReadOnly = False
                txtFRDRiderSumAssured2.TabStop = True
                txtFRDRiderSumAssured2.Enabled = True
            End If
        Else
            txtFRDRiderSumAssured2.ReadOnly = True
            txtFRDRiderSumAssured2.Text = "0"
            txtFRDRiderCoverageAge2.Text = "0"
            txtFRDRiderCoverageTerm2.Text = "0"
            txtFRDRiderSumAssured2.TabStop = False
            txtFRDRiderSumAssured2.Enabled = False
        End If
        If chkFRDRider3.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured3.ReadOnly = False
                txtFRDRiderSumAssured3.TabStop = True
                txtFRDRiderSumAssured3.Enabled = True
            End If
        Else
            txtFRDRiderSumAssured3.ReadOnly = True
            txtFRDRiderSumAssured3.Text = "0"
            txtFRDRiderCoverageAge3.Text = "0"
            txtFRDRiderCoverageTerm3.Text = "0"
            txtFRDRiderSumAssured3.TabStop = False
            txtFRDRiderSumAssured3.Enabled = False
        End If
        If chkFRDRider4.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured4.ReadOnly = False
                txtFRDRiderSumAssured4.TabStop = True
                txtFRDRiderSumAssured4.Enabled = True
            End If

        Else
            txtFRDRiderSumAssured4.ReadOnly = True
            txtFRDRiderSumAssured4.Text = "0"
            txtFRDRiderCoverageAge4.Text = "0"
            txtFRDRiderCoverageTerm4.Text = "0"
            txtFRDRiderSumAssured4.TabStop = False
            txtFRDRiderSumAssured4.Enabled = False
        End If


        total = Integer.Parse(txtFRDRiderSumAssured1.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured4.Text)
        txtFRDTotal.Text = total.ToString


    End Sub
    Public Overrides Sub MaritalChange()
        ' The joint options are cleared unless the status is married, so a joint choice does not
        ' survive a change away from married.
        If MaritalStatus.ToUpper <> "MARRIED" Then
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
        End If
        ' All joint controls are disabled first and re-enabled only for married applicants. Spouse
        ' age is enabled only when a joint option is chosen.
        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        If MaritalStatus.ToUpper = "MARRIED" Then
            optFRDAnnuityJointWRPP.Enabled = True
            optFRDAnnuityJointWoRPP.Enabled = True
            If optFRDAnnuityJointWoRPP.Checked = True Or optFRDAnnuityJointWRPP.Checked = True Then
                cmbFRDSpouseAge.Enabled = True
                lblFRDSpouseAge.Enabled = True
            End If
        End If
        ' When no annuity option is checked, life with return of purchase price becomes the
        ' default, so a pension type can always be derived.
        If optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            optFRDAnnuityLifeWRPP.Checked = True
        End If
    End Sub
#End Region

    Private Sub AnnuityChange()
        ' Skipped until load has finished and LoadEXE is set, the same guard as PopulateUpfront.
        If (Not LoadComplete) Or (LoadEXE = False) Then Exit Sub
        cmbFRDAnnuityLifeGuarented.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        If optFRDAnnuityJointWRPP.Checked = True Or optFRDAnnuityJointWoRPP.Checked = True Then
            cmbFRDSpouseAge.Enabled = True
            lblFRDSpouseAge.Enabled = True
        End If
        If optFRDAnnuityLifeGuarented.Checked = True Then
            cmbFRDAnnuityLifeGuarented.Enabled = True
        End If
        ' The first checked option in this order decides the index passed to findpensionType.
        If optFRDAnnuityLifeWoRPP.Checked = True Then
            findpensionType(0)
        ElseIf optFRDAnnuityLifeWRPP.Checked = True Then
            findpensionType(1)
        ElseIf optFRDAnnuityJointWRPP.Checked = True Then
            findpensionType(2)
        ElseIf optFRDAnnuityJointWoRPP.Checked = True Then
            findpensionType(3)
        ElseIf optFRDAnnuityLifeGuarented.Checked = True Then
            findpensionType(4)
        End If
    End Sub

    ''' <summary>
    ''' Reads rider 4's term text, which must be numeric; Convert.ToInt32 throws on the
    ''' not-available text. At age 40 with term 10, 25 - 10 = 15 is not negative and 50 is within
    ''' 55, so 10 is returned. At age 50 with term 10, 60 is above 55, so 5 is returned. A term
    ''' longer than 65 - age returns a negative number.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iRiderTerm = Convert.ToInt32(txtFRDRiderCoverageTerm4.Text)
        If ((65 - iAge) - iRiderTerm) < 0 Then Return (65 - iAge) - iRiderTerm
        If iRiderTerm + iAge <= 55 Then
            Return iRiderTerm
        Else
            Return (65 - iAge) - iRiderTerm
        End If
    End Function
    Private Sub optFRDAnnuity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged, optFRDAnnuityJointWoRPP.CheckedChanged, optFRDAnnuityJointWRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city is stored as the base product's only on the screen without the delete
        ' button and only for Monthly-ECS.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' The city combo is shown only for Monthly-ECS and defaults to its first entry when
        ' nothing is selected.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' The shared product form is told to update pay modes only from the base screen, after
        ' validation succeeds.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub
    ''' <summary>
    ''' The list is rebuilt and the old index is mapped through SetPayModeIndex. When the base
    ''' product uses Monthly-ECS, the city is locked to the base product's city.
    ''' </summary>
    Public Sub UpdateMode()
        Dim i As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(i)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

End Class
