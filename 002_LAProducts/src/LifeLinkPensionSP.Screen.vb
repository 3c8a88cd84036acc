' Runs the entry screen for a single pension product. The Load handler fills the drop-downs, fixes
' the illustration term at 10 years and shows the vesting age as age plus ten. It also sets a
' default modal premium and reloads saved data when the product form is tagged "Edit". Changes to
' payment mode and modal premium go through UpDatePremiumAmount, which recomputes the annual and
' first-premium boxes. Marital status and the annuity radio buttons decide which spouse-age and
' guarantee controls are enabled. ValidateInputData must pass before the EBI button generates the
' report, and top-up years are edited in a separate dialog held in frmtopup_LLPSP.
Imports System.Windows.Forms
Partial Public Class LifeLinkPensionSP
    Inherits Product

#Region "Global Decleration"
#End Region

    ''' <summary>
    ''' Order matters here: selecting payment mode index 0 raises SelectedIndexChanged before the
    ''' default premium is set, so the empty premium box is first turned into 0; setting the 200000
    ''' default afterwards raises TextChanged and recomputes again.
    ''' </summary>
    Private Sub LifeLinkPensionSP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objParameterToRead = New EBIParameters()
        btnDelete.Visible = blnShowDeleteButton
        lblFRDMain.Visible = False
        lblFRDinfo1.Visible = True

        ' Paired with the later chkFRDRGF.Visible = flgRGF, which hides the RGF checkbox.
        flgRGF = False

        '==========================================================================
        'Populate DropDown
        cmbSalesChannel.Items.Clear()
        ' Which channel list appears depends on B_OBTERO_SaleChannel.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            ' We need to Add the channels present in actual drop down shown to CSC
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If
        ' Runs UpdateLASection only when blnSetData is set.
        If blnSetData Then
            UpdateLASection()
        End If
        '==========================================================================
        'POD
        cmbPODTermofIllustration.Items.Clear()
        ' The term list holds the single value 10; PopulateTerm rebuilds the same list and then
        ' disables it.
        cmbPODTermofIllustration.Items.Add(10)
        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
        '==================================================================================
        cmbPODVestingAge.Items.Clear()
        ' The vesting age is shown as text, with an empty item list and the box disabled, so it is
        ' display only; for age 45 it shows 55.
        cmbPODVestingAge.Text = Age + 10
        cmbPODVestingAge.Enabled = False
        '=======================================================================================
        'FRD
        Dim i As Integer
        ' Spouse ages 20 to 99, 80 entries, so index 0 is age 20.
        For i = 20 To 99
            cmbFRDSpouseAge.Items.Add(i)
        Next
        PopulateTerm()
        '=================================================================================
        cmbPODPortfolioStratergy.Visible = False
        cmbPODPortfolioStratergy.SelectedIndex = 0

        cmbFRDFrequencyofPension.SelectedIndex = 0
        ' Only the payment-mode list receives blnShowDeleteButton, so its contents can differ
        ' between the base screen and the screen that shows the delete button.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' Raises cmbPODPaymentMode_SelectedIndexChanged, which recomputes premiums and, when the
        ' delete button is hidden, records the mode in BaseProdPaymentMode.
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof)
        cmbSalesChannel.SelectedIndex = 0
        ' Raises TextChanged, so the annual and first-premium boxes are filled; with Yearly as the
        ' first mode, both become 200000.
        txtPODModalPremium.Text = "200000"
        '=======================================================================
        chkFRDRGF.Visible = flgRGF
        '=======================================================================
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
        '=======================================================================
    End Sub

    Public Overrides Sub MaritalChange()
        ' Joint options are disabled on every change and cleared when the status is not married,
        ' so an applicant who is not married can never keep a joint annuity.
        If UCase(MaritalStatus) <> "MARRIED" Then
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
        End If
        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        If UCase(MaritalStatus) = "MARRIED" Then
            optFRDAnnuityJointWRPP.Enabled = True
            optFRDAnnuityJointWoRPP.Enabled = True
            ' Spouse age becomes editable only when a joint option is already checked, not merely
            ' when the applicant is married.
            If optFRDAnnuityJointWoRPP.Checked = True Or optFRDAnnuityJointWRPP.Checked = True Then
                cmbFRDSpouseAge.Enabled = True
                lblFRDSpouseAge.Enabled = True
            End If
        End If
        ' Falls back to Life with RPP when no annuity option is checked, so validation never sees
        ' an empty choice after a marital change.
        If optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            optFRDAnnuityLifeWRPP.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by the joint and guaranteed option handlers: it first disables the dependent
    ''' controls, then re-enables spouse age for either joint option and the guarantee-years list
    ''' for the guaranteed option.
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

    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWoRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged
        AnnuityChange()
    End Sub


    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click

        Dim intYear As Integer
        Dim intTopupYear As Integer
        ' The dialog is built once and kept between clicks, so top-up entries survive reopening
        ' until the dialog sets CloseMe.
        If IsNothing(frmtopup_LLPSP) Then
            frmtopup_LLPSP = New frmTopUpNew
            frmtopup_LLPSP.CloseMe = False
        End If
            frmtopup_LLPSP.ProductTerm = txtPODTermOfIllustration.Text
            frmtopup_LLPSP.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_LLPSP.PensionProduct = True
            Dim RTUIndex As Integer
            ' For each of the 10 top-up year combos, the previous year is turned into an index
            ' (year minus 1), the list is rebuilt as 1 to term, and the selection is restored
            ' within range. For example, "7" with term 10 gives index 6. Empty text gives Val 0
            ' and index -1, which Math.Min keeps as -1, so nothing is selected. RTUIndex lives
            ' outside the loop, so a combo with no items reuses the preceding combo's index,
            ' starting from 0.
            For intTopupYear = 1 To 10
                If frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).Items.Count > 0 Then
                    RTUIndex = CInt(Val(frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).Text)) - 1
                End If
                frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).Items.Clear()
                ' Integer.Parse throws if the term box is not a whole number.
                For intYear = 1 To Integer.Parse(txtPODTermOfIllustration.Text)
                    frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).Items.Add(intYear)
                Next
                frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).SelectedIndex = Math.Min(RTUIndex, frmtopup_LLPSP.GetRequiredTopUp_YearCombo(intTopupYear).Items.Count - 1)
            Next

        frmtopup_LLPSP.ShowDialog()
        ' White marks a saved top-up and gray marks a discarded one.
        If frmtopup_LLPSP.SavedSuccessfully Then
            btnTopUp.BackColor = Color.White
        End If
        ' Disposing and clearing the reference makes the next click build a fresh dialog with
        ' empty entries.
        If frmtopup_LLPSP.CloseMe = True Then
            frmtopup_LLPSP.Dispose()
            frmtopup_LLPSP = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

    Private Sub UpDatePremiumAmount()
        ' ECS city is shown only for Monthly-ECS, and the first city is chosen when none is
        ' selected, so validation can see a value.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' Annual premium is modal times payments per year, and first premium is a fixed count of
        ' modal instalments. Modal 10000 gives: Yearly 10000/10000; Half-Yearly 20000/10000;
        ' Monthly cash, cheque or draft 120000/40000 (four months); any other mode, such as
        ' Monthly-ECS, 120000/20000 (two months).
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is stored for the base product only when the delete button is hidden;
        ' UpdateMode later restores it.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = Me.cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty box is replaced with 0 before parsing; that assignment itself raises
        ' TextChanged, so premiums are recomputed twice.
        If String.Equals(Me.txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
        UpDatePremiumAmount()
        ' BaseProdPaymentMode is read back by UpdateMode to decide whether the ECS city is locked.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Setting the text re-enters this handler with "0", so Double.Parse below never sees an
        ' empty string from a cleared box.
        If String.Equals(Me.txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
        UpDatePremiumAmount()
    End Sub

    Private Sub SA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtFRDMoneyMarket.TextChanged, txtFRDOpportunity.TextChanged, txtFRDIncome.TextChanged, txtFRDMulticapBal.TextChanged, txtFRDMulticapGrowth.TextChanged, txtFRDBlueChip.TextChanged, txtFRDFlexiBal.TextChanged

        ' Accesses Text late-bound on sender, so a cleared fund box is refilled with 0 instead of
        ' staying empty.
        If Object.Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' The key is dropped when onlynumber returns True, because Handled suppresses the
        ' character.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtFRDFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDFlexiBal.KeyPress, txtFRDOpportunity.KeyPress, txtFRDBlueChip.KeyPress, txtFRDMoneyMarket.KeyPress, txtFRDIncome.KeyPress, txtFRDMulticapBal.KeyPress, txtFRDMulticapGrowth.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub LifeTimePensionSP_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Releases the parameter reader created in Load.
        objParameterToRead = Nothing
    End Sub

#Region "Validator Function"
    ''' <summary>
    ''' Each check shows its message, usually focuses the offending control, and returns at the
    ''' first failure. A True result from ValidateBasicInput counts as failure here. The age limits
    ''' are inclusive: Age equal to intMinAge or intMaxAge passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        If objFrmProduct.ValidateBasicInput Then
            Return False
        ElseIf Age > intMaxAge Then
            MessageBox.Show("Invalid Age, valid range is " & intMinAge & " - " & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < intMinAge Then
            MessageBox.Show("Invalid Age, valid range is " & intMinAge & " - " & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = (-1) Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf txtPODTermOfIllustration.Text = "" Then
            MessageBox.Show("Please select the term of Illustration", StrProductName, MessageBoxButtons.OK)
            ' A missing term focuses the vesting-age box, from which the term is derived.
            cmbPODVestingAge.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf cmbFRDFrequencyofPension.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Frequency of Pension", StrProductName, MessageBoxButtons.OK)
            cmbFRDFrequencyofPension.Focus()
            Return False
        ElseIf optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            MessageBox.Show("Please select any one Annuity option", StrProductName)
            optFRDAnnuityLifeWoRPP.Focus()
            Return False
        ElseIf optFRDAnnuityLifeGuarented.Checked = True And cmbFRDAnnuityLifeGuarented.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Annuity Year", StrProductName)
            cmbFRDAnnuityLifeGuarented.Focus()
            Return False
        ElseIf (optFRDAnnuityJointWoRPP.Checked = True Or optFRDAnnuityJointWRPP.Checked = True) And cmbFRDSpouseAge.SelectedIndex = -1 Then
            MessageBox.Show("Please select Spouse's Age", StrProductName)
            cmbFRDSpouseAge.Focus()
            Return False
        ElseIf Not ValidateFunds7(txtFRDBlueChip, txtFRDFlexiBal, txtFRDIncome, txtFRDMoneyMarket, txtFRDMulticapBal, txtFRDMulticapGrowth, txtFRDOpportunity, StrProductName) Then
            Return False
        ElseIf Not ValidateModalPremium() Then
            Return False
        ElseIf Not ValidatePremium() Then
            Return False
        ElseIf Not ValidateBaseSA() Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Despite the names, these limits are compared with the modal premium, not the annual one.
    ''' Yearly allows intMinPremium to 999999999. Half-Yearly allows 7500 to
    ''' Math.Round(499999999.5), which rounds half to even and gives 500000000. Every other mode
    ''' allows 1250 to 83333333 (999999999/12 = 83333333.25 rounded).
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        Dim MinAnnualPremium As Double = intMinPremium
        Dim MaxAnnualPremium As Double = 999999999

        Select Case (cmbPODPaymentMode.Text)
            Case "Yearly"

            Case "Half-Yearly"
                MinAnnualPremium = 7500
                MaxAnnualPremium = Math.Round(MaxAnnualPremium / 2)
            Case Else
                MinAnnualPremium = 1250
                MaxAnnualPremium = Math.Round(MaxAnnualPremium / 12)
        End Select

        Dim Result As Boolean = True
        If Double.Parse(txtPODModalPremium.Text) < MinAnnualPremium Then
            MessageBox.Show("Premium can not be less than " & MinAnnualPremium, StrProductName, MessageBoxButtons.OK)
            Result = False
        ElseIf Double.Parse(txtPODModalPremium.Text) > MaxAnnualPremium Then
            MessageBox.Show("Premium can not be greater than " & MaxAnnualPremium, StrProductName, MessageBoxButtons.OK)
            Result = False
        End If
        Return Result

    End Function
    Private Function ValidatePremium() As Boolean
        Dim Result As Boolean = True
        ' Mod 1 leaves only the fractional part, so 12000.5 fails and 12000 passes.
        If (Double.Parse(txtPODAnnualPremium.Text) Mod 1 > 0) Then
            MessageBox.Show("The Annual Premium should be in multiples of 1", StrProductName, MessageBoxButtons.OK)
            Result = False
        End If
        Return Result
    End Function
