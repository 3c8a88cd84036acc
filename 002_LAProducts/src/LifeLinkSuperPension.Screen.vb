' Drives the entry screen for a single-premium pension product. On load it reads age, term and
' spouse-age limits from EBIParameters, fills the vesting-age and spouse-age lists, and sets
' default values. MaritalChange and AnnuityChange run on load, and AnnuityChange runs again
' whenever a joint or guaranteed option changes, so joint-life, spouse-age and guaranteed-period
' controls are enabled only when they apply. Vesting age minus applicant age gives the policy term
' through PopulateTerm and CalculateTerm. EBI_Generate copies the screen into the _LLSP fields,
' maps frequency and annuity option to codes and labels, empties the LLSP table and runs two
' scenarios.
Partial Public Class LifeLinkSuperPension
    Inherits Product

    Private Sub LifeLinkSuperPension_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        ' When Common.blnSetData is set, the life-assured section is refreshed before any limits
        ' or lists below are prepared.
        If Common.blnSetData Then
            UpdateLASection()
        End If

        objParameterToRead = New EBIParameters

        ' These limits are kept in fields because PopulateTerm reuses them later to rebuild the
        ' vesting-age list for the current age.
        iMinVestingAge = objParameterToRead.getValueForSArray("LLSP_MinVestingAge", 0)
        iMaxVestingAge = objParameterToRead.getValueForSArray("LLSP_MaxVestingAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("LLSP_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("LLSP_MinApplicantAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("LLSP_MinTerm", 0)

        Dim i As Integer

        cmbPODVestingAge.Items.Clear()
        For i = iMinVestingAge To iMaxVestingAge
            cmbPODVestingAge.Items.Add(i)
        Next

        ' The first item is the lowest allowed vesting age, so the term computed further down
        ' starts from that age.
        cmbPODVestingAge.SelectedIndex = 0

        Dim iMinSpouseAge As Integer = objParameterToRead.getValueForSArray("LLSP_MinSpouseAge", 0)
        Dim MaxSpouseAge As Integer = objParameterToRead.getValueForSArray("LLSP_MaxSpouseAge", 0)
        For i = iMinSpouseAge To MaxSpouseAge
            cmbFRDSpouseAge.Items.Add(i)
        Next
        cmbFRDSpouseAge.SelectedIndex = 0

        cmbFRDFrequencyofPension.SelectedIndex = 0

        cmbFRDAnnuityLifeGuarented.SelectedIndex = 0

        ' Both premium boxes start at the 25000 minimum that txtPODSinglePremium_Validated
        ' enforces.
        txtPODSinglePremium.Text = "25000"
        txtPODTotalFirstPremium.Text = "25000"

        ' MaritalChange runs first so that an annuity option is checked before AnnuityChange sets
        ' the enabled states from the checked options.
        MaritalChange()
        AnnuityChange()

        ' Term is vesting age minus applicant age, so vesting age 60 with age 45 gives a term of
        ' 15.
        txtPODTermofpolicy.Text = (Integer.Parse(cmbPODVestingAge.Text) - Integer.Parse(Age)).ToString()
        chkFRDRGF.Visible = Common.flgRGF
        btnTopUp.Visible = Common.flgTopUp
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        ' When the delete button is hidden, the base product's payment mode is fixed to yearly.
        If (Not blnShowDeleteButton) Then
            '' in ULIP base product payment mode should be yearly..
            BaseProdPaymentMode = "Yearly"
        End If

        ' Saved data is loaded last, so it replaces the defaults set above when the screen is
        ' opened for editing.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    ''' <summary>
    ''' Both joint options are cleared unless the applicant is married, and are enabled only for a
    ''' married applicant.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        If UCase(MaritalStatus) <> "MARRIED" Then
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
        End If
        ' All joint controls are disabled first, so only the married branch below can enable them
        ' again.
        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        If (UCase(MaritalStatus) = "MARRIED") Then
            optFRDAnnuityJointWRPP.Enabled = True
            optFRDAnnuityJointWoRPP.Enabled = True
            ' The spouse age is enabled only when a joint option is actually checked, not merely
            ' available.
            If (optFRDAnnuityJointWoRPP.Checked = True) Or (optFRDAnnuityJointWRPP.Checked = True) Then
                cmbFRDSpouseAge.Enabled = True
                lblFRDSpouseAge.Enabled = True
            End If
        End If
        ' If no option is checked, for example after the joint options were cleared above, Life
        ' Annuity with Return of Purchase Price becomes the default.
        If optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            optFRDAnnuityLifeWRPP.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Starts with every dependent control disabled, then enables the spouse-age controls for
    ''' either joint option and the guaranteed-period list for the guaranteed option.
    ''' </summary>
    Private Sub AnnuityChange()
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
    End Sub

    Public Overrides Sub PopulateTerm()
        Dim i As Integer
        Dim sTemp As String
        ' Keeps the current vesting age so it can be selected again once the list is rebuilt for
        ' the new age.
        If cmbPODVestingAge.Items.Count > 0 Then
            If (cmbPODVestingAge.Text = "") Then
                cmbPODVestingAge.SelectedIndex = 0
            End If
            sTemp = Integer.Parse(cmbPODVestingAge.Text)
        End If

        cmbPODVestingAge.Items.Clear()
        ' The list starts at Age + iMinTerm or iMinVestingAge, whichever is larger, and ends at
        ' iMaxVestingAge. With age 40, minimum term 10 and limits 45 to 70 it runs from 50 to 70.
        ' With age 30 it runs from 45 to 70. If Age + iMinTerm is above the maximum, the list
        ' stays empty.
        If Age + iMinTerm <= iMaxVestingAge Then 'To add vesting term, minimum difference between minimum vesting term and age required is (minvestingterm - minterm)
            If Age + iMinTerm >= iMinVestingAge Then
                For i = Age + iMinTerm To iMaxVestingAge
                    cmbPODVestingAge.Items.Add(i)
                Next
            Else
                For i = iMinVestingAge To iMaxVestingAge
                    cmbPODVestingAge.Items.Add(i)
                Next
            End If

        End If
        If cmbPODVestingAge.Items.Count > 0 Then
            If IsNothing(sTemp) Then
                cmbPODVestingAge.SelectedIndex = 0
            Else
                ' The saved vesting age is selected again when it is still in the list; when
                ' GetComboText gives -1, the first item is used instead.
                cmbPODVestingAge.SelectedIndex = IIf(Common.GetComboText(sTemp, cmbPODVestingAge) = -1, 0, Common.GetComboText(sTemp, cmbPODVestingAge))
            End If
        End If

        CalculateTerm()
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Me.QPE(Me.objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    ''' <summary>
    ''' Returns True for every input; in this class the premium minimum is checked only by the
    ''' Validated handler.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Return True
    End Function

    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODVestingAge.SelectedIndexChanged
        CalculateTerm()
    End Sub

    Private Sub CalculateTerm()
        ' The term falls back to 10 when no vesting age is selected or the age is negative.
        txtPODTermofpolicy.Text = 10
        If (Age >= 0 And Not cmbPODVestingAge.SelectedIndex = -1) Then
            txtPODTermofpolicy.Text = (Integer.Parse(cmbPODVestingAge.Text) - Integer.Parse(Age)).ToString()
        End If
    End Sub

    Private Sub txtPODSinglePremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.Validated
        ' A premium below 25000 shows a message and returns focus to the box; otherwise the
        ' trimmed value is copied to the total first premium.
        If (Double.Parse(txtPODSinglePremium.Text) < 25000) Then
            MessageBox.Show("Your Premium cannot be less than Rs. 25000.", StrProductName)
            txtPODSinglePremium.Focus()
        Else
            If (Not (txtPODSinglePremium.Text = "")) Then txtPODSinglePremium.Text = Trim(txtPODSinglePremium.Text)

            txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
        End If
    End Sub

    Private Sub txtPODSinglePremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSinglePremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Common.onlynumber's result becomes e.Handled, so any key it flags is thrown away before
        ' it reaches the box.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtFRDGrowth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDRICH.TextChanged, txtFRDMultiplier.TextChanged
        ' An emptied fund box is set to 0 so that the Integer.Parse calls in EBI_Generate always
        ' receive a number.
        If (Object.Equals(sender.Text, String.Empty)) Then
            DirectCast(sender, TextBox).Text = 0
        End If
    End Sub

    Private Sub txtPODSinglePremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.TextChanged
        ' Setting 0 in place of empty text keeps the Double.Parse in the Validated handler and the
        ' Int32.Parse in InsertProdToCombo from failing on a blank box.
        If (String.Equals(txtPODSinglePremium.Text, String.Empty)) Then
            txtPODSinglePremium.Text = 0
        End If

    End Sub

    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWoRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged
        AnnuityChange()
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Both the total first premium and the single premium are passed as the amount, with a
        ' yearly payment mode.
        InsertIntoCombo(StrProductName, Int32.Parse(txtPODTotalFirstPremium.Text), "Yearly", Int32.Parse(txtPODSinglePremium.Text))
    End Sub

    Public Overrides Sub EBI_Generate()
        ' The product is added to the combo first, before the _LLSP fields are filled from the
        ' screen.
        InsertProdToCombo()
        sName_LLSP = FirstName & " " & LastName
        iage_LLSP = Age
        ' Gender is coded 1 for male and 2 for any other value.
        If UCase(Gender) = "MALE" Then : iGender_LLSP = 1
        Else : iGender_LLSP = 2 : End If
        iTerm_LLSP = Integer.Parse(txtPODTermofpolicy.Text)
        dDeathBenefit_LLSP = 0
        dPremiumAmount_LLSP = Double.Parse(txtPODSinglePremium.Text)
        dADBRSA_LLSP = 0
        ' Fund shares are entered as whole percentages and stored as fractions, so an entry of 40
        ' becomes 0.4.
        dMaxPercent_LLSP = Integer.Parse(txtFRDGrowth.Text) / 100.0
        dBalPercent_LLSP = Integer.Parse(txtFRDBalance.Text) / 100.0
        dProPercent_LLSP = Integer.Parse(txtFRDProtecter.Text) / 100.0
        dPrePercent_LLSP = Integer.Parse(txtFRDPreserver.Text) / 100.0
        dMultPercent_LFTS = Integer.Parse(txtFRDMultiplier.Text) / 100.0
        dRichPercent_LFTS = Integer.Parse(txtFRDRICH.Text) / 100.0
        dFBalPercent_LFTS = Integer.Parse(txtFRDFlexiBal.Text) / 100.0
        bADBR_LLSP = 0
        bWOP_LLSP = 0
        bIsLifeTime_LLSP = 0
        iRepricingYears_LLSP = 0  '' no need for this
        ' The pension mode is the frequency list index, and the Select Case below reads it as 0
        ' annual, 1 half yearly, 2 quarterly and 3 monthly.
        iPensionMode_LLSP = Integer.Parse(cmbFRDFrequencyofPension.SelectedIndex)

        If optFRDAnnuityLifeWoRPP.Checked = True Then
            iPensionType_LLSP = 0
        ElseIf optFRDAnnuityLifeWRPP.Checked = True Then
            iPensionType_LLSP = 1
        ElseIf optFRDAnnuityJointWRPP.Checked = True Then
            iPensionType_LLSP = 2
        ElseIf optFRDAnnuityJointWoRPP.Checked = True Then
            iPensionType_LLSP = 3
        ElseIf optFRDAnnuityLifeGuarented.Checked = True Then
            ' The guaranteed-period list index picks the type: index 0 gives type 4 (5 years),
            ' index 1 gives type 5 (10 years), and any other index gives type 6 (15 years).
            If cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                iPensionType_LLSP = 4
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                iPensionType_LLSP = 5
            Else
                iPensionType_LLSP = 6
            End If
        End If
        ' The spouse age is read for every annuity option, joint or not.
        iSpouseAge_LLSP = Integer.Parse(cmbFRDSpouseAge.Text)

        Select Case iPensionMode_LLSP
            Case 0
                sFreqPen_LLSP = "Annual"
                sPensionPer_LLSP = "per annum"
            Case 1
                sFreqPen_LLSP = "Half Yearly"
                sPensionPer_LLSP = "per half annum"
            Case 2
                sFreqPen_LLSP = "Quarterly"
                sPensionPer_LLSP = "per quarter"
            Case 3
                sFreqPen_LLSP = "Monthly"
                sPensionPer_LLSP = "per month"
        End Select
        Select Case iPensionType_LLSP
            Case 0
                sAnnuOpt1_LLSP = "Life Annuity without Return of Purchase Price"
                sAnnuOpt2_LLSP = ""
            Case 1
                sAnnuOpt1_LLSP = "Life Annuity with Return of Purchase Price"
                sAnnuOpt2_LLSP = ""
            Case 2
                sAnnuOpt1_LLSP = "Joint Life, Last Survivor with Return Purchase Price"
                sAnnuOpt2_LLSP = ""
            Case 3
                sAnnuOpt1_LLSP = "Joint Life, Last Survivor without Return of Purchase Price"
                sAnnuOpt2_LLSP = ""
            Case 4
                sAnnuOpt1_LLSP = "Life Annuity Guaranteed for 5 years"
                sAnnuOpt2_LLSP = ""
            Case 5
                sAnnuOpt1_LLSP = "Life Annuity Guaranteed for 10 years"
                sAnnuOpt2_LLSP = ""
            Case 6
                sAnnuOpt1_LLSP = "Life Annuity Guaranteed for 15 years"
                sAnnuOpt2_LLSP = ""
        End Select
        ' The illustration array is sized by the policy term, so a term of 15 gives indexes 0 to
        ' 15 by 0 to 30.
        ReDim dEBIof10_LLSP(iTerm_LLSP, 30)
        '' Clear the previos records
        sarrdbsql(0) = "Delete * from LLSP"
        ' Earlier rows in the LLSP table are deleted first, so the two scenarios below write into
        ' an empty table.
        objDB.ExecuteNonSql(sarrdbsql)
        EBI_Generate_Scenario_LLSP(0) '' Scenario 1
        EBI_Generate_Scenario_LLSP(1) '' Scenario 2
    End Sub

End Class
