' Drives an entry screen for the product: it fills the drop-downs on load, keeps sum assured equal
' to annual premium times the chosen multiplier, and validates inputs before building the
' illustration. The LoadComplete and LoadEXE flags make the change handlers skip their work while
' Load is still setting up controls. ValidateInputData sets intPremiumFrequency and dblMode from
' the payment mode text, and the premium arithmetic in the other handlers reads those values.
Imports System
Imports System.Math
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class EarlyCashSolution
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays False until setup ends, so the SelectedIndexChanged handlers below ignore the
        ' index changes made during Load.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then UpdateLASection()
        cmbPODPaymentMode.SelectedIndex = 0
        cmbCashStartYear.SelectedIndex = 0
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        objParameterToRead = New EBIParameters
        'UPDATION FOR DOUBT: SUM ASSURED
        cmbSalesChannel.SelectedIndex = 0
        ' Starts the modal premium at the minimum annual premium, whatever the payment mode.
        txtPODModalPremium.Text = iMinAnnualPremium
        cmbSalesChannel.Items.Clear()

        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})

        End If
        cmbSalesChannel.SelectedIndex = 0

        cmbSAMult.SelectedIndex = 0

        ' Sum assured is the annual premium times the multiplier. For example, an annual premium
        ' of 20000 with a multiplier text of 10 gives 200000. Both texts must parse as integers,
        ' or Integer.Parse throws.
        txtSumAssured.Text = (Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))

        cmbCashBenefitMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        cmbPODECSCity.SelectedIndex = 0

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0

        objParameterToRead = Nothing
        ' Setting both flags only after all drop-downs are filled lets PopulateUpfront run from
        ' the change handlers from here on.
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()

        ' In edit mode, saved data is loaded last, after the defaults above, so the saved values
        ' win.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        If blnShowDeleteButton = False Then
            ' Only the screen shown without the delete button passes its payment mode up to the
            ' parent form.
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        Dim sArg As Short
        ' Keeps the old index so the same mode can be picked again after the list is refilled.
        ' SetPayModeIndex maps it onto the new list.
        sArg = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(sArg)
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()

    End Sub


    Public Overrides Sub AgeorPCDChange()
        ' The multiplier can be chosen only for ages 45 to 54. Below 45 it is locked to index 1,
        ' and above 54 to index 0. Each change of index runs cmbSAMult_SelectedIndexChanged, which
        ' works out the sum assured again once loading is done.
        If (Age >= 45 And Age <= 54) Then
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
        End If
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            ' The ECS city box is shown only for the exact text "Monthly-ECS", matching the check
            ' in ValidateInputData.
            If (cmbPODPaymentMode.Text = "Monthly-ECS") Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If

            ' Uses the intPremiumFrequency left by the last ValidateInputData call, not one taken
            ' from the newly chosen mode. A modal premium of 2000 at frequency 12 gives 24000.
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)

            txtSumAssured.Text = (Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If

    End Sub


    Public Overrides Function ValidateInputData() As Boolean

        ' The match is on upper-cased text. Any mode not listed falls back to annual: frequency 1
        ' and no loading.
        Select Case cmbPODPaymentMode.Text.ToUpper
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select

        ' A True result from ValidateBasicInput ends validation at once with False.
        If objFrmProduct.ValidateBasicInput Then Return False

        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Integer.Parse(txtPODModalPremium.Text) < Math.Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Math.Round(iMinAnnualPremium / intPremiumFrequency)

            Return False
        Else
            Return True
        End If
    End Function

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKey As Integer
        iKey = Asc(e.KeyChar)
        ' The key is blocked whenever onlynumber returns True, because setting Handled stops the
        ' character.
        e.Handled = onlynumber(iKey)
    End Sub

    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSAMult.SelectedIndexChanged
        If LoadComplete = True Then
            ' Does the same product as Load, so the sum assured follows every change of multiplier
            ' after setup.
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)

        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Clears the Combo flag before validation and generation, so this illustration is for this
        ' product alone.
        Combo = False
        If ValidateInputData() = True Then
            ' The wait cursor is shown only while EBI_Generate runs, and only when validation
            ' passes.
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            Cursor = Cursors.Default
        End If

    End Sub

    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            ' Adds the product with the modal premium and the mode text. CInt throws if the
            ' premium box does not hold a number.
            Call InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        Else
            Call InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        End If

    End Sub

End Class
