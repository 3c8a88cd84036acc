' Extends Product with the applicant-section, input-validation and upfront-premium logic for this
' product's entry form. Validation gathers every failed rule into one semicolon-separated message,
' and an empty result means the inputs passed. Edits to the applicant controls all go through
' ChangeInLASection, which stores the details and pushes them to the other products, while
' UpdateLASection loads them back from the shared Common values and locks the controls.
' PopulateUpfront validates and then fills the premium and tax boxes from precomputed fields, but
' only once loading has finished. The payment-term and modal-premium handlers keep term and sum
' assured consistent and rerun PremiumSTCalc.
Partial Public Class GSIP
    Inherits Product


    ''' <summary>
    ''' Checks each rule independently and appends a message for each failure, returning the joined
    ''' text. For example, PPT 7, term 15, age 30, annual premium 18000 and death benefit 126000
    ''' returns an empty string.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim sbMessage As New Text.StringBuilder("")
        Dim blnValidationStatus As Boolean = True

        ' Only 7 or 10 years is accepted; any other value also falls through to the term checks
        ' below.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            sbMessage.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnValidationStatus = False
        End If

        ' Term is tied to the payment term, 7 with 15 and 10 with 20. For any other payment term,
        ' a second message is added only when the term is neither 15 nor 20.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            blnValidationStatus = False
            sbMessage.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            blnValidationStatus = False
            sbMessage.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            blnValidationStatus = False
            sbMessage.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            blnValidationStatus = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            blnValidationStatus = True
        End If


        ' Age must lie in 0 to 60 inclusive, and age plus term must reach 18. Age 2 with term 15
        ' gives 17 and is rejected, while age 3 gives 18 and passes.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                blnValidationStatus = False
                sbMessage.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnValidationStatus = False
            sbMessage.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            blnValidationStatus = False
            sbMessage.Append("Annual Premium cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnValidationStatus = True Then
            blnValidationStatus = False
            sbMessage.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")

        End If
        ' This runs only when no earlier rule has failed, so the 18000 floor for the 7-year term
        ' is reported only on otherwise valid input. For example, 15000 with PPT 7 and death
        ' benefit 105000 reaches this message.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnValidationStatus = True Then
            blnValidationStatus = False
            sbMessage.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")

        End If
        ' Death benefit must equal annual premium times payment term exactly, for example 18000 ×
        ' 7 = 126000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            blnValidationStatus = False
            sbMessage.Append("Invalid Death Benefit; ")
        End If

        Return sbMessage.ToString
    End Function

    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails stores the section, then has the product form
    ''' spread the updated details to every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT() 'changed on 03-10-2008 as update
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
    ''' Copies the shared Common values into the applicant controls and disables each control.
    ''' Assigning a combo's SelectedIndex raises its SelectedIndexChanged handler above whenever the
    ''' index actually changes.
    ''' </summary>
    Public Sub UpdateLASection()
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

    ''' <summary>
    ''' Does nothing until both this form and the product loader report completion, so the upfront
    ''' boxes are filled only from fully loaded data.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Writes the precomputed premium, rider and tax figures into their text boxes, then derives
    ''' EBIAnnualPremium from the displayed instalment.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtSnPPremInst.Text = Math.Round(dSNPPremDouble)
        txtADBRRider.Text = Math.Round(dADBRPremDouble)
        txtABRRider.Text = Math.Round(dABRPremDouble)
        txtCIR.Text = Math.Round(dCIRPremDouble)

        ' When AgeProofType accepts the age proof, the NSAP charge is added into the instalment.
        ' For example, a final premium of 10000.4 plus charges of 500 shows 10500.
        If Common.AgeProofType(AgeProof) Then
            txtNSAP.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If

        ' With NoServiceTax set, every tax, arrear and interest box shows 0 instead of the
        ' computed amounts.
        If NoServiceTax = True Then
            txtServiceTax.Text = 0
            txtEduCess.Text = 0
            txtPremArrear.Text = 0
            txtSTAndEduCess.Text = 0
            txtInterestAmt.Text = 0
            txtSTCess.Text = 0
        Else
            txtServiceTax.Text = dServiceTax
            txtEduCess.Text = dEduCess
            txtPremArrear.Text = dPremiumArrear
            txtSTAndEduCess.Text = dSTEduCessArrear
            txtInterestAmt.Text = dInterestAmount
            txtSTCess.Text = Convert.ToString(dServiceTax + dEduCess)
        End If

        If Common.AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If


        ' The values are read back from the text boxes, so these fields hold the rounded figures
        ' shown, including any NSAP charge.
        dPremInstallment = CDbl(txtPremInst.Text)
        dTotFirstPrem = CDbl(txtTotFirstPrem.Text)

        ' Annualises one instalment plus service tax and cess. Yearly counts once, half-yearly
        ' twice, and any other mode twelve times. For example, a monthly instalment of 1000 with
        ' 100 tax and 3 cess gives 1103 × 12 = 13236.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If
    End Function

    ''' <summary>
    ''' Resets intMinAP from the SnPR_MinAP parameter before Set_AnnualPremium adjusts it for term
    ''' and channel.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        objParameterToRead = New EBIParameters()
        intMinAP = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)

        ' For the flagged channel setup, channel indexes 1 and 3 get the PayModeCAB list and the
        ' others get the PayModeRP list. The mode is then reset to its first entry.
        If Common.B_OBTERO_SaleChannel = True Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        Set_AnnualPremium() 'Check Annual premium for PAymode='YEARLY' and SalesChannel=Proprietary and AGENCY(East)
    End Sub

    ''' <summary>
    ''' Payment-term index 1 sets a minimum of 12000 and index 0 sets 18000; any other index keeps
    ''' the current intMinAP. The Agency channel in the East region then overrides it to 8000.
    ''' strSalesChannel is recorded in both branches.
    ''' </summary>
    Public Sub Set_AnnualPremium()
        If cmbPODPPT.SelectedIndex = 1 Then
            intMinAP = 12000.0
        ElseIf cmbPODPPT.SelectedIndex = 0 Then
            intMinAP = 18000.0
        End If
        If cmbPODPaymentMode.SelectedIndex <> 0 Then
            intMinAP = intMinAP
        Else
            intMinAP = intMinAP
        End If

        If Common.B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper() = "PROPRIETARY" Then
                If cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = intMinAP
                Else
                    intMinAP = intMinAP
                End If
            ElseIf cmbSalesChannel.Text.ToUpper() = "AGENCY" Then
                If Common.IS_East Then
                    intMinAP = 8000.0
                ElseIf cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = intMinAP
                Else
                    intMinAP = intMinAP
                End If
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub

    ''' <summary>
    ''' A payment term of "7" sets term 15, and anything else sets 20, which matches the pairing
    ''' ValidateInputs_GSIP enforces.
    ''' </summary>
    Private Sub cmbPODPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPPT.SelectedIndexChanged
        If cmbPODPPT.Text.ToString = "7" Then
            txtPODTerm.Text = 15
        Else
            txtPODTerm.Text = 20
        End If

        ' Sum assured is the modal premium times instalments per year times the payment term. For
        ' example, half-yearly 6000 gives 6000 × 2 × 10 = 120000. The yearly branch parses the
        ' premium with CDbl, and the other branches use Integer.Parse.
        If (txtPODModalPremium.Text.Length > 0) And (cmbPODPPT.Text.Length > 0) Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = CDbl(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text)
            Else
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text)
            End If
        End If

        ' Recalculates premium and tax after the term or sum assured changes.
        PremiumSTCalc()
    End Sub


    Private Sub lblPODECSCity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODECSCity.Click

    End Sub

    Private Sub lblPODSumAssured_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODSumAssured.Click

    End Sub

    ''' <summary>
    ''' Uses the same sum-assured formula as the payment-term handler. For example, monthly 1500
    ''' with PPT 7 gives 1500 × 12 × 7 = 126000. Emptying the premium box resets sum assured to 0.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If txtPODModalPremium.Text.Length > 0 Then

            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text)
            Else
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text)
            End If
        Else
            txtPODSumAssured.Text = 0
        End If
        PremiumSTCalc()
    End Sub

    Private Sub GPSNP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSNP.Enter

    End Sub
    Private Sub lblFRDinfo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFRDinfo1.Click

    End Sub

    Private Sub lblFRDinfo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFRDinfo2.Click

    End Sub

    Private Sub txtPremInst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPremInst.TextChanged

    End Sub


    ''' <summary>
    ''' Both this handler and the payment-mode handler below recheck the PAN choices whenever the
    ''' collected amount or its mode changes.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' If TotalFPD is empty, the checkbox states are left as they are. Otherwise the three
    ''' PAN-related boxes are enabled only for the first payment mode with a total of at least
    ''' 45000. Any other case disables them and clears all three flags. For example, 45000 enables
    ''' them and 44999 clears them.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
    ''' PAN, Form 60 and NRI declaration are mutually exclusive. Setting one flag clears the other
    ''' two, and unchecking one changes nothing.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing Form 60 clears the PAN and NRI declaration flags, keeping the three choices
    ''' exclusive.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing the NRI declaration clears the PAN and Form 60 flags.
    ''' </summary>
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
End Class
