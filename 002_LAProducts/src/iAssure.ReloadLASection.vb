' Drives the life-assured (LA) section and the single-premium fields of the iAssure product form.
' LoadDataonProduct fills controls and flags from the stored application row, and each later edit
' to an LA control runs ChangeInLASection, which pushes the details to every product.
' UpdateLASection instead copies shared values into the same controls and locks them. The premium
' feeds two calculations: a 3% service tax and a 3% education tax on top, and calculate_SA, which
' picks rate and cover tables by term, premium band and Age before setting the sum assured. The
' PAN, Form 60/61 and NRI declaration flags are enabled only for large deposits paid by the first
' payment mode, and their change handlers keep them mutually exclusive.
Imports LAProducts.Common
Imports LAProducts.CommonFunction


Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml

Partial Public Class iAssure
    Inherits LAProducts.Product

    'Ebi

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        ' The connection is opened before the Try, so the Finally only runs once Open has
        ' succeeded. It releases the reader, command and connection whether or not a row was read.
        Dim dbConnection As New OleDb.OleDbConnection
        Dim dbCommand As New OleDb.OleDbCommand
        dbConnection.ConnectionString = ConnectionString
        dbConnection.Open()
        Dim DbRead1 As OleDb.OleDbDataReader = Nothing
        Try
        ' OLE DB binds parameters by position, so the ? placeholder takes the single value added
        ' below and the name given to AddWithValue plays no part in matching. A Nothing
        ' application number is sent as an empty string.
        dbCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?" 'fixed 06012011
        dbCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        dbCommand.Connection = dbConnection
        DbRead1 = dbCommand.ExecuteReader()
        ' Each matching row overwrites the same controls and fields, so with several rows the last
        ' one read wins. With no row, the form keeps its current values.
        While DbRead1.Read()
            cmbPODTerm.SelectedIndex = GetComboText(DbRead1("T_COVERAGETERM"), cmbPODTerm)
            txtPODSinglePremium.Text = DbRead1("MODALPREMIUM")
            txtPODTotalFirstPremium.Text = DbRead1("BASEPREMIUM")
            If (NoServiceTax = True) Then
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
            Else
                ' Service tax is 3% of the single premium and education tax is 3% of that tax,
                ' each rounded to a whole number before the total is formed. A premium of 100000
                ' gives 3000, 90 and a total of 103090.
                txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                txtEduTax.Text = Math.Round(txtServiceTax.Text * 0.03)
            End If
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            AppNo = DbRead1("APPLICATION_FORM_NO")
            ' Setting SelectedIndex on these LA combos raises their SelectedIndexChanged handlers
            ' whenever the index actually changes, so ChangeInLASection also runs during the load.
            cmbLAAddressProof.SelectedIndex = GetComboText(DbRead1("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(DbRead1("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(DbRead1("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = DbRead1("MICR_CODE")
            PinCode = DbRead1("PIN_CODE")
            TotalFPD = DbRead1("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(DbRead1("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each proof flag is set only when its column holds exactly "Submitted". Any other
            ' value, including an empty one, clears it.
            IsSignedBI = IIf(DbRead1("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(DbRead1("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(DbRead1("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased, then compared with three fixed texts. At
            ' most one of IsPan, IsForm60 and IsPanDeclarationNRI ends up true, and an unmatched
            ' value clears all three.
            IsPan = IIf(DbRead1("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(DbRead1("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(DbRead1("PAN").ToString().Trim().ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While
        Finally
            If DbRead1 IsNot Nothing Then DbRead1.Close()
            dbCommand.Dispose()
            dbConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Every LA control change runs this path. It clears blnSetData, then runs SetLADetails, then
    ''' asks objFrmProduct to copy the LA data into all products, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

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
    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLAPinCode.TextChanged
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
    ''' Fills the LA section from the shared fields (strApplicationNumber, intAddressOrPhotoProof
    ''' and the rest) and disables each control so the values can't be edited here. The combo
    ''' assignments can raise SelectedIndexChanged, and so reach ChangeInLASection, before their
    ''' Enabled line runs.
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
    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        calculate_SA()
    End Sub
    Private Sub calculate_SA()
        ' Integer.Parse and Double.Parse throw if the term, premium or SA percentage box is empty
        ' or not numeric, so these controls must hold values before this runs.
        EbiInput.Term = Integer.Parse(cmbPODTerm.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODSinglePremium.Text)
        EbiInput.SAOption = Integer.Parse(cmbPODSAPerc.Text)
        objParameterToRead = New EBIParameters
        ' Parameter To Read

        If EbiInput.Term = 5 Then
            EbiInput.FER = objParameterToRead.getValueForSArray("Term_5_Reference_Rate", 0)
        Else
            EbiInput.FER = objParameterToRead.getValueForSArray("Term_10_Reference_Rate", 0)
        End If

        ' The key turns the reference rate, given in percent, into a 1-based table row in steps of
        ' 0.2 points starting at 6%. FER 8 gives (0.08 - 0.06) / 0.002 + 1 = 11. Assigning the
        ' Double to the Integer rounds it to the nearest whole number.
        Dim intKey As Integer
        intKey = ((EbiInput.FER / 100 - 0.06) / 0.002) + 1
        ' The premium band picks the table set: 20000 up to 50000 uses the _2 tables, below 100000
        ' the _5 tables, below 500000 the _10 tables, and 500000 up the _50 tables. Each lookup is
        ' keyed by intKey and Age. A premium below 20000 matches no band and leaves the four cover
        ' values as they were.
        If ((EbiInput.ModalPremium >= 20000.0) And (EbiInput.ModalPremium < 50000)) Then
            EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_2", CType(intKey, Short), Age)
            EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_2", CType(intKey, Short), Age)
            EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_2", CType(intKey, Short), Age)
            EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_2", CType(intKey, Short), Age)

        Else
            If ((EbiInput.ModalPremium >= 50000.0) And (EbiInput.ModalPremium < 100000)) Then
                EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_5", CType(intKey, Short), Age)
                EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_5", CType(intKey, Short), Age)
                EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_5", CType(intKey, Short), Age)
                EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_5", CType(intKey, Short), Age)
            Else
                If ((EbiInput.ModalPremium >= 100000.0) And (EbiInput.ModalPremium < 500000)) Then
                    EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_10", CType(intKey, Short), Age)
                    EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_10", CType(intKey, Short), Age)
                    EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_10", CType(intKey, Short), Age)
                    EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_10", CType(intKey, Short), Age)
                Else
                    If ((EbiInput.ModalPremium >= 500000.0)) Then
                        EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_50", CType(intKey, Short), Age)
                        EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_50", CType(intKey, Short), Age)
                        EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_50", CType(intKey, Short), Age)
                        EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_50", CType(intKey, Short), Age)
                    End If

                End If
            End If

        End If
        ' A term of 5 takes the five-year factors and any other term the ten-year ones. SA option
        ' 125 takes the 125 factor and every other option takes the 500 one.
        If EbiInput.Term = 5 Then
            If EbiInput.SAOption = 125 Then
                EbiInput.FinalGMBFactor = EbiInput.FiveTerm125Cover
            Else
                EbiInput.FinalGMBFactor = EbiInput.FiveTerm5Cover
            End If
        Else
            If EbiInput.SAOption = 125 Then
                EbiInput.FinalGMBFactor = EbiInput.TenTerm125Cover
            Else
                EbiInput.FinalGMBFactor = EbiInput.TenTerm5Cover
            End If

        End If
        ' The sum assured is the SA percentage of the premium, rounded. VB's / operator gives a
        ' fractional result, so 125 with a premium of 40000 gives 1.25 × 40000 = 50000.
        txtPODSA.Text = Math.Round((Integer.Parse(cmbPODSAPerc.Text) / 100 * Integer.Parse(txtPODSinglePremium.Text.Trim())), 0)
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' With an empty TotalFPD nothing changes. Otherwise the three declaration boxes are enabled
    ''' only when the payment mode at index 0 is selected and the collected amount is at least
    ''' 45000. In every other case, such as 44999 or another mode, they are disabled and all three
    ''' flags are cleared.
    ''' </summary>
    Public Sub Enable_PAn()
        If (TotalFPD <> "") Then
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then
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
    ''' When this flag is true, the other two are cleared so that only one of the three choices
    ''' stays set. Any handler raised by clearing them acts only on a true flag, so the handlers
    ''' don't loop.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If (IsPan = True) Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If (IsForm60 = True) Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If (IsPanDeclarationNRI = True) Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the tax and total boxes with the same 3%-then-3% rule as LoadDataonProduct. If
    ''' parsing or conversion fails in the tax branch, both taxes fall back to zero and the total is
    ''' formed again from the premium alone.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If (NoServiceTax = True) Then
            txtServiceTax.Text = 0
            txtEduTax.Text = 0
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
        Else
            Try
                txtServiceTax.Text = Math.Round(Convert.ToDouble((Double.Parse(txtPODSinglePremium.Text) * 0.03)))
                txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text) * 0.03)
                txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            Catch ex As Exception
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
                txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' An empty override means the base class's scrollbar adjustment never runs for this form.
    ''' </summary>
    Protected Overloads Overrides Sub AdjustFormScrollbars(ByVal displayScrollbars As Boolean)

    End Sub

End Class
