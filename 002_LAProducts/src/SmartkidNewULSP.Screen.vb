' Drives the input screen for the Smartkid New single-pay unit-linked product. On load it reads
' the age, term and sum-assured limits from EBIParameters into fields and fills the dropdowns and
' default values. While the user edits, TextChanged handlers keep the sum assured at five times
' the single premium and refresh the rider fields. Validated handlers enforce minimums, round sums
' to the nearest 1000 after the user confirms, and recompute the term from the child's ages. The
' LoadComplete flag keeps the rider handlers idle until loading is done, and the limit fields must
' be loaded before any validation runs.
#Region " Namespace Imports "

Imports System.IO
Imports System.Math

#End Region

#Region " Source Information "

' SOURCE FILE NAME:   SmartKidNewULSP.vb
' SOURCE PURPOSE:     This file contains functionality for Smartkid New Unit Linked Product (Single Pay)

#End Region

#Region ".: Smartkid New Single Pay :."

Partial Public Class SmartkidNewULSP
    Inherits Product

#Region " Eligibility Constants "

#End Region

#Region " Other Variables "

#End Region


#Region " Eligibility Variables "

#End Region

#Region " Controls "

#End Region

    ''' <summary>
    ''' Returns 0 when the top-up form does not exist; otherwise reads the key built from the year,
    ''' e.g. year 3 gives "TopUpSumAssured3", and parses it as a Double; a missing key falls through
    ''' to the function's default of 0.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_SKNULSP) Then
            Return 0
        End If
        If Not IsNothing(frmtopup_SKNULSP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            Return Double.Parse(CStr(frmtopup_SKNULSP.GetDesiredData("TopUpSumAssured" & YearNo)))
        End If
    End Function

    ''' <summary>
    ''' Walks the withdrawal collection by index from 1 to Count and returns the amount of the first
    ''' entry whose year matches; an empty collection or no match yields 0.
    ''' </summary>
    Private Function TheWithDrawlForTheYear_SKSP(ByVal YearNo As Int16) As Double
        If IsNothing(frmwithdrawal_SKNULSP) Then
            Return 0
        End If

        For i As Int16 = 1 To frmwithdrawal_SKNULSP.GetDesiredCollection.Count
            If frmwithdrawal_SKNULSP.GetDesiredCollection(i).iYearWD = YearNo Then
                Return frmwithdrawal_SKNULSP.GetDesiredCollection(i).iAmountWD
            Else
                TheWithDrawlForTheYear_SKSP = 0
            End If
        Next
    End Function
#Region " Events "

#Region " Basic - Form and Button Events "

    ''' <summary>
    ''' Order matters here: the limits are loaded before the defaults are written, and LoadComplete
    ''' is set only after the text defaults so that the rider handlers they trigger exit early.
    ''' </summary>
    Private Sub SmartkidNewULSP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        If Common.blnSetData Then
            UpdateLASection()
        End If
        ' Every limit is read at index 0 from the parameter store; the reader object is released
        ' once the premium and sum-assured defaults have used its values.
        objParameterToRead = New EBIParameters
        intMaxAge = objParameterToRead.getValueForSArray("SKSP_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("SKSP_MinApplicantAge", 0)
        intVestingAge = objParameterToRead.getValueForSArray("SKSP_VestingAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("SKSP_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("SKSP_MaxTerm", 0)
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SKSP_MinRiderEntryAge", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SKSP_MaxRiderEntryAge", 0)
        intMinRiderSA = objParameterToRead.getValueForSArray("SKSP_MinRiderSA", 0)
        intMaxRiderSA = objParameterToRead.getValueForSArray("SKSP_MaxRiderSA", 0)
        intRiderExitAge = objParameterToRead.getValueForSArray("SKSP_RiderExitAge", 0)
        intMinSA = objParameterToRead.getValueForSArray("SKSP_MinSA", 0)
        intMinAP = objParameterToRead.getValueForSArray("SKSP_MinAP", 0)
        intChildMinEntryAge = objParameterToRead.getValueForSArray("SKSP_MinChildAgeEntry", 0)
        intChildMaxEntryAge = objParameterToRead.getValueForSArray("SKSP_MaxChildAgeEntry", 0)
        intChildMinExitAge = objParameterToRead.getValueForSArray("SKSP_MinChildAgeExit", 0)
        intChildMaxExitAge = objParameterToRead.getValueForSArray("SKSP_MaxChildAgeExit", 0)

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Setting the premium fires its TextChanged handler, which sets the sum assured to five
        ' times the premium; the next line then overwrites that with the minimum sum assured, so
        ' these two lines must stay in this order.
        txtPODSinglePremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = intMinSA.ToString
        objParameterToRead = Nothing

        ' These defaults are consistent with each other: the term 20 equals maturity age 22 minus
        ' entry age 2, the same rule ValidateChildAge applies.
        txtPODAgeofChildEntry.Text = 2
        txtPODAgeofChildMaturity.Text = 22
        txtPODTermOfIllustration.Text = 20

        LoadComplete = True

        chkFRDRGF.Visible = Common.flgRGF
        btntopup.Visible = Common.flgTopUp

        ' When the delete button is hidden, the base payment mode is forced to yearly.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If

        ' In edit mode the saved application is loaded last, so its values replace the defaults
        ' set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    ''' <summary>
    ''' Untyped property, so it is Object; it only stores the flag that Load applies to the delete
    ''' button.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the life-assured section into Common only once; after blnSetData becomes True, later
    ''' calls do nothing and each screen's Load calls UpdateLASection instead.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' An empty total first premium is stored as 0 rather than passed to Double.Parse.
            Common.dblTotalFPD = Double.Parse(IIf(String.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            Common.blnSetData = True
        End If
    End Sub

#End Region

#Region " Basic - Form and Button Events "

    ''' <summary>
    ''' For single pay, the total first premium equals the single premium, and the sum assured is
    ''' five times it, e.g. 50000 gives 250000; writing the sum assured also fires its TextChanged
    ''' handler, which resets both riders.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
        txtPODSumAssured.Text = (Double.Parse(txtPODSinglePremium.Text) * 5).ToString
    End Sub

    ''' <summary>
    ''' Riders are offered only when the age lies inside the inclusive entry band; otherwise both
    ''' are unchecked, which fires their CheckedChanged handlers, and their sum-assured and term
    ''' boxes are cleared and locked.
    ''' </summary>
    Private Sub EDRiders()
        If (Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge) Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True
        Else
            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False

            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False

            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears the rider first, then, if checked and the age is in band, unlocks it and defaults its
    ''' sum assured to the base sum assured capped at intMaxRiderSA; the term is filled whenever the
    ''' box is checked.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged
        If LoadComplete = False Then Exit Sub

        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""
        If chkFRDRider1.Checked Then
            If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= intMaxRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxRiderSA
                End If
            End If
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the first rider, but the cap is a fixed 1000000, matching the limit
    ''' ValidateRiders applies to txtFRDRiderSA2; e.g. a base of 1500000 defaults the rider to
    ''' 1000000.
    ''' </summary>
    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged
        If LoadComplete = False Then Exit Sub

        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""
        If chkFRDRider2.Checked Then
            If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= 1000000 Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = 1000000
                End If
            End If
            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If
    End Sub

    ''' <summary>
    ''' Uses the full illustration term if term plus age stays within intRiderExitAge and the age is
    ''' in band, 0 if the age is out of band, and otherwise exit age minus age; e.g. age 40 and term
    ''' 20 against an exit age of 55 gives 15.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        Dim intRiderTerm As Integer

        If LoadComplete = False Then Exit Function
        If txtPODTermOfIllustration.Text <> "" Then
            If Integer.Parse(txtPODTermOfIllustration.Text) + Age <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    intRiderTerm = Integer.Parse(txtPODTermOfIllustration.Text)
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

    ''' <summary>
    ''' Same rules as PopulateRiderTerm, but every result is capped at 30, e.g. a 35-year term gives
    ''' 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim intRiderTerm As Integer

        If LoadComplete = False Then Exit Function
        If txtPODTermOfIllustration.Text <> "" Then
            If Integer.Parse(txtPODTermOfIllustration.Text) + Age <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    If Integer.Parse(txtPODTermOfIllustration.Text) >= 30 Then
                        intRiderTerm = 30
                    Else
                        intRiderTerm = Integer.Parse(txtPODTermOfIllustration.Text)
                    End If
                Else
                    intRiderTerm = 0
                End If
            Else
                intRiderTerm = intRiderExitAge - Age
                If intRiderTerm >= 30 Then
                    intRiderTerm = 30
                End If
            End If

            Return intRiderTerm
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Removal of this screen is handled by the parent product form, keyed by this control's name.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtPODSinglePremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.TextChanged
        ' Writing "0" fires this handler again, and that second pass sees a non-empty value and
        ' recomputes normally.
        If String.Equals(txtPODSinglePremium.Text, String.Empty) Then txtPODSinglePremium.Text = 0
        UpDatePremiumAmount()
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSinglePremium.KeyPress
        ' Common.onlynumber decides whether the key is suppressed; the same filter is used on
        ' every numeric box on this screen.
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    ''' <summary>
    ''' An empty box is set to 0, which re-fires this handler; otherwise both rider handlers are
    ''' rerun so the rider defaults follow the new base, which also discards any rider amount the
    ''' user typed.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        Else
            chkFRDRider1_CheckedChanged(sender, e)
            chkFRDRider2_CheckedChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the user in the box until ValidateBaseSA passes.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If Not ValidateBaseSA() Then
            txtPODSumAssured.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the minimum, then rounds by the remainder modulo 1000, down below 500 and up from
    ''' 500, e.g. 251400 becomes 251000 and 251600 becomes 252000; choosing Cancel returns False and
    ''' leaves the text unchanged.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        Dim i As Integer
        Dim BSA As Integer
        ValidateBaseSA = True
        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            ValidateBaseSA = False
            Exit Function
        End If
        i = Double.Parse(txtPODSumAssured.Text) Mod 1000
        If i > 0 And i < 500 Then
            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & (Double.Parse(txtPODSumAssured.Text) - i) _
                               & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                ' Accepting rewrites the text, which fires TextChanged and resets the rider
                ' defaults.
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - i).ToString
            Else
                ValidateBaseSA = False
                Exit Function
            End If
        ElseIf i >= 500 Then
            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & (Double.Parse(txtPODSumAssured.Text) - i + 1000) _
                               & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - i + 1000).ToString
            Else
                ValidateBaseSA = False
                Exit Function
            End If
        End If

        ' This runs after rounding, so the premium is compared with the rounded sum assured.
        If Double.Parse(txtPODSinglePremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)
            ValidateBaseSA = False
        End If
    End Function

    Private Sub txtFRDRiderSA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA1.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub txtFRDRiderSA2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA2.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    ''' <summary>
    ''' Validates only when the rider is checked; the result is ignored here, so focus is not held
    ''' on failure.
    ''' </summary>
    Private Sub txtFRDRiderSA1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.Validated
        If chkFRDRider1.Checked Then
            ValidateRiders(txtFRDRiderSA1, chkFRDRider1.Text)
        End If
    End Sub

    Private Sub txtFRDRiderSA2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA2.Validated
        If chkFRDRider2.Checked Then
            ValidateRiders(txtFRDRiderSA2, chkFRDRider2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Both checked riders are validated even if the first fails, so the user can see both
    ''' messages.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True
        If chkFRDRider1.Checked Then
            If Not ValidateRiders(txtFRDRiderSA1, chkFRDRider1.Text) Then ValidateAllRidersData = False
        End If

        If chkFRDRider2.Checked Then
            If Not ValidateRiders(txtFRDRiderSA2, chkFRDRider2.Text) Then ValidateAllRidersData = False
        End If
    End Function

    ''' <summary>
    ''' Runs in order: minimum check, optional rounding to 1000 applied to a local copy, a check
    ''' that the rider does not exceed the base sum assured, then the cap check; the text is written
    ''' back only when every check passes.
    ''' </summary>
    Private Function ValidateRiders(ByRef txtRider As System.Windows.Forms.TextBox, ByVal strRiderName As String) As Boolean
        Dim intRiderMaxSA As Double
        Dim i As Integer
        Dim dblSA As Double
        dblSA = Double.Parse(txtRider.Text)
        If dblSA < intMinRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinRiderSA, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        i = Double.Parse(txtRider.Text) Mod 1000
        If i > 0 And i < 500 Then
            ' Unlike ValidateBaseSA, Cancel does not fail validation; the unrounded amount simply
            ' goes on to the remaining checks.
            If (MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - i) _
                   & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                dblSA = dblSA - i
            End If
        ElseIf i >= 500 Then
            If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - i + 1000) _
                   & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                dblSA = dblSA - i + 1000
            End If
        End If

        If dblSA > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateRiders = True
        End If

        ' The second rider is identified by its control name and gets the fixed 1000000 cap; any
        ' other box uses intMaxRiderSA.
        If txtRider.Name = "txtFRDRiderSA2" Then
            intRiderMaxSA = 1000000
        Else
            intRiderMaxSA = intMaxRiderSA
        End If
        If dblSA > intRiderMaxSA Then
            MessageBox.Show(strRiderName & " Cannot exceed " & intRiderMaxSA, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateRiders = True
            txtRider.Text = dblSA.ToString
        End If

    End Function

    ''' <summary>
    ''' The matrix column encodes the riders: 1 none, 2 rider 1 only, 3 rider 2 only, 4 both (the
    ''' last test overrides the other two). The row is the age, and the lookup gives a multiplier.
    ''' Passing requires sum assured at most premium times that multiplier, e.g. premium 100000 with
    ''' multiplier 10 allows up to 1000000.
    ''' </summary>
    Private Function CheckSustainability() As Boolean
        Dim intCase As Integer = 1
        If chkFRDRider2.Checked = True Then intCase = 3
        If chkFRDRider1.Checked = True Then intCase = 2
        If chkFRDRider1.Checked = True And chkFRDRider2.Checked = True Then intCase = 4

        objParameterToRead = New EBIParameters
        If Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODSinglePremium.Text) * objParameterToRead.getValueLookUp("SKSP_SustainabilityMatrix", intCase, Integer.Parse(Age)) Then
            Return True
        Else
            CheckSustainability = False
            MessageBox.Show("Sum Assured is not sustainable", StrProductName)
        End If
    End Function

    ''' <summary>
    ''' A premium below intMinAP is reset to the rounded minimum, which fires TextChanged and resets
    ''' the sum assured to five times it, and False is returned.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        Dim i As Integer
        Dim dblAP As Double
        ValidateModalPremium = True
        dblAP = intMinAP
        If Double.Parse(txtPODSinglePremium.Text) < dblAP Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & dblAP, StrProductName)
            txtPODSinglePremium.Text = Math.Round(dblAP).ToString
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only one problem is reported per call: the entry age is checked first and reset to its
    ''' minimum, then the maturity age is reset to its maximum. The term is recomputed as maturity
    ''' minus entry, e.g. 22 - 2 = 20, only when both ages are valid, and checked riders then get
    ''' refreshed terms.
    ''' </summary>
    Private Sub ValidateChildAge()
        If Integer.Parse(txtPODAgeofChildEntry.Text) < intChildMinEntryAge Or Integer.Parse(txtPODAgeofChildEntry.Text) > intChildMaxEntryAge Then
            MessageBox.Show("Child's Age at Entry should be between " & intChildMinEntryAge & " & " & intChildMaxEntryAge, StrProductName)
            txtPODAgeofChildEntry.Text = intChildMinEntryAge
        ElseIf Integer.Parse(txtPODAgeofChildMaturity.Text) < intChildMinExitAge Or Integer.Parse(txtPODAgeofChildMaturity.Text) > intChildMaxExitAge Then
            MessageBox.Show("Child's Age at Maturity should be between " & intChildMinExitAge & " & " & intChildMaxExitAge, StrProductName)
            txtPODAgeofChildMaturity.Text = intChildMaxExitAge
        Else
            txtPODTermOfIllustration.Text = (Integer.Parse(txtPODAgeofChildMaturity.Text) - Integer.Parse(txtPODAgeofChildEntry.Text)).ToString
            If chkFRDRider1.Checked Then txtFRDRiderTerm1.Text = PopulateRiderTerm()
            If chkFRDRider2.Checked Then txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If
    End Sub

    ''' <summary>
    ''' Shared by many boxes; sender is late-bound, so any control with a Text property works, and
    ''' an emptied box is set back to 0.
    ''' </summary>
    Private Sub PutZeroForEmptyString(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAgeofChildMaturity.TextChanged, txtPODAgeofChildEntry.TextChanged, txtFRDRiderSA2.TextChanged, txtFRDRiderSA1.TextChanged, txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDRICH.TextChanged, txtFRDMultiplier.TextChanged
        If String.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Shared numeric key filter for the child-age, life-assured and fund boxes.
    ''' </summary>
    Private Sub InputOnlyNumber(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODAgeofChildMaturity.KeyPress, txtPODAgeofChildEntry.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub txtPODAgeofChildEntry_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAgeofChildEntry.Validated
        ValidateChildAge()
    End Sub

    Private Sub txtPODAgeofChildMaturity_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAgeofChildMaturity.Validated
        ValidateChildAge()
    End Sub

    Private Sub txtPODSinglePremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.Validated
        ValidateModalPremium()
    End Sub

    ''' <summary>
    ''' The base product calls this when the term basis changes; here it only re-checks rider
    ''' eligibility against the current age.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()
    End Sub

    ''' <summary>
    ''' Generation stops if validation fails or if ShowPopUp reports something pending, which moves
    ''' focus to the parent's combo; the report is produced only when EBI_Generate sets bComplete.
    ''' </summary>
    Private Sub btnSKNULSPGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSKNULSPGenerateEBI.Click
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            If bComplete Then
                CReport("SKULSP")
            End If
            Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Builds the quick premium estimate through the shared QPE routine using the ULIP report file.
    ''' </summary>
    Private Sub btnSKNULSPGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSKNULSPGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

#End Region

#End Region

End Class

#End Region
