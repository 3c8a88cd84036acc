' Handles the product form for an annuity-style plan. Edits to premium, payment term, payment
' mode, sales channel and spouse birth date recompute the sum assured, the minimum annual premium
' and the upfront premium fields. The generate button validates the inputs, offers to round the
' modal premium up to the next hundred, validates again and then calls EBI_Generate. The channel,
' payment-term and mode handlers share form-level fields such as intMinAP, intMinMonthAP,
' intMinYearAP, iMinAge and iMaxAge, and Set_AnnualPremium has the last word on intMinAP.
' Calculation_Annuaty turns a purchase price into a yearly annuity from parameter tables keyed by
' a maturity-age interval and an age-difference band.
Imports System.Drawing.Printing
Imports BL

Partial Public Class ForeverIncome
    Inherits Product
    ''' <summary>
    ''' Passes InsertIntoCombo the product name, the modal premium text as both the second and
    ''' fourth arguments, and the payment mode text.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' Scales a premium to a yearly amount by frequency code: 0 keeps it, 1 doubles it and any
    ''' other code multiplies it by 12, so 2000 at code 5 gives 24000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = 0 Then
            'Yearly Mode 
            Return (dAnnualPremium_GSIP * 1)
        ElseIf iPremFrequency_GSIP = 1 Then
            'Half Yearly Mode 
            Return (dAnnualPremium_GSIP * 2)
        Else
            'Monthly Mode 
            Return (dAnnualPremium_GSIP * 12)
        End If
    End Function

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        Dim blnTest As Boolean = ValidateInputData()
        If blnTest Then
            ' Remainder of the modal premium over 100, so 12345 gives 45; CInt rounds a fractional
            ' remainder to a whole number.
            Dim I1 As Integer = CInt(Double.Parse(txtPODModalPremium.Text) Mod 100)
            If I1 > 0 Then
                ' Proposes the next multiple of 100: 12345 - 45 + 100 = 12400. An exact multiple
                ' such as 12300 gives 0 and skips the prompt.
                Dim B1 As Boolean = MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - I1 + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK
                If B1 = True Then
                    'Apply the rounded modal premium
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - I1 + 100
                Else
                    ' On Cancel the premium stays as typed and focus returns to it, and the second
                    ' validation below still runs on that value.
                    txtPODModalPremium.Focus()
                End If
            End If
            ' Validates again because accepting the rounding changed the premium text; only this
            ' second result decides whether EBI_Generate runs.
            Dim blnTest1 As Boolean = ValidateInputData()
            If blnTest1 Then
                ' Shows the wait cursor while EBI_Generate runs and restores the default cursor
                ' when it returns.
                Me.Cursor = Cursors.WaitCursor
                Me.EBI_Generate()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    'To Clear Po Detail data 
    Public Function ClearGSIP() As Boolean
        ' Returns True unless the delete throws; any exception is swallowed and reported only as
        ' False.
        Dim blnTrue As Boolean = True
        ' strGSIP(1) gives a two-element array. Only element 0 is filled, and the whole array goes
        ' to ExecuteNonSql.
        Dim strGSIP(1) As String
        Try
            ' Removes every row of the GSIP table.
            strGSIP(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strGSIP)
        Catch ex As Exception
            blnTrue = False
        End Try
        Return blnTrue
    End Function

    ''' <summary>
    ''' Builds one message from every failed rule, each part ending in "; ", and an empty string
    ''' means the inputs passed. blnValidate is not returned; it only gates the two premium-by-term
    ''' checks further down.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim blnValidate As Boolean = True
        Dim strMsg As New Text.StringBuilder("")

        ' Only payment terms of 7 and 10 years are accepted.
        If (objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10) Then
            strMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnValidate = False
        End If

        ' Term must pair with the payment term, 7 with 15 and 10 with 20. A payment term that is
        ' neither falls through to a check that the term is 15 or 20.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            blnValidate = False
            strMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            blnValidate = False
            strMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            blnValidate = False
            strMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        Else
            If objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
                blnValidate = True
            ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
                blnValidate = True
            End If
        End If

        ' Age must be from 0 to 60 inclusive. Within that range, age plus term must reach 18, so
        ' age 2 with term 15 gives 17 and fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                blnValidate = False
                strMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnValidate = False
            strMsg.Append("Invalid entry Age; ")
        End If

        ' Any annual premium under 12000 fails, whatever the term.
        If objTradInput.AnnualPremium < 12000 Then
            blnValidate = False
            strMsg.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And _
           objTradInput.PremiumPaymentTerm = 10 And _
           blnValidate = True Then
            blnValidate = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' With payment term 7 and no earlier failure, premiums from 12000 to 17999 fail here;
        ' 15000 is one example.
        If objTradInput.AnnualPremium < 18000 And _
            objTradInput.PremiumPaymentTerm = 07 And _
            blnValidate = True Then
            blnValidate = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal annual premium times payment term exactly, so 18000 over 7
        ' years needs 126000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            blnValidate = False
            strMsg.Append("Invalid Death Benefit; ")
        End If

        Return strMsg.ToString
    End Function

