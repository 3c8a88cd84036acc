' Drives the life-assured and premium part of one plan's product-entry form. It fills the controls
' from the PQS_LA_PRODUCT_DETAILS row for an application. When the payment mode, pay option,
' premium paying term or age changes, it recomputes annual premium, sum assured, taxes and total
' first premium. The PPT and payment-mode handlers set the shared fields saMultFactor and
' iPremFrequency, and populateValue reads both of them. Edits to the LA document controls go to
' ChangeInLASection, while UpdateLASection copies shared Common values back in. Several handlers
' check LoadComplete (and LoadEXE) first, so the recalculation waits until the form has finished
' loading.
#Region " Imports "

Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports System
Imports System.Data.OleDb
Imports System.Math

#End Region

Partial Public Class AssuredSavingInsurancePlan
    Inherits LAProducts.Product

#Region " VariableDeclaration "


#End Region

#Region "Declare UI Controls"

#End Region

#Region " LoadDataonProduct "

    ''' <summary>
    ''' Copies the columns of each row that matches strAppNo into controls and properties, so if
    ''' several rows match, the last one wins. A Nothing application number is sent as an empty
    ''' string. The OleDb "?" placeholder is positional, so the parameter name is not used. The
    ''' connection is opened before the Try, so an exception from Open never reaches the Finally
    ''' block.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim oConnection As New OleDbConnection
        Dim oCommand As New OleDbCommand

        oConnection.ConnectionString = ConnectionString
        Dim oReader As OleDbDataReader = Nothing
        oConnection.Open()
        Try

        oCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        oCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        oCommand.Connection = oConnection

        oReader = oCommand.ExecuteReader()

        Do While oReader.Read()

            ' The payment-mode combo is set to its first item for every row. The stored
            ' MODEOFPAYMENT value is only used below to decide whether the ECS city controls are
            ' shown.
            cmbPODPaymentMode.SelectedIndex = 0

            If oReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                ' Common.GetComboText's result is used as a SelectedIndex, so it gives the
                ' position in the combo that matches the stored text.
                cmbPODECSCity.SelectedIndex = Common.GetComboText(oReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False

            End If

            txtPODModalPremium.Text = oReader("MODALPREMIUM")
            cmbTerm.Text = oReader("PRODUCTTERM")
            txtPODAnnualPremium.Text = oReader("ANNUALPREMIUM")
            txtPODSumAssured.Text = oReader("BASEPLANSUMASSURED")
            ' Math.Round with no mode rounds half to even, so a stored 1234.5 shows as 1234 and
            ' 1235.5 shows as 1236.
            txtPODTotalFirstpremium.Text = Math.Round(Convert.ToDouble(oReader("TOTAL_FIRST_PREMIUM")))
            cmbSalesChannel.SelectedIndex = Common.GetComboText(oReader("SalesChannel"), cmbSalesChannel)
            Me.AppNo = oReader("APPLICATION_FORM_NO")

            cmbTerm.Text = oReader("PRODUCTTERM")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(oReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(oReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(oReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            Me.MicrCode = oReader("MICR_CODE")
            Me.PinCode = oReader("PIN_CODE")
            Me.TotalFPD = oReader("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(oReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly "Submitted". A DBNull value
            ' turns into an empty string and gives False.
            Me.IsSignedBI = IIf(oReader("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(oReader("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(oReader("NOM_AP").ToString = "Submitted", True, False)

            ' A payment term of 5 picks the second pay-option item and any other value picks the
            ' first. Either change raises CmbPPo_SelectedIndexChanged_1, which recalculates the
            ' premiums if a modal premium is present.
            If Convert.ToDouble(oReader("PAYMENTTERM")) = 5 Then
                CmbPPo.SelectedIndex = 1
            Else
                CmbPPo.SelectedIndex = 0
            End If


            txtPODAnnualPremium.Text = oReader("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(oReader("SalesChannel"), cmbSalesChannel)
            Me.AppNo = oReader("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(oReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(oReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(oReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            Me.MicrCode = oReader("MICR_CODE")
            Me.PinCode = oReader("PIN_CODE")
            Me.TotalFPD = oReader("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(oReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            Me.IsSignedBI = IIf(oReader("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(oReader("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(oReader("NOM_AP").ToString = "Submitted", True, False)

            ' The PAN column sets at most one of the three document flags, compared after trimming
            ' and upper-casing. Any other text clears all three.
            Me.IsPan = IIf(oReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            Me.IsForm60 = IIf(oReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            Me.IsPanDeclarationNRI = IIf(oReader("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        Loop
        Finally
        ' The reader is closed only if ExecuteReader succeeded. The command and connection are
        ' released either way.
        If oReader IsNot Nothing Then oReader.Close()

        oCommand.Dispose()
        oConnection.Close()
        End Try
    End Sub

#End Region

#Region " LifeAsiaDataCaching "

    ''' <summary>
    ''' Clears Common.blnSetData, stores this form's LA values through SetLADetails, then asks
    ''' objFrmProduct to update the LA data in every product, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()

        Common.blnSetData = False
        Me.SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()


    End Sub

    ''' <summary>
    ''' The handlers from here to the end of the LA block send every LA document or flag edit
    ''' through ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Call ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the LA values held in Common into this form and disables the matching inputs so they
    ''' can't be edited here. Setting a combo's SelectedIndex to a different value raises its
    ''' SelectedIndexChanged, which in turn runs ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = Common.blnEBIProof
        Me.MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        Me.PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        Me.IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        Me.IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

#End Region

#Region " Top-Up functionality "

    ''' <summary>
    ''' Builds the top-up dialog only the first time. Later clicks show the same instance, with the
    ''' term and annual premium it was given when it was created. For each of the ten year combos,
    ''' the current selection is kept, the items are refilled with years 1 to the term, and the
    ''' selection is put back. For example, a term of 12 gives the items 1 through 12.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsNothing(frmtopup_PINSUP) Then
            frmtopup_PINSUP = New frmTopUpNew
            frmtopup_PINSUP.CloseMe = False
            frmtopup_PINSUP.ProductTerm = cmbTerm.Text
            frmtopup_PINSUP.AnnualPremium = Me.txtPODAnnualPremium.Text
            frmtopup_PINSUP.PensionProduct = False
            Dim i, j, term As Integer, index As Integer
            For i = 1 To 10
                ' An empty combo leaves index at its value from the previous pass, which is 0 on
                ' the first pass. The restored index must be below the term, or setting
                ' SelectedIndex throws.
                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then index = frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).SelectedIndex
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Clear()
                ' Integer.Parse requires cmbTerm.Text to be a whole number and throws otherwise.
                For j = 1 To Integer.Parse(cmbTerm.Text)
                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Add(j)
                Next
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).SelectedIndex = index
            Next
        End If
        frmtopup_PINSUP.ShowDialog()

    End Sub

#End Region

#Region " PopulateUpfront "

    ''' <summary>
    ''' Recalculates only after the form has loaded and LoadEXE is set.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            populateValue()
        End If


    End Sub

#End Region

#Region " MiscellaneousEvents "

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If LoadComplete = False Then
        End If

    End Sub

    Public Overrides Sub PopulateTerm()

        Dim ProductTerm As String
        Dim Age As Integer

        ProductTerm = cmbTerm.Text
        Age = Me.Age

    End Sub

    ''' <summary>
    ''' A non-empty message from SinglePayValidity is shown, and then the sum assured is reset to
    ''' 1.25 times the annual premium, so 10000 becomes 12500. Convert.ToInt64 requires the annual
    ''' premium text to be an integer string.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        Dim strmsg As String
        strmsg = SinglePayValidity()

        If strmsg.Length > 0 Then
            MessageBox.Show(strmsg, Me.StrProductName)
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        End If
    End Sub

    Private Sub txtFRDRGFFund_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fg As Integer

    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' A True result from Common.onlynumber marks the key as handled, which keeps it out of the
        ' text box.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub

    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged

        txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)

    End Sub

    ''' <summary>
    ''' The sum assured is set to 10 times the annual premium here, but populateValue then
    ''' recomputes it as modal premium × iPremFrequency × saMultFactor. With a monthly modal premium
    ''' of 100, that gives 1200 × 10 = 12000.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
        saMultFactor = 10
        If Me.txtPODModalPremium.Text = "" Then Exit Sub
        ValidateInputData()
        populateValue()
    End Sub

#End Region

    Private Sub SecondPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub

    ''' <summary>
    ''' The PAN, Form 60 and NRI options are enabled only when the first-premium payment mode is the
    ''' first item and TotalFPD is at least 45000. So 45000 enables them, while 44999 disables them
    ''' and clears all three flags. An empty TotalFPD leaves everything as it is. Double.Parse
    ''' throws on non-numeric text.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                Me.IsPan = False
                Me.IsForm60 = False
                Me.IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler and the two below keep the three PAN document flags mutually exclusive. Each
    ''' one reads its own property, so clearing a flag to False does not clear the others.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If Me.IsPan = True Then
            Me.IsForm60 = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If Me.IsForm60 = True Then
            Me.IsPan = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If Me.IsPanDeclarationNRI = True Then
            Me.IsPan = False
            Me.IsForm60 = False
        End If
    End Sub

    Protected Overrides Sub InitLayout()

    End Sub

    ''' <summary>
    ''' A pay-option change recalculates only when a modal premium has been entered, validating
    ''' first.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged

        If Me.txtPODModalPremium.Text = "" Then Exit Sub
        ValidateInputData()
        populateValue()

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    ''' <summary>
    ''' After load, this handler shows the ECS city (defaulting to the first city) only for
    ''' "Monthly-ECS". It records the base payment mode unless blnShowDeleteButton is set and
    ''' recomputes the premium figures. Whether or not the form is loaded, the last lines then
    ''' validate and call populateValue, which repeats the same premium computation.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        If LoadComplete Then

            If Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then

                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True

                If (cmbPODECSCity.SelectedIndex = -1) Then
                    cmbPODECSCity.SelectedIndex = 0
                End If

            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            If Not blnShowDeleteButton Then BaseProdPaymentMode = cmbPODPaymentMode.Text
            If LoadComplete And LoadEXE Then PopulateUpfront()


            ' Yearly means 1 payment a year and Half-Yearly means 2. Every other mode, including
            ' the monthly and credit-card ones, means 12.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iPremFrequency = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPremFrequency = 2
            Else
                iPremFrequency = 12
            End If

            ' For example, a half-yearly modal premium of 500 gives an annual premium of 1000 and,
            ' with saMultFactor 10, a sum assured of 10000. Integer.Parse needs a whole annual
            ' figure, so a fractional modal premium such as 500.5 throws here.
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
            txtPODSumAssured.Text = Convert.ToString(Integer.Parse(txtPODAnnualPremium.Text) * saMultFactor)

            If Me.NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else

                dServiceTax = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
                dEduCess = Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))

            End If

            ' Yearly, half-yearly, and any mode whose text contains CREDIT or CC collect one
            ' instalment plus taxes up front. Every other mode collects two, so a monthly modal
            ' premium of 100 with no tax gives 200.
            If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then


                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess

            Else


                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If


            txtPODTotalFirstpremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If


        If Me.txtPODModalPremium.Text = "" Then Exit Sub
        ValidateInputData()
        populateValue()


    End Sub

    ''' <summary>
    ''' A PPT of 7 allows a term of 10 or 12, while a PPT of 10 fixes the term at 12 and locks the
    ''' combo. Other PPT values leave the term list unchanged. Both branches set the product code
    ''' and name and set saMultFactor to 10. Unlike the other handlers, this one recalculates before
    ''' it validates.
    ''' </summary>
    Private Sub cmbPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPT.SelectedIndexChanged

        If Me.cmbPPT.Text.ToUpper = "7" Then
            cmbTerm.Items.Clear()
            Me.cmbTerm.Items.AddRange(New Object() {"10", "12"})
            cmbTerm.Enabled = True
            cmbTerm.SelectedIndex = 0
            Me.strProductCode = "E18"
            StrProductName = "Assured Saving Insurance Plan"
            lblInfo.Text = "OBTERO Pru Assured Saving Insurance Plan(E18)"

            txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
            saMultFactor = 10

        ElseIf Me.cmbPPT.Text.ToUpper = "10" Then
            cmbTerm.Items.Clear()
            Me.cmbTerm.Items.AddRange(New Object() {"12"})
            cmbTerm.Enabled = False
            cmbTerm.SelectedIndex = 0
            Me.strProductCode = "E18"
            StrProductName = "Assured Saving Insurance Plan"
            lblInfo.Text = "OBTERO Pru Assured Saving Insurance Plan(E18)"

            txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)

            saMultFactor = 10
        End If
        populateValue()
        ValidateInputData()

    End Sub

    ''' <summary>
    ''' Sets the payment frequency and the annual premium limits for the pay option and PPT, divides
    ''' those limits by the frequency to get modal limits, and seeds both premium boxes with the
    ''' minimum. For a Regular, PPT 5, monthly plan, the annual range 1200–6000 becomes a modal
    ''' range of 100–500. A PPT of 15 keeps whatever minAnnualPremium already held.
    ''' </summary>
    Private Sub populateValueOnLoad()

        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency = 2
        Else
            iPremFrequency = 12
        End If

        If CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            If cmbPPT.Text.ToUpper = "5" Then
                intMaxAge = 18
                intMinAge = 52
                minAnnualPremium = 1200
                maxAnnualPremium = 6000
            ElseIf cmbPPT.Text.ToUpper = "10" Then
                minAnnualPremium = 1200
                If Age < 45 Then
                    maxAnnualPremium = 3000
                Else
                    maxAnnualPremium = 4285
                End If
                intMaxAge = 18
                intMinAge = 55
            ElseIf cmbPPT.Text.ToUpper = "15" Then
                If Age < 45 Then
                    maxAnnualPremium = 3000
                Else
                    maxAnnualPremium = 4285
                End If
                intMaxAge = 18
                intMinAge = 55
            End If

        ElseIf CmbPPo.Text.ToUpper = "SINGLE PAY" Then

            minAnnualPremium = 2500
            maxAnnualPremium = 15000

        End If

        minModalPremium = minAnnualPremium / iPremFrequency
        maxModalPremium = maxAnnualPremium / iPremFrequency
        txtPODModalPremium.Text = minModalPremium
        txtPODAnnualPremium.Text = minAnnualPremium


    End Sub

    ''' <summary>
    ''' Shared recalculation that the handlers above call. It exits when no modal premium has been
    ''' entered. It relies on iPremFrequency and saMultFactor having been set beforehand, and it
    ''' overwrites the annual premium, sum assured and total first premium. With no service tax, a
    ''' yearly modal premium of 1200 gives an annual premium of 1200, a sum assured of 12000 and a
    ''' total of 1200.
    ''' </summary>
    Private Sub populateValue()

        If Me.txtPODModalPremium.Text = "" Then Exit Sub

        If Me.NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else

            ' Both taxes are worked out on one modal premium and rounded to whole units before
            ' they are added to the total.
            dServiceTax = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
            dEduCess = Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))

        End If


        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
        txtPODSumAssured.Text = Convert.ToString(Integer.Parse(txtPODAnnualPremium.Text) * saMultFactor)

        If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then

            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess

        Else

            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2

        End If


        txtPODTotalFirstpremium.Text = Math.Round(dTotalFirstPremWOXRT)

    End Sub

    ''' <summary>
    ''' TabIndexChanged is raised when the control's TabIndex property changes, not when focus
    ''' moves.
    ''' </summary>
    Private Sub txtPODModalPremium_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TabIndexChanged
        ValidateInputData()
    End Sub

    ''' <summary>
    ''' After load, reports the new sales-channel index under the key "saleschannel" through the
    ''' NotifyPropertyChange delegate, together with the current total first premium text.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(cmbSalesChannel.SelectedIndex, "saleschannel", txtPODTotalFirstpremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' This is a second handler on the payment-mode event. It reports "ppMode" with the total first
    ''' premium text that is current at the moment it runs.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        If LoadComplete Then
            NotifyPropertyChange.Invoke(cmbPODPaymentMode.SelectedIndex, "ppMode", txtPODTotalFirstpremium.Text)
        End If
    End Sub

End Class
