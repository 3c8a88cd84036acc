' Drives the premium and life-assured section of one product form. Changing the premium payment
' term sets the policy term, the fund-value and age limits and the sum assured, then asks for a
' new modal premium. The desired fund value is checked in txtMaturity_Validated, and
' CalculateModelPremium turns it into a modal premium through a table lookup. Writing that premium
' fires txtPODModalPremium_TextChanged, which recomputes the sum assured and calls PremiumSTCalc.
' Every edit in the life-assured section goes through ChangeInLASection so the product form
' receives the new details. UpdateLASection loads stored values and locks those controls.
Imports System.Xml
Imports System.Text
Imports System.IO

Partial Public Class GSIPLakhpati
    Inherits Product

    Public Function create_dataSet() As DataSet

        Dim paramStrData As String

        ' The fixed XML has one root with nested Illustration/InvestmentReturn and PremiumSummary
        ' blocks, so the returned DataSet gets several related tables rather than one flat row.
        ' The tabs and spaces between elements are whitespace-only text.
        paramStrData = "<EBIResponse>" & _
                        "<FirstName>Kumar</FirstName>	" & _
                        "<LastName></LastName>	" & _
                        "<DateOfBirth>1987-01-01</DateOfBirth>	" & _
                        "<Gender>Male</Gender>	" & _
                        "<MaritalStatus>0</MaritalStatus>	" & _
                        "<Staff>False</Staff>	" & _
                        "<Age>25</Age>	" & _
                        "<AgeProof>0</AgeProof>	" & _
                        "<Illustration>		" & _
                        "<InvestmentReturn>			" & _
                        "<PolicyYear>1</PolicyYear>			" & _
                        "<Age>25</Age>			" & _
                        "<AnnualPremium>336800</AnnualPremium>			" & _
                        "<EstimatedRegularAdditions6>70728</EstimatedRegularAdditions6>			" & _
                        "<EstimatedRegularAdditions10>94304</EstimatedRegularAdditions10>			" & _
                        "<EstimatedMaturityAddition6>0</EstimatedMaturityAddition6>			" & _
                        "<EstimatedMaturityAddition10>0</EstimatedMaturityAddition10>			" & _
                        "<GuarantedDeathBenefit6>3368000</GuarantedDeathBenefit6>			" & _
                        "<GuarantedDeathBenefit10>3368000</GuarantedDeathBenefit10>			" & _
                        "<EstimatedSurrendervalue6>0</EstimatedSurrendervalue6>			" & _
                        "<EstimatedSurrendervalue10>0</EstimatedSurrendervalue10>			" & _
                        "<EstimatedLoanAvailable6>0</EstimatedLoanAvailable6>			" & _
                        "<EstimatedLoanAvailable10>0</EstimatedLoanAvailable10>		" & _
                        "</InvestmentReturn>	" & _
                        "</Illustration>	" & _
                        "<PremiumSummary> " & _
                         "<BasePremium></BasePremium>	" & _
                        "<SalesChannel>as</SalesChannel>	" & _
                        "<ProductType>TRADITIONAL</ProductType>		" & _
                        "<ProductName>Guaranteed SIP</ProductName>		" & _
                        "<StoryCode>AQ</StoryCode>		" & _
                        "<StoryName>Lakhpati</StoryName>		" & _
                        "<ProductCode>E05</ProductCode>		" & _
                        "<ModeOfPayment>Yearly</ModeOfPayment>		" & _
                        "<AnnualPremium>336800</AnnualPremium>		" & _
                        "<Term>15</Term>		" & _
                        "<DeathBenefit>2357600</DeathBenefit>		" & _
                        "<MaturityAmount>5000000</MaturityAmount>		" & _
                        "<PremiumInstallmentWithTax>347207</PremiumInstallmentWithTax>" & _
                        "<ServiceTax>347207</ServiceTax>" & _
                        "<EduCess>347207</EduCess>		" & _
                        "<AnnualPremiumWithTax>347207</AnnualPremiumWithTax>		" & _
                        "<TotalFirstPremium>347207</TotalFirstPremium>		" & _
                        "<Age>25</Age>		" & _
                        "<PremiumPaymentTerm>7</PremiumPaymentTerm>		" & _
                        "<EstimatedRegularAdditions6>1060920</EstimatedRegularAdditions6>		" & _
                        "<EstimatedRegularAdditions10>1414560</EstimatedRegularAdditions10>		" & _
                        "<EstimatedMaturityAddition6>581267</EstimatedMaturityAddition6>		" & _
                        "<EstimatedMaturityAddition10>1229268</EstimatedMaturityAddition10>		" & _
                        "<EstimatedMaturityBenefit6>4254096</EstimatedMaturityBenefit6>		" & _
                        "<EstimatedMaturityBenefit10>4254096</EstimatedMaturityBenefit10>		" & _
                        "<EstimatedBenefitAtMaturity6>3999787</EstimatedBenefitAtMaturity6>		" & _
                        "<EstimatedBenefitAtMaturity10>5001428</EstimatedBenefitAtMaturity10>	" & _
                        "</PremiumSummary>	" & _
                        "<ErrorCode>E00</ErrorCode>	" & _
                        "<ErrorMessage>Success</ErrorMessage>" & _
                        "</EBIResponse>"


        Dim strReader As New XmlTextReader(New StringReader(paramStrData.Trim))
        Dim ds As New DataSet()

        ' XmlReadMode.Auto has no schema to read here, so the table and column structure is
        ' inferred from the element nesting.
        ds.ReadXml(strReader, XmlReadMode.Auto)

        Return ds
    End Function

    Public Overrides Sub InsertProdToCombo()
        'Code added for Bug#3052:End
        'This code was already existing but instead of modal premium it was populating sum assured and 
        'sum assured premium paymnet mode. This was wrong as it should be modal premium and modal premium payment mode
        If AgeProofType(AgeProof) Then
            ' Both branches of the age-proof check pass the same values: the modal premium in the
            ' second and fourth arguments and the payment mode in the third.
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        End If
        'Code added for Bug#3052:End
    End Sub

    ''' <summary>
    ''' Turns one installment into a yearly amount. Frequency 0 keeps it as is, 1 doubles it, and
    ''' any other value multiplies by 12. For example, 5000 at frequency 1 gives 10000. The Integer
    ''' is compared against string literals through VB implicit conversion.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before generation. EBI_Generate runs only when ValidateInputData
        ' returns True, with the wait cursor shown for its duration.
        Combo = False
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Public Function ClearGSIP() As Boolean
        Dim boolean_value As Boolean = True
        ' The array has two slots, and only the first is filled before it is handed to
        ' ExecuteNonSql.
        Dim query(1) As String
        Try
            query(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(query)
        Catch ex As Exception
            ' Any exception from the delete is swallowed, and the caller only sees False.
            boolean_value = False
        End Try
        Return boolean_value
    End Function
    ''' <summary>
    ''' Builds a semicolon-separated list of every rule that fails. An empty string means the inputs
    ''' passed; bValid is tracked but not returned.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim bValid As Boolean
        Dim strMsg As StringBuilder = New StringBuilder("")
        bValid = True

        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            strMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            bValid = False
        End If
        ' Term must pair with the payment term: 7 goes with 15 and 10 goes with 20. The third
        ' branch only catches a bad term when the payment term is neither 7 nor 10.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            bValid = False
            strMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            bValid = False
            strMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            bValid = False
            strMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            bValid = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            bValid = True
        End If
        ' Age must be 0 to 60 inclusive. Age plus term is the maturity age, so an age of 2 with a
        ' term of 15 gives 17 and is rejected.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                bValid = False
                strMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bValid = False
            strMsg.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            bValid = False
            strMsg.Append("Annual Premium cannot be less then 12000; ")
        End If
        ' This runs after the flat 12000 check, which has already set bValid to False for any
        ' premium under 12000, so this branch cannot add a second message for that case.
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And bValid = True Then
            bValid = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' Requires bValid still True, so the 18000 floor for a 7-year payment term is reported
        ' only when no earlier rule failed. A premium of 15000 with a payment term of 7 and
        ' otherwise valid inputs lands here.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And bValid = True Then
            bValid = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal the annual premium times the payment term exactly. For example,
        ' 20000 with a payment term of 7 must give 140000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            bValid = False
            strMsg.Append("Invalid Death Benefit; ")
        End If
        Return strMsg.ToString()
    End Function

    ''' <summary>
    ''' Common.blnSetData is cleared before the local details are set, and only then are they pushed
    ''' to every product through objFrmProduct. Every life-assured control handler below routes
    ''' through here.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        Me.SetLADetails()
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
    ''' Copies the stored application values into the section and disables each control, leaving it
    ''' read-only. Setting SelectedIndex to a different value fires the matching
    ''' SelectedIndexChanged handler, which runs ChangeInLASection.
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

        ' Runs only after both load flags are set. AllocateUpfrontValues runs whether or not
        ' ValidateInputData returns True.
        If LoadComplete And LoadEXE Then

            ValidateInputData()

            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

        ' Premium fields are rounded to whole units before display.
        txtSnPPremInst.Text = Math.Round(dSNPPremDouble)

        ' When AgeProofType is True, the NSAP charges are added to the installment and the XRT
        ' total first premium is used. Otherwise both figures exclude those charges.
        If AgeProofType(AgeProof) = True Then

            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            'Code modified for Bug#1521:Start
            txtPremInst.Text = Math.Round(dFinalPremium)
            'Code modified for Bug#1521:End
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        If AgeProofType(AgeProof) = True Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            'Code modified for Bug#1521:Start
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
            'Code modified for Bug#1521:End
        End If

        ' Reading back from the textboxes means the annual figure below is built from the rounded
        ' installment, not from dFinalPremium.
        dPremInstallment = txtPremInst.Text
        dTotFirstPrem = txtTotFirstPrem.Text

        ' The mode text is compared upper-cased. Any mode other than yearly or half-yearly is
        ' treated as monthly. For example, installment 10000 with tax 300 and cess 6 gives 10306
        ' yearly, or 20612 half-yearly.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInstallment + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If

    End Function

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        objParameterToRead = New EBIParameters
        ' Seeds the minimum annual premium from the parameter table. Set_AnnualPremium then
        ' overrides it when the payment-term combo is at index 0 or 1.
        intMinAP = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)
        If Common.B_OBTERO_SaleChannel Then
            ' On this channel path, indexes 1 and 3 get the PayModeCAB list and others get
            ' PayModeRP. The mode is then reset to the first entry.
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        Set_AnnualPremium()
    End Sub
    Public Sub Set_AnnualPremium()
        ' Index 1 gives a 12000 minimum and index 0 gives 18000. These match the 10-year and
        ' 7-year floors in ValidateInputs_GSIP.
        If cmbPODPPT.SelectedIndex = 1 Then
            intMinAP = 12000
        ElseIf cmbPODPPT.SelectedIndex = 0 Then
            intMinAP = 18000
        End If


        If Not (cmbPODPaymentMode.SelectedIndex = 0) Then
            intMinAP = intMinAP
        Else
            intMinAP = intMinAP
        End If
        ' When the channel is AGENCY and Common.IS_East is set, the minimum drops to 8000. The
        ' selected channel text is stored in both outer branches.
        If Common.B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If Not (cmbPODPaymentMode.SelectedIndex = 0) Then
                    intMinAP = intMinAP
                Else
                    intMinAP = intMinAP
                End If
            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                If Common.IS_East = True Then
                    intMinAP = 8000
                Else
                    If Not (cmbPODPaymentMode.SelectedIndex = 0) Then
                        intMinAP = intMinAP
                    Else
                        intMinAP = intMinAP
                    End If
                End If

            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub

    Private Sub cmbPODPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPPT.SelectedIndexChanged
        ' Payment term 7 sets term 15, age range 3 to 60 and fund range 250000 to 10000000, built
        ' as "25" plus four zeros and "1" plus seven zeros. Payment term 10 gives term 20, ages 0
        ' to 55 and a 300000 minimum.
        If cmbPODPPT.Text.ToString = "7" Then
            txtPODTerm.Text = 15
            'code added for change Bug#1610:start
            MaxFundValue = "1" & New String("0", 7)
            MinFundValue = "25" & New String("0", 4)
            'code added for change Bug#1610:start
            iMaxAge = 60
            iMinAge = 3
        Else
            txtPODTerm.Text = 20
            'code added for change Bug#1610:start
            MaxFundValue = "1" & New String("0", 7)
            MinFundValue = "3" & New String("0", 5)
            'code added for change Bug#1610:end
            iMaxAge = 55
            iMinAge = 0
        End If
        'CODE ADDED FOR BUG#1611:START
        If txtPODModalPremium.Text.Length > 0 And cmbPODPPT.Text.Length > 0 Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                ' Sum assured is the yearly premium times the payment term. For example, a
                ' half-yearly premium of 2000 with a payment term of 7 gives 2000*2*7 = 28000.
                txtPODSumAssured.Text = txtPODModalPremium.Text * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 2) * Integer.Parse(cmbPODPPT.Text)
            Else
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 12) * Integer.Parse(cmbPODPPT.Text)
            End If
        End If
        'CODE ADDED FOR BUG#1611:END
        CalculateModelPremium()
        ' The modal premium is recomputed for the new term first, so the tax calculation that
        ' follows sees the updated premium.
        PremiumSTCalc()
    End Sub

    Private Sub lblPODECSCity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODECSCity.Click

    End Sub

    Private Sub lblPODSumAssured_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODSumAssured.Click

    End Sub

    'Code added for change SnP1:Start
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Also fires when CalculateModelPremium writes the premium. Empty text gives a sum assured
        ' of 0. Mode names are matched case-sensitively here, and any other mode is treated as
        ' monthly.
        If txtPODModalPremium.Text.Length > 0 Then

            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                '2 times modal premium is the installment for a year
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 2) * Integer.Parse(cmbPODPPT.Text)
            Else
                '12 times modal premium is the installment for a year
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 12) * Integer.Parse(cmbPODPPT.Text)
            End If
        Else
            txtPODSumAssured.Text = 0
        End If

        PremiumSTCalc()

    End Sub
    'Code added for change SnP1:Start

    Private Sub GPSNP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSNP.Enter

    End Sub

    Private Sub lblFRDinfo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblFRDinfo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFRDinfo2.Click

    End Sub

    Private Sub txtPremInst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPremInst.TextChanged

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()

    End Sub

    Public Sub Enable_PAn()
        ' Nothing changes while TotalFPD is empty. Otherwise the three declaration checkboxes are
        ' enabled only for the first pay mode with a collected first premium of at least 45000. In
        ' every other case they are disabled and their flags are cleared.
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

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' The PAN, Form 60 and NRI declaration flags are kept mutually exclusive: setting one
        ' clears the other two.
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

    Private Sub txtMaturity_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaturity.Validated
        ' Checks run in order, and each failure exits early. A blank entry is reset to 300000
        ' without recalculating the premium.
        If Me.txtMaturity.Text.Length = 0 Then
            MessageBox.Show("Desired Fund value cannot be blank", StrProductName)
            txtMaturity.Text = 300000
            Exit Sub
        End If
        If Double.Parse(txtMaturity.Text) <= 0 Then
            MessageBox.Show("Desired Fund value  should be multiple of 50000", StrProductName)
            txtPODModalPremium.Text = 0
            Exit Sub
        End If
        ' The value must be a whole multiple of 50000. For example, 275000 Mod 50000 = 25000, so
        ' it is rejected and the modal premium is zeroed.
        If (Double.Parse(txtMaturity.Text) Mod 50000) > 0 Then
            MessageBox.Show("Desired Fund value  should be multiple of 50000", StrProductName)
            txtPODModalPremium.Text = 0
            Exit Sub
        End If
        If (Double.Parse(txtMaturity.Text) > 10000000) Then
            MessageBox.Show("Max. Desired Fund value  should be 10000000", StrProductName)
            txtMaturity.Text = 0
            txtPODModalPremium.Text = 0
            Exit Sub
        End If
        ' Values under the minimum for the chosen payment term are raised to that minimum (250000
        ' for 7, 300000 for 10) and the premium is recalculated. Values over 10000000 are zeroed
        ' instead.
        If (Double.Parse(txtMaturity.Text) < 250000) And cmbPODPPT.Text = "7" Then
            MessageBox.Show("Min. Desired Fund value  should be 250000", StrProductName)
            txtMaturity.Text = 250000
            txtPODModalPremium.Text = 0
            CalculateModelPremium()
            Exit Sub
        End If
        If (Double.Parse(txtMaturity.Text) < 300000) And cmbPODPPT.Text = "10" Then
            MessageBox.Show("Min. Desired Fund value  should be 300000", StrProductName)
            txtMaturity.Text = 300000
            txtPODModalPremium.Text = 0
            CalculateModelPremium()
            Exit Sub
        End If
        CalculateModelPremium()
    End Sub
    Private Sub CalculateModelPremium()

        ' Does nothing until loading has finished, so early TextChanged and Validated events leave
        ' the premium alone.
        If LoadComplete = True Then

            Dim objEBIParamtoRead As EBIParameters
            Dim mp As Double
            objEBIParamtoRead = New EBIParameters

            '22 records, maturity min. 250000,last 7000000 , step 50000 x 1,1,1,.....22 An2,An1,An..A3,A2 ,MP2,MP1.......MP22
            If cmbPODPPT.Text = "7" Then
                ' The row is fund value / 50000 minus an offset, so each term's minimum maps to
                ' row 0. For example, 250000 with a payment term of 7 gives 5-5 = 0, and 300000
                ' with a payment term of 10 gives 6-6 = 0. Column 1 holds the premium.
                mp = System.Math.Round(objEBIParamtoRead.getValueForDArray("Lakhpati_Fundvalue_7", Convert.ToDouble(txtMaturity.Text) / 50000 - 5, 1))
            Else
                mp = System.Math.Round(objEBIParamtoRead.getValueForDArray("Lakhpati_Fundvalue_10", Convert.ToDouble(txtMaturity.Text) / 50000 - 6, 1))
            End If
            Dim r As Double
            ' Rounds up to the next multiple of 100. For example, 12345 has remainder 45 and
            ' becomes 12345-45+100 = 12400, while 12300 stays as it is.
            r = mp Mod 100
            If r > 0 Then
                mp = mp - r + 100
            End If
            ' Writing the premium fires txtPODModalPremium_TextChanged, which recomputes the sum
            ' assured and the tax.
            txtPODModalPremium.Text = mp
        End If
    End Sub

End Class
