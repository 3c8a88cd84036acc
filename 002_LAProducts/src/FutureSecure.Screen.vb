' Drives the FutureSecure product screen: it loads limits from the EBI parameter store when the
' form loads, fills the dropdowns, validates the life-assured (LA) section and derives rider
' coverage terms and ages. Load must run first, because it fills the Sum Assured, age and
' rider-entry-age fields that EDRiders, chkFRDRider_CheckedChanged and the validation handlers
' later compare against. The LA values go into the shared Common module once, guarded by
' Common.blnSetData, and Load reads that same flag to decide whether to restore the section. iTerm
' and iAge are class fields that PoPulateRiderTerms and ExtendedTerm overwrite from the term combo
' and Age, so whichever ran last decides their values.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class FutureSecure
    Inherits Product

    ''' <summary>
    ''' Backed by blnShowDeleteButton and read only inside Load, where it sets btnDelete's
    ''' visibility and is passed to the regular-premium pay-mode dropdown, so it has to be set
    ''' before the form is shown.
    ''' </summary>
    Property ShowDeleteButton() As Object
        Get
            Return Me.blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            Me.blnShowDeleteButton = Value
        End Set
    End Property
#Region " INDIVIDUAL DECLARATIONS"

    ''' <summary>
    ''' Holds a premium multiplier rather than a rate: Load stores 1 minus the FS_StaffDiscount
    ''' parameter, so a parameter of 0.05 is kept as 0.95.
    ''' </summary>
    Dim dStaffDiscount As Double
#End Region

#Region "LA SECTION"
    ''' <summary>
    ''' Copies the LA section into Common only the first time it is called; once Common.blnSetData
    ''' is True, later edits are not written again until something else clears the flag.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee

            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows one message box and
    ''' leaves through Exit Function with the Boolean result still at its default of False; True is
    ''' returned only when every check passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnProceed As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnProceed = False
            Exit Function
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnProceed = False
            Exit Function
        End If
        Return (blnProceed)

    End Function


    ''' <summary>
    ''' Setting e.Handled to True makes WinForms drop the keystroke, so the return value of
    ''' onlynumber for the character code decides which keys reach the four numeric boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress,
        txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim lngasc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(lngasc)
    End Sub

    ''' <summary>
    ''' Deleting is handed to the owning product form, which receives this screen's Name to identify
    ''' which screen to remove.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The PQS report copy of the application number is refreshed on every keystroke, before
    ''' ChangeInLASection runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress with the same logic, so both run on
    ''' each key and both assign e.Handled from onlynumber.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress,
        txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim lngasc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(lngasc)
    End Sub

#End Region

#Region " MISCELLANEOUS FUNCTIONS"


#End Region

#Region " POD SECTION"

#End Region

#Region " RIDER SECTION"

