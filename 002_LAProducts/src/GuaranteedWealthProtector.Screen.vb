' Drives the input screen for one product. On load it fills the channel and proof lists and sets
' fixed entry limits. From the modal premium, payment mode and sum assured multiple it derives the
' annual premium, first premium, assured benefit and sum assured. The LoadComplete flag blocks
' that calculation until load has set its limits. Changes to payment mode, age or commencement
' date rerun the calculation through getSumAssured, which then calls ValidateInputData. On the
' base product, found by blnShowDeleteButton being False, the chosen payment mode and ECS city go
' into shared fields that UpdateMode reads.
Imports Microsoft.VisualBasic
Imports System.Convert
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class GuaranteedWealthProtector
    Inherits Product


    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first so that setting SelectedIndex on the combos below, which raises their
        ' change events, leaves getSumAssured doing nothing until the limits are assigned.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If Common.blnSetData Then
            UpdateLASection()
        End If

        ' Fill Sales Channel values
        cmbSalesChannel.Items.Clear()
        ' The channel list depends on a shared flag and is rebuilt on every load, so the Clear
        ' above prevents duplicate entries.
        If Not Common.B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        ' The default matches iMinAnnualPremium below, so with Yearly mode the default passes the
        ' minimum check: 48000 × 1 is not below 48000.
        txtModalPremium.Text = 48000
        cmbSumAssuredMultiple.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0

        cmbLifeCover.SelectedIndex = 0
        cmbPolicyTerm.SelectedIndex = 0
        cmbPremPayOption.SelectedIndex = 0


        objParameterToRead = New EBIParameters

        cmbSalesChannel.SelectedIndex = 0

        ' Of these limits only iMinAnnualPremium is read in this file; the rest are read by
        ' members not defined here.
        iMinAge = 8
        iMaxAge = 70


        iMaxMaturityAge = 80
        iMinMaturityAge = 18
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        iMinAnnualPremium = 48000
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        iRunOnce = 0
        iTryOnce = 0

        ' Called directly so that the ECS city controls match the default mode; LoadComplete is
        ' still False, so its getSumAssured call computes nothing.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True

        ' This is the first real calculation, made once the limits above are set. Its checks need
        ' the proposer's age, which an added product gets only after this load; the window's
        ' CallUpfront calculates and checks an added product once it holds it.
        If Not blnShowDeleteButton Then getSumAssured()
        ' An edited application is loaded last, so its saved values replace the defaults set
        ' above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If


    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the base product in Monthly-ECS mode records its city, for UpdateMode to copy.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub


    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        Dim PODPaycode As Short
        ' The index is saved before the list is rebuilt and then mapped back through
        ' SetPayModeIndex, because PopulatePayModeRP repopulates the combo.
        PODPaycode = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(PODPaycode)
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this product is given the base city and the
        ' city combo is locked.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub


    Public Overrides Sub PopulateTerm()

    End Sub

    Private Function getSumAssured() As Double
        Try


            ' Does nothing before load ends or while no payment mode is chosen.
            If LoadComplete Then

                PremiumFrequencyFactor = 0

                If Not (cmbPODPaymentMode.Text = "") Then

                    ' The One Pay option counts as yearly whatever the mode. Any mode other than
                    ' Yearly or Half-Yearly counts as monthly.
                    If cmbPODPaymentMode.Text = "Yearly" Or cmbPremPayOption.SelectedItem = "One Pay" Then
                        PremiumFrequencyFactor = 1
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        PremiumFrequencyFactor = 2
                    Else
                        PremiumFrequencyFactor = 12
                    End If

                    ' Annual premium is the modal premium times the factor, for example 24000
                    ' Half-Yearly gives 48000.
                    dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * PremiumFrequencyFactor)
                    txtPODAnnualPremium.Text = Math.Round(dblAnnualPremium)
                    ' Assured benefit is 1.01 times annual premium, times 1 for a single premium
                    ' term and 5 otherwise, for example 48000 × 1.01 × 5 = 242400.
                    txtAssuredBenefit.Text = Math.Round(dblAnnualPremium * 1.01 * Convert.ToInt16(IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)))
                    ' First premium collected: one instalment for Yearly and Half-Yearly, four for
                    ' the listed monthly modes and two for any other mode such as Monthly-ECS, for
                    ' example 4000 by Monthly-Cheque gives 16000.
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 1)
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 1)
                    ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 4)
                    Else
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 2)
                    End If

                    ' The multiple text must parse as a number; if it does not, the exception
                    ' lands in the Catch below.
                    dblSumAssured = dblAnnualPremium * Double.Parse(cmbSumAssuredMultiple.Text)
                    txtSA.Text = Math.Round(dblSumAssured)

                    handleAnnualPremium()

                    ValidateInputData()

                End If

            End If
        Catch ex As Exception
            ' A parse failure, such as a non-numeric premium, is shown as a message. Boxes already
            ' written in this pass keep their new values.
            MessageBox.Show(ex.Message)
        End Try


    End Function


    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            ' Recalculates only when handleAge accepts the age. The multiple list is refilled
            ' first so the calculation reads a value from the refreshed list.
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
        ' Accepts every value.
        Return True
    End Function
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SumAssured_Changed()

    End Sub


    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' To Change the fpd value after changes in Payment mode
        If cmbPODPaymentMode.Text = "Half-Yearly" Then
            ' For Half-Yearly these checks run here and again inside getSumAssured below.
            handleAnnualPremium()
            ValidateInputData()
        End If


        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True

            ' Chooses the first city when none is selected, so the ECS check in ValidateInputData
            ' has a value.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If Not blnShowDeleteButton Then
            ' Only the base product's mode is shared, and UpdateMode on other products reads it.
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

        getSumAssured()

    End Sub

    ''' <summary>
    ''' Stops at the first failing check, showing a message and usually focusing a control, and
    ''' returns False. Returns True only when every check passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim iPremFrequencyFactor As Integer = 0

        If Not (cmbPODPaymentMode.Text = "") Then

            If cmbPODPaymentMode.Text = "Yearly" Then
                iPremFrequencyFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPremFrequencyFactor = 2
            Else
                iPremFrequencyFactor = 12
            End If

        End If

        ' Recomputed here rather than taken from getSumAssured, since this method is also called
        ' on its own before an EBI is generated.
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * iPremFrequencyFactor)


        ' The window's basic check returns True when it finds a problem.
        If (objFrmProduct.ValidateBasicInput) Then
            Return False
        End If

        If dblAnnualPremium < iMinAnnualPremium Then
            ' The message gives the minimum per instalment, for example 48000 / 12 = 4000 for a
            ' monthly mode.
            MessageBox.Show("Minimum Modal Premium is " & (iMinAnnualPremium / iPremFrequencyFactor), StrProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            Return False
        End If


        If Not handleAnnualPremium() Then
            Return False
        End If

        If txtSA.Text = "" Then
            MessageBox.Show("Please Enter Sum Assured ", StrProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            Return False
        End If

        ' City is required only for Monthly-ECS. The "Select" entry counts as no choice.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And (cmbPODPaymentMode.Text = "Monthly-ECS") Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If

        If Not handleAge() Then
            Return False
        End If

        Return True
    End Function
    Private Sub EDRiders()

    End Sub
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' To handle changes in the Sum Assured value changes
        SumAssured_Changed()
        PopulateUpfront()
        getSumAssured()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyCode As Integer = Asc(e.KeyChar)

        ' When onlynumber returns True the key press is discarded.
        e.Handled = Common.onlynumber(KeyCode)

    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A cleared box is set to 0 so that later Double.Parse calls on it do not fail on blank
        ' text.
        If (Equals(sender.Text, String.Empty)) Then
            sender.Text = 0
        Else

        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP_NEW.rpt")
    End Sub
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Marks this as a single-product request before validation.
        Combo = False
        If ValidateInputData() Then
            ' When ShowPopUp returns True, focus goes to the window's combination popup and no
            ' report is made.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            ' The wait cursor stays up while the EBI data is generated and the "GWP" report is
            ' built.
            EBI_Generate()
            CReport("GWP")
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Adds the product to the combination list, passing its total first premium as both
        ' amounts along with the payment mode.
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        End If
    End Sub

End Class
