' Holds the life-assured (LA) section and rider handlers of the ShubhRetirement product form,
' extending Product. Each LA proof, code or checkbox edit goes through ChangeInLASection, which
' rebuilds the LA details and pushes them to the parent product form. Premium-paying option
' changes rebuild the policy-term list, and a policy-term change refills the sum-assured multiple.
' Most recalculations are guarded by LoadComplete, so they only run after the form has loaded.
' Payment-mode and first-premium edits decide whether the PAN, Form 60 and NRI checkboxes may be
' used.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Data.OleDb

Partial Public Class ShubhRetirement
    Inherits Product


    ''' <summary>
    ''' Clears blnSetData before SetLADetails runs, then calls UpdateLADataINALLPRODUCT on the
    ''' parent form, so the shared LA data is refreshed only after this form's details have been
    ''' rebuilt.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Copies the stored LA values into the LA controls and disables each one, so the section
    ''' becomes read-only. Setting a combo's SelectedIndex to a different value raises its
    ''' SelectedIndexChanged handler, which in turn calls ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        ' IIf returns Object; comparing to True and picking True/False yields a plain Boolean for
        ' the property.
        IsSignedBI = IIf(blnEBIProof = True, True, False)
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = IIf(blnHTWT = True, True, False)
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = IIf(blnNominee = True, True, False)
        chkLANomProposerAppointee.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs only when both LoadComplete and LoadEXE are true. getSumAssured is called once before
    ''' validation and again after AllocateUpfrontValues, so the sum assured reflects any allocated
    ''' values.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            getSumAssured()
            ValidateInputData()
            AllocateUpfrontValues()
            getSumAssured()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iAge = Age
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Present value of an annuity of 1 per year for iTerm years at rate dblRefRate plus a fixed
    ''' 0.01, rounded to 2 places. Example: dblRefRate 0.06 and iTerm 10 give rate 0.07; 1.07^-10 is
    ''' about 0.5083, so (1 - 0.5083) / 0.07 is about 7.0236, returned as 7.02.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double

        Dim dblProductReturn As Double = 0.01

        GetNGSVAnnuityFactor = Round((1 - ((1 + dblRefRate + dblProductReturn) ^ (-1 * iTerm))) / (dblRefRate + dblProductReturn), 2)
    End Function

    Private Sub cmbInvesmentOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInvesmentOption.SelectedIndexChanged
        getSumAssured()
    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        getSumAssured()
    End Sub

    ''' <summary>
    ''' Handles txtModalPremium edits despite its name.
    ''' </summary>
    Private Sub txtLumSum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged

        ' Empty text is replaced with "0"; that assignment raises TextChanged again, and the
        ' second pass calls getSumAssured with 0.
        If String.Equals(txtModalPremium.Text, String.Empty) Then
            txtModalPremium.Text = 0
        Else
            getSumAssured()
        End If

    End Sub

    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub

    ''' <summary>
    ''' Index 0 sets a 5-year paying term with policy terms 10 to 30; any other index sets 10 years
    ''' with terms 20 to 30. Setting SelectedIndex to 0 after the list is refilled raises
    ''' cmbPolicyTerm_SelectedIndexChanged, which refills the sum-assured multiple once loading is
    ''' complete.
    ''' </summary>
    Private Sub cmbPremPayOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPremPayOption.SelectedIndexChanged

        If cmbPremPayOption.SelectedIndex = 0 Then
            txtPPTerm.Text = 5

            Me.cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.Items.Add(15)
            cmbPolicyTerm.Items.Add(20)
            cmbPolicyTerm.Items.Add(25)
            cmbPolicyTerm.Items.Add(30)
            cmbPolicyTerm.SelectedIndex = 0
        Else
            txtPPTerm.Text = 10

            Me.cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(20)
            cmbPolicyTerm.Items.Add(25)
            cmbPolicyTerm.Items.Add(30)
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not LoadComplete Then
            Exit Sub
        Else

            CalculateRider3()
        End If
    End Sub

    Public Sub CalculateRider3()
        If Not LoadComplete Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 when the form isn't loaded or no policy term is chosen. Integer.Parse throws
    ''' FormatException if txtPPTerm does not hold an integer.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim itemp As Integer
        ' Compute  the # of remaining years if there is no premium paying term
        ' = Riderexit age - age 
        ' if premium term < = Remaining years then populate the premoum term
        If Not LoadComplete Then
            Exit Function
        End If

        If Not cmbPolicyTerm.Text = "" Then
            ' If the paying term ends by the rider exit age, the paying term is used (capped at
            ' 30) but only for ages within the rider entry range, else 0. Otherwise the years left
            ' to exit age are used, also capped at 30. Example: exit age 60, term 10, age 45 gives
            ' 10; age 55 gives 65 > 60, so 60 - 55 = 5.
            If (Integer.Parse(txtPPTerm.Text) + Age) <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(txtPPTerm.Text) >= 30 Then
                        itemp = 30
                    Else
                        itemp = Integer.Parse(txtPPTerm.Text)
                    End If
                Else
                    itemp = 0
                End If
            Else
                itemp = intRiderExitAge - Age
                If itemp >= 30 Then
                    itemp = 30
                End If
            End If
            PopulateRiderTermWOP = itemp
        Else
            PopulateRiderTermWOP = 0
        End If
    End Function

    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete Then
        End If
        getSumAssured()
    End Sub

    Private Sub CmbLife_Cover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete Then

        End If
    End Sub


    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        If LoadComplete Then
            Fill_SumAssuredMultiple()

        End If
    End Sub

    Public Sub Fill_SumAssuredMultiple()

    End Sub

    ''' <summary>
    ''' onlynumber's result sets Handled; True stops the typed character from reaching the text box.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim intKeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyAsc)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. With SelectedIndex 0 and a total of 45000 or more,
    ''' the three declaration checkboxes are enabled; for example 44999 disables them and clears all
    ''' three flags. Double.Parse throws if TotalFPD is not numeric.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                Me.ChkPan.Enabled = True
                Me.chkFrm60.Enabled = True
                Me.ChkNRI.Enabled = True
            Else
                Me.ChkPan.Enabled = False
                Me.chkFrm60.Enabled = False
                Me.IsPan = False
                Me.IsForm60 = False
                Me.IsPanDeclarationNRI = False
                Me.ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This and the next two handlers keep PAN, Form 60 and NRI declaration mutually exclusive:
    ''' when one flag becomes True, the other two are set False.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            Me.IsForm60 = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            Me.IsPan = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            Me.IsPan = False
            Me.IsForm60 = False
        End If
    End Sub

    ''' <summary>
    ''' UCase makes the check case-insensitive, so "married" also shows the spouse date-of-birth and
    ''' age controls.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        If UCase(MaritalStatus) = "MARRIED" Then
            Me.cmbPODSPMonth.Visible = True
            Me.cmbPODSPDay.Visible = True
            Me.cmbPODSPYear.Visible = True
            Me.lblPODSpouseDataofBirth.Visible = True
            Me.txtPODSpouseAge.Visible = True
            Me.lblSpouseAGe.Visible = True
        Else
            Me.lblPODSpouseDataofBirth.Visible = False
            Me.cmbPODSPMonth.Visible = False
            Me.cmbPODSPDay.Visible = False
            Me.cmbPODSPYear.Visible = False
            Me.txtPODSpouseAge.Visible = False
            Me.lblSpouseAGe.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' One handler serves the year, day and month combos, and all three must hold integers for the
    ''' parse to succeed. A day past the month's end, such as 31 in month 2, shows a message and
    ''' returns focus to the day combo without updating the age.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If LoadComplete = False Then
            Exit Sub
        End If
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            Me.cmbPODSPDay.Focus()
        Else
            ' The string is built month/day/year and read by DateTime.Parse with the invariant
            ' culture.
            Me.txtPODSpouseAge.Text = ageCalculation_IA(DateTime.Parse(Me.cmbPODSPMonth.Text + "/" + Me.cmbPODSPDay.Text + "/" + Me.cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If

    End Sub


    Private Sub cmbAnnuityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnuityOption.SelectedIndexChanged
        ' Both joint-life options require MaritalStatus to equal "Married" exactly; this
        ' comparison is case-sensitive, unlike MaritalChange. Otherwise the selection is reset to
        ' index 0, which raises this handler again.
        If (cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Or cmbAnnuityOption.Text = "Joint Life, Last Survivor with Return of Purchase Price") And MaritalStatus <> "Married" Then
            MessageBox.Show("Please Select Marital Status to Married", StrProductName, MessageBoxButtons.OK)
            cmbAnnuityOption.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnGenerateEBI_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues
    End Sub

End Class
