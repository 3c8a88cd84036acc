' Manages the life-assured section and premium display for one retirement product form, and passes
' premium, proof and PAN inputs on to proposal generation. Premium totals go to the combo list and
' the upfront text boxes. Which total is used depends on Common.AgeProofType(AgeProof).
' AllocateUpfrontValues then turns the rounded installment into the annualised EBIAnnualPremium.
' Changes to the LA controls all pass through ChangeInLASection, while UpdateLASection copies
' shared values from Common and locks those controls. A sales channel change rebuilds the
' planned-age list and then resets the minimum annual premium.
Imports System.Xml

Partial Public Class RetirmentSolutionII : Inherits Product

#Region "NewDeclarations"

#End Region

#Region " InserttoCombo & First Premium Calculation"
    ''' <summary>
    ''' When AgeProofType is true, the total that includes the XRT component is listed; otherwise
    ''' the total without it is listed. Both use the same payment-mode text and dSNPPremDouble.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        'Calculate FirstPremium On Basis Of TotalFirstPremium
        If Common.AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        End If

    End Sub

    ''' <summary>
    ''' Annual frequency 0 returns the amount unrounded. Frequency 1 rounds first and then doubles,
    ''' so 1000.4 gives 2000. Any other value is treated as monthly and multiplied by 12 after
    ''' rounding.
    ''' </summary>
    Private Function CalcAnnualPremium_SnPR(ByVal dAnnualPremium_SnPR As Double, ByVal iPremFrequency_SnPR As Integer) As Double
        If iPremFrequency_SnPR = "0" Then
            'annual mode
            CalcAnnualPremium_SnPR = dAnnualPremium_SnPR * 1

        ElseIf iPremFrequency_SnPR = "1" Then
            'half-yearly mode
            CalcAnnualPremium_SnPR = Math.Round(dAnnualPremium_SnPR) * 2

        Else
            'monthly mode
            CalcAnnualPremium_SnPR = Math.Round(dAnnualPremium_SnPR) * 12

        End If

    End Function
#End Region

