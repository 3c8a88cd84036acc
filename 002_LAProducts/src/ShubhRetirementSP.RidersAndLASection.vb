' Keeps the life-assured (LA) section of a retirement annuity product form in step with shared
' application data, and handles its rider, premium, PAN and spouse controls. Edits to LA proofs,
' MICR, PIN and LA checkboxes all go through ChangeInLASection, which pushes them out through
' SetLADetails and objFrmProduct. UpdateLASection works the other way: it loads stored values into
' those controls and locks them. The payment handlers allow the PAN, Form 60 and NRI declarations
' only for large cash-mode first premiums, and setting one declaration clears the other two.
' Spouse birth-date controls are shown only for married applicants and feed the spouse age box.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class ShubhRetirementSP
    Inherits Product

    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs, and the form-wide UpdateLADataINALLPRODUCT
    ''' is called only after SetLADetails, so other products receive the details just set.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Every LA proof, code and checkbox handler below does the same thing: it sends the change
    ''' through ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the stored LA values into the controls, then disables each one so the section is
    ''' read-only. Setting SelectedIndex to a new value still raises SelectedIndexChanged, so this
    ''' load can trigger ChangeInLASection through the handlers above.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False


        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs only after loading has finished and LoadEXE is set. Input is validated before upfront
    ''' values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()
    End Function

    ''' <summary>
    ''' Takes a snapshot of Age into iAge before recalculating the upfront values.
    ''' </summary>
    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iAge = Age
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Annuity-certain factor (1 - (1+i)^-n) / i, where i is the reference rate plus a fixed 0.01,
    ''' rounded to 2 decimals. For example, rate 0.05 and term 10 give i = 0.06, and 1.06^-10 ≈
    ''' 0.5584, so (1 - 0.5584) / 0.06 ≈ 7.36. A term of 0 gives 0.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblReferenceIncrement As Double = 0.01
        GetNGSVAnnuityFactor = Math.Round((1 - ((1 + dblRefRate + dblReferenceIncrement) ^ (-iTerm))) / (dblRefRate + dblReferenceIncrement), 2)
    End Function

   
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = False Then
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Returns the rider term, capped at 30 years, and returns 0 before loading finishes or when no
    ''' policy term is chosen. If the policy ends by intRiderExitAge, the full term is used, but
    ''' only when Age is inside the rider entry band; otherwise 0. If it runs past the exit age, the
    ''' term becomes exitAge - Age and the entry band is not checked. For example, with exit age 70:
    ''' Age 45 and term 30 give 25, and Age 35 and term 35 give 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = False Then
            Exit Function
        End If


        Dim iTermWithOutLoading As Integer
        ' Integer.Parse throws if the policy term text is not numeric.
        If cmbPolicyTerm.Text <> "" Then
            If Integer.Parse(cmbPolicyTerm.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(cmbPolicyTerm.Text) >= 30 Then
                        iTermWithOutLoading = 30
                    Else
                        iTermWithOutLoading = Integer.Parse(cmbPolicyTerm.Text)

                    End If
                Else
                    iTermWithOutLoading = 0
                End If
            Else
                iTermWithOutLoading = intRiderExitAge - Age
                If iTermWithOutLoading >= 30 Then
                    iTermWithOutLoading = 30
                End If
            End If
            PopulateRiderTermWOP = iTermWithOutLoading
        Else
            PopulateRiderTermWOP = 0
        End If

    End Function


    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Check the load complete value before the operation

        If LoadComplete = False Then
            Exit Sub
        End If


    End Sub
    Private Sub CmbLife_Cover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = False Then
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' After loading, a new policy term refreshes the list of sum-assured multiples.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        If LoadComplete = False Then
            Exit Sub
        End If
        Fill_SumAssuredMultiple()
    End Sub
    Public Sub Fill_SumAssuredMultiple()


    End Sub

    Private Sub lblPODPremiumPaymentOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPODPremiumPaymentOption.Click


    End Sub

    ''' <summary>
    ''' onlynumber's result becomes e.Handled, and a True result throws the keystroke away.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim keyascii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        'Calling the Enable_PAn function
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        'Calling the Enable_PAn function
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Both first-premium handlers call this. With payment mode index 0 and a total of at least
    ''' 45000, the PAN, Form 60 and NRI boxes are enabled. For example, 50000 enables them, while
    ''' 44999 disables them and clears all three flags. An empty TotalFPD leaves everything as it
    ''' is, and text that is not numeric makes Double.Parse throw.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                'set the IsPan,IsFrom60 flag
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the IsPan flag rather than the sender. When PAN is chosen, the Form 60 and NRI
    ''' declarations are cleared, so only one declaration stays set. The next two handlers do the
    ''' same for their own flag.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            'set the Form 60 and NRI flag into false
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            'set the PAN and NRI flag into false
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            'set the PAN and Form60 flag into false
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    ''' <summary>
    ''' UCase makes this test case-insensitive, so "married" in any casing shows the spouse
    ''' controls.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        'if marital status is married make the spouse controls visible
        If UCase(MaritalStatus) = "MARRIED" Then
            Me.cmbPODSPMonth.Visible = True
            Me.cmbPODSPDay.Visible = True
            Me.cmbPODSPYear.Visible = True
            Me.lblPODSpouseDataofBirth.Visible = True
            Me.txtPODSpouseAge.Visible = True
            Me.lblSpouseAGe.Visible = True
        Else
            'if marital status is not married make the controls invisible
            Me.lblPODSpouseDataofBirth.Visible = False
            Me.cmbPODSPMonth.Visible = False
            Me.cmbPODSPDay.Visible = False
            Me.cmbPODSPYear.Visible = False
            Me.txtPODSpouseAge.Visible = False
            Me.lblSpouseAGe.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' One handler serves the day, month and year combos. An impossible day is rejected before
    ''' parsing: for example, day 30 in February 2001 fails because DaysInMonth returns 28, so a
    ''' message is shown and focus returns to the day combo. Integer.Parse throws if any of the
    ''' three combos is empty.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If LoadComplete = False Then
            Exit Sub
        End If

        'check the selected day against the number of days in the selected month
        If Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            'if day is greater than the valid day then give valid message
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            'Calculate the age from the spouse date of birth
            txtPODSpouseAge.Text = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
        End If


    End Sub

    ''' <summary>
    ''' The two joint-life options need a spouse. MaritalStatus is compared exactly with "Married"
    ''' (case-sensitive, unlike MaritalChange), and on a mismatch the option goes back to index 0.
    ''' </summary>
    Private Sub cmbAnnuityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnuityOption.SelectedIndexChanged
        'If 'Joint Life, Last Survivor without Return of Purchase Price' or 'Joint Life, Last Survivor with Return of Purchase Price'
        'is selected then check the marital status should be married
        If (cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Or cmbAnnuityOption.Text = "Joint Life, Last Survivor with Return of Purchase Price") And MaritalStatus <> "Married" Then
            MessageBox.Show("Please Select Marital Status to Married", StrProductName, MessageBoxButtons.OK)
            cmbAnnuityOption.SelectedIndex = 0
        End If
    End Sub



End Class
