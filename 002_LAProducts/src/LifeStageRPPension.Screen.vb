' Drives the data-entry screen for a pension product: it checks the life-assured details, fills
' the dropdowns, and works out the vesting-age list, the term, the annual premium and the first
' premium from the chosen payment mode. On load, age, term and premium limits are read from
' EBIParameters before any list or premium is calculated. After that, changes to the payment mode,
' modal premium or vesting age re-run UpDatePremiumAmount, PremiumPortfolio or the term
' calculation. When blnShowDeleteButton is False, the screen writes its payment mode and ECS city
' into the shared BaseProdPaymentMode and BaseProdECSCityIndex, and UpdateMode reads them back to
' lock the ECS city. ValidateInputData and Validate_LA stop at the first failed check and show one
' message.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports LAProducts.clsProductXMLCreator
Partial Public Class LifeStageRPPension
    Inherits Product


    ''' <summary>
    ''' Untyped property backed by blnShowDeleteButton; besides showing the delete button on load, a
    ''' False value lets this screen publish its payment mode and ECS city to shared state, and the
    ''' value is passed on to PopulatePayModeRP for the payment-mode list.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

    Public Sub SetLADetails()
        ' Copies the life-assured inputs into fields only once; later calls do nothing until
        ' blnSetData is cleared again.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex 'Address/PhotoP
            intIdentityProof = cmbLAIdentityProof.SelectedIndex    'Identity
            intIncomeProof = cmbLAIncomeProof.SelectedIndex          'Income
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' Blank TotalFPD is turned into 0 before parsing, so an empty box stores 0 rather than
            ' reaching Double.Parse as an empty string.
            dblTotalFPD = Double.Parse(IIf(String.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every edit of the application number refreshes the number kept for the PQS report and
        ' then calls ChangeInLASection.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Checks run in a fixed order and only the first failure is reported; for example,
        ' "1234567" (7 digits) fails the length check even if the pin code is also missing.
        Dim blnReturn As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnReturn = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnReturn = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnReturn = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnReturn = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnReturn = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnReturn = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnReturn = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnReturn = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnReturn = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnReturn = False
        End If
        Return blnReturn
    End Function

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' A True result from onlynumber sets e.Handled, which makes the text box drop the
        ' keystroke; the same rule covers all four life-assured boxes.
        e.Handled = onlynumber(keyAscii)
    End Sub

    Private Sub LifeStageRP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load order matters: limits must be read before PopulateTerm and the premium defaults use
        ' them, and edit-mode data is loaded last so it overwrites those defaults.
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New EBIParameters
        intMaxAge = objParameterToRead.getValueForSArray("LSP_MaxApplicantAge", 0)
        ' Minimum applicant age is fixed at 18, while every other limit comes from the parameter
        ' store.
        intMinAge = 18
        intMinVestingAge = objParameterToRead.getValueForSArray("LSP_MinVestingAge", 0)
        intMaxVestingAge = objParameterToRead.getValueForSArray("LSP_MaxVestingAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("LSP_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("LSP_MaxTerm", 0)
        intMinAP = objParameterToRead.getValueForSArray("LSP_MinAP", 0)
        intMaxAP = objParameterToRead.getValueForSArray("LSP_MaxAP", 0)

        ' Spouse ages 20 through 99 are added, so index 0 means age 20.
        Dim i As Integer = 20
        Do While i < 100
            cmbFRDSpouseAge.Items.Add(i)
            i += 1
        Loop

        cmbFRDSpouseAge.SelectedIndex = 0
        cmbFRDFrequencyofPension.SelectedIndex = 0
        cmbFRDAnnuityLifeGuarented.SelectedIndex = 0

        PopulateTerm()

        ' Only the payment-mode list receives blnShowDeleteButton as its third argument; the other
        ' lists always pass True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Setting the index can raise cmbPODPaymentMode_SelectedIndexChanged, which puts "0" into
        ' an empty modal premium box before the premium is parsed; the minimum annual premium is
        ' written into the box just after.
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODPortfolioStratergy.SelectedIndex = 0
        txtPODModalPremium.Text = intMinAP.ToString
        UpDatePremiumAmount()
        PremiumPortfolio()
        chkFRDRGF.Visible = flgRGF
        objParameterToRead = Nothing
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Public Overrides Sub PopulateTerm()
        ' Rebuilds the vesting-age list from the larger of Age + 10 and intMinVestingAge up to
        ' intMaxVestingAge. It then reselects the previous vesting age if it is still offered,
        ' otherwise the first item. Example: Age 45, limits 50 to 70 gives 55 to 70; a previous
        ' choice of 60 is kept, and 52 falls back to 55. If Age + 10 is above the maximum, the
        ' list stays empty.
        Dim blInt As Integer
        If cmbPODVestingAge.Items.Count > 0 Then
            ' A filled list with blank text is forced to its first item so Integer.Parse does not
            ' see an empty string.
            If cmbPODVestingAge.Text = "" Then cmbPODVestingAge.SelectedIndex = 0
            blInt = Integer.Parse(cmbPODVestingAge.Text)
        End If

        cmbPODVestingAge.Items.Clear()
        If Age + 10 <= intMaxVestingAge Then
            If Age + 10 >= intMinVestingAge Then
                For i As Integer = Age + 10 To intMaxVestingAge
                    cmbPODVestingAge.Items.Add(i)
                Next
            Else
                For i As Integer = intMinVestingAge To intMaxVestingAge
                    cmbPODVestingAge.Items.Add(i)
                Next
            End If
        End If

        ' A -1 from GetComboText means the old age was not found, so the first item is selected
        ' instead.
        If cmbPODVestingAge.Items.Count > 0 Then cmbPODVestingAge.SelectedIndex = IIf(GetComboText(blInt, cmbPODVestingAge) = -1, 0, GetComboText(blInt, cmbPODVestingAge))
    End Sub

    Private Sub UpDatePremiumAmount()
        ' Derives the annual and first premium from the modal premium. With a modal premium of
        ' 1000: Yearly gives 1000 and 1000; Half-Yearly gives 2000 and 1000; monthly cash, cheque
        ' or draft gives 12000 and 4000; any other mode gives 12000 and 2000.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' The ECS city row is shown only for Monthly-ECS, and it defaults to the first city
            ' when none is chosen.
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            Return
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text) * 2))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            Return
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text) * 12))
            txtPODTotalFirstPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text) * 4))
            Return
        Else 'Monthly-ECS
            txtPODAnnualPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text) * 12))
            txtPODTotalFirstPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text) * 2))
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the base screen (delete button hidden) in Monthly-ECS mode stores its city index
        ' for UpdateMode to copy.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty box is set to 0 first because UpDatePremiumAmount parses the modal premium
        ' text.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Writing "0" raises TextChanged once more, but the text is no longer empty, so it stops
        ' there.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ' The premium is clamped first so the annual premium and the portfolio lock use the
        ' corrected value.
        ValidateModalPremium()
        UpDatePremiumAmount()
        PremiumPortfolio()
    End Sub

    Private Sub PremiumPortfolio()
        ' The 25000 yearly threshold is scaled to the payment mode: Half-Yearly gives 12500, and
        ' monthly modes give 25000 / 12, stored in an Integer as 2083.
        Dim intMiniPublicModalPremium As Integer = 25000
        ' The combo is re-enabled on every call so that raising the premium above the threshold
        ' unlocks it again.
        cmbPODPortfolioStratergy.Enabled = True
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            intMiniPublicModalPremium = (intMiniPublicModalPremium)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            intMiniPublicModalPremium = intMiniPublicModalPremium / 2
        Else
            intMiniPublicModalPremium = intMiniPublicModalPremium / 12
        End If
        ' At or below the threshold the strategy is forced to index 0, which also hides the fund
        ' panel through its change handler.
        If Integer.Parse(txtPODModalPremium.Text) <= intMiniPublicModalPremium Then
            cmbPODPortfolioStratergy.SelectedIndex = 0
            cmbPODPortfolioStratergy.Enabled = False
        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyAscii)
    End Sub

    Private Sub txtFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyAscii)
    End Sub

    Private Sub txtFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDMultiplier.TextChanged, txtFRDRICH.TextChanged
        ' sender is used late-bound, so any emptied fund box is refilled with "0" and never left
        ' blank.
        If String.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' A True result from ValidateBasicInput ends validation with False before any
        ' product-specific check runs.
        If objFrmProduct.ValidateBasicInput Then Return False
        If Age < intMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > intMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' The term box is filled from the vesting age by cmbPODVestingAge_SelectedIndexChanged, so
        ' it is blank when no vesting age has produced a term.
        If txtPODTermOfIllustration.Text = "" Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        End If

        If Integer.Parse(txtPODTermOfIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        End If

        If Integer.Parse(txtPODTermOfIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        End If

        ' The ECS city is required only while its combo is visible, that is, in Monthly-ECS mode.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If

        If Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return False
        End If

        If cmbPODVestingAge.SelectedIndex = -1 Then
            MessageBox.Show("Please select Vesting Age", StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        End If

        If cmbFRDFrequencyofPension.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Frequency of Pension", StrProductName, MessageBoxButtons.OK)
            cmbFRDFrequencyofPension.Focus()
            Return False
        End If

        If optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            MessageBox.Show("Please select any one Annuity option", StrProductName)
            optFRDAnnuityLifeWoRPP.Focus()
            Return False
        End If

        If optFRDAnnuityLifeGuarented.Checked = True And cmbFRDAnnuityLifeGuarented.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Annuity Year", StrProductName)
            cmbFRDAnnuityLifeGuarented.Focus()
            Return False
        End If

        ' Spouse age is needed only for the two joint annuity options.
        If (optFRDAnnuityJointWoRPP.Checked = True Or optFRDAnnuityJointWRPP.Checked = True) And cmbFRDSpouseAge.SelectedIndex = -1 Then
            MessageBox.Show("Please select Spouse's Age", StrProductName)
            cmbFRDSpouseAge.Focus()
            Return False
        End If

        If cmbPODPortfolioStratergy.Text.Trim = "Fixed Based" Then
            ' With the "Fixed Based" strategy the result of the fund check is returned directly,
            ' so ValidateModalPremium is not reached for that strategy.
            Return ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName)
        End If
        If Not ValidateModalPremium() Then Return False
        Return True
    End Function

    Private Function ValidateModalPremium() As Boolean
        ' Scales the annual limits to the payment mode and clamps the modal premium into range.
        ' For example, intMinAP 12000 gives a minimum of 6000 for Half-Yearly and 1000 for monthly
        ' modes. An out-of-range value shows a message, is replaced by the nearest limit, and
        ' returns False.
        Dim blnret As Boolean = True
        Dim minModal As Double
        Dim maxModal As Double
        Select Case UCase(cmbPODPaymentMode.Text)
            Case Is = "YEARLY"
                minModal = intMinAP
                maxModal = intMaxAP
            Case Is = "HALF-YEARLY"
                minModal = Math.Round(intMinAP / 2, 2)
                maxModal = Math.Round(intMaxAP / 2, 2)
            Case Else
                minModal = Math.Round(intMinAP / 12, 2)
                maxModal = Math.Round(intMaxAP / 12, 2)

        End Select

        If Double.Parse(txtPODModalPremium.Text) < minModal Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & minModal, StrProductName)
            txtPODModalPremium.Text = minModal.ToString
            blnret = False
        ElseIf Double.Parse(txtPODModalPremium.Text) > maxModal Then
            MessageBox.Show("Your Modal Premium cannot be greater than Rs. " & maxModal, StrProductName)
            txtPODModalPremium.Text = maxModal.ToString
            blnret = False
        Else
        End If
        Return blnret
    End Function

    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        ' Strategy index 0 hides the fund allocation panel; every other strategy shows it.
        If cmbPODPortfolioStratergy.SelectedIndex = 0 Then
            pnlFundAllocation.Visible = False
        Else
            pnlFundAllocation.Visible = True
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click

        ' The top-up form is kept between clicks and is recreated only after it has asked to
        ' close.
        If IsNothing(frmtopup_LSP) Then
            frmtopup_LSP = New frmTopUpNew
            frmtopup_LSP.CloseMe = False
        End If
            frmtopup_LSP.ProductTerm = txtPODTermOfIllustration.Text
            frmtopup_LSP.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_LSP.PensionProduct = True
            ' Each of the 10 year combos is refilled with years 1 to the term, keeping the old
            ' choice where it fits. For example, year 15 with a new term of 10 becomes year 10
            ' through the Math.Min cap; an empty combo has no previous year to read.
            For j As Integer = 1 To 10
                Dim index As Integer
                If Not frmtopup_LSP.GetRequiredTopUp_YearCombo(j).Items.Count = 0 Then index = CInt(Val(frmtopup_LSP.GetRequiredTopUp_YearCombo(j).Text)) - 1
                frmtopup_LSP.GetRequiredTopUp_YearCombo(j).Items.Clear()
                For i As Integer = 1 To Integer.Parse(txtPODTermOfIllustration.Text)
                    frmtopup_LSP.GetRequiredTopUp_YearCombo(j).Items.Add(i)
                Next
                frmtopup_LSP.GetRequiredTopUp_YearCombo(j).SelectedIndex = Math.Min(index, frmtopup_LSP.GetRequiredTopUp_YearCombo(j).Items.Count - 1)
            Next

        ' The form is modal, so the colour and disposal checks run only after the user closes it.
        frmtopup_LSP.ShowDialog()

        If frmtopup_LSP.SavedSuccessfully Then btnTopUp.BackColor = Color.White
        ' Disposing and clearing the field makes the next click build a fresh form; the grey
        ' button marks that no top-up is kept.
        If frmtopup_LSP.CloseMe = True Then
            frmtopup_LSP.Dispose()
            frmtopup_LSP = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the base screen pushes a payment-mode or ECS-city change to the product form.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODVestingAge.SelectedIndexChanged
        ' The term is the vesting age minus Age, e.g. vesting age 60 at age 40 gives 20; nothing
        ' changes while Age is 0 or no vesting age is selected.
        If Age <> 0 And cmbPODVestingAge.SelectedIndex <> -1 Then
            txtPODTermOfIllustration.Text = (Integer.Parse(cmbPODVestingAge.Text) - Integer.Parse(Age)).ToString
        End If
    End Sub

    Public Sub UpdateMode()
        ' The payment-mode list is rebuilt and its old position is mapped through SetPayModeIndex.
        ' If the base product pays by Monthly-ECS, its ECS city is copied here and the combo is
        ' locked so the two screens stay in step.
        Dim intModeCtrl As Short = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intModeCtrl)

        cmbPODECSCity.Enabled = True
        If Product.BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

End Class