#Region "Validation"
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation, so a failed validation still leaves it False.
        Combo = False
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The flag must be cleared before SetLADetails runs, and the form-wide update follows only
    ''' once this product's LA details are set.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False ' so that LA details do not get populated again after validations inside the LA tab.
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' These eight handlers all route to ChangeInLASection. In UpdateLASection, assigning
    ''' SelectedIndex can raise this handler whenever the index actually changes.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Mirrors LA values held in Common into this product and disables each matching control, so
    ''' the section can only be changed where those Common values are set.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' SelectedIndex must be -1 or within the item count, or WinForms throws
        ' ArgumentOutOfRangeException.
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
#End Region

#Region "Combo population on basis of frequency change"
    Public Overrides Sub PopulateUpfront()

        ' ValidateInputData is called for its side effects. Its return value is not checked, so
        ' upfront values are allocated after it runs whether it passes or not.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If


    End Sub

    Private Function AllocateUpfrontValues()
        ' With AgeProofType true, dNSAPCharges are added to the installment before rounding.
        If Common.AgeProofType(AgeProof) Then
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtSTAndEduCess.Text = dSTEduCessArrear
        If Common.AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

        'value allocation for EBI proposal   Start

        dPremInstallment = txtPremInst.Text
        ' dPremInstallment and dTotFirstPrem are read back from the rounded text, so the EBI
        ' figures below use the whole amounts shown on screen.
        dTotFirstPrem = txtTotFirstPrem.Text

        ' Any mode other than YEARLY or HALF-YEARLY counts as monthly. For example, installment
        ' 1000 + tax 30 + cess 1 in half-yearly mode gives 2062.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInstallment + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If

        ' A value that is an exact multiple of 0.5 is either whole or ends in .5, and Ceiling
        ' rounds the .5 case up. So 2062.5 becomes 2063, whereas Math.Round's default to-even rule
        ' would give 2062. All other values use Math.Round.
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = Math.Round(EBIAnnualPremium)
        End If

    End Function

    'value allocation for EBI proposal   End


    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' The list is cleared first so ages from the previous channel do not remain.
        cmbPlannedAge.Items.Clear() 'should empty ComboList
        Dim i As Long

        ' Bluechip uses maximum age 60 and minimum term 10; every other channel uses 57 and 12.
        If cmbSalesChannel.Text = "Bluechip" Then
            iMaxAge = 60
            iMinTerm = 10

        Else
            iMaxAge = 57
            iMinTerm = 12

        End If

        If cmbSalesChannel.Text = "Bluechip" Then


            ' Ages run from max(45, Age+10) to min(70, Age+iRowsPerPage_SnPR). At Age 33, with
            ' iRowsPerPage_SnPR 30, that gives 45 to 63, which is 19 entries. If the lower bound
            ' exceeds the upper, nothing is added.
            Dim iMinCounter As Long = Math.Max(45, Age + 10)
            Dim iMaxCounter As Long = Math.Min(70, Age + iRowsPerPage_SnPR)

            For i = iMinCounter To iMaxCounter
                cmbPlannedAge.Items.Add(i)
            Next
        Else


            ' Same range rule as Bluechip, except the lower offset is Age+12.
            Dim iMinCounter As Long = Math.Max(45, Age + 12)
            Dim iMaxCounter As Long = Math.Min(70, Age + iRowsPerPage_SnPR)


            For i = iMinCounter To iMaxCounter
                cmbPlannedAge.Items.Add(i)
            Next


        End If

        ' Selecting index 0 can raise cmbPlannedAge's own change handler. An empty list leaves no
        ' selection and runs validation only after loading has finished.
        If cmbPlannedAge.Items.Count > 0 Then cmbPlannedAge.SelectedIndex = 0 Else If LoadComplete Then ValidateInputData()

        ' Runs last, so the minimum annual premium reflects the channel just selected.
        Set_AnnualPremium()
    End Sub
    ''' <summary>
    ''' Starts intMinAP from the SnPR_MinAP parameter and then overrides it by payment mode, channel
    ''' and region flags. It also copies the channel text to strSalesChannel.
    ''' </summary>
    Public Sub Set_AnnualPremium()

        objParameterToRead = New EBIParameters
        intMinAP = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)
        ' Payment mode index 0 keeps the parameter value; any other index raises the minimum to
        ' 24000.
        If cmbPODPaymentMode.SelectedIndex <> 0 Then
            intMinAP = 24000
        Else
            intMinAP = intMinAP
        End If
        ' The channel-specific minimums apply only when B_OBTERO_SaleChannel is False. Channels
        ' other than Proprietary and Agency keep the value set above.
        If Common.B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If IS_Kerala = True Then
                    intMinAP = 6000
                ElseIf cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = 24000
                Else
                    intMinAP = 12000
                End If
            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                ' For Agency, IS_East is tested first, so a record flagged for both East and
                ' Kerala gets 8000. The region flags take precedence over the payment-mode check.
                If IS_East = True Then
                    intMinAP = 8000
                ElseIf IS_Kerala = True Then
                    intMinAP = 6000

                ElseIf cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = 24000
                Else
                    intMinAP = 12000
                End If
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub

#End Region

#Region "New Add"


    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. Non-numeric text there makes Double.Parse throw
    ''' FormatException.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            ' The options are enabled only for pay mode index 0 with a total of at least 45000. A
            ' total of 44999.99 disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True

            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' The flags are cleared as well as disabled, so a selection made earlier cannot
                ' carry over once the threshold is no longer met.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False

            End If
        End If
    End Sub
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' The handler tests the IsPan property rather than the sender. Unchecking ChkNRI raises
        ' chkNRI_CheckedChanged in turn.
        If IsPan = True Then
            IsForm60 = False
            ChkNRI.Checked = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        ' Choosing Form 60 clears the PAN flag and unchecks NRI, so at most one option remains
        ' set.
        If IsForm60 = True Then
            IsPan = False

            ChkNRI.Checked = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        ' NRI declaration clears both the PAN and Form 60 flags.
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False

        End If


    End Sub
#End Region

