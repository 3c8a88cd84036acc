' Loads a saved application's product and life-assured proof details from PQS_LA_PRODUCT_DETAILS
' into the DiabetesActive controls, forwards edits to the LA proof controls, and fills the upfront
' premium grid. LoadDataonProduct and UpdateLASection write values into controls, and the change
' handlers then either push LA changes outward through ChangeInLASection or recompute premiums
' through PopulateUpfront. The premium code does no pricing itself; it rounds, sums and formats
' premium fields already held on the class, so those must be current before PopulateUpfront runs.
' Option Strict Off lets database values and Double results be assigned straight to Boolean,
' String and Integer targets through implicit conversion.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class DiabetesActive
    Inherits Product

    ''' <summary>
    ''' Fills the controls from every row matching the application number, so if several rows match,
    ''' the last one wins. If no row matches, the controls keep their current values. A Nothing
    ''' strAppNo is sent as an empty string.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objOleDbCommandGET As OleDbCommand
        Dim OleDbReaderGET As OleDbDataReader
        Dim OleDbConnectionGET As OleDbConnection
        OleDbConnectionGET = New OleDbConnection
        objOleDbCommandGET = New OleDbCommand()
        OleDbConnectionGET.ConnectionString = ConnectionString
        OleDbConnectionGET.Open()
        Try
        objOleDbCommandGET.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to each "?", so the parameter name is ignored and
        ' only the order of AddWithValue calls matters.
        objOleDbCommandGET.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objOleDbCommandGET.Connection = OleDbConnectionGET
        OleDbReaderGET = objOleDbCommandGET.ExecuteReader()
        While OleDbReaderGET.Read()
            ' Setting SelectedIndex can raise SelectedIndexChanged, and for cmbPODSumAssured and
            ' cmbPODTermofIllustration that runs PopulateUpfront. PopulateUpfront returns at once
            ' unless LoadComplete is True.
            cmbPODPaymentMode.SelectedIndex = GetComboText(OleDbReaderGET.Item("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            cmbPODSumAssured.SelectedIndex = GetComboText(OleDbReaderGET.Item("BASEPLANSUMASSURED").ToString, cmbPODSumAssured)
            cmbPODTermofIllustration.SelectedIndex = GetComboText(OleDbReaderGET.Item("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            ' The column value is converted to Boolean implicitly, which Option Strict Off
            ' permits.
            chkDEBRider.Checked = OleDbReaderGET.Item("H_DIABETIS_ENCD_BNFT_RIDER")
            AppNo = OleDbReaderGET.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(OleDbReaderGET.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(OleDbReaderGET.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(OleDbReaderGET.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = OleDbReaderGET.Item("MICR_CODE")
            PinCode = OleDbReaderGET.Item("PIN_CODE")
            ' Only the exact, case-sensitive text "Submitted" gives True. Any other text,
            ' including an empty value, gives False.
            IsSignedBI = IIf(OleDbReaderGET.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(OleDbReaderGET.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(OleDbReaderGET.Item("NOM_AP").ToString = "Submitted", True, False)
            TotalFPD = OleDbReaderGET.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(OleDbReaderGET.Item("MODEOFPAYMENTFPD").ToString, cmbLAPayModeFPD)
            ' The mode is upper-cased first, so "Monthly-ECS" in any casing matches. The ECS city
            ' label and combo are only ever made visible here and are never hidden again in this
            ' code.
            If OleDbReaderGET.Item("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(OleDbReaderGET.Item("ECSCITY_UI").ToString, cmbPODECSCity)
            End If
        End While
        Finally
        ' The reader is still Nothing if ExecuteReader threw, which is why it is checked before
        ' Close. It is closed before the command and connection it depends on.
        If OleDbReaderGET IsNot Nothing Then OleDbReaderGET.Close()
        objOleDbCommandGET.Dispose()
        OleDbConnectionGET.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears blnSetData before SetLADetails runs, then hands the change to the owning form so it
    ''' can apply the LA data to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' Each LA control handler below forwards a change only when this product's TabIndex is 1;
        ' on any other product the change stays local.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If

    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Copies the held application-wide LA values into this product's controls and disables each
    ''' one, so they can no longer be edited here. When an assigned SelectedIndex differs from the
    ''' current one, the combo's change handler fires, and it calls ChangeInLASection if TabIndex is
    ''' 1.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber

        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    Public Overrides Sub PopulateUpfront()
        ' The LoadComplete guard stops recalculation while controls are still being filled. Once
        ' LoadComplete is True, validation runs before the held premium values are copied into
        ' text boxes.
        If LoadComplete = True Then
            ValidateInputData()
            AllocateUpfrontValues()

        End If
    End Sub
    ''' <summary>
    ''' Math.Round with no mode rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. Every
    ''' figure shown is rounded that way.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtCritIllCover.Text = cmbPODSumAssured.Text
        txtDBRSumAssured.Text = cmbPODSumAssured.Text
        ' The enhanced benefit rider cover is one tenth of the base sum assured: 500000 gives
        ' 50000. The combo text must parse as a decimal under the current culture, or
        ' Convert.ToDecimal throws.
        txtDEBRSumAssured.Text = Round(Convert.ToDecimal(cmbPODSumAssured.Text) / 10)
        txtBasePrem.Text = Round(dBasePremium1)
        txtDeathBenefitRider.Text = Round(dDeathRiderPremium)
        txtDiabetesEnhancedBenifitRiderPrem.Text = Round(dRiderPremium) 'Diabetes enhanced beneifit Premium
        txtSTandEduCess.Text = dServiceTax + dEduCess
        ' When AgeProofType is true for the held AgeProof, both the non-standard age proof charge
        ' and the XRT first-premium total are shown; otherwise the charge is "0" and the total
        ' without XRT is used.
        If AgeProofType(AgeProof) Then
            txtNonStandardAgeProof.Text = dNSAPCharges
        Else
            txtNonStandardAgeProof.Text = "0"
        End If
        If AgeProofType(AgeProof) Then
            txtTotalFirstPrem.Text = dTotalFirstPremXRT
        Else
            txtTotalFirstPrem.Text = dTotalFirstPremWOXRT
        End If
        ' Columns 1 and 2 take the reduced premiums, and columns 3 and 4 take the higher premium
        ' levels. Each column pairs with the death benefit rider premium of the same number and
        ' the same diabetes rider premium.
        txtBasePrem1.Text = dReducedPrem1
        txtBasePrem2.Text = dReducedPrem2
        txtBasePrem3.Text = HigherPremiumLevel1
        txtBasePrem4.Text = HigherPremiumLevel2
        txtDeathBenefitRider1.Text = Round(dRidePremium1)
        txtDeathBenefitRider2.Text = Round(dRidePremium2)
        txtDeathBenefitRider3.Text = Round(dRidePremium3)
        txtDeathBenefitRider4.Text = Round(dRidePremium4)
        txtRPDiabetesEnhanBenefitRider1.Text = Round(dRiderPremium)
        txtRPDiabetesEnhanBenefitRider2.Text = Round(dRiderPremium)
        txtRPDiabetesEnhanBenefitRider3.Text = Round(dRiderPremium)
        txtRPDiabetesEnhanBenefitRider4.Text = Round(dRiderPremium)
        ' The tax is 10.3% of the rounded premium parts: 1000 base + 200 death rider + 100
        ' diabetes rider = 1300, times 0.103 = 133.9, which rounds to 134.
        txtRPServiceTax1.Text = Round((Round(Convert.ToDecimal(dReducedPrem1)) + Round(dRidePremium1) + Round(dRiderPremium)) * 0.103)
        txtRPServiceTax2.Text = Round((Round(Convert.ToDecimal(dReducedPrem2)) + Round(dRidePremium2) + Round(dRiderPremium)) * 0.103)
        txtRPServiceTax3.Text = Round((Round(Convert.ToDecimal(HigherPremiumLevel1)) + Round(dRidePremium3) + Round(dRiderPremium)) * 0.103)
        txtRPServiceTax4.Text = Round((Round(Convert.ToDecimal(HigherPremiumLevel2)) + Round(dRidePremium4) + Round(dRiderPremium)) * 0.103)
        txtDBRPremReducIncrease1.Text = "20"
        txtDBRPremReducIncrease2.Text = "30"
        txtDBRPremReducIncrease3.Text = "25"
        txtDBRPremReducIncrease4.Text = "45"
        ' Declared as Integer, so dNSAPCharges is converted implicitly, rounding any fraction with
        ' halves going to even.
        Dim dnsapChargesUI As Integer
        If AgeProofType(AgeProof) Then
            dnsapChargesUI = dNSAPCharges
        Else
            dnsapChargesUI = 0
        End If
        ' Payable is the sum of the column's displayed base, riders and tax plus the age-proof
        ' charge, read back from the text boxes just filled: 1000 + 200 + 100 + 134 + 0 = 1434.
        txtRPPremPayable1.Text = (Round(Convert.ToDecimal(txtBasePrem1.Text)) + Round(Convert.ToDecimal(txtDeathBenefitRider1.Text)) + Round(Convert.ToDecimal(txtRPDiabetesEnhanBenefitRider1.Text)) + Round(Convert.ToDecimal(txtRPServiceTax1.Text)) + Round(Convert.ToDecimal(dnsapChargesUI)))
        txtRPPremPayable2.Text = (Round(Convert.ToDecimal(txtBasePrem2.Text)) + Round(Convert.ToDecimal(txtDeathBenefitRider2.Text)) + Round(Convert.ToDecimal(txtRPDiabetesEnhanBenefitRider2.Text)) + Round(Convert.ToDecimal(txtRPServiceTax2.Text)) + Round(Convert.ToDecimal(dnsapChargesUI)))
        txtRPPremPayable3.Text = (Round(Convert.ToDecimal(txtBasePrem3.Text)) + Round(Convert.ToDecimal(txtDeathBenefitRider3.Text)) + Round(Convert.ToDecimal(txtRPDiabetesEnhanBenefitRider3.Text)) + Round(Convert.ToDecimal(txtRPServiceTax3.Text)) + Round(Convert.ToDecimal(dnsapChargesUI)))
        txtRPPremPayable4.Text = (Round(Convert.ToDecimal(txtBasePrem4.Text)) + Round(Convert.ToDecimal(txtDeathBenefitRider4.Text)) + Round(Convert.ToDecimal(txtRPDiabetesEnhanBenefitRider4.Text)) + Round(Convert.ToDecimal(txtRPServiceTax4.Text)) + Round(Convert.ToDecimal(dnsapChargesUI)))

    End Function
    ''' <summary>
    ''' A change of sum assured, or of term below, recomputes the upfront figures.
    ''' </summary>
    Private Sub cmbPODSumAssured_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSumAssured.SelectedIndexChanged

        PopulateUpfront()
    End Sub
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged

        PopulateUpfront()
    End Sub
    ''' <summary>
    ''' One handler serves both the chkDEBRider and chkDBRRider check boxes.
    ''' </summary>
    Private Sub chkDBRRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDEBRider.CheckedChanged, chkDBRRider.CheckedChanged

        PopulateUpfront()
    End Sub
    Private Sub chkDeathBenefitRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PopulateUpfront()
    End Sub
End Class
