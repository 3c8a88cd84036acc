' Loads a saved plan and life-assured record for one application number into this product's form,
' and keeps the LA section, the top-up dialog, the fund split fields and the PAN declaration
' choices in step as values change. LoadDataonProduct maps each column of PQS_LA_PRODUCT_DETAILS
' onto controls and properties, and setting those controls fires the same change handlers the user
' would fire. Edits to LA controls all go through ChangeInLASection, which pushes the LA data out
' through objFrmProduct. UpdateLASection does the reverse, filling the LA controls from shared
' fields and locking them. The top-up dialog lives in frmtopup_LLW across clicks until it asks to
' close.
Partial Public Class LifeLinkWealthSP
    Inherits Product


    ''' <summary>
    ''' The connection opens before the Try, so if Open fails there is nothing to clean up; once it
    ''' is open, the Finally always closes the reader, disposes the command and closes the
    ''' connection. Each row overwrites the same controls, so with several rows the last one wins,
    ''' and with no rows every control keeps its current value. OleDb binds "?" by position, so the
    ''' parameter name is only a label, and a Nothing application number is sent as an empty string.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim oleConn As New OleDb.OleDbConnection
        Dim Read As OleDb.OleDbDataReader = Nothing
        Dim oleCmd As New OleDb.OleDbCommand
        oleConn.ConnectionString = ConnectionString
        oleConn.Open()
        Try
        oleCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        oleCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        oleCmd.Connection = oleConn
        Read = oleCmd.ExecuteReader()
        While Read.Read
            'Plan Options Details
            cmbPODVestingAge.SelectedIndex = GetComboText(Read.Item("VESTINGAGE"), cmbPODVestingAge)
            ' Columns assigned straight to Text here cannot be DBNull, because DBNull will not
            ' convert to String; only RICH, MULTIPLIER and FLEXIBAL fall back to 0 below.
            txtPODTermofpolicy.Text = Read.Item("PRODUCTTERM")
            txtPODSinglePremium.Text = Read.Item("MODALPREMIUM")
            txtPODTotalFirstPremium.Text = Read.Item("TOTAL_FIRST_PREMIUM")
            txtFRDGrowth.Text = Read.Item("MAXIMISER")
            txtFRDBalance.Text = Read.Item("BALANCER")
            txtFRDPreserver.Text = Read.Item("PRESERVER")
            txtFRDProtecter.Text = Read.Item("PROTECTOR")
            ' IIf evaluates both branches, but the second one only reads the same column again, so
            ' a DBNull value simply shows as 0.
            txtFRDMultiplier.Text = IIf(IsDBNull(Read.Item("RICH")), 0, Read.Item("RICH"))
            txtFRDRICH.Text = IIf(IsDBNull(Read.Item("MULTIPLIER")), 0, Read.Item("MULTIPLIER"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(Read.Item("FLEXIBAL")), 0, Read.Item("FLEXIBAL"))

            ' PRODUCTTERM sets the term combo as well, and that combo's change handler copies its
            ' text back into txtPODTermofpolicy.
            cmbPODTerm.SelectedIndex = GetComboText(Read.Item("PRODUCTTERM"), cmbPODTerm)
            ' The fund fields were filled above, so a strategy other than "Fixed" raises the
            ' handler that hides them and resets each one to 0, overriding the loaded values.
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(Read.Item("LSRP_PORTFOLIO"), cmbPODPortfolioStratergy)

            'LA SECTION
            AppNo = Read.Item("APPLICATION_FORM_NO")
            ' Setting these combos raises their SelectedIndexChanged handlers, so
            ' ChangeInLASection runs during every load as well as on user edits.
            cmbLAAddressProof.SelectedIndex = GetComboText(Read.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(Read.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(Read.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = Read.Item("MICR_CODE")
            PinCode = Read.Item("PIN_CODE")
            ' TotalFPD is set before the pay-mode combo on the next line, so Enable_PAn, raised by
            ' that combo's change, tests this row's total and not the previous one.
            TotalFPD = Read.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(Read.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" gives True; empty or any other value gives False.
            IsSignedBI = IIf(Read.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(Read.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(Read.Item("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column holds one of three choices, compared trimmed and upper-cased. A value
            ' matching none of them clears all three. The NRI text uses a typographic apostrophe,
            ' so a plain apostrophe will not match it.
            IsPan = IIf(Read.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = (IIf(Read.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False))
            chkNRI.Checked = (IIf(Read.Item("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False))

            cmbSalesChannel.SelectedIndex = GetComboText(Read.Item("SalesChannel"), cmbSalesChannel)
        End While
        Finally
        If Read IsNot Nothing Then Read.Close()
        oleCmd.Dispose()
        oleConn.Close()
        End Try

    End Sub


#Region "LA Section"

    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs, and only then does the owning form copy the
    ''' LA data into every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each handler in this region only calls ChangeInLASection, so any change to a proof combo,
    ''' MICR or PIN text, or a submission checkbox takes the same path.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared LA values into this product's LA controls and disables each one. Disabling
    ''' does not stop change events, so setting the combos here still raises their handlers, which
    ''' run ChangeInLASection.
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

#End Region


    ''' <summary>
    ''' The dialog is created once and kept in frmtopup_LLW. The first click sets it up fully: each
    ''' of the 10 rows gets year items from 1 to the policy term, so a term of 15 gives items 1 to
    ''' 15. Later clicks only rebuild the sum assured options. Integer.Parse throws if the term text
    ''' is not a whole number.
    ''' </summary>
    Private Sub btnTopUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTopUp.Click
        If IsNothing(frmtopup_LLW) Then
            frmtopup_LLW = New frmTopUpNew

            frmtopup_LLW.Age = Age
            frmtopup_LLW.ProductCode = strProductCode
            frmtopup_LLW.CloseMe = False
            frmtopup_LLW.ProductTerm = txtPODTermofpolicy.Text
            frmtopup_LLW.AnnualPremium = txtPODSinglePremium.Text
            frmtopup_LLW.PensionProduct = False

            For intCount As Integer = 1 To 10
                Dim selectedIndex As Integer
                ' The current selection is saved before the combo is cleared. A VB local declared
                ' without an initializer inside a loop keeps its value from the previous pass, so
                ' an empty combo gets the index carried over from the prior row, or 0 on the first
                ' row.
                If frmtopup_LLW.GetRequiredTopUp_YearCombo(intCount).Items.Count > 0 Then
                    selectedIndex = frmtopup_LLW.GetRequiredTopUp_YearCombo(intCount).SelectedIndex
                End If
                frmtopup_LLW.GetRequiredTopUp_YearCombo(intCount).Items.Clear()
                For intLoop As Integer = 1 To Integer.Parse(txtPODTermofpolicy.Text)
                    frmtopup_LLW.GetRequiredTopUp_YearCombo(intCount).Items.Add(intLoop)
                Next
                frmtopup_LLW.GetRequiredTopUp_YearCombo(intCount).SelectedIndex = selectedIndex

                ' For product U76 with age under 7, only the 125 option is offered. Otherwise the
                ' option list stays as the dialog built it.
                If Age < 7 And strProductCode = "U76" Then
                    frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Clear()
                    frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("125")
                End If
            Next
        Else
            ' On reopening, only U76 rows are rebuilt. Under age 7 they offer only 125. Otherwise
            ' they offer 125 and 500 and keep the earlier choice. For example, at age 30 a row
            ' showing "500" gets both items and index 1, and any other text selects 125.
            For intCount As Integer = 1 To 10
                If strProductCode = "U76" Then
                    If Age < 7 Then
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Clear()
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("125")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).SelectedIndex = 0
                    ElseIf frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Text = "500" Then
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Clear()
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("125")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("500")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).SelectedIndex = 1
                    ElseIf frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Text = "125" Then
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Clear()
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("125")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("500")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).SelectedIndex = 0
                    Else
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Clear()
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("125")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).Items.Add("500")
                        frmtopup_LLW.GetRequiredTopUp_SumAssuredOptionComboBox(intCount).SelectedIndex = 0
                    End If
                End If
            Next
        End If

        ' ShowDialog blocks until the dialog closes. A successful save turns the button white. If
        ' the dialog sets CloseMe, the instance is dropped and the button turns gray, so the next
        ' click builds a fresh dialog. When both flags are set, gray wins because it is applied
        ' second.
        frmtopup_LLW.ShowDialog()
        If frmtopup_LLW.SavedSuccessfully Then
            btnTopUp.BackColor = Color.White
        End If
        If frmtopup_LLW.CloseMe Then
            frmtopup_LLW = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        ' Sum assured is the percentage times the single premium divided by 100, rounded to a
        ' whole number. VB's "/" returns a Double, and Math.Round uses banker's rounding by
        ' default. For example, 125 and 40001 give 50001.25, which rounds to 50001. A blank or
        ' non-numeric value in either field makes Integer.Parse throw.
        txtPODSA.Text = (Math.Round((Integer.Parse(cmbPODSAPerc.Text) / 100) * (Integer.Parse(txtPODSinglePremium.Text.Trim)), 0))
    End Sub

    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        ' "Fixed" shows every fund split field. Any other strategy hides them and sets each to 0,
        ' so hidden allocations carry no value.
        If cmbPODPortfolioStratergy.Text = "Fixed" Then
            Dim visibility As Boolean = True
            lblFRDMain.Visible = visibility
            lblFRDGrowth.Visible = visibility
            txtFRDGrowth.Visible = visibility
            lblFRDMultiplier.Visible = visibility
            txtFRDMultiplier.Visible = visibility
            lblFRDRICH.Visible = visibility
            txtFRDRICH.Visible = visibility
            lblFRDFlexiBal.Visible = visibility
            txtFRDFlexiBal.Visible = visibility
            lblFRDBalanced.Visible = visibility
            txtFRDBalance.Visible = visibility
            lblFRDProtecter.Visible = visibility
            txtFRDProtecter.Visible = visibility
            lblFRDPreserver.Visible = visibility
            txtFRDPreserver.Visible = visibility
        Else
            Dim visibility As Boolean = False
            lblFRDMain.Visible = visibility
            lblFRDGrowth.Visible = visibility
            txtFRDGrowth.Visible = visibility
            txtFRDGrowth.Text = 0
            lblFRDMultiplier.Visible = visibility
            txtFRDMultiplier.Visible = visibility
            txtFRDMultiplier.Text = 0
            lblFRDRICH.Visible = visibility
            txtFRDRICH.Visible = visibility
            txtFRDRICH.Text = 0
            lblFRDFlexiBal.Visible = visibility
            txtFRDFlexiBal.Visible = visibility
            txtFRDFlexiBal.Text = 0
            lblFRDBalanced.Visible = visibility
            txtFRDBalance.Visible = visibility
            txtFRDBalance.Text = 0
            lblFRDProtecter.Visible = visibility
            txtFRDProtecter.Visible = visibility
            txtFRDProtecter.Text = 0
            lblFRDPreserver.Visible = visibility
            txtFRDPreserver.Visible = visibility
            txtFRDPreserver.Text = 0
        End If
    End Sub

    Private Sub cmbPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODTerm.SelectedIndexChanged
        ' Keeps txtPODTermofpolicy, which the top-up dialog reads for its year range, in step with
        ' the chosen term.
        txtPODTermofpolicy.Text = cmbPODTerm.Text
    End Sub

    Private Sub chkFRDRGF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRGF.CheckedChanged
        ' The RGF term combo resets to its first entry each time it is shown. Hiding it leaves its
        ' selection as it was.
        If chkFRDRGF.Checked Then
            Label4.Visible = True
            cmbRGFTerm.Visible = True
            cmbRGFTerm.SelectedIndex = 0
        Else
            Label4.Visible = False
            cmbRGFTerm.Visible = False
        End If
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. The three PAN options are enabled only when pay
    ''' mode index 0 is chosen and the total is at least 45000; for example, 45000 qualifies and
    ''' 44999.99 does not. In every other case they are disabled and cleared. Double.Parse throws if
    ''' TotalFPD is not numeric.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                chkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                chkNRI.Checked = False
                chkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler tests IsPan, not the control itself. Turning PAN on clears Form 60 and NRI so
    ''' that at most one choice stays set, while turning it off leaves the others alone.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        'clear the bucket first
        If IsPan = True Then
            IsForm60 = False
            chkNRI.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule as the PAN handler: choosing Form 60 clears PAN and NRI.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            chkNRI.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking NRI clears PAN and Form 60. Unchecking it changes nothing else.
    ''' </summary>
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNRI.CheckedChanged
        If chkNRI.Checked = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
End Class
