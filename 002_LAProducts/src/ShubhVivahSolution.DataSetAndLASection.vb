' Builds this product's illustration data and keeps its entry screen in step with the user's
' choices. The child maturity-age handler is the hub: it sets iTerm, iPP_Term, intMinAP, the
' product code and the product name. create_dataSet later reads iTerm to pick one of two fixed XML
' responses, and the generate button reads intMinAP to decide whether to round the premium. So a
' maturity age must be chosen before generating. The life-assured handlers all route through
' ChangeInLASection to push edits to the shared product form. UpdateLASection goes the other way,
' copying shared values in from Common and locking the controls.
Imports System.Xml
Imports System.IO

Partial Public Class ShubhVivahSolution
    Inherits Product

    ''' <summary>
    ''' Adds this product to the combo list as a yearly-mode entry, using the premium box twice:
    ''' once as a 64-bit value and once narrowed to Integer. Convert.ToInt64 throws FormatException
    ''' on text that is not a whole number, including an empty box. CInt throws OverflowException
    ''' above Integer.MaxValue. For example, "24000" passes 24000 in both places.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtPremiumAmount.Text), "Yearly", CInt(Convert.ToInt64(txtPremiumAmount.Text)))

    End Sub

    ''' <summary>
    ''' Returns a DataSet parsed from one of two fixed XML documents; no input other than iTerm
    ''' affects the result. The EBIResponse root holds the applicant fields plus combo summary and
    ''' detail sections, two illustrations, two premium summaries and an error code/message pair.
    ''' Callers get whatever tables and columns the parser infers from that shape.
    ''' </summary>
    Public Function create_dataSet() As DataSet

        ' Holds the full response text; each branch below assigns it exactly once before parsing.
        Dim stringXML As String

        ' A 10-year term takes the second document; 15, 20 or any other value, including an unset
        ' 0, takes the first. Between them, Illustration2 and PremiumSummary2 change shape. The
        ' first has a traditional plan: its rows carry estimated additions, and its summary
        ' carries maturity figures and rider premiums. The second has a unit-linked plan with
        ' charge rows and a FundAllocations2/Fund2 block.
        If iTerm <> 10 Then


            ' Tabs are only concatenated between tags, so every value stays free of layout
            ' whitespace. In this document, Illustration2's row uses PolicyYear where
            ' Illustration1 uses Year, so code reading these columns must match the branch taken.
            ' The traditional summary's DeathBenefit of 180000 equals AnnualPremium 18000 times
            ' PremiumPaymentTerm 10. That is the same relation ValidateInputs_GSIP demands of user
            ' input.
            stringXML = "<EBIResponse><FirstName>Rohan</FirstName>" & _
                                  vbTab & "<LastName></LastName>" & _
                                  vbTab & "<DateOfBirth>1985-01-01</DateOfBirth>" & _
                                  vbTab & "<Gender>Male</Gender>" & _
                                  vbTab & "<MaritalStatus></MaritalStatus>" & _
                                  vbTab & "<Staff>False</Staff>" & _
                                  "<Age>32</Age>" & _
                                  vbTab & "<AgeProof></AgeProof>" & _
                                  vbTab & "<ComboSummary>" & _
                                  vbTab & vbTab & "<MarriageCost>0</MarriageCost>" & _
                                  vbTab & vbTab & "<AnnualPremium>0</AnnualPremium>" & _
                                  vbTab & vbTab & "<SumAssured>0</SumAssured>" & _
                                  vbTab & vbTab & "<Term>0</Term>" & _
                                  vbTab & vbTab & "<PremiumPaymentTerm>0</PremiumPaymentTerm>" & _
                                  vbTab & vbTab & "<MaturityBenefit6>0</MaturityBenefit6>" & _
                                  vbTab & vbTab & "<MaturityBenefit10>0</MaturityBenefit10>" & _
                                  vbTab & vbTab & "<Option>Option I</Option>" & _
                                  vbTab & vbTab & "<ChildDetails>" & _
                                  vbTab & vbTab & vbTab & "<child>" & _
                                  vbTab & vbTab & vbTab & vbTab & "<Name>Arjun</Name>" & _
                                  vbTab & vbTab & vbTab & vbTab & "<Gender>Male</Gender>" & _
                                  vbTab & vbTab & vbTab & vbTab & "<Age>10</Age>" & _
                                  vbTab & vbTab & vbTab & "</child>" & _
                                  vbTab & vbTab & "</ChildDetails>" & _
                                  vbTab & "</ComboSummary>" & _
                                  vbTab & "<ComboDetails>" & _
                                  vbTab & vbTab & "<ComboInvestmentReturn>" & _
                                  vbTab & vbTab & vbTab & "<PolicyYear>1</PolicyYear>" & _
                                  vbTab & vbTab & vbTab & "<Age>42</Age>" & _
                                  vbTab & vbTab & vbTab & "<AnnualPremium>180000</AnnualPremium>" & _
                                  vbTab & vbTab & vbTab & "<DeathBenefit6>1922406</DeathBenefit6>" & _
                                  vbTab & vbTab & vbTab & "<DeathBenefit10>1927181</DeathBenefit10>" & _
                                  vbTab & vbTab & vbTab & "<LoyaltyAddition6>0</LoyaltyAddition6>" & _
                                  vbTab & vbTab & vbTab & "<LoyaltyAddition10>0</LoyaltyAddition10>" & _
                                  vbTab & vbTab & vbTab & "<FundValue6>0</FundValue6>" & _
                                  vbTab & vbTab & vbTab & "<FundValue10>0</FundValue10>" & _
                                  vbTab & vbTab & vbTab & "<Surrendervalue6>0</Surrendervalue6>" & _
                                  vbTab & vbTab & vbTab & "<Surrendervalue10>0</Surrendervalue10>" & _
                                  vbTab & vbTab & "</ComboInvestmentReturn>" & _
                                  vbTab & "</ComboDetails>" & _
                                  vbTab & "<Illustration1>" & _
                                  vbTab & vbTab & "<InvestmentReturn1>" & _
                                  vbTab & vbTab & vbTab & "<Year>1</Year>" & _
                                  vbTab & vbTab & vbTab & "<Age>26</Age>" & _
                                  vbTab & vbTab & vbTab & "<AnnualPremium>100000</AnnualPremium>" & _
                                  vbTab & vbTab & vbTab & "<PremiumAllocationCharge>2000</PremiumAllocationCharge>" & _
                                  vbTab & vbTab & vbTab & "<PolicyAdminCharge>5640</PolicyAdminCharge>" & _
                                  vbTab & vbTab & vbTab & "<AdditionalUnitAllocation>0</AdditionalUnitAllocation>" & _
                                  vbTab & vbTab & vbTab & "<AmountForInvestment>98000</AmountForInvestment>" & _
                                  vbTab & vbTab & vbTab & "<AddSumAssured>0</AddSumAssured>" & _
                                  vbTab & vbTab & vbTab & "<Withdrawl>0</Withdrawl>" & _
                                  vbTab & vbTab & vbTab & "<Topup>0</Topup>" & _
                                  vbTab & vbTab & vbTab & "<GuaranteedFund>0</GuaranteedFund>" & _
                                  vbTab & vbTab & vbTab & "<Commission>0</Commission>" & _
                                  vbTab & vbTab & vbTab & "<MortalityCharge6>4042</MortalityCharge6>" & _
                                  vbTab & vbTab & vbTab & "<GuaranteeCharge6>0</GuaranteeCharge6>" & _
                                  vbTab & vbTab & vbTab & "<OtherCharge6>4042</OtherCharge6>" & _
                                  vbTab & vbTab & vbTab & "<FundBeforeFMC6>92192</FundBeforeFMC6>" & _
                                  vbTab & vbTab & vbTab & "<FMC6>1271</FMC6>" & _
                                  vbTab & vbTab & vbTab & "<TotalCharge6>0</TotalCharge6>" & _
                                  vbTab & vbTab & vbTab & "<ServiceTax6>1601</ServiceTax6>" & _
                                  vbTab & vbTab & vbTab & "<FundValue6>90921</FundValue6>" & _
                                  vbTab & vbTab & vbTab & "<ATF6>0</ATF6>" & _
                                  vbTab & vbTab & vbTab & "<SurrenderValue6>0</SurrenderValue6>" & _
                                  vbTab & vbTab & vbTab & "<DeathBenefit6>1000000</DeathBenefit6>" & _
                                  vbTab & vbTab & vbTab & "<MortalityCharge10>4042</MortalityCharge10>" & _
                                  vbTab & vbTab & vbTab & "<GuaranteeCharge10>0</GuaranteeCharge10>" & _
                                  vbTab & vbTab & vbTab & "<OtherCharge10>4042</OtherCharge10>" & _
                                  vbTab & vbTab & vbTab & "<FundBeforeFMC10>95842</FundBeforeFMC10>" & _
                                  vbTab & vbTab & vbTab & "<FMC10>1297</FMC10>" & _
                                  vbTab & vbTab & vbTab & "<ServiceTax10>1604</ServiceTax10>" & _
                                  vbTab & vbTab & vbTab & "<TotalCharge10>0</TotalCharge10>" & _
                                  vbTab & vbTab & vbTab & "<FundValue10>94545</FundValue10>" & _
                                  vbTab & vbTab & vbTab & "<ATF10>0</ATF10>" & _
                                  vbTab & vbTab & vbTab & "<SurrenderValue10>0</SurrenderValue10>" & _
                                  vbTab & vbTab & vbTab & "<DeathBenefit10>1000000</DeathBenefit10>" & _
                                  vbTab & vbTab & "</InvestmentReturn1>" & _
                                  vbTab & "</Illustration1>" & _
                                  vbTab & "<Illustration2>" & _
                                  vbTab & vbTab & "<InvestmentReturn2>" & _
                                  vbTab & vbTab & vbTab & "<PolicyYear>1</PolicyYear>" & _
                                  vbTab & vbTab & vbTab & "<Age>27</Age>" & _
                                  vbTab & vbTab & vbTab & "<AnnualPremium>18000</AnnualPremium>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedRegularAdditions6>5400</EstimatedRegularAdditions6>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedRegularAdditions10>7200</EstimatedRegularAdditions10>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedMaturityAddition6>0</EstimatedMaturityAddition6>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedMaturityAddition10>0</EstimatedMaturityAddition10>" & _
                                  vbTab & vbTab & vbTab & "<GuarantedDeathBenefit6>180000</GuarantedDeathBenefit6>" & _
                                  vbTab & vbTab & vbTab & "<GuarantedDeathBenefit10>180000</GuarantedDeathBenefit10>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedSurrendervalue6>0</EstimatedSurrendervalue6>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedSurrendervalue10>0</EstimatedSurrendervalue10>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedLoanAvailable6>0</EstimatedLoanAvailable6>" & _
                                  vbTab & vbTab & vbTab & "<EstimatedLoanAvailable10>0</EstimatedLoanAvailable10>" & _
                                  vbTab & vbTab & "</InvestmentReturn2>" & _
                                  vbTab & "</Illustration2>" & _
                                  vbTab & "<PremiumSummary1>" & _
                                  vbTab & vbTab & "<ProductType>ULIP</ProductType>" & _
                                  vbTab & vbTab & "<ProductName>SmartKid Premier</ProductName>" & _
                                  vbTab & vbTab & "<StoryCode>AR</StoryCode>" & _
                                  vbTab & vbTab & "<StoryName>OBTERO Prudential Shubh Vivah Solution</StoryName>" & _
                                  vbTab & vbTab & "<ProductCode>U82</ProductCode>" & _
                                  vbTab & vbTab & "<ModeOfPayment>Yearly</ModeOfPayment>" & _
                                  vbTab & vbTab & "<AnnualPremium>100000</AnnualPremium>" & _
                                  vbTab & vbTab & "<Term>15</Term>" & _
                                  vbTab & vbTab & "<DeathBenefit>1000000</DeathBenefit>" & _
                                  vbTab & vbTab & "<PremiumInstallmentWithTax>100000</PremiumInstallmentWithTax>" & _
                                  vbTab & vbTab & "<TotalFirstPremium>100000</TotalFirstPremium>" & _
                                  vbTab & vbTab & "<CoverageType>Single Life</CoverageType>" & _
                                  vbTab & vbTab & "<TargetFundATP>BlueChip</TargetFundATP>" & _
                                  vbTab & vbTab & "<ATPTransferDate>1</ATPTransferDate>" & _
                                  vbTab & vbTab & "<ATPAmount>8333</ATPAmount>" & _
                                  vbTab & vbTab & "<PremiumPaymentTerm>7</PremiumPaymentTerm>" & _
                                  vbTab & vbTab & "<SalesChannel>0</SalesChannel>" & _
                                  vbTab & vbTab & "<PortfolioStrategy>Fixed</PortfolioStrategy>" & _
                                  vbTab & vbTab & "<Yield6>4.3</Yield6>" & _
                                  vbTab & vbTab & "<Yield10>8.26</Yield10>" & _
                                  vbTab & vbTab & "<FundAllocations1>" & _
                                  vbTab & vbTab & "<Fund1>" & _
                                  vbTab & vbTab & vbTab & vbTab & "<Name>Income Fund</Name>" & _
                                  vbTab & vbTab & vbTab & vbTab & "<Value>100</Value>" & _
                                  vbTab & vbTab & vbTab & "</Fund1>" & _
                                  vbTab & vbTab & "</FundAllocations1>" & _
                                  vbTab & "</PremiumSummary1>" & _
                                  vbTab & "<PremiumSummary2>" & _
                                  vbTab & vbTab & "<ProductType>TRADITIONAL</ProductType>" & _
                                  vbTab & vbTab & "<ProductName>Guaranteed SIP</ProductName>" & _
                                  vbTab & vbTab & "<ProductCode>E05</ProductCode>" & _
                                  vbTab & "<StoryCode>AR</StoryCode>" & _
                                  "<StoryName>OBTERO Prudential Shubh Vivah Solution</StoryName>" & _
                                  vbTab & "<ModeOfPayment>Yearly</ModeOfPayment>" & _
                                  vbTab & vbTab & "<AnnualPremium>18000</AnnualPremium>" & _
                                  vbTab & vbTab & "<Term>20</Term>" & _
                                  vbTab & vbTab & "<DeathBenefit>180000</DeathBenefit>" & _
                                  vbTab & "<SalesChannel></SalesChannel> " & _
                                  "<MaturityAmount>18000</MaturityAmount>" & _
                                  vbTab & "<BasePremium>18000</BasePremium>" & _
                                  vbTab & vbTab & "<ADBRPremium>0</ADBRPremium>" & _
                                  vbTab & vbTab & "<ABRPremium>0</ABRPremium>" & _
                                  vbTab & vbTab & "<IBRPremium>0</IBRPremium>" & _
                                  vbTab & vbTab & "<CIRPremium>0</CIRPremium>" & _
                                  vbTab & vbTab & "<WOPPremium>0</WOPPremium>" & _
                                  vbTab & vbTab & "<PremiumInstallment>18556</PremiumInstallment>" & _
                                  vbTab & vbTab & "<PremiumInstallmentWithTax>18556</PremiumInstallmentWithTax>" & _
                                  vbTab & vbTab & "<AnnualPremiumWithTax>18556</AnnualPremiumWithTax>" & _
                                  vbTab & vbTab & "<ServiceTax>540</ServiceTax>" & _
                                  vbTab & vbTab & "<EduCess>16</EduCess>" & _
                                  vbTab & vbTab & "<TotalFirstPremium>18556</TotalFirstPremium>" & _
                                  vbTab & vbTab & "<Age>27</Age>" & _
                                  vbTab & vbTab & "<PremiumPaymentTerm>10</PremiumPaymentTerm>" & _
                                  vbTab & vbTab & "<EstimatedRegularAdditions6>108000</EstimatedRegularAdditions6>" & _
                                  vbTab & vbTab & "<EstimatedRegularAdditions10>144000</EstimatedRegularAdditions10>" & _
                                  vbTab & vbTab & "<EstimatedMaturityAddition6>75135</EstimatedMaturityAddition6>" & _
                                  vbTab & vbTab & "<EstimatedMaturityAddition10>165080</EstimatedMaturityAddition10>" & _
                                  vbTab & vbTab & "<EstimatedMaturityBenefit6>387224</EstimatedMaturityBenefit6>" & _
                                  vbTab & vbTab & "<EstimatedMaturityBenefit10>387224</EstimatedMaturityBenefit10>" & _
                                  vbTab & vbTab & "<EstimatedBenefitAtMaturity6>363135</EstimatedBenefitAtMaturity6>" & _
                                  vbTab & vbTab & "<EstimatedBenefitAtMaturity10>489080</EstimatedBenefitAtMaturity10>" & _
                                  vbTab & "</PremiumSummary2>    <ErrorCode>E00</ErrorCode>  <ErrorMessage>Success</ErrorMessage></EBIResponse>"
        Else
            ' Ten-year response. The first part matches the other branch element for element, down
            ' to PremiumSummary1. Illustration2 here uses Year rather than PolicyYear and lists
            ' charges, fund values and death benefits for both yield columns. PremiumSummary2
            ' carries the fund and annuity fields of a unit-linked plan.
            stringXML = "<EBIResponse>" & _
                                 vbTab & "<FirstName>Rohan</FirstName>" & _
                                 vbTab & "<LastName></LastName>" & _
                                 vbTab & "<DateOfBirth>1985-01-01</DateOfBirth>" & _
                                 vbTab & "<Gender>Male</Gender>" & _
                                 vbTab & "<MaritalStatus></MaritalStatus>" & _
                                 vbTab & "<Staff>False</Staff>" & _
                                 "<Age>32</Age>" & _
                                 vbTab & "<AgeProof></AgeProof>" & _
                                 vbTab & "<ComboSummary>" & _
                                 vbTab & vbTab & "<MarriageCost>0</MarriageCost>" & _
                                 vbTab & vbTab & "<AnnualPremium>0</AnnualPremium>" & _
                                 vbTab & vbTab & "<SumAssured>0</SumAssured>" & _
                                 vbTab & vbTab & "<Term>0</Term>" & _
                                 vbTab & vbTab & "<PremiumPaymentTerm>0</PremiumPaymentTerm>" & _
                                 vbTab & vbTab & "<MaturityBenefit6>0</MaturityBenefit6>" & _
                                 vbTab & vbTab & "<MaturityBenefit10>0</MaturityBenefit10>" & _
                                 vbTab & vbTab & "<Option>Option I</Option>" & _
                                 vbTab & vbTab & "<ChildDetails>" & _
                                 vbTab & vbTab & vbTab & "<child>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Name>Arjun</Name>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Gender>Male</Gender>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Age>10</Age>" & _
                                 vbTab & vbTab & vbTab & "</child>" & _
                                 vbTab & vbTab & "</ChildDetails>" & _
                                 vbTab & "</ComboSummary>" & _
                                 vbTab & "<ComboDetails>" & _
                                 vbTab & vbTab & "<ComboInvestmentReturn>" & _
                                 vbTab & vbTab & vbTab & "<PolicyYear>1</PolicyYear>" & _
                                 vbTab & vbTab & vbTab & "<Age>42</Age>" & _
                                 vbTab & vbTab & vbTab & "<AnnualPremium>180000</AnnualPremium>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit6>1922406</DeathBenefit6>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit10>1927181</DeathBenefit10>" & _
                                 vbTab & vbTab & vbTab & "<LoyaltyAddition6>0</LoyaltyAddition6>" & _
                                 vbTab & vbTab & vbTab & "<LoyaltyAddition10>0</LoyaltyAddition10>" & _
                                 vbTab & vbTab & vbTab & "<FundValue6>0</FundValue6>" & _
                                 vbTab & vbTab & vbTab & "<FundValue10>0</FundValue10>" & _
                                 vbTab & vbTab & vbTab & "<Surrendervalue6>0</Surrendervalue6>" & _
                                 vbTab & vbTab & vbTab & "<Surrendervalue10>0</Surrendervalue10>" & _
                                 vbTab & vbTab & "</ComboInvestmentReturn>" & _
                                 vbTab & "</ComboDetails>" & _
                                 vbTab & "<Illustration1>" & _
                                 vbTab & vbTab & "<InvestmentReturn1>" & _
                                 vbTab & vbTab & vbTab & "<Year>1</Year>" & _
                                 vbTab & vbTab & vbTab & "<Age>26</Age>" & _
                                 vbTab & vbTab & vbTab & "<AnnualPremium>100000</AnnualPremium>" & _
                                 vbTab & vbTab & vbTab & "<PremiumAllocationCharge>2000</PremiumAllocationCharge>" & _
                                 vbTab & vbTab & vbTab & "<PolicyAdminCharge>5640</PolicyAdminCharge>" & _
                                 vbTab & vbTab & vbTab & "<AdditionalUnitAllocation>0</AdditionalUnitAllocation>" & _
                                 vbTab & vbTab & vbTab & "<AmountForInvestment>98000</AmountForInvestment>" & _
                                 vbTab & vbTab & vbTab & "<AddSumAssured>0</AddSumAssured>" & _
                                 vbTab & vbTab & vbTab & "<Withdrawl>0</Withdrawl>" & _
                                 vbTab & vbTab & vbTab & "<Topup>0</Topup>" & _
                                 vbTab & vbTab & vbTab & "<GuaranteedFund>0</GuaranteedFund>" & _
                                 vbTab & vbTab & vbTab & "<Commission>0</Commission>" & _
                                 vbTab & vbTab & vbTab & "<MortalityCharge6>4042</MortalityCharge6>" & _
                                 vbTab & vbTab & vbTab & "<GuaranteeCharge6>0</GuaranteeCharge6>" & _
                                 vbTab & vbTab & vbTab & "<OtherCharge6>4042</OtherCharge6>" & _
                                 vbTab & vbTab & vbTab & "<FundBeforeFMC6>92192</FundBeforeFMC6>" & _
                                 vbTab & vbTab & vbTab & "<FMC6>1271</FMC6>" & _
                                 vbTab & vbTab & vbTab & "<TotalCharge6>0</TotalCharge6>" & _
                                 vbTab & vbTab & vbTab & "<ServiceTax6>1601</ServiceTax6>" & _
                                 vbTab & vbTab & vbTab & "<FundValue6>90921</FundValue6>" & _
                                 vbTab & vbTab & vbTab & "<ATF6>0</ATF6>" & _
                                 vbTab & vbTab & vbTab & "<SurrenderValue6>0</SurrenderValue6>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit6>1000000</DeathBenefit6>" & _
                                 vbTab & vbTab & vbTab & "<MortalityCharge10>4042</MortalityCharge10>" & _
                                 vbTab & vbTab & vbTab & "<GuaranteeCharge10>0</GuaranteeCharge10>" & _
                                 vbTab & vbTab & vbTab & "<OtherCharge10>4042</OtherCharge10>" & _
                                 vbTab & vbTab & vbTab & "<FundBeforeFMC10>95842</FundBeforeFMC10>" & _
                                 vbTab & vbTab & vbTab & "<FMC10>1297</FMC10>" & _
                                 vbTab & vbTab & vbTab & "<ServiceTax10>1604</ServiceTax10>" & _
                                 vbTab & vbTab & vbTab & "<TotalCharge10>0</TotalCharge10>" & _
                                 vbTab & vbTab & vbTab & "<FundValue10>94545</FundValue10>" & _
                                 vbTab & vbTab & vbTab & "<ATF10>0</ATF10>" & _
                                 vbTab & vbTab & vbTab & "<SurrenderValue10>0</SurrenderValue10>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit10>1000000</DeathBenefit10>" & _
                                 vbTab & vbTab & "</InvestmentReturn1>" & _
                                 vbTab & "</Illustration1>" & _
                                 vbTab & "<Illustration2>" & _
                                 vbTab & vbTab & "<InvestmentReturn2>" & _
                                 vbTab & vbTab & vbTab & "<Year>1</Year>" & _
                                 vbTab & vbTab & vbTab & "<Age>26</Age>" & _
                                 vbTab & vbTab & vbTab & "<AnnualPremium>50000</AnnualPremium>" & _
                                 vbTab & vbTab & vbTab & "<PremiumAllocationCharge>2500</PremiumAllocationCharge>" & _
                                 vbTab & vbTab & vbTab & "<PolicyAdminCharge>720</PolicyAdminCharge>" & _
                                 vbTab & vbTab & vbTab & "<AmountForInvestment>47500</AmountForInvestment>" & _
                                 vbTab & vbTab & vbTab & "<Topup>0</Topup>" & _
                                 vbTab & vbTab & vbTab & "<Commission>0</Commission>" & _
                                 vbTab & vbTab & vbTab & "<MortalityCharge6>294</MortalityCharge6>" & _
                                 vbTab & vbTab & vbTab & "<ServiceTax6>543</ServiceTax6>" & _
                                 vbTab & vbTab & vbTab & "<GuaranteeCharge6>238</GuaranteeCharge6>" & _
                                 vbTab & vbTab & vbTab & "<FMC6>642</FMC6>" & _
                                 vbTab & vbTab & vbTab & "<FundBeforeFMC6>48711</FundBeforeFMC6>" & _
                                 vbTab & vbTab & vbTab & "<TotalCharge6>0</TotalCharge6>" & _
                                 vbTab & vbTab & vbTab & "<FundValue6>47831</FundValue6>" & _
                                 vbTab & vbTab & vbTab & "<ATF6>0</ATF6>" & _
                                 vbTab & vbTab & vbTab & "<SurrenderValue6>0</SurrenderValue6>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit6>250000</DeathBenefit6>" & _
                                 vbTab & vbTab & vbTab & "<MortalityCharge10>293</MortalityCharge10>" & _
                                 vbTab & vbTab & vbTab & "<ServiceTax10>545</ServiceTax10>" & _
                                 vbTab & vbTab & vbTab & "<GuaranteeCharge10>243</GuaranteeCharge10>" & _
                                 vbTab & vbTab & vbTab & "<FMC10>656</FMC10>" & _
                                 vbTab & vbTab & vbTab & "<FundBeforeFMC10>50556</FundBeforeFMC10>" & _
                                 vbTab & vbTab & vbTab & "<TotalCharge10>0</TotalCharge10>" & _
                                 vbTab & vbTab & vbTab & "<FundValue10>49657</FundValue10>" & _
                                 vbTab & vbTab & vbTab & "<ATF10>0</ATF10>" & _
                                 vbTab & vbTab & vbTab & "<SurrenderValue10>0</SurrenderValue10>" & _
                                 vbTab & vbTab & vbTab & "<DeathBenefit10>250000</DeathBenefit10>" & _
                                 vbTab & vbTab & "</InvestmentReturn2>" & _
                                 vbTab & "</Illustration2>" & _
                                 vbTab & "<PremiumSummary1>" & _
                                 vbTab & vbTab & "<ProductType>ULIP</ProductType>" & _
                                 vbTab & vbTab & "<ProductName>SmartKid Premier</ProductName>" & _
                                 vbTab & vbTab & "<StoryCode>AR</StoryCode>" & _
                                 vbTab & vbTab & "<StoryName>OBTERO Prudential Shubh Vivah Solution</StoryName>" & _
                                 vbTab & vbTab & "<ProductCode>U82</ProductCode>" & _
                                 vbTab & vbTab & "<ModeOfPayment>Yearly</ModeOfPayment>" & _
                                 vbTab & vbTab & "<AnnualPremium>100000</AnnualPremium>" & _
                                 vbTab & vbTab & "<Term>15</Term>" & _
                                 vbTab & vbTab & "<DeathBenefit>1000000</DeathBenefit>" & _
                                 vbTab & vbTab & "<PremiumInstallmentWithTax>100000</PremiumInstallmentWithTax>" & _
                                 vbTab & vbTab & "<TotalFirstPremium>100000</TotalFirstPremium>" & _
                                 vbTab & vbTab & "<CoverageType>Single Life</CoverageType>" & _
                                 vbTab & vbTab & "<TargetFundATP>BlueChip</TargetFundATP>" & _
                                 vbTab & vbTab & "<ATPTransferDate>1</ATPTransferDate>" & _
                                 vbTab & vbTab & "<ATPAmount>8333</ATPAmount>" & _
                                 vbTab & vbTab & "<PremiumPaymentTerm>7</PremiumPaymentTerm>" & _
                                 vbTab & vbTab & "<SalesChannel>0</SalesChannel>" & _
                                 vbTab & vbTab & "<PortfolioStrategy>Fixed</PortfolioStrategy>" & _
                                 vbTab & vbTab & "<Yield6>4.3</Yield6>" & _
                                 vbTab & vbTab & "<Yield10>8.26</Yield10>" & _
                                 vbTab & vbTab & "<FundAllocations1>" & _
                                 vbTab & vbTab & "<Fund1>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Name>Income Fund</Name>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Value>100</Value>" & _
                                 vbTab & vbTab & vbTab & "</Fund1>" & _
                                 vbTab & vbTab & "</FundAllocations1>" & _
                                 vbTab & "</PremiumSummary1>" & _
                                 vbTab & "<PremiumSummary2>" & _
                                 vbTab & vbTab & "<ProductType>ULIP</ProductType>" & _
                                 vbTab & vbTab & "<ProductName>PinnacleSuper</ProductName>" & _
                                 vbTab & vbTab & "<ProductCode>U93</ProductCode>" & _
                                 "<StoryCode>AR</StoryCode>" & _
                                 "<StoryName>OBTERO Prudential Shubh Vivah Solution</StoryName>" & _
                                 vbTab & vbTab & "<ModeOfPayment>Yearly</ModeOfPayment>" & _
                                 vbTab & vbTab & "<AnnualPremium>50000</AnnualPremium>" & _
                                 vbTab & vbTab & "<Term>10</Term>" & _
                                 vbTab & vbTab & "<DeathBenefit>250000</DeathBenefit>" & _
                                 vbTab & vbTab & "<PremiumPaymentTerm>1</PremiumPaymentTerm>" & _
                                 vbTab & vbTab & "<SalesChannel>0</SalesChannel>" & _
                                 vbTab & vbTab & "<PortfolioStrategy>Fixed</PortfolioStrategy>" & _
                                 vbTab & vbTab & "<WOPInstalmentPremium>0</WOPInstalmentPremium>" & _
                                 vbTab & vbTab & "<WOPAnnualPremium>0</WOPAnnualPremium>" & _
                                 vbTab & vbTab & "<RGF>False</RGF>" & _
                                 vbTab & vbTab & "<AnnuityOption></AnnuityOption>" & _
                                 vbTab & vbTab & "<PensionFrequency></PensionFrequency>" & _
                                 vbTab & vbTab & "<AnnuityYears></AnnuityYears>" & _
                                 vbTab & vbTab & "<SpouseAge>0</SpouseAge>" & _
                                 vbTab & vbTab & "<ChildAge>0</ChildAge>" & _
                                 vbTab & vbTab & "<Yield6>3.52</Yield6>" & _
                                 vbTab & vbTab & "<Yield10>7.49</Yield10>" & _
                                 vbTab & vbTab & "<AnnuityScene6>0</AnnuityScene6>" & _
                                 vbTab & vbTab & "<AnnuityScene10>0</AnnuityScene10>" & _
                                 vbTab & vbTab & "<FundAllocations2>" & _
                                 vbTab & vbTab & vbTab & "<Fund2>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Name> Highest NAV Fund B</Name>" & _
                                 vbTab & vbTab & vbTab & vbTab & "<Value>100</Value>" & _
                                 vbTab & vbTab & vbTab & "</Fund2>" & _
                                 vbTab & vbTab & "</FundAllocations2>" & _
                                 vbTab & "</PremiumSummary2>" & _
                                 "  <ErrorCode>E00</ErrorCode>  <ErrorMessage>Success</ErrorMessage> </EBIResponse>"
        End If

        ' The string is wrapped in a StringReader and then an XmlTextReader, so the DataSet parses
        ' straight from memory without touching a file.
        Dim xmlDocReader As XmlTextReader
        Dim xmlReader As StringReader
        ' Trim only strips whitespace at the two ends; the tabs between tags are left for the XML
        ' reader to handle.
        xmlReader = New StringReader(stringXML.Trim)
        xmlDocReader = New XmlTextReader(xmlReader)
        Dim dsXmlDoc As DataSet
        dsXmlDoc = New DataSet
        ' With XmlReadMode.Auto and no inline schema, ReadXml infers one. Elements containing
        ' other elements become tables, and leaf elements become columns of their parent's table.
        ' Nested tables get generated key and relation columns linking them to their parent.
        ' Malformed XML would throw an XmlException here.
        dsXmlDoc.ReadXml(xmlDocReader, XmlReadMode.Auto)
        Return dsXmlDoc
    End Function
    ''' <summary>
    ''' Scales a per-instalment premium to a yearly total from a frequency code. The Integer
    ''' argument is compared against string literals, which VB converts to numbers for the
    ''' comparison. Code 0 keeps the amount, code 1 doubles it, and any other code multiplies by 12.
    ''' For example, 1500 with code 2 gives 18000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double

        If iPremFrequency_GSIP = "0" Then 'annual
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then  'semi annual
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If


    End Function
    ''' <summary>
    ''' Generates the illustration after validating and, when needed, rounding the premium up to the
    ''' next multiple of 2000. The Combo flag is cleared first so the generation that follows runs
    ''' for this product alone rather than as part of a combination.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        Product.Combo = False
        Dim remainder As Integer
        If ValidateInputData() Then
            ' Double Mod 2000 gives the amount above the last multiple of 2000; assigning it to an
            ' Integer rounds any fraction. For example, 25500 Mod 2000 = 1500.
            remainder = Double.Parse(txtPremiumAmount.Text) Mod 2000
            ' Only premiums strictly above the minimum set for the chosen term get the rounding
            ' offer; a premium equal to intMinAP is left as typed.
            If Double.Parse(txtPremiumAmount.Text) > intMinAP Then
                If remainder > 0 Then
                    ' The offered figure is premium - remainder + 2000. For 25500 that is 25500 -
                    ' 1500 + 2000 = 26000, always the next multiple of 2000 above the typed value.
                    If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " + CStr((Double.Parse(txtPremiumAmount.Text) - remainder) + 2000) + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        txtPremiumAmount.Text = (Double.Parse(txtPremiumAmount.Text) - remainder) + 2000
                    Else
                        ' Cancel leaves the typed value unchanged and moves focus back. Execution
                        ' still continues to the second validation below.
                        txtPremiumAmount.Focus()
                    End If

                End If
            End If
            ' Validates again because the premium text may have just been rewritten by the
            ' rounding. Generation therefore always sees the value now shown on screen.
            If ValidateInputData() = True Then
                ' The wait cursor is shown only for the duration of EBI_Generate and restored to
                ' the default cursor right after it returns.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empties the GSIP table, returning True on success and False if the database call throws. The
    ''' exception itself is swallowed, so callers learn only that it failed.
    ''' </summary>
    Function ClearGSIP() As Boolean
        ClearGSIP = True
        ' Dim strSQL(1) creates two slots, indexes 0 and 1. Only the first is filled, so the
        ' second stays Nothing when the array is passed on.
        Dim strSQL(1) As String
        Try
            strSQL(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strSQL)
        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' <summary>
    ''' Checks a traditional-plan input set and returns every failed rule as one string of messages
    ''' ending in "; ". An empty string means all checks passed. The checks run in a fixed order
    ''' because the blnAllOK flag, set by earlier failures, decides whether the minimum-premium
    ''' checks further down are applied.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String

        'checking the validity of the inputs entered by user
        Dim strErrMsg As New System.Text.StringBuilder("")
        Dim blnAllOK As Boolean = True


        ' The premium-paying term must be exactly 7 or 10. Any other value is reported here and
        ' may also be reported again by the term checks that follow.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then

            strErrMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnAllOK = False

        End If
        ' Only two term pairs are accepted: 7 paying years with a 15-year term, and 10 with 20. If
        ' the paying term is neither 7 nor 10, the third branch still rejects a term other than 15
        ' or 20. For example, 8 paying years with a 15-year term fails only the check above.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            blnAllOK = False
            strErrMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            blnAllOK = False
            strErrMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            blnAllOK = False
            strErrMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            blnAllOK = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            blnAllOK = True
        End If

        ' Age must be 0 to 60 inclusive, and age plus term must reach at least 18. For example,
        ' age 0 with a 15-year term gives 15 and fails, while age 2 with a 20-year term gives 22
        ' and passes.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                blnAllOK = False
                strErrMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnAllOK = False
            strErrMsg.Append("Invalid entry Age; ")
        End If
        ' Any premium under 12000 fails here regardless of term, and this also clears blnAllOK.
        If objTradInput.AnnualPremium < 12000 Then
            blnAllOK = False
            strErrMsg.Append("Annual Premium cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnAllOK = True Then
            blnAllOK = False
            strErrMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' A 7-year paying term needs at least 18000, but this is checked only when nothing above
        ' has failed. For example, 15000 with paying term 7, term 15 and age 5 clears the 12000
        ' check and is caught here.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnAllOK = True Then
            blnAllOK = False
            strErrMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal annual premium times paying term exactly. For example,
        ' 18000 × 10 = 180000 passes, while 180001 fails. This check runs whatever the flag holds.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            blnAllOK = False
            strErrMsg.Append("Invalid Death Benefit; ")
        End If

        Return strErrMsg.ToString
    End Function

    ''' <summary>
    ''' Shared path for every life-assured control change. It clears Common.blnSetData, copies this
    ''' section's values with SetLADetails, and then asks the product form to push them to every
    ''' product. The flag is reset before the copy on each call.
    ''' </summary>
    Private Sub ChangeInLASection()

        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub



    ''' <summary>
    ''' The proof, code and checkbox handlers below all delegate to ChangeInLASection, so adding a
    ''' new life-assured control only needs a handler calling it.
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
    ''' <summary>
    ''' TextChanged fires on every keystroke, so the propagation runs once per character typed in
    ''' the MICR and PIN boxes.
    ''' </summary>
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()

    End Sub


    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for user clicks and for Checked being set in code, so programmatic
    ''' changes propagate too.
    ''' </summary>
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
    ''' Fills the life-assured section from the values held in Common and disables each control,
    ''' making the section read-only on this form. Assigning SelectedIndex raises
    ''' SelectedIndexChanged whenever the index actually changes, which reaches ChangeInLASection
    ''' through the handlers above. An index outside the combo's range throws
    ''' ArgumentOutOfRangeException, and -1 clears the selection.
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
    ''' Runs only once both LoadComplete and Product.LoadEXE are set, so calls made while the form
    ''' is still loading do nothing. The Boolean returned by ValidateInputData is not checked before
    ''' AllocateUpfrontValues runs.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function
    ''' <summary>
    ''' Stores the combo's displayed text rather than its index, so strSalesChannel holds whatever
    ''' label the list shows.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        strSalesChannel = cmbSalesChannel.Text
    End Sub

    Public Overrides Sub MaritalChange()

    End Sub

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

    End Sub

    ''' <summary>
    ''' Either a change in the collected first premium or a change in the payment mode re-runs the
    ''' PAN/Form 60/NRI rule in Enable_PAn.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged

        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Enables the PAN, Form 60 and NRI options only when the payment mode is the first list entry
    ''' and TotalFPD is at least 45000. Otherwise all three are disabled and cleared. An empty
    ''' TotalFPD leaves them exactly as they were. For example, 45000 with index 0 enables them,
    ''' while 44999, or any other mode, disables them. Non-numeric text makes Double.Parse throw
    ''' FormatException.
    ''' </summary>
    Public Sub Enable_PAn()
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
                ' Unchecking NRI raises chkNRI_CheckedChanged, which does nothing when Checked is
                ' False.
                chkNRI.Checked = False
                chkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PAN, Form 60 and NRI choices are kept mutually exclusive: selecting one clears the other
    ''' two. Each handler tests the new state, so unchecking a box clears nothing.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            chkNRI.Checked = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            chkNRI.Checked = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNRI.CheckedChanged
        If chkNRI.Checked = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    ''' <summary>
    ''' Passes the typed character's code to Common.onlynumber and stores the result in e.Handled. A
    ''' True result discards the keystroke before it reaches the cost-of-marriage box.
    ''' </summary>
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCostOfMarriage.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub

    ''' <summary>
    ''' Splits the allocation entirely to one fund. "Income Fund" gets 100 and money market 0; any
    ''' other text, including empty, gives money market 100. The two shares always add up to 100.
    ''' </summary>
    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
            MoneyMarketPer = 0

        Else
            MoneyMarketPer = 100
            IncomeFundPer = 0
        End If
    End Sub

    ''' <summary>
    ''' A new entry age refills the maturity-age list through Fill_ChildMaturity, and the maturity
    ''' handler then derives the term from both values.
    ''' </summary>
    Private Sub CmbChildEntryAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbChildEntryAge.SelectedIndexChanged
        Fill_ChildMaturity()

    End Sub

    ''' <summary>
    ''' Derives the policy term from the chosen maturity age and sets everything that depends on it.
    ''' That includes minimum premium, premium-paying term, product code and name, the fund-B
    ''' field's visibility, and the benefit option text. It then recalculates the required amount
    ''' and the premium. For example, entry age 8 and maturity age 18 give iTerm 10, paying term 5
    ''' and code "AR".
    ''' </summary>
    Private Sub cmbChildMaturtyage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChildMaturtyage.SelectedIndexChanged
        Dim strBenefitOpt As String = Nothing

        If LoadComplete = True Then
            ' Convert.ToInt64 throws FormatException for text that is not an integer, including an
            ' empty string, so this line needs a numeric maturity age to be showing.
            intChildAgeAtMaturity = CInt(Convert.ToInt64(cmbChildMaturtyage.Text))
            ' iTerm is read later by create_dataSet, so changing it here also changes which XML
            ' response that method returns.
            iTerm = intChildAgeAtMaturity - intChildAge
            ' Only 10, 15 and 20 are handled. Any other difference leaves intMinAP, iPP_Term, the
            ' codes and the names from the previous selection. strBenefitOpt stays Nothing in that
            ' case, so the benefit text shows only the "(Term n Years)" part.
            If iTerm = 10 Then
                ' Only the 10-year term shows the fund-B field and sets both product counters to
                ' 1. The 15- and 20-year terms hide it, reset both counters to 0 and share the
                ' code "AS".
                intMinAP = intMinAP_10
                lblHighestFundB.Visible = True
                txtHighestFundB.Visible = True
                iPP_Term = 5
                Common.ProdCount = 1
                strBenefitOpt = "Option I"
                Product.Prod_count1 = 1
                strProductCode = "AR"
                StrProductName = "Shubh Vivah Solution (10 Years)"
                lblInfo.Text = "OBTERO Prudential Shubh Vivah Solution (10 Years)"

            ElseIf iTerm = 15 Then
                intMinAP = intMinAP_15
                lblHighestFundB.Visible = False
                txtHighestFundB.Visible = False
                iPP_Term = 7
                Common.ProdCount = 0
                Product.Prod_count1 = 0
                strBenefitOpt = "Option II"
                strProductCode = "AS"
                StrProductName = "Shubh Vivah Solution (15 Years)"
                lblInfo.Text = "OBTERO Prudential Shubh Vivah Solution (15 Years)"
            ElseIf iTerm = 20 Then
                intMinAP = intMinAP_20
                lblHighestFundB.Visible = False
                txtHighestFundB.Visible = False
                iPP_Term = 10
                Common.ProdCount = 0
                Product.Prod_count1 = 0
                strBenefitOpt = "Option III"
                strProductCode = "AS"
                StrProductName = "Shubh Vivah Solution (20 Years)"
                lblInfo.Text = "OBTERO Prudential Shubh Vivah Solution (20 Years)"
            End If
            ' The index check guards only the text updates and recalculation. iTerm and the
            ' related settings above have already changed by the time it runs.
            If cmbChildMaturtyage.SelectedIndex >= 0 Then

                txtBenefitOption.Text = strBenefitOpt & "(Term " & iTerm & " Years)"
                lblCostAfterTerm.Text = "Cost Of Marriage After " & iTerm & " Years"

                ' The required amount is filled before the premium is calculated; the two calls
                ' run in that order each time.
                Fill_AmountRequied()
                Calculate_premium()
            End If
        End If

        ' Runs even while LoadComplete is False, so the paying-term box always shows whatever
        ' iPP_Term currently holds.
        txtPPT.Text = iPP_Term

    End Sub
End Class