#End Region

#Region "Generate QPE & EBI"
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Hands the product form and report path to QPE.
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
#End Region

#Region "Load LA Section"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Copies AppNo for the report before ChangeInLASection reacts to the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
#End Region

    ''' <summary>
    ''' The term is always 10 here, and the vesting age is redrawn as age plus that term, again
    ''' display only and disabled.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

        txtPODTermOfIllustration.Text = 10
        cmbPODVestingAge.Items.Clear()
        cmbPODVestingAge.Text = Age + txtPODTermOfIllustration.Text
        cmbPODVestingAge.Enabled = False

        Dim intYear As Integer

        Dim strPrevSelection As String = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()
        ' The loop runs once, so the list holds only 10.
        For intYear = 10 To 10
            cmbPODTermofIllustration.Items.Add(intYear)
        Next
        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
        cmbPODTermofIllustration.Enabled = False

    End Sub
    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODVestingAge.SelectedIndexChanged

        If Age <> 0 And Not cmbPODVestingAge.SelectedIndex = -1 Then
            ' Derives the term as vesting age minus age; vesting 60 at age 45 gives 15.
            txtPODTermOfIllustration.Text = (Integer.Parse(cmbPODVestingAge.Text) - Integer.Parse(Age)).ToString
        End If

    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' After leaving the payment-mode or city box, the parent form propagates the mode, but
        ' only from the base screen where the delete button is hidden.
        If Not blnShowDeleteButton Then
            Me.objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the pay-mode list and maps the old index through SetPayModeIndex, because the list
    ''' contents can change with blnShowDeleteButton. When the base product pays Monthly-ECS, this
    ''' screen's city is forced to the base city and locked.
    ''' </summary>
    Public Sub UpdateMode()
        Dim fltSelectedPayMode As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(fltSelectedPayMode)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
