' Handles a product entry screen for a premium-based plan. On load, the screen sets defaults and
' age, rider and premium limits, and fills the payment-detail dropdowns. It then runs the
' payment-mode handler and the premium calculation once. getSumAssured annualises the modal
' premium by a frequency factor and derives the benefit, first premium and sum assured from it.
' LoadComplete keeps that calculation idle until the defaults exist. ValidateInputData repeats the
' annualising step and chains several checks before EBI generation can proceed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing

Partial Public Class GuaranteedWealthProtector1
    Inherits Product

#Region " Windows Form Designer generated code "
 
    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' While False, getSumAssured and AgeorPCDChange do nothing, so change events raised by the
        ' index settings below cannot calculate from half-set fields.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If Common.blnSetData Then
            UpdateLASection()
        End If

        Me.cmbPODPaymentMode.SelectedIndex = 0
        Me.cmbLifeCover.SelectedIndex = 0
        Me.cmbPODPaymentMode.SelectedIndex = 0
        Me.cmbPremPayOption.SelectedIndex = 0
        Me.cmbPolicyTerm.SelectedIndex = 0
        Me.cmbSumAssuredMultiple.SelectedIndex = 0
        ' The default modal premium of 48000 is twice the 24000 minimum annual premium set below
        ' when the frequency factor is 1.
        txtModalPremium.Text = 48000
        objParameterToRead = New EBIParameters
        Me.cmbSalesChannel.SelectedIndex = 0
        iMinAge = 8
        iMaxAge = 70
        iMaxMaturityAge = 80
        iMinMaturityAge = 18

        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        iMinAnnualPremium = 24000

        '================ Payment Details==================================   
        Me.PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Me.PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Me.PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        Me.PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Me.PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        '=================================================================
        iRunOnce = 0
        iTryOnce = 0

        ' Called directly so the ECS city controls and BaseProdPaymentMode match the default mode.
        ' Its getSumAssured call does nothing yet because LoadComplete is still False.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True

        ' First real calculation, made only after LoadComplete is True.
        getSumAssured()

        ' In edit mode, saved application data is loaded over the defaults set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the base product screen with Monthly-ECS records its city, which UpdateMode later
        ' copies.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        Dim IndexVar As Short

        ' The index is kept because PopulatePayModeRP refills the list, and SetPayModeIndex maps
        ' the old index back onto it.
        IndexVar = cmbPODPaymentMode.SelectedIndex 'Saving current selected Index in a Variable 
        Me.PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(IndexVar) 'Setting selcted index in the Payment Combo

        ''Copy the ECS City
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this screen takes the same city and locks it.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' Example: Half-Yearly with a modal premium of 24000 gives annual 48000. A term of 10 gives an
    ''' assured benefit of 48000*1.01*10 = 484800, and a multiple of 10 gives a sum assured of
    ''' 480000. A parse failure is shown in a message box.
    ''' </summary>
    Private Function getSumAssured() As Double

        Try
            If LoadComplete = True Then
                PremiumFrequencyFactor = 0
                If cmbPODPaymentMode.Text <> "" Then
                    ' One Pay forces a factor of 1 whatever the mode. Every mode other than Yearly
                    ' and Half-Yearly, Monthly-ECS included, uses 12.
                    If cmbPODPaymentMode.Text = "Yearly" Or cmbPremPayOption.SelectedItem = "One Pay" Then
                        PremiumFrequencyFactor = 1
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        PremiumFrequencyFactor = 2
                    Else
                        PremiumFrequencyFactor = 12
                    End If
                    dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * PremiumFrequencyFactor)
                    txtPODAnnualPremium.Text = Math.Round(dblAnnualPremium)
                    txtAssuredBenefit.Text = Math.Round(dblAnnualPremium * 1.01 * Convert.ToInt16(txtPPTerm.Text))

                    txtPODTotalFirstPremium.Text = Math.Round(dblAnnualPremium)

                    dblSumAssured = dblAnnualPremium * Double.Parse(cmbSumAssuredMultiple.Text)
                    txtSA.Text = Math.Round(dblSumAssured)

                    ' Premium limits are checked only after all derived fields are written.
                    handleAnnualPremium()

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        AgeorPCDChange()
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            ' Multiples are refilled and the premium recomputed only when handleAge accepts the
            ' age.
            If handleAge() Then
                Fill_SumAssuredMultiple()
                getSumAssured()
            End If
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        iAge = Age
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function


    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub SumAssured_Changed()
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If cmbPODPaymentMode.Text = "Half-Yearly" Then
            handleAnnualPremium()
        End If

        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' Selects the first city when none is chosen, so the ECS city check sees a value.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' Only the base product records its mode, which UpdateMode reads on the other screens.
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        getSumAssured()
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' This local factor does not look at the premium paying option. An empty mode leaves the
        ' factor at 0, which makes the annual premium 0.
        Dim PremiumFrequencyFactor As Integer
        PremiumFrequencyFactor = 0
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                PremiumFrequencyFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                PremiumFrequencyFactor = 2
            Else
                PremiumFrequencyFactor = 12
            End If
        End If
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * PremiumFrequencyFactor)

        ' A True result from the base check ends validation with False.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If

        If handleAnnualPremium() = False Then
            Return False
        End If

        If txtSA.Text = "" Then
            MessageBox.Show("Please Enter Sum Assuresd ", StrProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            Return False
        End If
        ''Validate ECS City
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And (cmbPODPaymentMode.Text = "Monthly-ECS") Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If

        'validate age
        If handleAge() = False Then
            Return False
        End If


        Return True

    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        PopulateUpfront()
        getSumAssured()
    End Sub

#End Region


#Region "Basic Function"

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' A True result from onlynumber marks the key as handled, which discards it.
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Emptied text is reset to 0 so later Double.Parse calls still get a number. The
        ' late-bound sender relies on Option Strict Off.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else

        End If

    End Sub

#End Region

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ret As Boolean
        ' Combo is cleared before validation, and ShowPopUp then decides the flow.
        Combo = False
        If ValidateInputData() = False Then Return

        ' A True result means the user wants to add another product, so focus moves to the combo
        ' and no report is produced.
        ret = ShowPopUp() ''Check if user want to insert another product at any later stage

        If ret = True Then
            objFrmProduct.ComboShowPopUpFocus()
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The EBI data is generated first, and the GWP report is built from it.
        Call EBI_Generate()
        Call CReport("GWP")
        Me.Cursor = Cursors.Default
    End Sub
    Public Overrides Sub InsertProdToCombo()
        ' Both branches pass the first premium text as both premium arguments, together with the
        ' payment mode.
        If Common.AgeProofType(AgeProof) Then
            Call InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        Else
            Call InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        End If
    End Sub

End Class
