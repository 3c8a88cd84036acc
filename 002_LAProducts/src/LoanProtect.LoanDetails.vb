' Keeps the loan-details part of the LoanProtect form in step with its premium figures. Handlers
' on loan amount, tenure, loan type, pay option and death benefit call CalcModalPremium and then
' PopulateUpfront. PopulateUpfront goes on to AllocateUpfrontValues only once LoadComplete and
' LoadEXE are set and ValidateInputData passes. AllocateUpfrontValues then copies the calculated
' fields into the premium text boxes. UpdateLASection copies document and proof values from Common
' into the form and locks those controls.
Imports System.Windows.Forms
Imports System.Math
Partial Public Class LoanProtect
    Inherits Product
#Region "Parts of Loan Protect Module"

    'Commission block    
    'Calculation block
#End Region

    ''' <summary>
    ''' This handler and the nominee handler below both pass the change on to ChangeInLASection.
    ''' </summary>
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Each value comes from Common and its control is disabled right after, so these fields show
    ''' the shared application data and cannot be edited here.
    ''' </summary>
    Public Sub UpdateLASection()
        'LA Documents
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    'Interface methods
#Region "Interface Method"
    ''' <summary>
    ''' Both load flags are checked before validation, so events raised while the form is still
    ''' loading do not fill the premium boxes.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            If ValidateInputData() = True Then ' make sure required values are not missing
                AllocateUpfrontValues()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' CalcModalPremium runs first, so the fields read below hold figures for the current inputs.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        CalcModalPremium()
        txtHPPremInst.Text = RoundOFF(dBase_PremAmt)

        ' Loan type and pay option pick one of four product codes; for example, "Auto Loan" with
        ' "Five Pay" gives T37. Any other loan type leaves lblInfo and strProductCode as they
        ' were.
        If cmbLoantype.Text.ToLower = "mortgage loan" Then
            If cmbPayOption.Text.ToLower = "one pay" Then
                lblInfo.Text = "Northwind Life LoanProtect (T34)"
                strProductCode = "T34"
            Else
                lblInfo.Text = "Northwind Life LoanProtect (T35)"
                strProductCode = "T35"
            End If
        ElseIf cmbLoantype.Text.ToLower = "auto loan" Then
            If cmbPayOption.Text.ToLower = "one pay" Then
                lblInfo.Text = "Northwind Life LoanProtect (T36)"
                strProductCode = "T36"
            Else
                lblInfo.Text = "Northwind Life LoanProtect (T37)"
                strProductCode = "T37"
            End If
        End If

        ' The NSAP charge is shown and added to the instalment only when Common.AgeProofType
        ' accepts the age proof; otherwise the extra is shown as 0.
        If Common.AgeProofType(AgeProof) = True Then
            txtNSAPExtra.Text = dNSAPCharges
            txtPremInst.Text = RoundOFF(dFinalPremium + dNSAPCharges)
        Else
            txtNSAPExtra.Text = "0"
            txtPremInst.Text = RoundOFF(dFinalPremium)
        End If

        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess

        If Common.AgeProofType(AgeProof) = True Then
            txtTotFirstPrem.Text = RoundOFF(dTotalFirstPremXRT)

        Else
            txtTotFirstPrem.Text = RoundOFF(dTotalFirstPremWOXRT)
        End If
        ' The total first premium is read back from the rounded text, so it matches what is
        ' displayed.
        dTotalFirstPremium = txtTotFirstPrem.Text

        dPremInst = txtPremInst.Text
        ' The EBI annual premium is recomputed only in yearly mode; in other modes it keeps its
        ' earlier value before the rounding below.
        If txtPaymentMode.Text.ToUpper() = "YEARLY" Then
            EBIAnnualPremium = dPremInst + dServiceTax + dEduCess

        End If
        'Div 0.5 
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = RoundOFF(EBIAnnualPremium)
        End If

        ' This replaces the total set above, so the box ends up showing the instalment plus
        ' service tax plus education cess as a whole number. dTotalFirstPremium keeps the earlier
        ' figure.
        Dim lngIPremInst As Long = Convert.ToInt64(txtPremInst.Text) + dServiceTax + dEduCess
        txtTotFirstPrem.Text = lngIPremInst

    End Function
    ''' <summary>
    ''' An empty box becomes 0, and any amount under 500000 is reset to 500000 with the sum assured
    ''' set to match. The recalculation and the sum-assured check run even before loading completes.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutstandLoanAmt.Validated
        If LoadComplete = True Then
            If (txtOutstandLoanAmt.Text = String.Empty) Then
                txtOutstandLoanAmt.Text = 0
            End If
            If txtOutstandLoanAmt.Text < 500000 Then
                MsgBox("Outstanding Loan ammount can not be less than 500000")
                txtOutstandLoanAmt.Text = 500000
                txtPODSumAssured.Text = 500000
                txtPODSumAssured.ReadOnly = False
            Else
                txtPODSumAssured.ReadOnly = False
            End If

        End If
        CalcModalPremium()
        PopulateUpfront()
        checkSumAssured()
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' PAN and Form 60 are offered only when the first payment mode is at index 0 and TotalFPD is
    ''' at least 45000. For example, 50000 enables them, while 40000 disables both and clears both
    ''' flags. An empty TotalFPD leaves them untouched.
    ''' </summary>
    Sub Enable_PAn()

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
    ''' Ticking PAN clears Form 60, and the next handler does the reverse, so at most one of the two
    ''' stays set.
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

    Private Sub txtOutstandLoanAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutstandLoanAmt.TextChanged

    End Sub

    Private Sub txtTotFirstPrem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotFirstPrem.TextChanged

    End Sub

    Private Sub lblInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblInfo.Click

    End Sub

    Private Sub GPCC_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPCC.Enter

    End Sub

    ''' <summary>
    ''' One handler filters keys for all three numeric boxes, and Common.onlynumber decides whether
    ''' each key is swallowed.
    ''' </summary>
    Private Sub txtLoanTenure_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLoanTenure.KeyPress, txtPODSumAssured.KeyPress, txtOutstandLoanAmt.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' Writing "0" into the box raises TextChanged again, but the second pass finds text and goes
    ''' straight to PopulateTerm.
    ''' </summary>
    Private Sub txtLoanTenure_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoanTenure.TextChanged
        If LoadComplete = True Then
            If (txtLoanTenure.Text = String.Empty) Then
                txtLoanTenure.Text = 0
            End If
            PopulateTerm()
        End If
    End Sub

    Private Sub cmbLoantype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLoantype.SelectedIndexChanged
        populatePPT()
    End Sub

    ''' <summary>
    ''' Mortgage with five pay lists every term from 5 up to the tenure (at least 5), keeping terms
    ''' up to 20 plus 25 and 30. Tenure 27 gives 5 to 20 and 25. Other cases list multiples of 5 up
    ''' to floor(tenure/5) capped at 6, with tenure taken as at least 5. Tenure 17 gives 5, 10, 15;
    ''' tenure 32 gives 5 to 30, and one pay drops 25 and 30.
    ''' </summary>
    Private Sub populatePPT()
        If cmbLoantype.Text.ToUpper = "MORTGAGE LOAN" And cmbPayOption.Text.ToUpper = "FIVE PAY" Then
            Dim i5, k5 As Integer
            cmbPODTermofIllustration.Items.Clear()
            k5 = IIf(Convert.ToDouble(txtLoanTenure.Text) > 5, Convert.ToDouble(txtLoanTenure.Text), 5)
            For i5 = 5 To k5
                If i5 <= 20 Or i5 = 25 Or i5 = 30 Then
                    cmbPODTermofIllustration.Items.Add(i5)
                End If
            Next
            cmbPODTermofIllustration.SelectedIndex = 0
        Else
            Dim iTotalPPT, iLoanTerm As Integer
            iLoanTerm = IIf(Integer.Parse(txtLoanTenure.Text) < 5, 5, Integer.Parse(txtLoanTenure.Text))
            Dim jTP, kTP As Integer
            cmbPODTermofIllustration.Items.Clear()
            jTP = 1
            kTP = Math.Floor(IIf(iLoanTerm / 5 > 6, 6, iLoanTerm / 5))
            For iCount As Integer = jTP To kTP
                If cmbPayOption.Text.ToLower = "one pay" Then
                    If (iCount * 5) <> 25 And (iCount * 5) <> 30 Then
                        cmbPODTermofIllustration.Items.Add(iCount * 5)
                    End If
                Else
                    cmbPODTermofIllustration.Items.Add(iCount * 5)
                End If
            Next
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Premium payment term is 1 for one pay and 5 otherwise. It is set before recalculating, so
    ''' CalcModalPremium and PopulateTerm see the new term.
    ''' </summary>
    Private Sub cmbPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayOption.SelectedIndexChanged
        If cmbPayOption.Text.ToUpper = "ONE PAY" Then
            txtPPT.Text = 1
        Else
            txtPPT.Text = 5
        End If

        CalcModalPremium()
        PopulateTerm()


        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows its message and returns
    ''' False. A valid tenure lies between 3 and 30, is at least iMinLoanTenure, and is not below
    ''' iTerm.
    ''' </summary>
    Public Function validateLoanTerm() As Boolean
        'Check Loan Term not less than minLoanterm
        If Convert.ToInt32(txtLoanTenure.Text) < iMinLoanTenure Then
            MessageBox.Show("Loan tenure cannot be less than " & iMinLoanTenure.ToString, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Convert.ToInt32(txtLoanTenure.Text) < iTerm Then
            MessageBox.Show("Policy term cannot be more than the outstanding loan tenure", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If (Integer.Parse(txtLoanTenure.Text) > 30) Then
            MessageBox.Show("Invalid Loan Tenure, should be less than or equal to 30", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If (Integer.Parse(txtLoanTenure.Text) < 3) Then
            MessageBox.Show("Invalid Loan Tenure, should be equal or greater than 3", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The premium is recalculated before validation, so the boxes are refreshed even when the
    ''' tenure is then rejected.
    ''' </summary>
    Private Sub txtLoanTenure_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoanTenure.Validated, cmbDeathBenefit.SelectedIndexChanged

        CalcModalPremium()
        PopulateUpfront()
        validateLoanTerm()

    End Sub

    ''' <summary>
    ''' When the sum assured is more than the outstanding loan, focus goes back to the sum assured
    ''' box so it can be corrected.
    ''' </summary>
    Public Function checkSumAssured() As Boolean

        If Integer.Parse(txtPODSumAssured.Text) > Integer.Parse(txtOutstandLoanAmt.Text) Then
            MsgBox("Sum Assured cannot be greater than loan amount.")
            txtPODSumAssured.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sends the channel index as text, the "saleschannel" key and the total first premium
    ''' converted to an integer.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(CStr(cmbSalesChannel.SelectedIndex), "saleschannel", CInt(txtTotFirstPrem.Text))
        End If
    End Sub

    ''' <summary>
    ''' A death benefit change also runs the tenure handler above. This handler reports "ppMode"
    ''' with a fixed first argument of "0".
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeathBenefit.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(CStr(0), "ppMode", CInt(txtTotFirstPrem.Text))
        End If
    End Sub
End Class