#Region "Arrange Funds"

    Private Sub ArrangeFunds()

    End Sub

#End Region

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation. When ShowPopUp returns True, generation is skipped
        ' and focus moves to the parent's popup.
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                ' The wait cursor covers both EBI_Generate and the "LLPSP" report.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("LLPSP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Function CheckSustainability() As Boolean
        Dim dblPremiumRate As Double
        Dim dblRP As Double
        Dim objParameterToRead As New EBIParameters
        Dim intDbOption2 As Integer = 1

        objParameterToRead = Nothing
    End Function

    Public Function GetValueFromSustainabilityMatrix(ByVal iage As Integer, ByVal icol As Integer) As Integer
        Dim objParameterToRead As New EBIParameters
        ' Age and column are narrowed to Int16, so values above 32767 throw an OverflowException.
        ' The table value is rounded half to even before being returned as an Integer.
        GetValueFromSustainabilityMatrix = Math.Round(objParameterToRead.getValueForDArray("PRLP_SustainabilityMatrix", CType(iage, Int16), CType(icol, Int16)))
        Exit Function

    End Function

    ''' <summary>
    ''' Returns 0 when no dialog exists. It reads the key "TopUpSumAssured" plus the year, for
    ''' example "TopUpSumAssured3", and also returns 0 when that entry is Nothing, because the
    ''' function value is then never assigned.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_LLPSP) Then
            TheTopUpSumAssured = 0
        ElseIf Not IsNothing(frmtopup_LLPSP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            TheTopUpSumAssured = Double.Parse(frmtopup_LLPSP.GetDesiredData("TopUpSumAssured" & YearNo))
        End If
    End Function

    ''' <summary>
    ''' Returns the modal premium only in months when a payment falls due, and 0 otherwise; the
    ''' comparison ignores case. Yearly or annual pays in months 1, 13, 25 (intMonth Mod 12 = 1), so
    ''' month 12 gives 0. Half-yearly pays in months 1, 7, 13. Any mode starting with "MONTHLY" pays
    ''' every month. Any other frequency returns 0.
    ''' </summary>
    Public Function GetAnnualPremium_LTPM(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And ((intMonth Mod 12) = 1) Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And ((intMonth Mod 6) = 1) Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If
        Return 0
    End Function

End Class