#End Region

    ''' <summary>
    ''' LoadComplete is held False for the whole setup and set True just before Set_AnnualPremium,
    ''' so the premium is first computed only after every limit and control has been filled.
    ''' </summary>
    Private Sub FutureSecure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        ' The parameter reader lives only for the duration of Load and is released at the end, so
        ' every product limit must be read here.
        objParameterToRead = New EBIParameters
        If Common.blnSetData Then
            UpdateLASection()
        End If
        cmbSalesChannel.Items.Clear()
        ' The sales-channel list depends on Common.B_OBTERO_SaleChannel; whichever list is loaded,
        ' index 0 is selected near the end of Load.
        If Not Common.B_OBTERO_SaleChannel Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        dStaffDiscount = objParameterToRead.getValueForSArray("FS_StaffDiscount", 0)
        dStaffDiscount = 1 - dStaffDiscount
        ' The maximum Sum Assured is fixed here and not read from the parameter store, unlike the
        ' minimum that follows.
        dMaxSA = 99999999

        dMinSA = objParameterToRead.getValueForSArray("FS_MinSumAssured", 0)
        dMinADBRSA = objParameterToRead.getValueForSArray("FS_MinSumAssuredADBR", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("FS_MaxSumAssuredADBR", 0)
        dMinIBRSA = objParameterToRead.getValueForSArray("FS_MinSumAssuredIBR", 0)
        dMaxIBRSA = objParameterToRead.getValueForSArray("FS_MaxSumAssuredIBR", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("FS_MinSumAssuredCIBR", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("FS_MaxSumAssuredCIBR", 0)

        iMaxVestingAge = objParameterToRead.getValueForSArray("FS_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("FS_MinVestingAge", 0)

        iMinTerm = objParameterToRead.getValueForSArray("FS_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("FS_MaxTerm", 0)

        iMaxAge = objParameterToRead.getValueForSArray("FS_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("FS_MinApplicantAge", 0)
        intMinAP = objParameterToRead.getValueForSArray("FS_MinAP", 0)

        intMinADBRRiderEntryAge = objParameterToRead.getValueForSArray("FS_MinAgeForADBRRiders", 0)
        ' Only the minimum rider entry ages come from parameters; each maximum is hard-coded to
        ' 55, and EDRiders and the checkbox handler compare ages against these pairs.
        intMaxADBRRiderEntryAge = 55

        intMinIBRRiderEntryAge = objParameterToRead.getValueForSArray("FS_MinAgeForIBRRiders", 0)
        intMaxIBRRiderEntryAge = 55

        intMinCIBRRiderEntryAge = objParameterToRead.getValueForSArray("FS_MinAgeForCIBR", 0)
        intMaxCIBRRiderEntryAge = 55
        ' The regular-premium mode list gets blnShowDeleteButton as its third argument, while
        ' every other dropdown passes True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        Me.cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        ' The index is the day of the month minus one, so on the 15th index 14 is selected.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now()) - 1
        ' Now is formatted to a "dd/MMMM/yyyy" string, which DatePart turns back into a date to
        ' take the month; March gives 3 and selects index 2.
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy")) - 1
        ' From April onward only the current year is offered; in January to March both the current
        ' year Y and Y-1 are added, with Y selected.
        If DatePart("m", Now()) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now()))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now()))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now()) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        ' Sets a default base Sum Assured and calls the rider checkbox handler directly so the
        ' rider fields reflect the current checkbox states before rider 1 copies the base Sum
        ' Assured and takes its term and end age from iTerm and Age.
        Me.txtPODSumAssured.Text = "225000"
        Me.chkFRDRider_CheckedChanged(sender, e)
        Me.txtFRDRiderSumAssured1.Text = Me.txtPODSumAssured.Text
        Me.txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        Me.txtFRDRiderCoverageAge1.Text = (iTerm + CInt(Age)).ToString
        cmbSalesChannel.SelectedIndex = 0
        LoadComplete = True
        Set_AnnualPremium()
        objParameterToRead = Nothing
    End Sub
    ''' <summary>
    ''' Rider 1 always shows the illustration term and iTerm + iAge; riders 2 to 4 start at "N.A at
    ''' this age" below age 18 or at 0 otherwise, and are then filled only if their box is checked.
    ''' </summary>
    Private Sub PoPulateRiderTerms()
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Term", StrProductName)
        Else
            Dim BaseAge As Integer
            iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
            iAge = Age
            ' BaseAge comes from ageCalculation on the date of birth, while iAge is the Age
            ' property, and the 65-year cap tests below use both.
            BaseAge = ageCalculation(DateOfBirth)
            If iAge < 18 Then
                txtFRDRiderCoverageTerm2.Text = "N.A at this age"
                txtFRDRiderCoverageTerm3.Text = "N.A at this age"
                txtFRDRiderCoverageTerm4.Text = "N.A at this age"
                txtFRDRiderCoverageAge2.Text = "N.A at this age"
                txtFRDRiderCoverageAge3.Text = "N.A at this age"
                txtFRDRiderCoverageAge4.Text = "N.A at this age"
            Else
                txtFRDRiderCoverageTerm2.Text = 0
                txtFRDRiderCoverageTerm3.Text = 0
                txtFRDRiderCoverageTerm4.Text = 0
                txtFRDRiderCoverageAge2.Text = 0
                txtFRDRiderCoverageAge3.Text = 0
                txtFRDRiderCoverageAge4.Text = 0
            End If
            If cmbPODTermofIllustration.SelectedIndex <> -1 Then
                iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
                txtFRDRiderCoverageTerm1.Text = iTerm
                txtFRDRiderCoverageAge1.Text = (iTerm + iAge)
                If chkFRDRider1.Checked Then
                    If iAge > 65 Then
                        txtFRDRiderCoverageTerm1.Text = "OverAged"
                    End If
                End If
                ' Rider 2 term: at Age 55 or under, the full term is kept while BaseAge + term
                ' stays at or under 65, otherwise it is cut to 65 - iAge; with age 40 and a
                ' 30-year term, 70 exceeds 65, so 25 is shown.
                If chkFRDRider2.Checked Then
                    If iAge <= 55 Then
                        If (BaseAge + iTerm) <= 65 Then
                            txtFRDRiderCoverageTerm2.Text = iTerm
                        Else
                            txtFRDRiderCoverageTerm2.Text = 65 - iAge
                        End If
                    Else
                        txtFRDRiderCoverageTerm2.Text = "N.A at this age"
                    End If

                    ' Val reads a blank or non-numeric box as 0; unchecking
                    ' the rider resets the text to "0".
                    If Val(Me.txtFRDRiderSumAssured2.Text) = 0 Then
                        Me.txtFRDRiderCoverageAge2.Text = "0"
                    Else
                        ' Coverage end age is either the term plus the lower iAge, the term plus
                        ' BaseAge, or capped at 65, since BaseAge + (65 - BaseAge) is always 65;
                        ' age 40 (both ages) with a 20-year term gives 60.
                        If iAge < 18 Or iAge > 55 Then
                            txtFRDRiderCoverageAge2.Text = "NA"
                        ElseIf (BaseAge + iTerm) <= 65 Then
                            If iAge + iTerm <= 65 And iAge < BaseAge Then
                                txtFRDRiderCoverageAge2.Text = iTerm + iAge

                            Else
                                txtFRDRiderCoverageAge2.Text = iTerm + BaseAge
                            End If
                        Else
                            txtFRDRiderCoverageAge2.Text = BaseAge + (65 - BaseAge)
                        End If
                    End If
                End If

                ' Rider 3 allows a term up to iAge 60, but its coverage age below still shows "NA"
                ' above 55.
                If chkFRDRider3.Checked Then
                    If iAge <= 60 Then
                        If (BaseAge + iTerm) <= 65 Then
                            txtFRDRiderCoverageTerm3.Text = iTerm
                        Else
                            txtFRDRiderCoverageTerm3.Text = 65 - iAge
                        End If
                    Else
                        txtFRDRiderCoverageTerm3.Text = "N.A at this age"
                    End If
                    If Val(Me.txtFRDRiderSumAssured3.Text) = 0 Then
                        Me.txtFRDRiderCoverageAge3.Text = 0
                    Else
                        If iAge < 18 Or iAge > 55 Then
                            txtFRDRiderCoverageAge3.Text = "NA"
                        ElseIf (BaseAge + iTerm) <= 65 Then
                            If iAge + iTerm <= 65 And iAge < BaseAge Then
                                txtFRDRiderCoverageAge3.Text = iTerm + iAge

                            Else
                                txtFRDRiderCoverageAge3.Text = iTerm + BaseAge
                            End If
                        Else
                            txtFRDRiderCoverageAge3.Text = BaseAge + (65 - BaseAge)
                        End If
                    End If
                End If
                ' Rider 4 uses the 18 to 55 band for its term as well as its coverage age, with
                ' the same 65 cap on BaseAge + term.
                Dim TotalAge As Integer = BaseAge + iTerm
                If chkFRDRider4.Checked Then
                    If iAge < 18 Or iAge > 55 Then
                        txtFRDRiderCoverageTerm4.Text = "NA at this age"
                    ElseIf TotalAge <= 65 Then
                        txtFRDRiderCoverageTerm4.Text = iTerm
                    Else
                        txtFRDRiderCoverageTerm4.Text = 65 - iAge
                    End If
                    If Val(Me.txtFRDRiderSumAssured4.Text) = 0 Then
                        Me.txtFRDRiderCoverageAge4.Text = "0"
                    Else
                        If iAge < 18 Or iAge > 55 Then
                            txtFRDRiderCoverageAge4.Text = "NA"
                        ElseIf (BaseAge + iTerm) <= 65 Then
                            If iAge + iTerm <= 65 And iAge < BaseAge Then
                                txtFRDRiderCoverageAge4.Text = iTerm + iAge

                            Else
                                txtFRDRiderCoverageAge4.Text = iTerm + BaseAge
                            End If
                        Else
                            txtFRDRiderCoverageAge4.Text = BaseAge + (65 - BaseAge)
                        End If
                    End If
                End If
            Else
                txtFRDRiderCoverageTerm2.Text = ""
                txtFRDRiderCoverageTerm3.Text = ""
                txtFRDRiderCoverageTerm4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Worked values: age 50 with a 20-year term gives 15 - 20 = -5, so 15 is returned; age 30 with
    ''' a 20-year term totals 50, so 20 is returned; age 40 with a 20-year term gives (65 - 40) - 20
    ''' = 5.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Age
        If (65 - iAge) - iTerm < 0 Then
            'Max FRD cannot be greater than 65. So if the age is greater than 65 then
            'the vesting age is set to 65 else set as given in the illustration
            Return 65 - iAge
        Else
            If (iTerm + iAge <= 55) Then
                'Max FRD cannot be greater than 55
                Return iTerm
            Else
                Return (65 - iAge) - iTerm
            End If
        End If
    End Function

    ''' <summary>
    ''' The entry age for rider checks is the date-of-birth age when that exceeds the ADBR maximum,
    ''' otherwise the Age property; disabling a rider also unchecks it, which raises CheckedChanged
    ''' and resets its fields to "0".
    ''' </summary>
    Private Sub EDRiders()
        Dim temp As Integer

        temp = ageCalculation(DateOfBirth)
        If temp <= intMaxADBRRiderEntryAge Then
            temp = Age
        End If

        'ADBR Age Check
        If Integer.Parse(temp) >= intMinADBRRiderEntryAge And Integer.Parse(temp) <= intMaxADBRRiderEntryAge Then
            chkFRDRider2.Enabled = True
        Else
            chkFRDRider2.Enabled = False
            chkFRDRider2.Checked = False
        End If

        'IBR Age Check
        If Integer.Parse(temp) >= intMinIBRRiderEntryAge And Integer.Parse(temp) <= intMaxIBRRiderEntryAge Then
            chkFRDRider3.Enabled = True
        Else
            chkFRDRider3.Enabled = False
            chkFRDRider3.Checked = False
        End If
        ' A blank base Sum Assured is set to "0" so that the Integer.Parse in the CIBR check
        ' cannot fail on an empty string.
        If Me.txtPODSumAssured.Text = "" Then
            Me.txtPODSumAssured.Text = 0
        End If

        'CIBR age Check
        If Integer.Parse(temp) >= intMinCIBRRiderEntryAge And Integer.Parse(temp) <= intMaxCIBRRiderEntryAge And (Integer.Parse(Me.txtPODSumAssured.Text) <= dMaxCIRSA) Then
            chkFRDRider4.Enabled = True
        Else
            chkFRDRider4.Enabled = False
            chkFRDRider4.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three checkboxes, so every change re-applies all three blocks, and
    ''' each unchecked rider is reset to "0" and taken out of the tab order again.
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged, _
        chkFRDRider3.CheckedChanged, chkFRDRider4.CheckedChanged
        ' A checked rider becomes editable only when Age is inside its entry band; outside the
        ' band the box stays checked but its Sum Assured remains as it was.
        If Me.chkFRDRider2.Checked Then
            If Age >= intMinADBRRiderEntryAge And Age <= intMaxADBRRiderEntryAge Then
                Me.txtFRDRiderSumAssured2.ReadOnly = False
                Me.txtFRDRiderSumAssured2.TabStop = True
            End If
        Else
            Me.txtFRDRiderSumAssured2.ReadOnly = True
            Me.txtFRDRiderSumAssured2.Text = "0"
            Me.txtFRDRiderCoverageAge2.Text = "0"
            Me.txtFRDRiderCoverageTerm2.Text = "0"
            Me.txtFRDRiderSumAssured2.TabStop = False

        End If
        If Me.chkFRDRider3.Checked Then
            If Age >= intMinIBRRiderEntryAge And Age <= intMaxIBRRiderEntryAge Then
                Me.txtFRDRiderSumAssured3.ReadOnly = False
                Me.txtFRDRiderSumAssured3.TabStop = True
            End If
        Else
            Me.txtFRDRiderSumAssured3.ReadOnly = True
            Me.txtFRDRiderSumAssured3.Text = "0"
            Me.txtFRDRiderSumAssured3.TabStop = False
            txtFRDRiderCoverageAge3.Text = "0"
            txtFRDRiderCoverageTerm3.Text = "0"
        End If
        If Me.chkFRDRider4.Checked Then
            If Age >= intMinCIBRRiderEntryAge And Age <= intMaxCIBRRiderEntryAge Then
                ' Rider 4's Sum Assured stays read-only and mirrors the base Sum Assured, after
                ' which the premium is recalculated and upfront values reallocated.
                Me.txtFRDRiderSumAssured4.ReadOnly = True
                Me.txtFRDRiderSumAssured4.TabStop = True
                Me.txtFRDRiderSumAssured4.Text = Me.txtPODSumAssured.Text.ToString
                CalcPrem()
                AllocateUpfrontValues()
            End If
        Else
            Me.txtFRDRiderSumAssured4.ReadOnly = True
            Me.txtFRDRiderSumAssured4.Text = "0"
            Me.txtFRDRiderCoverageAge4.Text = "0"
            Me.txtFRDRiderCoverageTerm4.Text = "0"
            Me.txtFRDRiderSumAssured4.TabStop = False

        End If
    End Sub

    ''' <summary>
    ''' The rider is chosen by the sender's late-bound Name; because And does not short-circuit,
    ''' ValidateSA runs even when the rider is unchecked, but PopulateUpfront runs only when the box
    ''' is checked and ValidateSA returns True.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, _
        txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured4.Validated
        Dim x As Object = sender.Name
        If x = "txtFRDRiderSumAssured2" Then
            If chkFRDRider2.Checked And ValidateSA(sender, chkFRDRider2.Text) Then PopulateUpfront()
        ElseIf x = "txtFRDRiderSumAssured3" Then
            If chkFRDRider3.Checked And ValidateSA(sender, chkFRDRider3.Text) Then PopulateUpfront()
        ElseIf x = "txtFRDRiderSumAssured4" Then
            If chkFRDRider4.Checked And ValidateSA(sender, chkFRDRider4.Text) Then PopulateUpfront()
        End If
    End Sub
End Class
