' Runs one product's input screen. On load it sets fixed limits and defaults, fills the
' drop-downs, and keeps annual premium and sum assured in line with modal premium, payment mode,
' age and the multiplier. The load handler keeps LoadComplete False while it fills controls, so
' the change handlers that recompute figures or call PopulateUpfront do nothing until loading has
' finished. Annual premium is modal premium times the mode's frequency, and sum assured is annual
' premium times a multiplier chosen by age. ValidateInputData sets the frequency and mode loading
' and checks age, mode, ECS city and minimum premium before an EBI is generated.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class AssetBuilderSolution
    Inherits LAProducts.Product
    'generic
#Region " Windows Form Designer generated code "

#End Region
    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex below raises SelectedIndexChanged, and keeping LoadComplete False
        ' stops those handlers from reading half-filled controls.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        cmbPODPaymentMode.SelectedIndex = 0
        txtPremiumPaymentTerm.Text = 5
        cmbPolicyTerm.SelectedIndex = 0
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.Enabled = False
        cmbPolicyTerm.SelectedIndex = 0
        ' Product limits: yearly premium at least 250000, entry age 25 to 60, maturity age 35 to
        ' 80.
        iMinAnnualPremium = 250000
        iMinAge = 25
        iMaxAge = 60
        iMinMaturityAge = 35
        iMaxMaturityAge = 80
        ' The modal premium starts at the yearly minimum, which matches the default first payment
        ' mode if that mode is yearly.
        txtPODModalPremium.Text = (iMinAnnualPremium)
        ' The channel list depends on B_OBTERO_SaleChannel, so it is cleared and refilled, and
        ' index 0 is selected again afterwards.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        MaritalChange()
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        cmbPODECSCity.SelectedIndex = 0
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        ' The EBIParameters instance created earlier is needed only while the lists are filled,
        ' and the reference is dropped here.
        objParameterToRead = Nothing
        ' From here on, change handlers recompute figures, so AllocateUpfrontValues and any
        ' edit-mode load see live handlers.
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()
        ' In edit mode the saved application is loaded last, so its values override the defaults
        ' set above.
        If objFrmProduct.Tag.ToString = "Edit" Then  'LoadData
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Public Sub UpdateMode()
        Dim PayMode As Short
        ' The current position is kept before the list is rebuilt, and SetPayModeIndex maps it to
        ' the selection in the new list.
        PayMode = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = (SetPayModeIndex(PayMode))
    End Sub
    Public Overrides Sub PopulateTerm()
        'do nothing
        'do not change this funciton
    End Sub
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
    Public Overrides Sub DateOfBirthChange()  'do nothing
    End Sub
    Public Overrides Sub AgeorPCDChange()
        ' Age decides the multiplier. At 45 to 54 the user may pick one (index 0 by default).
        ' Under 45 the index is fixed at 1 and the value at 10, so an annual premium of 250000
        ' gives 2500000. Otherwise the index is 0 and the value is 7.
        If Age >= 45 And Age <= 54 Then
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * 10
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * 7
        End If
    End Sub
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean 'do nothing 
        Return True
    End Function
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            ' The ECS city picker is shown only for Monthly-ECS, which is the only mode that
            ' requires it in ValidateInputData.
            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
            If LoadComplete And LoadEXE Then PopulateUpfront()
            ' Frequency comes from the mode text, and any other mode counts as monthly.
            ' Half-Yearly with a modal premium of 250000 gives an annual premium of 500000, and
            ' sum assured is that times the selected multiplier.
            If cmbPODPaymentMode.Text = "Yearly" Then
                intPremiumFrequency = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                intPremiumFrequency = 2
            Else
                intPremiumFrequency = 12
            End If
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub
    Public Overrides Function ValidateInputData() As Boolean
        ' adding code regarding the premium frequency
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
        ' A True result from ValidateBasicInput means the proposer data failed, so the product
        ' checks stop here.
        If objFrmProduct.ValidateBasicInput = True Then  ' validate all the general data related to proposer
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        ' An ECS city is needed only for Monthly-ECS, and the placeholder "Select" counts as no
        ' choice.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
        ' The minimum modal premium is the yearly minimum spread over the frequency: 250000/12
        ' rounds to 20833 and 250000/2 gives 125000. On failure the box is reset to that minimum.
        If Int32.Parse(txtPODModalPremium.Text) < Math.Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Math.Round(iMinAnnualPremium / intPremiumFrequency)
            Return False
        End If
        Return True
    End Function
    Private Sub txtSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Integer = Asc(e.KeyChar)
        ' When onlynumber returns True, Handled is set and the key press is discarded.
        e.Handled = onlynumber(Keyascii)
    End Sub

    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.SelectedIndexChanged
        If LoadComplete = True Then
            ' Sum assured is recomputed only after load, because during load the premium text and
            ' multiplier may not be set yet.
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'this is For client Quotation 
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared, and validation runs first because it also sets intPremiumFrequency and
        ' dblMode, which the EBI generation relies on.
        Combo = False
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            ' Passes the product name, the modal premium as an integer, the payment mode text, and
            ' the modal premium again.
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        End If
    End Sub
End Class