#Region "EBI Data"


    ''' <summary>
    ''' Builds a DataSet from a fixed XML response, so every call returns the same content and no
    ''' form state is read.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        Dim write_xml As String = "<EBIResponse><FirstName>Kumar</FirstName><LastName></LastName><DateOfBirth>1980-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>Single</MaritalStatus><Staff>False</Staff><AgeProof>0</AgeProof><ComboDetails><ComboInvestmentReturn><PolicyYear>1</PolicyYear><Age>33</Age><AnnualPremium>13231</AnnualPremium><DeathBenefit6>465750</DeathBenefit6><DeathBenefit10>465750</DeathBenefit10><DeathBenefit_IA6>0</DeathBenefit_IA6><DeathBenefit_IA10>0</DeathBenefit_IA10><EstimatedSurrendervalue6>0</EstimatedSurrendervalue6><EstimatedSurrendervalue10>0</EstimatedSurrendervalue10><AnnualIncome6>0</AnnualIncome6><AnnualIncome10>0</AnnualIncome10></ComboInvestmentReturn></ComboDetails><Illustration><InvestmentReturn><PolicyYear>1</PolicyYear><Age>33</Age><AnnualPremium>13231</AnnualPremium><Accumulated_Guaranteed_Addition>15750</Accumulated_Guaranteed_Addition><Estimated_Bonuse6>0</Estimated_Bonuse6><EstimatedTerminalBonus6>0</EstimatedTerminalBonus6><Accumulated_Guaranteed_Addition_Estimated_Bonuse6>15750</Accumulated_Guaranteed_Addition_Estimated_Bonuse6><AccountValue6>465750</AccountValue6><Estimated_Death_Benefit6>465750</Estimated_Death_Benefit6><Guaranteed_SV6>0</Guaranteed_SV6><NonGuaranteed_SV6>0</NonGuaranteed_SV6><SurrenderValue6>0</SurrenderValue6><Estimated_Loan6>0</Estimated_Loan6><Estimated_Bonuse10>0</Estimated_Bonuse10><EstimatedTerminalBonus10>0</EstimatedTerminalBonus10><Accumulated_Guaranteed_Addition_Estimated_Bonuse10>15750</Accumulated_Guaranteed_Addition_Estimated_Bonuse10><AccountValue10>465750</AccountValue10><Estimated_Death_Benefit10>465750</Estimated_Death_Benefit10><Guaranteed_SV10>0</Guaranteed_SV10><NonGuaranteed_SV10>0</NonGuaranteed_SV10><SurrenderValue10>0</SurrenderValue10><Estimated_Loan10>0</Estimated_Loan10></InvestmentReturn></Illustration><AnnuityDetails><Age>63</Age><SpouseAge>58</SpouseAge><ModeOfPayment>Yearly</ModeOfPayment><AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption><Annuity10><PurchasePrice>1048877</PurchasePrice><ServiceTax>31466</ServiceTax><EduCess>944</EduCess><ServiceTaxAndEduCess>32410</ServiceTaxAndEduCess><AnnuityAmount>79864</AnnuityAmount></Annuity10><Annuity6><PurchasePrice>760218</PurchasePrice><ServiceTax>22807</ServiceTax><EduCess>684</EduCess><ServiceTaxAndEduCess>23491</ServiceTaxAndEduCess><AnnuityAmount>57885</AnnuityAmount></Annuity6></AnnuityDetails><PremiumSummary><ProductType>TRADITIONAL</ProductType><ProductName>SaveNProtect</ProductName><StoryCode>AL</StoryCode><StoryName>OBTERO Pru Retirement Income Solution II</StoryName><ProductCode>E01</ProductCode><ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>13231</AnnualPremium><Term>30</Term><DeathBenefit>450000</DeathBenefit><BasePremium>13231</BasePremium><PremiumInstallment>13640</PremiumInstallment><ServiceTax>397</ServiceTax><EduCess>12</EduCess><PremiumInstallmentWithTax>13640</PremiumInstallmentWithTax><TotalFirstPremium>13640</TotalFirstPremium><Age>33</Age><Gender>Male</Gender><SpouseAge>28</SpouseAge><SalesChannel>0</SalesChannel><GuaranteedSumAssuredScen1>450000</GuaranteedSumAssuredScen1><GuaranteedSumAssuredScen2>450000</GuaranteedSumAssuredScen2><AccumulatedGuaranteedAdditionScen1>66385</AccumulatedGuaranteedAdditionScen1><AccumulatedGuaranteedAdditionScen2>66385</AccumulatedGuaranteedAdditionScen2><AccumulatedBonusNoGuaranteedScen1>244100</AccumulatedBonusNoGuaranteedScen1><AccumulatedBonusNoGuaranteedScen2>152466</AccumulatedBonusNoGuaranteedScen2><EstimatedTerminalBonus1>288392</EstimatedTerminalBonus1><EstimatedTerminalBonus2>91367</EstimatedTerminalBonus2><TotalAmountAtVestingScen1>1048877</TotalAmountAtVestingScen1><TotalAmountAtVestingScen2>760218</TotalAmountAtVestingScen2><Yield1>5.7%</Yield1><Yield2>3.91%</Yield2><AnnualIncomeAmount>100000</AnnualIncomeAmount></PremiumSummary><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        Dim reader As XmlTextReader = New XmlTextReader(New System.IO.StringReader(write_xml.Trim()))
        Dim ds As New DataSet
        ' XmlReadMode.Auto infers the schema. Elements with child elements, such as
        ' InvestmentReturn, become tables joined by generated relations.
        ds.ReadXml(reader, XmlReadMode.Auto)
        Return ds
    End Function

#End Region


End Class
