' Drives a Windows Forms product screen that sets the premium, payment mode and sum assured for
' one retirement plan. The load handler sets the age and premium limits, fills the combo boxes and
' enables recalculation. The change handlers then keep the annual premium, sum assured and
' first-premium total in step with the modal premium and chosen mode. ValidateInputData converts
' the mode text into a frequency and loading and checks the limits before an illustration is
' generated. The LoadComplete and LoadEXE flags are shared by the handlers and decide whether a
' change triggers recalculation.
Imports System
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Math
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports DocumentFormat.OpenXml.Office2010.Drawing
Imports DocumentFormat.OpenXml.Spreadsheet

Partial Public Class RetirementIncomeSolutionIII
    Inherits Product


    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' LoadComplete stays False while the combos are filled, so the SelectedIndexChanged
        ' handlers skip recalculation until loading finishes.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If

        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0
        'Assignment of Min and Max Ages
        iMinAnnualPremium = 50000
        iMinAge = 25
        iMaxAge = 60
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        ' The modal premium starts at the minimum annual premium, which suits the Yearly
        ' frequency.
        txtPODModalPremium.Text = iMinAnnualPremium
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        ' The cmbSAMult handler does nothing while LoadComplete is False, so the first sum assured
        ' is computed here as the annual premium times the multiplier text.
        txtSumAssured.Text = (Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))
        cmbCashBenefitMode.SelectedIndex = 0

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        cmbPODECSCity.SelectedIndex = 0

        ' Unlike the proof lists, the payment mode list is filled according to
        ' blnShowDeleteButton.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0

        objParameterToRead = Nothing
        ' Both flags are set before AllocateUpfrontValues so that later mode changes call
        ' PopulateUpfront.
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()

        ' In "Edit" mode the saved application is loaded over the defaults set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Refills the mode list and passes the old index through SetPayModeIndex, so the previous
    ''' choice can be restored after the list changes.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intLastSelectedMode As Int16
        intLastSelectedMode = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intLastSelectedMode)
    End Sub
    Public Overrides Sub PopulateTerm()

    End Sub
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    Public Overrides Sub DateOfBirthChange()

    End Sub
    ''' <summary>
    ''' The multiplier combo is editable only for ages 45 to 54, where it resets to index 0. Ages
    ''' below 45 are locked at index 1, and ages above 54 are locked at index 0.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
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

    ''' <summary>
    ''' Recalculation runs only after load, but the tax and first-premium total below are recomputed
    ''' on every mode change.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            If (cmbPODPaymentMode.Text = "Monthly-ECS") Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If


            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If
            'Allow Decimals
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)

            txtSumAssured.Text = (Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If

        ' When NoServiceTax is set, both tax amounts are zero, so the total becomes the bare modal
        ' premium.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else

            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' Yearly and half-yearly modes collect one instalment up front, while other modes collect
        ' two. For example, a modal premium of 5000 with no tax gives a total of 10000 for a
        ' monthly mode.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

    End Sub

    ''' <summary>
    ''' The mode text is mapped to a premium frequency and a loading (0, 0.025 or 0.045), then
    ''' checked against the limits. Unknown text falls back to yearly.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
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
        ' A True result from the form's basic check ends validation with False.
        If objFrmProduct.ValidateBasicInput Then Return False
        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        ' An ECS city is required only for the Monthly-ECS mode; a blank value or "Select" counts
        ' as missing.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
        ' The minimum modal premium is the annual minimum divided by the frequency and rounded.
        ' For example, Monthly gives Round(50000/12) = 4167 and Half-Yearly gives 25000. A premium
        ' below it is reset to that value.
        If Integer.Parse(txtPODModalPremium.Text) < Math.Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Round(iMinAnnualPremium / intPremiumFrequency)
            Return False
        End If
        Return True
    End Function

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKeyAscii As Integer
        iKeyAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(iKeyAscii)
    End Sub


    ''' <summary>
    ''' For example, an annual premium of 50000 with multiplier 10 gives a sum assured of 500000.
    ''' </summary>
    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.SelectedIndexChanged
        If LoadComplete = True Then
            txtSumAssured.Text = (Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub
    ''' <summary>
    ''' Combo is cleared before generating, and the illustration is produced only when validation
    ''' passes.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' The modal premium text is passed as both the second and the fourth argument.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If (AgeProofType(AgeProof)) Then
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        End If
    End Sub

End Class
