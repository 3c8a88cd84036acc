' Screen logic for the CashrichWealthSolution product form: loading it fills defaults and
' dropdowns, and edit mode then loads a saved application over them. Changes to age or payment
' mode recompute the sum-assured multiplier, the annual premium, the sum assured and the upfront
' values. ValidateInputData checks age, minimum premium per split option and a fund allocation
' totalling 100 before the EBI or QPE output is generated. The LoadComplete and LoadEXE flags are
' shared by the handlers and keep them from recalculating while Load is still setting values.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math

Partial Public Class CashrichWealthSolution
    Inherits Product

    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False while defaults are assigned, so handlers that check it, such as
        ' the payment-mode change, do nothing until it is set at the end of Load.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If Common.blnSetData Then UpdateLASection()
        objParameterToRead = New EBIParameters
        cmbPrmSplitOption.SelectedIndex = 0
        cmbCashbenefitMode.SelectedIndex = 0
        ' ValidateInputData compares the modal premium with these minimums, 96000 for the Enhanced
        ' Cash split and 60000 for Enhanced Wealth, and checks the age against 3 to 60.
        iMinAnnualPremiumCA = 96000
        iMinAnnualPremiumWB = 60000
        iMinAge = 3
        iMaxAge = 60
        iMinMaturityAge = 18
        iMaxMaturityAge = 75
        ' Default trace: the modal premium is 96000, the annual premium copies it as 96000, and
        ' the sum assured is a fixed 10 times that, 960000, before any multiplier is chosen.
        txtModalPremium.Text = iMinAnnualPremiumCA
        txtAnnualPremium.Text = Convert.ToString(Integer.Parse(txtModalPremium.Text))
        txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 10
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' The parameter reader is needed only while the dropdowns are filled; it is released here
        ' and cleared again when the form is disposed.
        objParameterToRead = Nothing
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()
        ' Saved data loads after the defaults, so it overwrites them. Tag must be set on the
        ' parent form, or ToString throws. The premium's change handler needs a sum-assured
        ' multiple, which a reopened application has not chosen yet (its age comes later).
        If objFrmProduct.Tag.ToString() = "Edit" Then AgeorPCDChange() : LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ' Upfront values are rebuilt only once Load has set both flags, so selections made during
        ' loading don't trigger it.
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Age picks the multiplier: at 50 the box is enabled at index 0, at 30 it is locked at
        ' index 1, and at 58 it is locked at index 0.
        If Age >= 45 And Age <= 54 Then
            cmbSaMult.Enabled = True
            cmbSaMult.SelectedIndex = 0
        ElseIf Age < 45 Then
            cmbSaMult.Enabled = False
            cmbSaMult.SelectedIndex = 1
        Else
            cmbSaMult.Enabled = False
            cmbSaMult.SelectedIndex = 0
        End If
        ' The multiplier is read from the selected item's text, so every item must be numeric or
        ' Convert.ToInt64 throws.
        saMultiplier = Convert.ToInt64(cmbSaMult.Text)
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored while Load is still running, since LoadComplete is False then.
        If LoadComplete Then
            If EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then
            Else
            End If
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If
            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If
            ' Annual premium is modal premium times the frequency, for example 8000 times 12 gives
            ' 96000; the sum assured then multiplies that by EbiInput.SAOption.
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * EbiInput.SAOption
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        Dim iFundValue As Integer = 0

        ' Blank fund boxes are written back as 0 so the Convert.ToInt64 sum below does not fail on
        ' empty text; the user then sees zeros in them.
        If txtFRDGrowth.Text = "" Then
            txtFRDGrowth.Text = 0
        End If

        If txtFRDMultiplier.Text = "" Then
            txtFRDMultiplier.Text = 0
        End If

        If txtFRDRICH.Text = "" Then
            txtFRDRICH.Text = 0
        End If

        If txtFRDBalance.Text = "" Then
            txtFRDBalance.Text = 0
        End If

        If txtFRDProtecter.Text = "" Then
            txtFRDProtecter.Text = 0
        End If

        If txtFRDPreserver.Text = "" Then
            txtFRDPreserver.Text = 0
        End If

        If txtMaximiserV.Text = "" Then
            txtMaximiserV.Text = 0
        End If
        iFundValue = Convert.ToInt64(txtFRDGrowth.Text) + Convert.ToInt64(txtFRDMultiplier.Text) + Convert.ToInt64(txtFRDRICH.Text) + Convert.ToInt64(txtFRDBalance.Text) + Convert.ToInt64(txtFRDProtecter.Text) + Convert.ToInt64(txtFRDPreserver.Text) + Convert.ToInt64(txtMaximiserV.Text)
        ' ValidateBasicInput returning True means a problem was found. The checks run in order,
        ' and the first failure shows one message and returns False.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPrmSplitOption.Text.ToUpper = "ENHANCED CASH" AndAlso Double.Parse(txtModalPremium.Text) < iMinAnnualPremiumCA Then
            If Double.Parse(txtModalPremium.Text) < iMinAnnualPremiumCA Then
                MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremiumCA), StrProductName)
                txtModalPremium.Focus()
                txtModalPremium.Text = Math.Round(iMinAnnualPremiumCA)
            End If
            Return False
        ElseIf cmbPrmSplitOption.Text.ToUpper = "ENHANCED WEALTH" AndAlso Double.Parse(txtModalPremium.Text) < iMinAnnualPremiumWB Then
            If Double.Parse(txtModalPremium.Text) < iMinAnnualPremiumWB Then
                MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremiumWB), StrProductName)
                txtModalPremium.Focus()
                txtModalPremium.Text = Math.Round(iMinAnnualPremiumWB)
            End If
            Return False
        ElseIf Double.Parse(txtModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", StrProductName)
            txtModalPremium.Focus()
            Return False
        ElseIf iFundValue = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf iFundValue <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " & iFundValue & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function

    Private Sub txtSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intAsciiCode As Integer = Asc(e.KeyChar)
        ' The value from onlynumber becomes Handled; when it is True the keystroke is dropped.
        e.Handled = Common.onlynumber(intAsciiCode)
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        ' Generation runs only when validation passes, with the wait cursor shown while
        ' EBI_Generate works.
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) Then
            ' The modal premium fills both premium arguments, with TextBox1's text passed between
            ' them.
            InsertIntoCombo(StrProductName, CInt(txtModalPremium.Text), TextBox1.Text, CInt(txtModalPremium.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtModalPremium.Text), TextBox1.Text, CInt(txtModalPremium.Text))
        End If
    End Sub

End Class
