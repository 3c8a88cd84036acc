' Loads one application's saved product row into this pension product's controls, and pushes edits
' in the LA proof, code and checkbox controls out through ChangeInLASection. UpdateLASection fills
' those same LA controls from stored fields and then locks them. Setting a proof combo's
' SelectedIndex, in either load path, raises its SelectedIndexChanged handler whenever the index
' actually changes, so loading can itself trigger ChangeInLASection. The top-up button keeps one
' top-up form alive between clicks and rebuilds its year lists to match the policy term before
' showing it.
Imports System.Data.OleDb

Partial Public Class LifeLinkSuperPension
    Inherits LAProducts.Product

#Region "Load Data on Controls"

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        ' The connection is opened before the Try, so a failed Open leaves nothing for the Finally
        ' block to close.
        Dim dbcon As New OleDbConnection
        Dim dbcmd As New OleDbCommand, dtrloaddata As OleDbDataReader = Nothing

        dbcon.ConnectionString = ConnectionString
        dbcon.Open()
        Try

        dbcmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        dbcmd.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))
        dbcmd.Connection = dbcon
        dtrloaddata = dbcmd.ExecuteReader

        ' Every matching row is applied in turn, so with duplicate rows the last one wins. With no
        ' rows, the controls keep whatever they held before.
        Do While dtrloaddata.Read
            'Product Details
            cmbPODVestingAge.SelectedIndex = GetComboText(dtrloaddata("VESTINGAGE"), cmbPODVestingAge)
            txtPODTermofpolicy.Text = dtrloaddata("PRODUCTTERM")
            txtPODSinglePremium.Text = dtrloaddata("MODALPREMIUM")
            txtPODTotalFirstPremium.Text = dtrloaddata("TOTAL_FIRST_PREMIUM")

            txtFRDGrowth.Text = dtrloaddata("MAXIMISER")
            txtFRDBalance.Text = dtrloaddata("BALANCER")
            txtFRDPreserver.Text = dtrloaddata("PRESERVER")
            txtFRDProtecter.Text = dtrloaddata("PROTECTOR")

            ' These three fund columns may be null, and a null is shown as 0. The four columns
            ' above are assigned directly, with no null check.
            txtFRDMultiplier.Text = IIf(IsDBNull(dtrloaddata("MULTIPLIER")), 0, dtrloaddata("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(dtrloaddata("RICH")), 0, dtrloaddata("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(dtrloaddata("FLEXIBAL")), 0, dtrloaddata("FLEXIBAL"))

            ' All five annuity options are cleared first, so at most one ends up checked. The If
            ' chain then tests the columns in this order, and the first "True" decides.
            optFRDAnnuityLifeWRPP.Checked = False
            optFRDAnnuityLifeWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityLifeGuarented.Checked = False
            If dtrloaddata("LIFEANNUITYROP") = "True" Then
                optFRDAnnuityLifeWRPP.Checked = True
            ElseIf dtrloaddata("LIFEANNUITYWROP") = "True" Then
                optFRDAnnuityLifeWoRPP.Checked = True
            ElseIf dtrloaddata("LASTSURVIVORROP") = "True" Then
                optFRDAnnuityJointWRPP.Checked = True
                ' Spouse age is read only for the two joint (last survivor) options.
                cmbFRDSpouseAge.SelectedIndex = GetComboText(dtrloaddata("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf dtrloaddata("LASTSURVIVORWROP") = "True" Then
                optFRDAnnuityJointWoRPP.Checked = True
                cmbFRDSpouseAge.SelectedIndex = GetComboText(dtrloaddata("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf (dtrloaddata("LIFEANNUITYGUARANTEEDFOR").ToString.Substring(0, 4) = "True") Then
                optFRDAnnuityLifeGuarented.Checked = True
                cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(dtrloaddata("LIFEANNUITYGUARANTEEDFOR").ToString.Substring(5, dtrloaddata("LIFEANNUITYGUARANTEEDFOR").ToString.Length - 5), cmbFRDAnnuityLifeGuarented)
            End If

            cmbFRDFrequencyofPension.SelectedIndex = GetComboText(dtrloaddata("FREQUENCYOFPENSION"), cmbFRDFrequencyofPension)

            AppNo = dtrloaddata("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dtrloaddata("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dtrloaddata("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dtrloaddata("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = dtrloaddata("MICR_CODE")
            PinCode = dtrloaddata("PIN_CODE")
            TotalFPD = dtrloaddata("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(dtrloaddata("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' The comparison with "Submitted" is exact and case-sensitive. Any other value,
            ' including an empty one, gives False.
            IsSignedBI = IIf(dtrloaddata("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dtrloaddata("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dtrloaddata("NOM_AP").ToString = "Submitted", True, False)
        Loop

        Finally
        ' Cleanup runs whether or not reading succeeded: the reader is closed first, then the
        ' command is disposed, then the connection is closed.
        If dtrloaddata IsNot Nothing Then dtrloaddata.Close()
        dbcmd.Dispose()
        dbcon.Close()
        End Try

    End Sub

#End Region

#Region "Change in LA Detials"

    Private Sub ChangeInLASection()
        ' blnSetData is set to False before SetLADetails runs. The product form is then asked to
        ' spread the LA data to all products.
        blnSetData = False
        Call SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Call ChangeInLASection()
    End Sub

#End Region

#Region "Update LA Section"

    Public Sub UpdateLASection()
        ' Each LA value is copied from its stored field and its control is then disabled, so the
        ' section shows but cannot edit these values. Setting the combo indexes here raises their
        ' change handlers.
        Me.AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False

        Me.MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        Me.PinCode = strPINCode
        txtLAPinCode.Enabled = False

        Me.IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        Me.IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

#End Region

#Region "Calling Top form"

    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click

        ' The form is created only when none exists, so settings made on an earlier open carry
        ' over to later clicks.
        If IsNothing(frmtopup_LLSP) Then
            frmtopup_LLSP = New frmTopUpNew
            frmtopup_LLSP.CloseMe = False
        End If
            frmtopup_LLSP.ProductTerm = txtPODTermofpolicy.Text
            frmtopup_LLSP.AnnualPremium = CDbl(txtPODSinglePremium.Text)
            frmtopup_LLSP.PensionProduct = True

            Dim intSelectedIndex As Integer
            For i As Integer = 1 To 10
                ' The current year text is turned into a zero-based index before the list is
                ' rebuilt. Text "3" gives index 2, and blank text gives Val = 0, so the index is
                ' -1.
                If frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then intSelectedIndex = CInt(Val(frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).Text)) - 1
                frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).Items.Clear()
                ' Each of the ten year combos is refilled with years 1 up to the policy term.
                For z As Integer = 1 To Integer.Parse(txtPODTermofpolicy.Text)
                    frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).Items.Add(z)
                Next
                ' The remembered index is capped at the new last item. With a term of 5 and an
                ' earlier year of 8, Min(7, 4) = 4 selects year 5. An index of -1 leaves the combo
                ' with no selection.
                frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).SelectedIndex = Math.Min(intSelectedIndex, frmtopup_LLSP.GetRequiredTopUp_YearCombo(i).Items.Count - 1)
            Next

        frmtopup_LLSP.ShowDialog()
        ' A white button marks a saved top-up. If the dialog set CloseMe, the form is disposed and
        ' dropped so the next click builds a fresh one, and the button goes gray.
        If frmtopup_LLSP.SavedSuccessfully Then btnTopUp.BackColor = Color.White
        If frmtopup_LLSP.CloseMe = True Then
            frmtopup_LLSP.Dispose()
            frmtopup_LLSP = Nothing
            btnTopUp.BackColor = Color.Gray
        End If

    End Sub

#End Region

End Class
