' Loads and displays the life-assured details and the upfront premium breakdown for one
' application on this product screen. LoadDataonProduct reads the saved row for an application
' number into combos, text boxes and flag properties. Changes to the life-assured controls go
' through ChangeInLASection, which calls SetLADetails and then
' objFrmProduct.UpdateLADataINALLPRODUCT. UpdateLASection copies the module-level life-assured
' values in and disables those controls. PopulateUpfront recalculates and shows the premium
' figures only when LoadComplete and LoadEXE are both true, and Enable_PAn turns the PAN and Form
' 60 choices on or off from the first-premium amount and its pay mode.
Imports System.Data.OleDb

Partial Public Class CrisisCover
    Inherits Product

#Region "Global Variables - Upfront Values"

#End Region

    ''' <summary>
    ''' Every row matching the application number is applied in turn, so if several rows match, the
    ''' last one read sets the controls. The Finally block closes the reader, disposes the command
    ''' and closes the connection, even when a field read fails.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cmdInputGet As OleDbCommand
        Dim cnGet As New OleDbConnection
        Dim rdrInputData As OleDbDataReader = Nothing
        Dim strQuery As String

        cmdInputGet = New OleDbCommand
        cnGet.ConnectionString = ConnectionString
        cnGet.Open()
        Try

        strQuery = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdInputGet.CommandText = strQuery
        ' OleDb binds "?" placeholders by position, not by name. A Nothing application number is
        ' sent as an empty string instead of a null value.
        cmdInputGet.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))

        cmdInputGet.Connection = cnGet
        rdrInputData = cmdInputGet.ExecuteReader()
        Do While rdrInputData.Read
            ' INPUTS SECTION 
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(rdrInputData("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            txtPODSumAssured.Text = rdrInputData("BASEPLANSUMASSURED")

            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(rdrInputData("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            ' The commencement date is parsed separately for each part. For example, a stored
            ' value of 7 March 2015 gives day 7, month 3 and year 2015 in the three combos.
            cmbPODPCDay.Text = Date.Parse(rdrInputData("POLICY_COMMENCE_DATE")).Day
            cmbPODPCMonth.Text = Date.Parse(rdrInputData("POLICY_COMMENCE_DATE")).Month
            cmbPODPCYear.Text = Date.Parse(rdrInputData("POLICY_COMMENCE_DATE")).Year

            ' LIFE ASSURE SECTION
            AppNo = rdrInputData("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(rdrInputData("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(rdrInputData("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(rdrInputData("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = rdrInputData("MICR_CODE")
            PinCode = rdrInputData("PIN_CODE")

            ' Only the exact text "Submitted" sets each flag. Any other value, including a null
            ' field whose ToString is empty, gives False.
            IsSignedBI = IIf(rdrInputData("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rdrInputData("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rdrInputData("NOM_AP").ToString = "Submitted", True, False)

            TotalFPD = rdrInputData("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(rdrInputData("MODEOFPAYMENTFPD").ToString, cmbLAPayModeFPD)

            ' The PAN column is trimmed and upper-cased before comparing, so " pan " counts as
            ' PAN. One value can match at most one of the three texts, so at most one of these
            ' flags is set.
            IsPan = IIf(rdrInputData("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(rdrInputData("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(rdrInputData("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
            ' The ECS city controls are only made visible here, for the Monthly-ECS mode. Other
            ' modes leave their visibility unchanged.
            If rdrInputData("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(rdrInputData("ECSCITY_UI").ToString, cmbPODECSCity)
            End If

        Loop
        Finally
            If rdrInputData IsNot Nothing Then rdrInputData.Close()
            cmdInputGet.Dispose()
            cnGet.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails runs, and only then pushes the life-assured
    ''' data to all products through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()

        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub

#Region "LA Section"
    ''' <summary>
    ''' Each life-assured handler in this region forwards the change only while this control's
    ''' TabIndex is 1. At any other TabIndex, edits are not propagated.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the module-level life-assured values into this product and disables each matching
    ''' control, so the section is shown but cannot be edited here.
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

    ''' <summary>
    ''' Validation runs before the upfront values are written. Nothing happens until both load flags
    ''' are true.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    ''' <summary>
    ''' Declared as a Function but returns no value; it only fills text boxes. The combined row adds
    ''' the two sections, so a mortality premium of 1000 and a morbidity premium of 500 show 1500 in
    ''' txtPremium3.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        'Mortality Section'
        txtPremium1.Text = dMortPrem
        txtServiceTax1.Text = dMortST
        txtEduCess1.Text = dMortEC
        txtNSAP1.Text = dNSAPChargesMor
        txtTotal1.Text = dMortTot

        'Morbidity Section'
        txtPremium2.Text = dMorbPrem
        txtServiceTax2.Text = dMorbST
        txtEduCess2.Text = dMorbEC
        txtNSAP2.Text = dNSAPChargesMorb
        txtTotal2.Text = dMorbTot

        'Combined Section'
        txtPremium3.Text = dMortPrem + dMorbPrem
        txtServiceTax3.Text = dMortST + dMorbST
        txtEduCess3.Text = dMortEC + dMorbEC
        txtNSAP3.Text = dNSAPChargesMor + dNSAPChargesMorb
        txtTotal3.Text = dMortTot + dMorbTot

        txtPremArear.Text = dPremiumArrear
        txtSTEduCessArear.Text = dSTEduCessArrear
        txtIntrestAmount.Text = dInterestAmount

        txtTotalFirstPrem.Text = dTotalFirstPremium

    End Function


    ''' <summary>
    ''' The load check is repeated inside PopulateUpfront, so this outer test only avoids the call.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' No load check is needed here because PopulateUpfront performs it itself.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        PopulateUpfront()

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' An empty TotalFPD leaves the checkboxes and flags untouched. Otherwise, with pay mode index
    ''' 0, a value of "50000" enables both checkboxes. A value of "44999" or any other pay mode
    ''' disables them and clears both flags. Double.Parse throws if TotalFPD is not numeric.
    ''' </summary>
    Public Sub Enable_PAn()


        If TotalFPD <> "" Then


            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting PAN clears the Form 60 flag, and the Form 60 handler below does the reverse, so only
    ''' one of the two stays chosen.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged

        If IsPan = True Then
            IsForm60 = False
        End If

    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged

        If IsForm60 = True Then
            IsPan = False
        End If

    End Sub

End Class