#Region "Change In LA Details Click Event"
    ''' <summary>
    ''' Clears Common.blnSetData, reloads this form's life-assured details through SetLADetails,
    ''' then calls the product form's UpdateLADataINALLPRODUCT. Each handler below routes one
    ''' life-assured control change here.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        Me.SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Me.ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Me.ChangeInLASection()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the application-level life-assured values from Common into this form and disables
    ''' each matching control so it cannot be changed here.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        ' Setting SelectedIndex raises SelectedIndexChanged when the index actually changes, which
        ' runs ChangeInLASection through the handler above.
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
    ''' Does nothing until LoadComplete and LoadEXE are both set. The ValidateInputData result is
    ''' discarded, so the upfront fields are written even when validation fails.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Writes the computed premium parts into the upfront boxes. Math.Round uses banker's rounding,
    ''' so 2.5 shows as 2 and 3.5 as 4.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtSnPPremInst.Text = Math.Round(dSNPPremDouble)
        txtADBRRider.Text = Math.Round(dADBRPremDouble)
        txtABRRider.Text = Math.Round(dABRPremDouble)
        txtCIR.Text = Math.Round(dCIRPremDouble)

        ' When the age proof type qualifies, NSAP charges are shown and added into the
        ' installment, so 10000 plus 250 gives 10250; otherwise NSAP shows 0.
        If Common.AgeProofType(AgeProof) Then
            txtNSAP.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If
        ' Tax, cess, arrear and interest figures are shown unrounded.
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount
        If Common.AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

        ' Reads the rounded values back from the text boxes, so the amounts below use the figures
        ' as displayed.
        dPremInstallment = CDbl(txtPremInst.Text)
        dTotFirstPrem = CDbl(txtTotFirstPrem.Text)
        ' Annualises installment plus service tax and education cess by mode: yearly x1,
        ' half-yearly x2 and any other mode text x12, so (2000 + 100 + 2) * 12 = 25224.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInstallment + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If
    End Function

    Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        objParameterToRead = New EBIParameters
        If LoadComplete Then
            ' Channel-specific minimums apply only when Common.B_OBTERO_SaleChannel is set. Four
            ' listed channel names get 25000 yearly and 24000 monthly, and all others get 40000
            ' yearly and 42000 monthly.
            If Common.B_OBTERO_SaleChannel Then
                If cmbSalesChannel.Text = "India Infoline" Or cmbSalesChannel.Text = "Bluechip" Or cmbSalesChannel.Text = "Bajaj Capital" Or cmbSalesChannel.Text = "Brokers" Then
                    intMinAP = 25000
                    intMinMonthAP = 24000
                    intMinYearAP = 25000
                Else
                    intMinAP = 40000
                    intMinMonthAP = 42000
                    intMinYearAP = 40000
                End If
                ' Payment mode is reset to its first entry in both branches, and it stays editable
                ' only for three listed channel names.
                If cmbSalesChannel.Text = "Bluechip" Or cmbSalesChannel.Text = "Bajaj Capital" Or cmbSalesChannel.Text = "IEP Insurance" Then
                    cmbPODPaymentMode.Enabled = True
                    cmbPODPaymentMode.SelectedIndex = 0
                Else
                    cmbPODPaymentMode.SelectedIndex = 0
                    cmbPODPaymentMode.Enabled = False
                End If
            End If
        End If
        ' For payment term 7 the minimum follows the mode; any other term sets it to 100000.
        ' Set_AnnualPremium then recomputes intMinAP from the mode text, so its value is the one
        ' that stays.
        If cmbPODPPT.Text.ToString = "7" Then
            If cmbPODPaymentMode.SelectedText.ToUpper() = "MONTHLY-ECS" Or cmbPODPaymentMode.SelectedText.ToUpper = "MONTHLY-DIRECT DEBIT" Then
                intMinAP = intMinMonthAP
            Else
                intMinAP = intMinYearAP
            End If
        Else
            intMinAP = 100000
        End If
        Call Set_AnnualPremium()
    End Sub


    ''' <summary>
    ''' Picks the monthly or yearly minimum from the payment mode text, ignoring case. The agency
    ''' channel with Common.IS_East set then gets 8000 whatever the mode, and the channel name is
    ''' recorded in strSalesChannel.
    ''' </summary>
    Public Sub Set_AnnualPremium()
        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DIRECT DEBIT" Then
            intMinAP = intMinMonthAP
        Else
            intMinAP = intMinYearAP
        End If

        If cmbSalesChannel.Text.ToUpper() = "AGENCY" Then
            If Common.IS_East Then
                intMinAP = 8000
            End If
        End If

        strSalesChannel = cmbSalesChannel.Text
    End Sub

    Private Sub cmbPODPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPPT.SelectedIndexChanged
        ' Payment term 7 sets term 15 and a maximum age of 60. Any other term sets term 20, ages
        ' 25 to 55 and a fixed minimum premium of 100000.
        If cmbPODPPT.Text.ToString = "7" Then
            iMinAge = iRowsPerPage_GSIP
            iMaxAge = 60
            txtPODTerm.Text = 15
            '18-10-2008
            If cmbSalesChannel.Text = "India Infoline" Or cmbSalesChannel.Text = "Bluechip" Or cmbSalesChannel.Text = "Bajaj Capital" Or cmbSalesChannel.Text = "Brokers" Then
                intMinAP = 25000
                intMinMonthAP = 24000
            Else
                intMinAP = 40000
                intMinMonthAP = 42000
            End If
            If Common.B_OBTERO_SaleChannel Then
                If cmbPODPaymentMode.SelectedText.ToUpper() = "MONTHLY-ECS" Or cmbPODPaymentMode.SelectedText.ToUpper = "MONTHLY-DIRECT DEBIT" Then
                    intMinAP = intMinMonthAP
                Else
                    intMinAP = intMinYearAP
                End If
            End If
            ' Displayed retirement age is current age plus the term, so 40 + 15 = 55.
            txtRetirementAge.Text = 15 + Age
        Else
            iMinAge = 25
            iMaxAge = 55
            txtPODTerm.Text = 20
            intMinAP = 100000
            txtRetirementAge.Text = 20 + Age
        End If
        ' Empty annuity text is set to 0 so that the Int64 conversion below gets a number.
        If txtAnnuty.Text = "" Then
            txtAnnuty.Text = 0
        End If
        ' Modal premium comes from the annuity amount divided by a divisor chosen by payment term
        ' and rounded. Convert.ToInt64 needs whole-number text.
        If cmbPODPPT.Text.ToString = "7" Then
            txtPODModalPremium.Text = Math.Round(Convert.ToInt64(txtAnnuty.Text) / 1.047355)
        Else
            txtPODModalPremium.Text = Math.Round(Convert.ToInt64(txtAnnuty.Text) / 2.036304)
        End If
        ' Sum assured is modal premium times installments per year times payment term, so 2000
        ' monthly over 7 years gives 2000 * 12 * 7 = 168000.
        If txtPODModalPremium.Text.Length > 0 And cmbPODPPT.Text.Length > 0 Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = CDbl(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text)
            Else
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text)
            End If
        End If
        ' Recomputes the tax figures from the updated premium.
        Call PremiumSTCalc()
    End Sub

    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput As TradInputParameter) As Double
        objParameterToRead = New EBIParameters
        Dim LTI_TIMES_10 As Double
        Dim AnnuityFactor As Double
        Dim AnnualInstallmentPremium As Double
        Dim ScaleOfCombinedFactorJC As Double
        Dim term As Integer
        Dim FirstJCInterval As Integer
        Dim Revisedinterestforjc As Integer
        Dim ageDiffernece As Integer = 0
        Dim paymentFactor As Integer
        Dim premiumPayMode As String
        ' Payment mode is fixed to yearly here, so paymentFactor is 1.
        premiumPayMode = Trim("Yearly")
        Select Case premiumPayMode
            Case "Yearly"
                paymentFactor = 1
            Case "Half-Yearly"
                paymentFactor = 2
            Case "Quarterly"
                paymentFactor = 4
            Case "Monthly"
                paymentFactor = 12
        End Select
        Dim gender_JC As Integer
        If Gender.ToUpper = "FEMALE" Then
            gender_JC = 2
        Else
            gender_JC = 1
        End If
        Dim dPADateIA As DateTime
        ' For married applicants the spouse birth date is required. If any of its parts is blank
        ' the function returns LTI_TIMES_10, which still holds 0.
        If UCase(MaritalStatus) = "MARRIED" Then
            If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then
                dPADateIA = DateOfBirth
                ' Builds the date month first and reads it with the invariant culture, so the
                ' order is the same whatever the machine's culture.
                Dim dDateIA As DateTime = DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
                If gender_JC = 1 Then
                    ageDiffernece = getAgeDifference(dPADateIA, dDateIA, gender_JC)
                Else
                    ageDiffernece = getAgeDifference(dPADateIA, dDateIA, gender_JC)
                End If
                On Error GoTo 0
            Else
                Return LTI_TIMES_10
            End If
        Else
            ' Unmarried applicants use a fixed age difference of 5.
            ageDiffernece = 5
        End If
        ' term here is the applicant's age at maturity, so 40 + 15 = 55.
        term = CInt(Age + EbiInput.Term)
        Dim Maturityage As Integer
        If UCase(MaritalStatus) = "MARRIED" Then
            ' For married applicants this is the spouse's age at maturity; for unmarried
            ' applicants it is the applicant's maturity age less 5.
            Maturityage = Common.ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)) + EbiInput.Term
        Else
            Maturityage = Age + EbiInput.Term - 5
        End If
        Dim ageTRN As Integer
        ' For a female applicant the two maturity ages swap and gender_JC becomes 1, so later
        ' steps read the spouse's maturity age from term.
        If gender_JC = 2 Then
            ageTRN = term
            term = Maturityage
            Maturityage = ageTRN
            gender_JC = 1
        End If
        ' Returns 0 when the maturity age in term is below iMinAge, for example 24 against a
        ' minimum of 25.
        If gender_JC = 1 And term < iMinAge Then
            AnnuityFactor = 0
            Return LTI_TIMES_10
        ElseIf gender_JC = 2 And term + 4 < iMinAge Then
            AnnuityFactor = 0
            Return LTI_TIMES_10
        End If
        If gender_JC = 2 Then    'Female has given clarification that it should be 20
            FirstJCInterval = Maturityage - 20
        Else
            ' FirstJCInterval is the maturity age less 20, so 55 gives 35. It is the first key
            ' into the parameter table.
            FirstJCInterval = term - 20
        End If
        ' Age-difference bands map to the second table key: 0 or less gives 3, 1 to 5 gives 5, 6
        ' to 10 gives 7 and above 10 gives 9.
        If ageDiffernece <= 0 Then
            Revisedinterestforjc = 3
        End If
        If ageDiffernece > 0 And ageDiffernece <= 5 Then
            Revisedinterestforjc = 5
        End If
        If ageDiffernece > 5 And ageDiffernece <= 10 Then
            Revisedinterestforjc = 7
        End If
        If ageDiffernece > 10 Then
            Revisedinterestforjc = 9
        End If
        ' The selector is a fixed string, so only the yearly table is read.
        Select Case "Yearly"
            Case "Monthly"
                LTI_TIMES_10 = objParameterToRead.getValueForDArray("LTI_Monthly_12", FirstJCInterval, Revisedinterestforjc)
            Case "Half-Yearly"
                LTI_TIMES_10 = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", FirstJCInterval, Revisedinterestforjc)
            Case "Quarterly"
                LTI_TIMES_10 = objParameterToRead.getValueForDArray("LTI_Quarterly_12", FirstJCInterval, Revisedinterestforjc)
            Case "Yearly"
                LTI_TIMES_10 = objParameterToRead.getValueForDArray("LTI_Yearly_12", FirstJCInterval, Revisedinterestforjc)

        End Select

        ' This scale figure only picks the fee band: price / factor * 1000, so 500000 / 20 * 1000
        ' gives 25000000, which is in the top band.
        ScaleOfCombinedFactorJC = Math.Round(Double.Parse(purchaseprice) / LTI_TIMES_10 * 1000)
        Dim FEEONPURCHASEPRICEBYRANGE As Double

        ' Fee bands are none from 100 up to 24000, 0.4% up to 48000, 0.6% up to 120000 and 0.7%
        ' from 120000. A figure below 100 keeps a fee of 0.
        If ScaleOfCombinedFactorJC < 24000 And ScaleOfCombinedFactorJC >= 100 Then
            FEEONPURCHASEPRICEBYRANGE = 0
        ElseIf ScaleOfCombinedFactorJC >= 24000 And ScaleOfCombinedFactorJC < 48000 Then
            FEEONPURCHASEPRICEBYRANGE = 0.004
        ElseIf ScaleOfCombinedFactorJC >= 48000 And ScaleOfCombinedFactorJC < 120000 Then
            FEEONPURCHASEPRICEBYRANGE = 0.006
        ElseIf ScaleOfCombinedFactorJC >= 120000 Then
            FEEONPURCHASEPRICEBYRANGE = 0.007
        End If
        ' Turns the fee into a retention factor, so 0.006 becomes 0.994. Dividing by it below
        ' raises the annuity slightly.
        FEEONPURCHASEPRICEBYRANGE = (1 - FEEONPURCHASEPRICEBYRANGE)
        ' Annuity is price * 1000 / (factor * retention). With price 500000, factor 20 and
        ' retention 0.993 that gives about 25176800.
        LTI_TIMES_10 = (Double.Parse(purchaseprice) * 1000) / (LTI_TIMES_10 * FEEONPURCHASEPRICEBYRANGE)
        ' A rounded annuity below the table minimum shows a message and returns 0.
        If Math.Round(LTI_TIMES_10) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            System.Windows.Forms.MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
            LTI_TIMES_10 = 0
        Else
            ' Divides by paymentFactor, which is 1 here, and rounds to a whole amount.
            AnnualInstallmentPremium = Math.Round(LTI_TIMES_10 / paymentFactor, 0)
            LTI_TIMES_10 = AnnualInstallmentPremium
        End If
        objParameterToRead = Nothing
        Return LTI_TIMES_10
    End Function

    ''' <summary>
    ''' Returns a whole-year age difference. It is the year gap, less one year when the later
    ''' birthday falls earlier in the year. A negative year gap is returned unadjusted. For example,
    ''' applicant 15 Mar 1980 and spouse 10 Jun 1985 with iGender 1 give 5.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As DateTime, ByVal SpouseDOB As DateTime, ByVal iGender As Integer) As Integer
        Dim MaleAgeYear As Integer
        Dim MaleAgeDay As Integer
        Dim FemaleAgeYear As Integer
        Dim FemaleAgeMnth As Integer
        Dim FemaleAgeDay As Integer
        ' For iGender 1 the gap is spouse year minus applicant year, and otherwise the reverse.
        ' MaleAgeYear and MaleAgeDay hold the month and day of the subtracted date, and
        ' FemaleAgeMnth and FemaleAgeDay hold those of the other date.
        If iGender = 1 Then
            FemaleAgeYear = SpouseDOB.Year - appdob.Year
            MaleAgeYear = appdob.Month
            MaleAgeDay = appdob.Day
            FemaleAgeMnth = SpouseDOB.Month
            FemaleAgeDay = SpouseDOB.Day
        Else
            FemaleAgeYear = appdob.Year - SpouseDOB.Year
            MaleAgeYear = SpouseDOB.Month
            MaleAgeDay = SpouseDOB.Day
            FemaleAgeMnth = appdob.Month
            FemaleAgeDay = appdob.Day
        End If

        If FemaleAgeYear >= 0 Then
            If MaleAgeYear > FemaleAgeMnth Then
                FemaleAgeYear -= 1
            ElseIf MaleAgeYear < FemaleAgeMnth Then
                ' The later birthday falls later in the year, so the year gap stands.
            Else
                If MaleAgeDay > FemaleAgeDay Then
                    FemaleAgeYear -= 1
                ElseIf MaleAgeDay < FemaleAgeDay Then
                    ' The later birthday falls later in the month, so the year gap stands.
                End If
            End If
        End If
        getAgeDifference = FemaleAgeYear

    End Function

    ''' <summary>
    ''' Shows the spouse birth date pickers, label and age only for married status, ignoring case.
    ''' Calculation_Annuaty reads those pickers for married applicants.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        If UCase(MaritalStatus) = "MARRIED" Then
            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True
            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True
        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False
            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Ignores spouse date changes until the form has finished loading.
        If Not LoadComplete Then
            Exit Sub
        End If
        ' Rejects a day the chosen month does not have, such as 31 in a 30-day month, before any
        ' age is computed.
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built month first and read month first whatever the culture.
            txtPODSpouseAge.Text = Common.ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            ' Recomputes the upfront values once the spouse age has changed.
            Me.PopulateUpfront()
        End If
    End Sub
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Refreshes sum assured and annual premium by mode: yearly x1, half-yearly x2, others x12.
        ' For example, 3000 half-yearly over 10 years gives sum assured 60000 and annual premium
        ' 6000.
        If txtPODModalPremium.Text.Length > 0 Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
                txtPODAnnualPremium.Text = Integer.Parse(txtPODModalPremium.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text)
                txtPODAnnualPremium.Text = Integer.Parse(txtPODModalPremium.Text) * 2
            Else
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text)
                txtPODAnnualPremium.Text = Integer.Parse(txtPODModalPremium.Text) * 12
            End If
        Else
            ' An empty premium sets sum assured to 0 but leaves the annual premium as it was.
            txtPODSumAssured.Text = 0
        End If
        ' Recomputes the tax figures for the new premium.
        Call PremiumSTCalc()
    End Sub

End Class
