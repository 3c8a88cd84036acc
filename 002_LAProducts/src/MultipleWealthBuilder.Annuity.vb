' Generates and supports benefit illustrations for a multi-policy product form. The Generate
' button validates the inputs, works out either a minimum income amount or a modal premium, builds
' the payout table and then produces the illustration. Edits to the life-assured controls go
' through ChangeInLASection, which pushes the data to every product. UpdateLASection pulls the
' shared values back into this form and locks those controls. Calculation_Annuaty turns a purchase
' price into a yearly annuity from a rate table, choosing the table row by age at vesting and the
' column by a spouse age-gap band from getAgeDifference.
Imports LAForms.CommonFunctions
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Data
Imports LARating.BL_EBI
Imports LAProducts.MultipleWealthBuilder
Partial Public Class MultipleWealthBuilder
    Inherits Product


#Region "Declaration"
#End Region

    ''' <summary>
    ''' Recalculates the combo premium first so the modal premium text holds a fresh value, then
    ''' inserts that amount as both premium arguments with a Yearly frequency. The text must parse
    ''' as a whole number within Integer range, or Convert.ToInt64/CInt throws.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtPODModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtPODModalPremium.Text)))
    End Sub
    ''' <summary>
    ''' Parses a fixed embedded XML response into a DataSet, so every call returns the same data and
    ''' takes no input. ReadXml with XmlReadMode.Auto infers the schema, so each repeated element
    ''' group becomes its own table and nested groups become related tables.
    ''' </summary>
    Function create_dataSet() As DataSet
        Dim xmlDoc As String = "<EBIResponse><FirstName>Sample</FirstName><LastName></LastName><DateOfBirth>1982-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>Single</MaritalStatus><Staff>False</Staff><Age>30</Age><AgeProof>0</AgeProof><NumberOfPolicy>4</NumberOfPolicy><IncomeStartAge>40</IncomeStartAge><IncomeEndAge>59</IncomeEndAge><SystematicWithdrawal><SystematicIllustration><Year>10</Year><MaturityBenefit6>315043</MaturityBenefit6><PayoutAmount6>63009</PayoutAmount6><MaturityBenefit10>428386</MaturityBenefit10><PayoutAmount10>85677</PayoutAmount10></SystematicIllustration></SystematicWithdrawal><ComboDetails><ComboInvestmentReturn><Year>1</Year><Age>30</Age><AnnualPremium>200000</AnnualPremium><FundValue6>185436</FundValue6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>2185436</DeathBenefit6><IncomeAmount6>0</IncomeAmount6><FundValue10>192716</FundValue10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>2192716</DeathBenefit10><IncomeAmount10>0</IncomeAmount10></ComboInvestmentReturn></ComboDetails><ComboSummary><AnnualPremium>200200</AnnualPremium>	<FirstPayout6>60740</FirstPayout6><LastPayout6>138536</LastPayout6>	<FirstPayout10>82593</FirstPayout10><LastPayout10>405781</LastPayout10>	<SumOfPremium>1001000</SumOfPremium><SumOfDeathBenefit>2133000</SumOfDeathBenefit><SumOfPayout6>1906796</SumOfPayout6><SumOfPayout10>4113227</SumOfPayout10></ComboSummary><Illustration1><InvestmentReturn1><Year>1</Year><Age>30</Age><AnnualPremium>50000</AnnualPremium><PremiumAllocationCharge>1500</PremiumAllocationCharge><PolicyAdminCharge>2820</PolicyAdminCharge><AmountForInvestment>48500</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>730</MortalityCharge6><ServiceTax6>703</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>639</FMC6><FundBeforeFMC6>46998</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>46359</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>546359</DeathBenefit6><MortalityCharge10>730</MortalityCharge10><ServiceTax10>705</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>652</FMC10><FundBeforeFMC10>48831</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>48179</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>548179</DeathBenefit10></InvestmentReturn1></Illustration1><Illustration2><InvestmentReturn2><Year>1</Year><Age>30</Age><AnnualPremium>75000</AnnualPremium><PremiumAllocationCharge>2250</PremiumAllocationCharge><PolicyAdminCharge>4230</PolicyAdminCharge><AmountForInvestment>72750</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1095</MortalityCharge6><ServiceTax6>1055</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>958</FMC6><FundBeforeFMC6>70496</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>69539</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>819539</DeathBenefit6><MortalityCharge10>1095</MortalityCharge10><ServiceTax10>1057</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>978</FMC10><FundBeforeFMC10>73246</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>72269</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>822269</DeathBenefit10></InvestmentReturn2></Illustration2><Illustration3><InvestmentReturn3><Year>1</Year><Age>30</Age><AnnualPremium>112500</AnnualPremium><PremiumAllocationCharge>3375</PremiumAllocationCharge><PolicyAdminCharge>6000</PolicyAdminCharge><AmountForInvestment>109125</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1642</MortalityCharge6><ServiceTax6>1540</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>1440</FMC6><FundBeforeFMC6>106144</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>104705</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>1229705</DeathBenefit6><MortalityCharge10>1642</MortalityCharge10><ServiceTax10>1543</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>1469</FMC10><FundBeforeFMC10>110277</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>108808</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>1233808</DeathBenefit10></InvestmentReturn3></Illustration3><Illustration4><InvestmentReturn4><Year>1</Year><Age>30</Age><AnnualPremium>168750</AnnualPremium><PremiumAllocationCharge>5062</PremiumAllocationCharge><PolicyAdminCharge>6000</PolicyAdminCharge><AmountForInvestment>163688</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>2464</MortalityCharge6><ServiceTax6>1942</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>2184</FMC6><FundBeforeFMC6>162692</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>160508</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>1848008</DeathBenefit6><MortalityCharge10>2464</MortalityCharge10><ServiceTax10>1947</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>2229</FMC10><FundBeforeFMC10>168963</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>166733</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>1854233</DeathBenefit10></InvestmentReturn4></Illustration4><PremiumSummary1><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations1><Fund1><Name>Income</Name><Value>100</Value></Fund1></FundAllocations1></PremiumSummary1><PremiumSummary2><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations2><Fund2><Name>Income</Name><Value>100</Value></Fund2></FundAllocations2></PremiumSummary2><PremiumSummary3><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations3><Fund3><Name>Income</Name><Value>100</Value></Fund3></FundAllocations3></PremiumSummary3><PremiumSummary4><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AO</StoryCode><StoryName>OBTERO Systematic Retirement Wealth Solution</StoryName><ProductCode>U91</ProductCode>	<ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>52400</AnnualPremium><Term>25</Term><DeathBenefit>655000</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>BlueChip</TargetFundATP><ATPTransferDate>1</ATPTransferDate>	<ATPAmount>16667</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>4.52</Yield6><Yield10>8.5</Yield10><FundAllocations4><Fund4><Name>Income</Name><Value>100</Value></Fund4></FundAllocations4></PremiumSummary4><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        Dim reader As XmlTextReader
        Dim ds As DataSet

        ' Trim drops surrounding whitespace before parsing. The reader wraps an in-memory
        ' StringReader, so nothing is read from disk.
        reader = New XmlTextReader(New StringReader(xmlDoc.Trim))
        ds = New DataSet
        ds.ReadXml(reader, XmlReadMode.Auto)
        Return ds
    End Function
    ''' <summary>
    ''' Scales a modal premium to a yearly amount: frequency 0 multiplies by 1, 1 by 2, and any
    ''' other value by 12. For example, 1000 at frequency 1 gives 2000, and 1000 at frequency 3
    ''' gives 12000. The string literals are converted to numbers for the comparison.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Int32) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Marks this run as a standalone illustration rather than a combo.
        combo = False
        ' Stops before any calculation when the inputs fail validation.
        If ValidateInputData() = False Then Exit Sub
        ' The income checkbox picks the direction of the calculation. When checked, the income
        ' amount is derived; otherwise the modal premium is.
        If chkAnnualincome.Checked = True Then
            calculate_Minimum_incomeAmount()
        Else
            Calculate_modal_prem()
        End If
        ' The payout table is built only after the amount above is known.
        Calculate_PayoutTable()

        ' Validation runs again on the values the calculations produced before the illustration is
        ' generated.
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()

            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Deletes every row of the GSIP table through objDB. Returns True, or False if ExecuteNonSql
    ''' throws, in which case the exception is swallowed. Only the first element of the two-slot
    ''' query array is filled.
    ''' </summary>
    Function ClearGSIP() As Boolean
        ClearGSIP = True
        Dim strquery(1) As String
        Try

            strquery(0) = "Delete * from GSIP"

            objDB.ExecuteNonSql(strquery)

        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' <summary>
    ''' Collects a message for each failed rule into one semicolon-separated string and returns it;
    ''' an empty string means every rule passed, and blnFlag is not returned. Example: premium
    ''' 15000, PPT 7, term 15, age 30 and death benefit 105000 passes the term, age and 12000 checks
    ''' but fails the 18000 minimum for PPT 7.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strInfo As New System.Text.StringBuilder("")
        Dim blnFlag As Boolean
        blnFlag = True

        If Not ((objTradInput.PremiumPaymentTerm = 7) Or (objTradInput.PremiumPaymentTerm = 10)) Then
            strInfo.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnFlag = False
        End If

        ' Because this is an If/ElseIf chain, at most one term message is added. When PPT is
        ' neither 7 nor 10, the third branch still requires a term of 15 or 20.
        If ((objTradInput.PremiumPaymentTerm = 7) And (Not (objTradInput.Term = 15))) Then
            blnFlag = False
            strInfo.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf ((objTradInput.PremiumPaymentTerm = 10) And (Not (objTradInput.Term = 20))) Then
            blnFlag = False
            strInfo.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf Not ((objTradInput.Term = 20) Or (objTradInput.Term = 15)) Then
            blnFlag = False
            strInfo.Append("Invalid Term, it should be 20 or 15 years; ")
        Else
            If ((objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term = 20)) Then
                blnFlag = True
            ElseIf ((objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term = 15)) Then
                blnFlag = True
            End If

        End If

        ' Age must be between 0 and 60 inclusive, and age plus term must reach 18. For example,
        ' age 2 with term 15 gives 17 and is rejected.
        If (objTradInput.Age >= 0) And (objTradInput.Age <= 60) Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                blnFlag = False
                strInfo.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnFlag = False
            strInfo.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            blnFlag = False
            strInfo.Append("Annual Premium cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnFlag Then
            blnFlag = False
            strInfo.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' This and the previous rule are evaluated only while blnFlag is still True, so they add
        ' nothing once an earlier rule has failed.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnFlag Then
            blnFlag = False
            strInfo.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If
        ' The death benefit must equal exactly premium times PPT; for example, 18000 × 7 = 126000.
        If Not (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm = objTradInput.DeathBenefit) Then
            blnFlag = False
            strInfo.Append("Invalid Death Benefit; ")
        End If
        Return (strInfo.ToString)
    End Function
    ''' <summary>
    ''' Clears blnSetData, reloads the LA fields from the controls with SetLADetails, then
    ''' propagates them to all products through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each LA proof, code and checkbox handler below routes to ChangeInLASection, so any edit is
    ''' shared immediately.
    ''' </summary>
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
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Copies the shared LA values into this form and disables each control, so these fields cannot
    ''' be edited here. Setting a combo's SelectedIndex to a different value raises its
    ''' SelectedIndexChanged handler above, which calls ChangeInLASection.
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
    ''' Runs only once loading has finished and LoadEXE is set. The validation result is not used
    ''' here.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            Call ValidateInputData()
            AllocateUpfrontValues()

        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function
    ''' <summary>
    ''' Keeps strSalesChannel in step with the visible channel text.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        strSalesChannel = cmbSalesChannel.Text
    End Sub
    Public Sub Set_AnnualPremium()

        ' Fixes the minimum annual premium at 50000, whatever the channel, and records the current
        ' channel text.
        intMinAP = 50000
        strSalesChannel = cmbSalesChannel.Text

    End Sub
    Public Overrides Sub MaritalChange()


        ' The spouse date-of-birth and age controls are shown only when the marital status is
        ' MARRIED, compared case-insensitively via UCase.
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
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Empty text is replaced with 0 so later numeric conversions of this box receive a number.
        ' Setting Text raises TextChanged again, but "0" is not empty, so the handler does not
        ' loop.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
            Exit Sub
        End If

    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cmbPODSPYear.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged
        ' Ignores combo changes made while the form is still loading.
        If Not LoadComplete Then Exit Sub
        ' Each of the three combos must hold numeric text for Integer.Parse. A day beyond the
        ' month's length, such as 31 in month 4, shows a message and returns focus to the day box
        ' without recalculating.
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < CInt(Int32.Parse(cmbPODSPDay.Text)) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' Recomputes the spouse age from the chosen date, then refreshes the upfront values.
        txtPODSpouseAge.Text = ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString()
        PopulateUpfront()

    End Sub
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double

        ' A fresh parameter reader is created for each call and released at the end.
        objParameterToRead = New EBIParameters

        Dim iFreq As Integer
        Dim dAnnualty, dRate, dPurchasePriceWithService As Double
        Dim iAppAge, iMaxPolicyDuration, iAgeDiffernceAS_A, iDurationIndex, iGender, iSpouseAge As Integer
        iMaxPolicyDuration = 0
        Dim dot_A, dtSpouse As Date
        Dim sFreq As String
        ' The frequency is a fixed literal, so iFreq is always 1 and the annuity is not divided.
        sFreq = Trim("Yearly")
        If sFreq = "Yearly" Then
            iFreq = 1
        ElseIf sFreq = "Half-Yearly" Then
            iFreq = 2
        ElseIf sFreq = "Quarterly" Then
            iFreq = 4
        ElseIf sFreq = "Monthly" Then
            iFreq = 12
        End If


        If Gender.ToUpper = "FEMALE" Then
            iGender = 2
        Else
            iGender = 1
        End If

        ' A married applicant needs all three spouse date parts; if any is blank, the function
        ' exits and returns its default of 0. Otherwise the policy-duration value is the
        ' whole-year age gap from getAgeDifference. An unmarried applicant uses 5.
        If UCase(MaritalStatus) = "MARRIED" Then
            If cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "" Then
                Exit Function
            End If
            dot_A = CDate(DateOfBirth)
            dtSpouse = New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))
            If iGender = 1 Then
                iMaxPolicyDuration = getAgeDifference(dot_A, dtSpouse, iGender)
            Else
                iMaxPolicyDuration = getAgeDifference(dot_A, dtSpouse, iGender)
            End If
            On Error GoTo 0

        Else
            iMaxPolicyDuration = 5
        End If

        ' Ages are taken at vesting, meaning current age plus the deferment term. Without a
        ' spouse, the spouse age is assumed to be five years below the applicant's.
        iAppAge = Age + EbiInput_term
        If UCase(MaritalStatus) = "MARRIED" Then
            iSpouseAge = ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))) + EbiInput_term

        Else
            iSpouseAge = Age + EbiInput_term - 5
        End If

        'Difference in age is more for wife case, hence swap indices
        If iGender = 2 Then
            Dim iTemp As Integer
            iTemp = iAppAge
            iAppAge = iSpouseAge
            iSpouseAge = iTemp
            iGender = 1
        End If



        ' An age at vesting below iMinAge returns 0 before any rate lookup is made.
        If (iGender = 1 And (iAppAge) < iMinAge) Then
            dAnnualty = 0
            Exit Function
        ElseIf (iGender = 2 And (iAppAge + 4) < iMinAge) Then
            dAnnualty = 0
            Exit Function
        End If
        ' The table row is age at vesting minus 20; for example, 60 reads row 40.
        If iGender = 2 Then
            iAgeDiffernceAS_A = iSpouseAge - 20

        Else
            iAgeDiffernceAS_A = iAppAge - 20

        End If

        ' The age gap is mapped to a table column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10
        ' gives 7, and more than 10 gives 9. An unmarried applicant (gap 5) therefore reads column
        ' 5.
        If (iMaxPolicyDuration <= 0) Then
            iDurationIndex = 3

        End If

        If (iMaxPolicyDuration > 0 And iMaxPolicyDuration <= 5) Then
            iDurationIndex = 5

        End If

        If (iMaxPolicyDuration > 5 And iMaxPolicyDuration <= 10) Then
            iDurationIndex = 7

        End If

        If (iMaxPolicyDuration > 10) Then
            iDurationIndex = 9

        End If
        ' The Select is on a literal, so only the yearly rate table is ever read.
        Select Case "Yearly"

            Case "Monthly"
                dRate = objParameterToRead.getValueForDArray("LTI_Monthly_12", iAgeDiffernceAS_A, iDurationIndex)

            Case "Half-Yearly"
                dRate = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", iAgeDiffernceAS_A, iDurationIndex)

            Case "Quarterly"
                dRate = objParameterToRead.getValueForDArray("LTI_Quarterly_12", iAgeDiffernceAS_A, iDurationIndex)

            Case "Yearly"
                dRate = objParameterToRead.getValueForDArray("LTI_Yearly_12", iAgeDiffernceAS_A, iDurationIndex)

        End Select
        Dim service_tax = 0.0
        ' A rough annuity (price / rate × 1000) picks a rebate tier: below 24000 gives 0, below
        ' 48000 gives 0.004, below 120000 gives 0.006, and otherwise 0.007. A value under 100
        ' matches no branch and keeps 0.
        dPurchasePriceWithService = Math.Round(Double.Parse(CStr(purchaseprice)) / dRate * 1000)
        If dPurchasePriceWithService >= 100 And dPurchasePriceWithService < 24000 Then
            service_tax = 0.0

        ElseIf dPurchasePriceWithService >= 24000 And dPurchasePriceWithService < 48000 Then
            service_tax = 0.004

        ElseIf dPurchasePriceWithService >= 48000 And dPurchasePriceWithService < 120000 Then
            service_tax = 0.006

        ElseIf dPurchasePriceWithService >= 120000 Then
            service_tax = 0.007

        End If
        service_tax = 1.0 - service_tax

        ' The rate is reduced by the tier before dividing. Example: price 100000 with rate 2500
        ' gives a rough 40000, which selects tier 0.004 and factor 0.996; the result is 100000 ×
        ' 1000 / (2500 × 0.996) ≈ 40161.
        dRate = Double.Parse(CStr(purchaseprice)) * 1000 / (dRate * service_tax)


        ' An annuity that rounds below LTI_MinAnnuity shows a message and returns 0; otherwise it
        ' returns the rounded annuity divided by the frequency.
        If Math.Round(dRate) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then

            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
            Calculation_Annuaty = 0
        Else
            dAnnualty = Math.Round(dRate / iFreq, 0)

            Calculation_Annuaty = dAnnualty
        End If
        objParameterToRead = Nothing

    End Function

    ''' <summary>
    ''' Returns the whole-year age gap between the two dates. For gender 1 it is spouse year minus
    ''' applicant year; otherwise the direction is reversed. For a non-negative gap, one year is
    ''' removed when the earlier-born birthday has not yet been passed in the later year. Example:
    ''' applicant born 10 Aug 1980 and spouse born 1 Mar 1985 gives 5, and because month 8 is after
    ''' month 3, the result is 4. A negative gap is returned unadjusted.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer


        Dim iSpouseYear, iApMonth, iSpouseMonth, iApDay, iSpouseDay As Integer


        'get month and year for appropriate layend
        If iGender = 1 Then
            iSpouseYear = SpouseDOB.Year - appdob.Year
            iApMonth = appdob.Month
            iApDay = appdob.Day
            iSpouseMonth = SpouseDOB.Month
            iSpouseDay = SpouseDOB.Day

        Else
            iSpouseYear = appdob.Year - SpouseDOB.Year
            iApMonth = SpouseDOB.Month
            iApDay = SpouseDOB.Day
            iSpouseMonth = appdob.Month
            iSpouseDay = appdob.Day

        End If

        If iSpouseYear >= 0 Then
            If iApMonth > iSpouseMonth Then
                iSpouseYear = iSpouseYear - 1
            ElseIf iApMonth < iSpouseMonth Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf iApDay > iSpouseDay Then
                iSpouseYear = iSpouseYear - 1
            ElseIf iApDay < iSpouseDay Then
                ' The later birthday falls later in the month, so the year gap stands.
            End If

        End If
        getAgeDifference = iSpouseYear

    End Function
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber decides whether the key is suppressed; a True result stops the character
        ' reaching the box.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        ' Both a change of the collected first premium and a change of its payment mode re-run
        ' Enable_PAn, so that control's state follows either input.
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
End Class
