' Loads a saved application's product and LA-section values from PQS_LA_PRODUCT_DETAILS into this
' product form. It pushes each edit in the LA section back to the parent form through
' ChangeInLASection. It also recalculates sum assured, annual premium and first premium whenever
' the payment option, premium paying term, payment mode or age changes. The handlers share state:
' saMultFactor, iPremFrequency, strProductCode and StrProductName. A choice in CmbPPo refills
' cmbPPT, and setting cmbPPT's index then runs cmbPPT_SelectedIndexChanged, which fixes cmbTerm
' and the multiplier. Most recalculations end by calling ValidateInputData and populateValue, but
' only when a modal premium has been entered.
Option Strict Off
Option Explicit On

Imports LAProducts.Common
Imports LAProducts.Product
Imports System.Data.OleDb


Partial Public Class AnmolBachat
    Inherits LAProducts.Product

    ''Overrides of the pruductLoadData
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim con As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing

        ' The connection is opened before the Try, so the Finally cleanup only runs once Open has
        ' succeeded.
        con.ConnectionString = ConnectionString
        Call con.Open()
        Try

        ' OleDb binds "?" placeholders by position, not by name, so the parameter's order matters
        ' and its name is only a label. A Nothing application number is sent as an empty string
        ' rather than a null.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))

        cmd.Connection = con

        dr = cmd.ExecuteReader()


        ' Every matching row is applied in turn, so if there are several rows, the controls end up
        ' holding the last row's values.
        Do While dr.Read()

            ' The payment mode is reset to its first entry for each row. ECS city visibility is
            ' then decided from the stored mode, not from the combo.
            cmbPODPaymentMode.SelectedIndex = 0

            ' This is an exact, case-sensitive match on the same "Monthly-ECS" literal that
            ' cmbPODPaymentMode_SelectedIndexChanged1 uses.
            If dr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(CStr(dr("ECSCITY_UI")), cmbPODECSCity)

            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            txtPODModalPremium.Text = dr("MODALPREMIUM")
            cmbTerm.Text = dr("PRODUCTTERM")
            txtPODAnnualPremium.Text = dr("ANNUALPREMIUM")
            txtPODSumAssured.Text = dr("BASEPLANSUMASSURED")
            ' Math.Round with no mode uses banker's rounding, so a stored 1250.5 is shown as 1250
            ' and 1251.5 as 1252.
            txtPODTotalFirstpremium.Text = Math.Round(Convert.ToDouble(dr("TOTAL_FIRST_PREMIUM")))
            cmbSalesChannel.SelectedIndex = Common.GetComboText(CStr(dr("SalesChannel")), cmbSalesChannel)
            AppNo = dr("APPLICATION_FORM_NO")
            cmbTerm.Text = dr("PRODUCTTERM")

            'Set LA Section variables
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(dr("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' A flag becomes True only when the column text is exactly "Submitted"; any other
            ' value, including an empty one, gives False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            ' A PAYMENTTERM of 5 selects the second payment option entry and any other value
            ' selects the first. If this changes the selection, CmbPPo_SelectedIndexChanged_1 runs
            ' and rebuilds the term lists.
            If Convert.ToDouble(dr("PAYMENTTERM")) = 5 Then
                CmbPPo.SelectedIndex = 1
            Else
                CmbPPo.SelectedIndex = 0
            End If
            txtPODAnnualPremium.Text = dr("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(CStr(dr("SalesChannel")), cmbSalesChannel)
            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(dr("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)

            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased before comparing, so " pan " still
            ' matches. Each flag tests a different literal, so at most one is True; a value that
            ' matches none leaves all three False.
            IsPan = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        Loop

        Finally
        ' dr stays Nothing if ExecuteReader threw, hence the check. The reader is closed before
        ' the connection it reads from.
        If dr IsNot Nothing Then dr.Close()

        cmd.Dispose()
        con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Every LA-section control handler below routes here. blnSetData is cleared before
    ''' SetLADetails runs, and only then is the parent form asked to copy the LA data into all
    ''' products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Selection changes made by code, such as those in LoadDataonProduct and UpdateLASection, also
    ''' raise this handler and trigger the same propagation.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared LA values held in fields into this form's controls. It disables the
    ''' controls as it goes, so the LA section can only be edited where those fields are set. Each
    ''' index assignment can raise the matching SelectedIndexChanged handler and so
    ''' ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        'Set LA Section
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    ''' <summary>
    ''' The top-up form is built only while frmtopup_PINSUP is Nothing. Later clicks reuse the same
    ''' instance and just show it modally again.
    ''' </summary>
    Private Sub btntopup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If IsNothing(frmtopup_PINSUP) Then
            frmtopup_PINSUP = New frmTopUpNew()
            frmtopup_PINSUP.CloseMe = False
            frmtopup_PINSUP.ProductTerm = cmbTerm.Text
            frmtopup_PINSUP.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_PINSUP.PensionProduct = False
            'keep the previously selected value in each year combo
            Dim intOldSelectedIndex As Integer
            ' Each of the ten year combos is refilled with the years 1 through the policy term; a
            ' term of "10" gives the items 1 to 10. Integer.Parse throws if cmbTerm does not hold
            ' a whole number.
            For i As Integer = 1 To 10
                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then
                    ' intOldSelectedIndex is declared outside the loop. A combo with no items is
                    ' therefore given the index read from the previous combo, or 0 for the first
                    ' one.
                    intOldSelectedIndex = frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).SelectedIndex
                End If
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Clear()


                Dim J As Integer
                For J = 1 To Integer.Parse(cmbTerm.Text)

                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).Items.Add(J)
                Next
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(i).SelectedIndex = intOldSelectedIndex

            Next
        End If
        frmtopup_PINSUP.ShowDialog()

    End Sub

    ''' <summary>
    ''' This override is empty, so the PopulateUpfront call in the payment mode handler has no
    ''' effect for this product.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If LoadComplete = False Then Exit Sub
    End Sub

    Public Overrides Sub PopulateTerm()
        Dim prodName As String
        Dim iTerm As String
        Dim intAge As Integer
        'Set Values for policy term
        prodName = cmbTerm.Text
        intAge = CInt(Age)
    End Sub


    ''' <summary>
    ''' When SinglePayValidity returns a message, the user sees it and sum assured is reset to 1.25
    ''' times the annual premium; an annual premium of 2000 gives 2500. Convert.ToInt64 requires the
    ''' annual premium text to be a whole number.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim SumValid As String
        SumValid = SinglePayValidity()
        If SumValid.Length > 0 Then
            MessageBox.Show(SumValid, StrProductName)
            txtPODSumAssured.Text = CStr(Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25)
            Exit Sub
        End If
    End Sub

    Private Sub txtFRDRGFFund_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        eventArgs.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Only Single Pay recomputes here, as twice the annual premium (2500 gives 5000). For Regular
    ''' Pay, the sum assured set by cmbPPT_SelectedIndexChanged is kept.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTerm.SelectedIndexChanged

        If CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            txtPODSumAssured.Text = 2 * Convert.ToDouble(txtPODAnnualPremium.Text)
        End If


    End Sub

    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub


    ''' <summary>
    ''' Applies the multiplier table. Regular Pay with term 5 uses 5; with term 10 or 15 it uses 10
    ''' below age 45 and 7 from 45. Single Pay uses 2. For example, age 45, term 10 and an annual
    ''' premium of 3000 give 21000. saMultFactor is kept so that a later payment mode change can
    ''' reapply the same factor.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            If cmbPPT.Text.ToUpper = "5" Then
                txtPODSumAssured.Text = 5 * Convert.ToDouble(txtPODAnnualPremium.Text)
                saMultFactor = 5
            ElseIf cmbPPT.Text.ToUpper = "10" Then
                If Age < 45 Then
                    txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    saMultFactor = 10
                Else
                    txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    saMultFactor = 7
                End If
            ElseIf cmbPPT.Text.ToUpper = "15" Then
                If Age < 45 Then
                    txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    saMultFactor = 10
                Else
                    txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    saMultFactor = 7
                End If
            End If
        Else
            If CmbPPo.Text.ToUpper = "SINGLE PAY" Then
                saMultFactor = 2
                txtPODSumAssured.Text = 2 * Convert.ToDouble(txtPODAnnualPremium.Text)
            End If
        End If
        ' With no modal premium there is nothing to validate, so the validation and recalculation
        ' steps are skipped.
        If txtPODModalPremium.Text = "" Then
            Exit Sub
        Else
            ValidateInputData()
            populateValue()

        End If
    End Sub

    Private Sub SecondPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' PAN options are enabled only when the first FPD payment mode is selected and the collected
    ''' FPD is at least 45000. At 44999, or with any other mode, all three options are disabled and
    ''' their flags cleared. An empty TotalFPD changes nothing, and non-numeric text makes
    ''' Double.Parse throw.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler and the two below keep the PAN, Form 60/61 and NRI declaration flags mutually
    ''' exclusive: setting one clears the other two.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    Protected Overrides Sub InitLayout()
    End Sub

    ''' <summary>
    ''' Regular Pay offers terms 5, 10 and 15, defaults to 5 with multiplier 5 and code E16. Single
    ''' Pay offers only "Single Premium" with policy terms 5 or 10, code E15 and multiplier 2.
    ''' Setting cmbPPT's index on the refilled list runs cmbPPT_SelectedIndexChanged. For "Single
    ''' Premium", none of that handler's branches match, so it only recalculates and validates.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged

        If CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            cmbPPT.Items.Clear()
            cmbPPT.Items.AddRange(New Object() {"5", "10", "15"})
            cmbPPT.Enabled = True
            cmbPPT.SelectedIndex = 0
            saMultFactor = 5
            txtPODSumAssured.Text = 5 * Convert.ToDouble(txtPODAnnualPremium.Text)
            strProductCode = "E16"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Five Pay (E16)"
        ElseIf CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            cmbPPT.Items.Clear()
            cmbPPT.Items.AddRange(New Object() {"Single Premium"})
            cmbPPT.Enabled = True
            cmbPPT.SelectedIndex = 0
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"5", "10"})
            cmbTerm.Enabled = True
            cmbTerm.SelectedIndex = 0
            strProductCode = "E15"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Single Pay (E15)"
            saMultFactor = 2
            txtPODSumAssured.Text = 2 * Convert.ToDouble(txtPODAnnualPremium.Text)
        End If

        If txtPODModalPremium.Text = "" Then
            Exit Sub
        Else
            ValidateInputData()
            populateValue()

        End If

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' The mode-dependent recalculation runs only after loading completes. The validation at
        ' the end of this handler still runs during loading whenever a modal premium is present.
        If LoadComplete = True Then
            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            ' BaseProdPaymentMode is only updated while blnShowDeleteButton is False.
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If

            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If


            ' Yearly maps to 1 instalment a year and Half-Yearly to 2; any other mode, including
            ' Monthly-ECS, is treated as 12.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iPremFrequency = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPremFrequency = 2
            Else

                iPremFrequency = 12
            End If

            ' Annual premium is modal premium times frequency; monthly 250 gives 3000. Sum assured
            ' is that times saMultFactor, so a factor of 5 gives 15000. Integer.Parse requires the
            ' annual premium to be a whole number.
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)

            txtPODSumAssured.Text = Convert.ToString(Integer.Parse(txtPODAnnualPremium.Text) * saMultFactor)

            ' With NoServiceTax set, both tax components are zero. Otherwise both are computed
            ' from the modal premium, which Convert.ToInt64 requires to be a whole number.
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = Product.GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))

            End If


            ' Yearly, half-yearly and credit-card modes collect one instalment up front; every
            ' other mode collects two. Monthly 250 with no tax therefore gives a first premium of
            ' 500.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If

            txtPODTotalFirstpremium.Text = Math.Round(dTotalFirstPremWOXRT)

        End If

        If txtPODModalPremium.Text = "" Then
            Exit Sub
        Else
            ValidateInputData()
            populateValue()

        End If
    End Sub

    ''' <summary>
    ''' Each premium paying term locks the policy term to the same single value and disables
    ''' cmbTerm. Terms 10 and 15 use multiplier 10 below age 45 and 7 from 45 onward; term 5 always
    ''' uses 5. Unlike the other handlers, this one calls populateValue before ValidateInputData and
    ''' does not check for a modal premium first.
    ''' </summary>
    Private Sub cmbPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPT.SelectedIndexChanged
        If cmbPPT.Text.ToUpper = "5" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"5"})
            cmbTerm.Enabled = False
            cmbTerm.SelectedIndex = 0
            strProductCode = "E16"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Five Pay (E16)"
            saMultFactor = 5
            txtPODSumAssured.Text = 5 * Convert.ToDouble(txtPODAnnualPremium.Text)
        ElseIf cmbPPT.Text.ToUpper = "10" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"10"})
            cmbTerm.Enabled = False
            cmbTerm.SelectedIndex = 0
            strProductCode = "E16"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Ten Pay (E16)"
            If Age < 45 Then
                txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                saMultFactor = 10
            Else
                txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                saMultFactor = 7
            End If
        ElseIf cmbPPT.Text.ToUpper = "15" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"15"})
            cmbTerm.Enabled = False
            cmbTerm.SelectedIndex = 0
            strProductCode = "E16"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Fifteen Pay (E16)"
            If Age < 45 Then
                txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                saMultFactor = 10
            Else
                txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                saMultFactor = 7
            End If
        End If


        populateValue()
        ValidateInputData()
    End Sub

    ''' <summary>
    ''' Sets the annual premium limits for the chosen option and term, then derives modal limits by
    ''' dividing by the payment frequency. CInt uses banker's rounding: 1200/12 gives 100, and
    ''' 4285/2 = 2142.5 gives 2142. Both premium boxes are seeded with the minimums.
    ''' </summary>
    Private Sub populateValueOnLoad()

        'premium frequency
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

                ' The term-15 branch below sets no minimum, so minAnnualPremium keeps whatever
                ' value it already had.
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
            ' Single Pay sets only the premium limits; the age fields keep their earlier values.
            minAnnualPremium = 2500
            maxAnnualPremium = 15000

        End If
        minModalPremium = CInt(minAnnualPremium / iPremFrequency)
        maxModalPremium = CInt(maxAnnualPremium / iPremFrequency)
        txtPODModalPremium.Text = minModalPremium
        txtPODAnnualPremium.Text = minAnnualPremium
    End Sub

End Class
