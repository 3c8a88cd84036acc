' Handles part of a premium illustration form: generating the EBI, checking GSIP inputs, keeping
' the LA section in step with shared state, and working out an annuity income from parameter
' tables. The Generate EBI click validates the inputs, then fills either the minimum income amount
' or the modal premium depending on chkAnnualincome, then builds the payout table and generates.
' Each LA control handler pushes edits out through ChangeInLASection, while UpdateLASection copies
' values held in Common back in and locks the controls. Calculation_Annuaty turns a purchase price
' into a yearly income through an LTI rate table, a size loading and a minimum-annuity floor.
' Enable_PAn gates the PAN, Form 60 and NRI checkboxes on the first-premium total and pay mode.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml

Partial Public Class TaxFreeIncomeSolution

    Inherits Product

    ''' <summary>
    ''' Adds this product to the combo with a yearly frequency, passing the modal premium text as
    ''' both amounts.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        ' Runs before the text box is read, so the premium passed on is taken after the combo
        ' premium calculation.
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, Convert.ToInt64(Me.txtPODModalPremium.Text), "Yearly", Convert.ToInt64(Me.txtPODModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Builds a DataSet from a fixed XML response held in the code, so every call returns the same
    ''' sample data.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        Dim sr As StringReader
        Dim myXmlReader As XmlTextReader
        Dim myDataSet As DataSet
        Dim strOutputXML As String
        ' Elements that repeat or nest, such as the illustration rows and the premium summaries,
        ' become separate related tables when the DataSet infers its schema.
        strOutputXML = "<EBIResponse><FirstName>Sample</FirstName><LastName></LastName><DateOfBirth>1982-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>Single</MaritalStatus><Staff>False</Staff><Age>30</Age><AgeProof>0</AgeProof><NumberOfPolicy>4</NumberOfPolicy><IncomeStartAge>40</IncomeStartAge><IncomeEndAge>59</IncomeEndAge><SystematicWithdrawal><SystematicIllustration><Year>10</Year><MaturityBenefit6>315043</MaturityBenefit6><PayoutAmount6>63009</PayoutAmount6><MaturityBenefit10>428386</MaturityBenefit10><PayoutAmount10>85677</PayoutAmount10></SystematicIllustration></SystematicWithdrawal><ComboDetails><ComboInvestmentReturn><Year>1</Year><Age>30</Age><AnnualPremium>200000</AnnualPremium><FundValue6>185436</FundValue6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>2185436</DeathBenefit6><IncomeAmount6>0</IncomeAmount6><FundValue10>192716</FundValue10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>2192716</DeathBenefit10><IncomeAmount10>0</IncomeAmount10></ComboInvestmentReturn></ComboDetails><ComboSummary><AnnualPremium>200200</AnnualPremium>	<FirstPayout6>60740</FirstPayout6><LastPayout6>138536</LastPayout6>	<FirstPayout10>82593</FirstPayout10><LastPayout10>405781</LastPayout10>	<SumOfPremium>1001000</SumOfPremium><SumOfDeathBenefit>2133000</SumOfDeathBenefit><SumOfPayout6>1906796</SumOfPayout6><SumOfPayout10>4113227</SumOfPayout10></ComboSummary><Illustration1><InvestmentReturn1><Year>1</Year><Age>30</Age><AnnualPremium>50000</AnnualPremium><PremiumAllocationCharge>1500</PremiumAllocationCharge><PolicyAdminCharge>2820</PolicyAdminCharge><AmountForInvestment>48500</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>730</MortalityCharge6><ServiceTax6>703</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>639</FMC6><FundBeforeFMC6>46998</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>46359</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>546359</DeathBenefit6><MortalityCharge10>730</MortalityCharge10><ServiceTax10>705</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>652</FMC10><FundBeforeFMC10>48831</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>48179</FundValue10><ATF10>0</ATF10><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>548179</DeathBenefit10></InvestmentReturn1></Illustration1><Illustration2><InvestmentReturn2><Year>1</Year><Age>30</Age><AnnualPremium>75000</AnnualPremium><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10><PremiumAllocationCharge>2250</PremiumAllocationCharge><PolicyAdminCharge>4230</PolicyAdminCharge><AmountForInvestment>72750</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1095</MortalityCharge6><ServiceTax6>1055</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>958</FMC6><FundBeforeFMC6>70496</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>69539</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>819539</DeathBenefit6><MortalityCharge10>1095</MortalityCharge10><ServiceTax10>1057</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>978</FMC10><FundBeforeFMC10>73246</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>72269</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>822269</DeathBenefit10></InvestmentReturn2></Illustration2><Illustration3><InvestmentReturn3><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10><Year>1</Year><Age>30</Age><AnnualPremium>112500</AnnualPremium><PremiumAllocationCharge>3375</PremiumAllocationCharge><PolicyAdminCharge>6000</PolicyAdminCharge><AmountForInvestment>109125</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1642</MortalityCharge6><ServiceTax6>1540</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>1440</FMC6><FundBeforeFMC6>106144</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>104705</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>1229705</DeathBenefit6><MortalityCharge10>1642</MortalityCharge10><ServiceTax10>1543</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>1469</FMC10><FundBeforeFMC10>110277</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>108808</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>1233808</DeathBenefit10></InvestmentReturn3></Illustration3><Illustration4><InvestmentReturn4><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10><Year>1</Year><Age>30</Age><AnnualPremium>168750</AnnualPremium><PremiumAllocationCharge>5062</PremiumAllocationCharge><PolicyAdminCharge>6000</PolicyAdminCharge><AmountForInvestment>163688</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>2464</MortalityCharge6><ServiceTax6>1942</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>2184</FMC6><FundBeforeFMC6>162692</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>160508</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>1848008</DeathBenefit6><MortalityCharge10>2464</MortalityCharge10><ServiceTax10>1947</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>2229</FMC10><FundBeforeFMC10>168963</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>166733</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>1854233</DeathBenefit10></InvestmentReturn4></Illustration4><PremiumSummary1><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations1><Fund1><Name>Income</Name><Value>100</Value></Fund1></FundAllocations1></PremiumSummary1><PremiumSummary2><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations2><Fund2><Name>Income</Name><Value>100</Value></Fund2></FundAllocations2></PremiumSummary2><PremiumSummary3><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations3><Fund3><Name>Income</Name><Value>100</Value></Fund3></FundAllocations3></PremiumSummary3><PremiumSummary4><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations4><Fund4><Name>Income</Name><Value>100</Value></Fund4></FundAllocations4></PremiumSummary4><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        myXmlReader = New XmlTextReader(New StringReader(strOutputXML.Trim()))
        myDataSet = New DataSet
        ' XmlReadMode.Auto infers the schema from the elements, because no schema is supplied.
        myDataSet.ReadXml(myXmlReader, XmlReadMode.Auto)
        create_dataSet = myDataSet
    End Function

    ''' <summary>
    ''' Turns a premium into a yearly amount by frequency code: 0 multiplies by 1, 1 by 2, and any
    ''' other code by 12. For example, 1000 with code 1 gives 2000. With Option Strict Off, the
    ''' string literals are converted for the comparison with the integer.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double

