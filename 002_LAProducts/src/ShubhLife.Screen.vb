' Windows Forms screen logic for one product that turns a modal premium, payment mode and
' sum-assured multiple into an annual premium and a sum assured. The load handler sets defaults,
' eligibility limits and dropdown lists while LoadComplete is False, so the change handlers that
' call getSumAssured do nothing until setup ends. A payment-mode change refreshes ECS city
' visibility and recalculates. When the delete button is hidden, it also records the mode and ECS
' city in BaseProdPaymentMode and BaseProdECSCityIndex, which UpdateMode later reads to align and
' lock these combos. ValidateInputData gates EBI generation and repeats the premium-frequency
' arithmetic on its own.
Option Strict Off
Option Explicit On
Partial Public Class ShubhLife
    Inherits LAProducts.Product

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        Me.btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then
            Call UpdateLASection()
        End If
        Me.cmbPODPaymentMode.SelectedIndex = 0

        Me.cmbLifeCover.SelectedIndex = 0

        Me.cmbPODPaymentMode.SelectedIndex = 0
        Me.cmbPremPayOption.SelectedIndex = 0

        Me.cmbPolicyTerm.SelectedIndex = 0
        Me.cmbSumAssuredMultiple.SelectedIndex = 0

        ' Default modal premium; once loading ends, getSumAssured multiplies it by the frequency
        ' factor, e.g. Half-Yearly gives 48000 * 2 = 96000 annual.
        Me.txtModalPremium.Text = 48000
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0

        '''''EBI Factor parameters
        iMinAge = 7
        iMaxAge = 70
        iMaxMaturityAge = 80
        iMinMaturityAge = 18
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        iMinAnnualPremium = 24000
        Call PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Call PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        Call PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Call PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        iRunOnce = 0
        iTryOnce = 0
        ' Called explicitly so ECS city visibility and BaseProdPaymentMode match the initial mode;
        ' its getSumAssured call is still a no-op here.
        Call cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True
        ' First real calculation, now that every combo has a selection and LoadComplete is True.
        getSumAssured()
        ' In edit mode the saved application is loaded after the defaults, so its values replace
        ' them.
        If objFrmProduct.Tag.ToString = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        ' The ECS city is recorded only when the delete button is hidden and the mode is
        ' Monthly-ECS; UpdateMode copies this index back.
        If Not blnShowDeleteButton And Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = Me.cmbPODECSCity.SelectedIndex

    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Repopulates the mode list, maps the old selection through SetPayModeIndex, and forces and
    ''' locks the ECS city to the recorded one when the recorded mode is Monthly-ECS.
    ''' </summary>
    Public Sub UpdateMode()
        Dim oldIndex As Int16
        oldIndex = Me.cmbPODPaymentMode.SelectedIndex
        Call PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, Me.blnShowDeleteButton)
        Me.cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(oldIndex)

        Me.cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            Me.cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            Me.cmbPODECSCity.Enabled = False
        End If

    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' Factor is 1 for Yearly or One Pay, 2 for Half-Yearly, and 12 for any other non-empty mode.
    ''' Example: modal 48000, Half-Yearly, multiple 10 gives annual 96000 and sum assured 960000.
    ''' Parse failures show a message box. No value is returned, so callers get 0.
    ''' </summary>
    Private Function getSumAssured() As Double
        Try
            If LoadComplete = True Then
                PremiumFrequencyFactor = 0
                If Me.cmbPODPaymentMode.Text <> "" Then
                    ' One Pay takes precedence over the mode, so even a monthly mode then uses
                    ' factor 1.
                    If Me.cmbPODPaymentMode.Text = "Yearly" Or cmbPremPayOption.SelectedItem = "One Pay" Then
                        PremiumFrequencyFactor = 1
                    ElseIf Me.cmbPODPaymentMode.Text = "Half-Yearly" Then
                        PremiumFrequencyFactor = 2
                    Else
                        PremiumFrequencyFactor = 12
                    End If
                    dblAnnualPremium = Double.Parse(Double.Parse(Me.txtModalPremium.Text) * PremiumFrequencyFactor)

                    Me.txtPODAnnualPremium.Text = Math.Round(dblAnnualPremium)
                    Me.txtPODTotalFirstPremium.Text = Math.Round(dblAnnualPremium)
                    dblSumAssured = dblAnnualPremium * Double.Parse(Me.cmbSumAssuredMultiple.Text)
                    Me.txtSA.Text = Math.Round(dblSumAssured)
                    handleAnnualPremium()
                End If

            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Function

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            ' Multiples and premiums are rebuilt only when handleAge accepts the current age.
            If handleAge() = True Then
                Call Fill_SumAssuredMultiple()
                Call getSumAssured()
            End If
        End If
    End Sub


    Public Overrides Sub DateOfBirthChange()

        iAge = Age

    End Sub


    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        Return True
    End Function


    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub SumAssured_Changed()

    End Sub


    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Me.lblPODECSCity.Visible = True
            Me.cmbPODECSCity.Visible = True
            ' Keeps a visible ECS city combo from being left without a selection.
            If Me.cmbPODECSCity.SelectedIndex = -1 Then
                Me.cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            Me.lblPODECSCity.Visible = False
            Me.cmbPODECSCity.Visible = False

        End If
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = Me.cmbPODPaymentMode.Text
        End If
        getSumAssured()

    End Sub

    ''' <summary>
    ''' Unlike getSumAssured, this ignores One Pay. An empty mode leaves the factor at 0, so the
    ''' annual premium becomes 0. Checks run in order: basic input, annual premium, sum assured, ECS
    ''' city, then age. The first failure stops the rest.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim PremiumFactor As Integer = 0
        If Me.cmbPODPaymentMode.Text <> "" Then
            If Me.cmbPODPaymentMode.Text = "Yearly" Then
                PremiumFactor = 1
            ElseIf Me.cmbPODPaymentMode.Text = "Half-Yearly" Then
                PremiumFactor = 2
            Else
                PremiumFactor = 12
            End If
        End If
        ' Recomputed here so validation does not depend on getSumAssured having run with the
        ' current inputs.
        dblAnnualPremium = Double.Parse(Double.Parse(Me.txtModalPremium.Text) * PremiumFactor)

        ' A True result from ValidateBasicInput signals a failure here.
        If objFrmProduct.ValidateBasicInput = True Then
            Return False
        End If

        If handleAnnualPremium() = False Then
            ' Exit Function returns the Boolean default False, the same as an explicit failure.
            Exit Function
        End If

        If Me.txtSA.Text = "" Then
            MessageBox.Show("Please Enter Sum Assuresd ", StrProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            Return False
        End If
        If (Me.cmbPODECSCity.Text = "" Or Me.cmbPODECSCity.Text = "Select") And Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Exit Function
        End If


        If handleAge() = False Then
            Exit Function
        End If
        Return True
    End Function

    Private Sub EDRiders()
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        PopulateUpfront()
        getSumAssured()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Int32 = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Writes 0 into an emptied box so the field never holds an empty string.
        If sender.Text = String.Empty Then sender.Text = 0
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        objParameterToRead = Nothing

    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' The flag is cleared before validation, so this path is the standalone EBI rather than
        ' the combo flow.
        Combo = False
        If ValidateInputData() = True Then
            ' When ShowPopUp returns True, focus goes to the combo pop-up and no report is
            ' generated.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("ELII")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) = True Then
            ' The total first premium is converted to Integer and passed for both premium
            ' arguments; a non-numeric value makes CType throw.
            InsertIntoCombo(StrProductName, CType(Me.txtPODTotalFirstPremium.Text, Integer), Me.cmbPODPaymentMode.Text, CType(Me.txtPODTotalFirstPremium.Text, Integer))
        Else
            InsertIntoCombo(StrProductName, CType(Me.txtPODTotalFirstPremium.Text, Integer), Me.cmbPODPaymentMode.Text, CType(Me.txtPODTotalFirstPremium.Text, Integer))
        End If

    End Sub
End Class