10:     If iPremFrequency_GSIP = "0" Then
20:         CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
30:     ElseIf iPremFrequency_GSIP = "1" Then
40:         CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
50:     Else
60:         CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
70:     End If

    End Function

    ''' <summary>
    ''' Resets Combo, so this run is treated as a single-product EBI.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False

        ' Stops before any calculation when the inputs fail validation.
        If Not ValidateInputData() Then
            Exit Sub
        End If
        ' When the checkbox is ticked the income amount is derived; otherwise the modal premium is
        ' derived. Either result feeds the payout table built next.
        If chkAnnualincome.Checked = True Then
            calculate_Minimum_incomeAmount()
        Else
            Calculate_modal_prem()
        End If
        Calculate_PayoutTable()

        ' Validation runs again after the recalculation, and generation happens only if the
        ' derived values still pass.
        If ValidateInputData() Then
            ' The wait cursor shows while the EBI is generated, and the default cursor comes back
            ' after EBI_Generate returns.
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Deletes every row of the GSIP table and returns False if the call throws, or True otherwise.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ' The array has two slots, but only the first holds a statement.
        Dim strSQL(1) As String
        Dim bReturn As Boolean = True

        Try
            strSQL(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strSQL)
        Catch ex As Exception
            bReturn = False
        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Returns the joined error messages, each ending in "; ". An empty string means every check
    ''' passed. bReturn is internal only: the two per-term minimum checks run only while it is still
    ''' True.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim sbErrMsg As New System.Text.StringBuilder("")
        Dim bReturn As Boolean = True

        ' Only 7 and 10 are accepted as premium payment terms.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            sbErrMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            bReturn = False
        End If

        ' Pairs each payment term with one policy term: 7 needs 15 and 10 needs 20. The branches
        ' that set True are reached only when the pair matches, so the payment-term check above
        ' also passed.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            bReturn = False
            sbErrMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            bReturn = False
            sbErrMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            bReturn = False
            sbErrMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            bReturn = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            bReturn = True
        End If


        ' Age must lie in 0 to 60, and age plus term must reach 18. Age 2 with term 15 gives 17
        ' and fails, while age 3 gives 18 and passes.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                bReturn = False
                sbErrMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bReturn = False
            sbErrMsg.Append("Invalid entry Age; ")
        End If

        ' Applies the 12000 floor whatever the term, and sets bReturn to False, which the later
        ' per-term checks test.
        If objTradInput.AnnualPremium < 12000 Then
            bReturn = False
            sbErrMsg.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And bReturn = True Then
            bReturn = False
            sbErrMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' Example: term 7/15, age 30, premium 15000 and death benefit 105000 clear every earlier
        ' check. Here 15000 < 18000 adds this message, and since 15000 × 7 equals 105000 no
        ' death-benefit message follows.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And bReturn = True Then
            bReturn = False
            sbErrMsg.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term exactly, for
        ' example 12000 × 10 = 120000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            bReturn = False
            sbErrMsg.Append("Invalid Death Benefit; ")
        End If

        Return sbErrMsg.ToString()

    End Function

    ''' <summary>
    ''' Shared by every LA control handler below, so any edit in the section is copied out to all
    ''' products.
    ''' </summary>
    Private Sub ChangeInLASection()
        ' Clears the shared flag before SetLADetails runs.
        Common.blnSetData = False
        SetLADetails()
        ' Pushes the updated LA data to every product through the product form.
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Copies the LA values held in Common into this form and disables each control, making the
    ''' section read-only here.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False


        ' Setting SelectedIndex to a different value raises the SelectedIndexChanged handlers
        ' above, which call ChangeInLASection.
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
    ''' Runs only after the form has loaded and LoadEXE is set; the return value of
    ''' AllocateUpfrontValues is stored but not used.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        Dim Result As Object

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            Result = AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    ''' <summary>
    ''' Records the chosen sales channel text. This file gives it no Handles clause.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        strSalesChannel = cmbSalesChannel.Text


    End Sub

    Public Sub Set_AnnualPremium()

        ' Sets the minimum annual premium to 50000 and refreshes the sales channel from the combo.
        intMinAP = 50000
        strSalesChannel = cmbSalesChannel.Text


    End Sub

    ''' <summary>
    ''' When the status is not married, hides the spouse date-of-birth and age controls. For married
    ''' status it changes nothing, so those controls keep their current visibility.
    ''' </summary>
    Public Overrides Sub MaritalChange()

        If UCase(MaritalStatus) = "MARRIED" Then
        Else

            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False
            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If

    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Replaces empty text with 0, so later Convert.ToInt64 calls such as the one in
        ' InsertProdToCombo get a number. The Text member is resolved late-bound because Option
        ' Strict is Off.
        If Object.Equals(eventSender.Text, String.Empty) Then
            eventSender.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' Handles all three spouse date combos. Each change recomputes the spouse age and refreshes
    ''' the upfront values.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged

        ' Skips the work while the form is still loading and the combos are being filled.
        If LoadComplete = False Then
            Exit Sub
        End If

        ' Rejects a day the month does not have. For example, month 2 of a non-leap year has 28
        ' days, so day 30 shows the message and returns focus to the day combo.
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub

        End If

        ' The text is built month first and parsed with the invariant culture.
        txtPODSpouseAge.Text = Common.ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        ' Reruns validation and upfront allocation with the new spouse age.
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Returns the yearly income that a purchase price buys at the age reached after EbiInput_term
    ''' years, or 0 when a check fails or an error is trapped. The rate comes from a parameter table
    ''' indexed by age row and age-difference column, and is then loaded by purchase size.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double
        Dim monthlyincome As Double
        objParameterToRead = New EBIParameters
        Dim dbl_thousand_lac As Double
        Dim dblMortData As Double = 0
        Dim LoadMonthly As Double
        Dim MinIncomeAnnual As Double
        Dim iCol As Integer
        Dim PYear As Integer
        Dim dtDob As Date
        Dim dblAge As Double
        Dim dblAge1 As Double
        Dim PremFrequency As Integer
        Dim FemaleElderAge2 As Integer
        Dim FemaleYoungerAge2 As Integer
        Dim Female_Girl_Age As Integer
        Dim vartemp As Integer
        Dim dtSpouseDoB As Date
        Dim spAge As Integer
        Dim iGenderId As Integer
        Dim iAgeDifference As Integer = 0


        ' The frequency is always yearly, so PremFrequency is 1 and the final division leaves the
        ' income unchanged.
        Select Case Trim("Yearly")
            Case "Yearly"
                PremFrequency = 1
            Case "Half-Yearly"
                PremFrequency = 2
            Case "Quarterly"
                PremFrequency = 4
            Case "Monthly"
                PremFrequency = 12

        End Select

        If Gender.ToUpper = "FEMALE" Then
            iGenderId = 2
        Else
            iGenderId = 1
        End If

        ' A married applicant needs all three spouse date parts. If any is empty the function
        ' exits, returning 0.
        If UCase(MaritalStatus) = "MARRIED" Then
            If cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "" Then
                Exit Function

            Else

                dtDob = DateOfBirth
                dtSpouseDoB = (DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))


                ' From here on, a runtime error jumps to ErrHandler at the end, and the function
                ' returns whatever value has been set so far, 0 if none.
                On Error GoTo ErrHandler
                If iGenderId = 1 Then
                    iAgeDifference = getAgeDifference(dtDob, dtSpouseDoB, iGenderId)
                Else
                    iAgeDifference = getAgeDifference(dtDob, dtSpouseDoB, iGenderId)
                End If
            End If
        Else
            ' An unmarried applicant is given a fixed difference of 5, which selects column 5
            ' below.
            iAgeDifference = 5
        End If

        ' Both ages are projected to the end of the term. Unmarried, the second age is the
        ' applicant's less 5: age 40 with term 20 gives 60 and 55.
        FemaleYoungerAge2 = Age + EbiInput_term
        If UCase(MaritalStatus) = "MARRIED" Then
            spAge = Common.ageCalculation_IA((DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)))
            FemaleElderAge2 = spAge + EbiInput_term
        Else
            FemaleElderAge2 = Age + EbiInput_term - 5
        End If

        ' For a female applicant the two projected ages swap and the id becomes 1, so for both
        ' genders the checks below act on FemaleYoungerAge2.
        If iGenderId = 2 Then
            vartemp = FemaleYoungerAge2
            FemaleYoungerAge2 = FemaleElderAge2
            FemaleElderAge2 = vartemp
            iGenderId = 1
        End If

        ' An age below iMinAge yields no income.
        If iGenderId = 1 And FemaleYoungerAge2 < iMinAge Then
            Calculation_Annuaty = 0
            Exit Function
        End If

        If iGenderId = 2 And (FemaleYoungerAge2 + 4) < iMinAge Then
            Calculation_Annuaty = 0
            Exit Function
        End If

        ' The table row is the projected age less 20, so age 60 reads row 40.
        If iGenderId = 2 Then
            Female_Girl_Age = FemaleElderAge2 - 20
        Else
            Female_Girl_Age = FemaleYoungerAge2 - 20
        End If


        ' Maps the age difference to a table column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10
        ' gives 7, and over 10 gives 9.
        If iAgeDifference <= 0 Then
            iCol = 3
        End If

        If iAgeDifference > 0 And iAgeDifference <= 5 Then
            iCol = 5
        End If

        If iAgeDifference > 5 And iAgeDifference <= 10 Then
            iCol = 7
        End If

        If iAgeDifference > 10 Then
            iCol = 9
        End If

        ' The literal always selects the yearly LTI table.
        Select Case "Yearly"
            Case "Monthly"
                MinIncomeAnnual = objParameterToRead.getValueForDArray("LTI_Monthly_12", Female_Girl_Age, iCol)
            Case "Half-Yearly"
                MinIncomeAnnual = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", Female_Girl_Age, iCol)
            Case "Quarterly"
                MinIncomeAnnual = objParameterToRead.getValueForDArray("LTI_Quarterly_12", Female_Girl_Age, iCol)
            Case "Yearly"
                MinIncomeAnnual = objParameterToRead.getValueForDArray("LTI_Yearly_12", Female_Girl_Age, iCol)
            Case Else

        End Select

        ' Measures purchase size as price divided by rate times 1000, which picks the loading band
        ' below.
        dbl_thousand_lac = Math.Round(purchaseprice / MinIncomeAnnual * 1000)

        ' Bands: 100 to under 24000 adds no loading, under 48000 adds 0.004, under 120000 adds
        ' 0.006, and 120000 or more adds 0.007. A size under 100 keeps the initial 0.
        If dbl_thousand_lac >= 100 And dbl_thousand_lac < 24000 Then
            LoadMonthly = 0.0
        ElseIf dbl_thousand_lac >= 24000 And dbl_thousand_lac < 48000 Then
            LoadMonthly = 0.004
        ElseIf dbl_thousand_lac >= 48000 And dbl_thousand_lac < 120000 Then
            LoadMonthly = 0.006
        ElseIf dbl_thousand_lac >= 120000 Then
            LoadMonthly = 0.007
        End If

        ' Example: price 1000000 and rate 40000 give size 25000, so load 0.004 and factor 0.996.
        ' Then 1000000000 / (40000 × 0.996) ≈ 25100.4, which rounds to 25100.
        LoadMonthly = 1 - LoadMonthly
        MinIncomeAnnual = purchaseprice * 1000 / (MinIncomeAnnual * LoadMonthly)

        ' Any income below the LTI_MinAnnuity floor is returned as 0.
        If Math.Round(MinIncomeAnnual) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            Calculation_Annuaty = 0
        Else
            monthlyincome = Math.Round(MinIncomeAnnual / PremFrequency, 0)
            Calculation_Annuaty = monthlyincome
        End If

        ' The parameter reader is a class field, created at the start of each call and released on
        ' a normal exit.
        objParameterToRead = Nothing
        Exit Function
ErrHandler:


    End Function

    ''' <summary>
    ''' Returns the age difference in whole years. With gender 1 it is spouse year minus applicant
    ''' year; otherwise applicant year minus spouse year.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        Dim intGirlDOB As Integer
        Dim intGirlDOM As Integer
        Dim intParDOB As Integer
        Dim intParDOM As Integer
        Dim Agediff As Integer

        If iGender = 1 Then
            Agediff = SpouseDOB.Year - appdob.Year
            intGirlDOM = appdob.Month
            intGirlDOB = appdob.Day
            intParDOM = SpouseDOB.Month
            intParDOB = SpouseDOB.Day
        Else
            Agediff = appdob.Year - SpouseDOB.Year
            intGirlDOM = SpouseDOB.Month
            intGirlDOB = SpouseDOB.Day
            intParDOM = appdob.Month
            intParDOB = appdob.Day
        End If

        ' Only a zero or positive year gap is adjusted for birthdays; a negative gap is returned
        ' as the plain year difference.
        If Agediff >= 0 Then
            ' The result drops by one when the later-born's birthday falls earlier in the year.
            ' For example, with gender 1, equal years, applicant month 8 and spouse month 3 give
            ' -1.
            If intGirlDOM > intParDOM Then
                Agediff = Agediff - 1
            ElseIf intGirlDOM < intParDOM Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf intGirlDOB > intParDOB Then
                Agediff = Agediff - 1
            ElseIf intGirlDOB < intParDOB Then
                ' The later birthday falls later in the month, so the year gap stands.
            End If
        End If

        getAgeDifference = Agediff


        Exit Function

    End Function

    ''' <summary>
    ''' Setting Handled to True discards the key, so Common.onlynumber decides which characters
    ''' reach the box. This file gives it no Handles clause.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        eventArgs.Handled = Common.onlynumber(Asc(eventArgs.KeyChar))

    End Sub

    ''' <summary>
    ''' Both handlers recheck the PAN gating whenever the collected amount or the pay mode changes.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()

    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    Public Sub Enable_PAn()
        ' With TotalFPD empty, the checkboxes and flags stay as they are.
        If TotalFPD <> "" Then
            ' The checkboxes are enabled only for pay mode index 0 with a total of at least 45000;
            ' for example, 44999 disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True


                chkFrm60.Enabled = True

                ChkNRI.Enabled = True

            Else
                ' Disabling also clears the three flags, so no PAN, Form 60 or NRI declaration
                ' stays set while the option is unavailable.
                ChkPan.Enabled = False

                chkFrm60.Enabled = False

                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False

            End If
        End If
    End Sub

End Class
