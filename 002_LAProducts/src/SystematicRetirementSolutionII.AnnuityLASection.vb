' Handles the premium, spouse-date and LA-section controls of the SystematicRetirementSolutionII
' product form, and works out annuity amounts from parameter tables. Premium edits pass from the
' text and radio handlers into txtPODModalPremium and txtPODSumAssured. btnGenerateEBI_Click
' rounds the premium, runs ValidateInputData and then EBI_Generate. Edits to LA-section controls
' all go through ChangeInLASection, while UpdateLASection does the reverse: it loads the shared
' Common values and locks those controls. Calculation_Annuaty reads age, gender and spouse date
' from the form and uses getAgeDifference to choose a column of an EBIParameters table.
Imports System.Xml

Partial Public Class SystematicRetirementSolutionII
    Inherits Product

    Public Overrides Sub InsertProdToCombo()
        ' The combo premium is recomputed first, and then the current modal premium text is passed
        ' as both the modal and the annual amount under a fixed "Yearly" mode. The text goes
        ' through Convert.ToInt64 and then CInt, so a non-numeric value or one beyond Integer
        ' range throws here.
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtPODModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtPODModalPremium.Text)))
    End Sub
    ''' <summary>
    ''' Each call builds a new DataSet from a fixed XML literal rather than from any form input, so
    ''' every caller gets the same rows.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        Dim XMLSRS As String
        Dim xmlIO As System.IO.StringReader
        Dim xmlTR As XmlTextReader
        Dim dsSRSDataSet As DataSet
        XMLSRS = "<EBIResponse><FirstName>Test</FirstName><LastName></LastName><DateOfBirth>1977-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>SINGLE</MaritalStatus><Staff>False</Staff><Age>30</Age><SpouseAge>25</SpouseAge><AgeProof>0</AgeProof><ComboDetails><ComboInvestmentReturn><PolicyYear>1</PolicyYear><Age>35</Age><AnnualPremium>78144</AnnualPremium><DeathBenefit6>853633</DeathBenefit6><DeathBenefit10>856472</DeathBenefit10><DeathBenefit_IA6>0</DeathBenefit_IA6><DeathBenefit_IA10>0</DeathBenefit_IA10><FundValue6>72193</FundValue6><FundValue10>75032</FundValue10><ATF6>0</ATF6><ATF10>0</ATF10><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10><AnnualIncome6>0</AnnualIncome6><AnnualIncome10>0</AnnualIncome10></ComboInvestmentReturn></ComboDetails><Illustration><InvestmentReturn><Year>1</Year><Age>35</Age><AnnualPremium>78144</AnnualPremium><PremiumAllocationCharge>2344</PremiumAllocationCharge><PolicyAdminCharge>4407</PolicyAdminCharge><AmountForInvestment>75800</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1368</MortalityCharge6><ServiceTax6>1127</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>996</FMC6><FundBeforeFMC6>73189</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>72193</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>853633</DeathBenefit6><MortalityCharge10>1368</MortalityCharge10><ServiceTax10>1129</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>1017</FMC10><FundBeforeFMC10>76049</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>75032</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>856472</DeathBenefit10><WealthBooster6></WealthBooster6><WealthBooster10></WealthBooster10></InvestmentReturn></Illustration><AnnuityDetails><Age>45</Age><SpouseAge>40</SpouseAge><ModeOfPayment>Yearly</ModeOfPayment><AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption><Annuity10><PurchasePrice>661212</PurchasePrice><ServiceTax>19836</ServiceTax><EduCess>595</EduCess><ServiceTaxAndEduCess>20431</ServiceTaxAndEduCess><AnnuityAmount>49004</AnnuityAmount></Annuity10><Annuity6><PurchasePrice>485344</PurchasePrice><ServiceTax>14560</ServiceTax><EduCess>437</EduCess><ServiceTaxAndEduCess>14997</ServiceTaxAndEduCess><AnnuityAmount>35898</AnnuityAmount></Annuity6></AnnuityDetails><PremiumSummary><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AP</StoryCode><StoryName>OBTERO Prudential Systematic Retirement Solution</StoryName><ProductCode>U91</ProductCode><ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>78144</AnnualPremium><Term>10</Term><DeathBenefit>781440</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>	<TargetFundATP>Bluechip</TargetFundATP><ATPTransferDate>1</ATPTransferDate><ATPAmount>6512</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>3.73</Yield6><Yield10>7.68</Yield10><AnnuityScene6>485344</AnnuityScene6><AnnuityScene10>661212</AnnuityScene10><FundAllocations><Fund><Name>Income</Name><Value>100</Value></Fund></FundAllocations></PremiumSummary><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        xmlIO = New System.IO.StringReader(XMLSRS.Trim)
        xmlTR = New XmlTextReader(xmlIO)
        dsSRSDataSet = New DataSet()
        ' XmlReadMode.Auto infers the schema from the markup. Repeating or nested elements such as
        ' ComboDetails, Illustration, AnnuityDetails and FundAllocations become separate related
        ' tables, and simple elements become columns.
        dsSRSDataSet.ReadXml(xmlTR, XmlReadMode.Auto)
        Return dsSRSDataSet
    End Function

    ''' <summary>
    ''' Converts a per-instalment premium to a yearly figure. Frequency 0 multiplies by 1 and
    ''' frequency 1 by 2; any other value multiplies by 12, so 1000 with frequency 2 gives 12000.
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

        ' Combo is cleared before anything else, so an EBI generated from this button is not
        ' treated as part of a combo.
        Combo = False

        ' iDiv is the remainder of the premium modulo 100, so 50050 gives 50.
        Dim iDiv As Integer = Double.Parse(txtPODModalPremium.Text) Mod 100
        ' Rounding is offered only above intMinAP, which Set_AnnualPremium sets to 50000. For
        ' 50050 the prompt and the new text are 50050 - 50 + 1000 = 51000, and a premium that is
        ' already a multiple of 100 skips the prompt.
        If (Double.Parse(txtPODModalPremium.Text) > intMinAP) Then
            If iDiv > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - iDiv + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - iDiv + 1000
                Else
                    ' Cancel only moves focus back to the box; execution still goes on to
                    ' ValidateInputData with the unrounded value.
                    txtPODModalPremium.Focus()

                End If
            End If
        End If

        ' The wait cursor is shown only while EBI_Generate runs, and only when validation passes.
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Returns True unless ExecuteNonSql throws, in which case the exception is swallowed and False
    ''' is returned.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ClearGSIP = True
        ' StrSql has two slots; only the first is filled, and the whole array is passed to
        ' ExecuteNonSql.
        Dim StrSql(1) As String

        Try

            StrSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(StrSql)

        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' <summary>
    ''' Returns every failed rule as one string of messages, each ending in "; ", and an empty
    ''' string when all checks pass. blnStatus is never returned; it only decides whether the
    ''' per-term minimum premium checks further down run.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strValidateText As New System.Text.StringBuilder("")
        Dim blnStatus As Boolean = True
        If (objTradInput.PremiumPaymentTerm <> 7) And (objTradInput.PremiumPaymentTerm <> 10) Then
            strValidateText.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnStatus = False
        End If
        ' The ElseIf chain stops at the first match. For example, a term of 15 with a premium
        ' payment term of 10 reports only the 20-year message.
        If (objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term <> 15) Then
            blnStatus = False
            strValidateText.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term <> 20) Then
            blnStatus = False
            strValidateText.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf (objTradInput.Term <> 20) And (objTradInput.Term <> 15) Then
            blnStatus = False
            strValidateText.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term = 20) Then
            blnStatus = True
        ElseIf (objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term = 15) Then
            blnStatus = True
        End If

        ' Ages 0 to 60 inclusive are accepted; anything else is reported as an invalid age.
        If (objTradInput.Age >= 0) And (objTradInput.Age <= 60) Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                blnStatus = False
                strValidateText.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnStatus = False : strValidateText.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            blnStatus = False : strValidateText.Append("Annual Premium cannot be less then 12000; ")
        End If

        ' These two checks run only if no earlier rule has failed. For example, term 15, premium
        ' payment term 7, age 30 and premium 15000 pass every rule above and then fail here with
        ' the 18000 minimum.
        If (objTradInput.AnnualPremium < 12000) And (objTradInput.PremiumPaymentTerm = 10) And (blnStatus = True) Then
            blnStatus = False : strValidateText.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        If (objTradInput.AnnualPremium < 18000) And (objTradInput.PremiumPaymentTerm = 7) And (blnStatus = True) Then
            blnStatus = False : strValidateText.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If
        ' The death benefit must equal the premium times the premium payment term exactly, for
        ' example 15000 × 7 = 105000.
        If (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm) <> objTradInput.DeathBenefit Then
            blnStatus = False : strValidateText.Append("Invalid Death Benefit; ")
        End If

        Return strValidateText.ToString
    End Function

    Private Sub ChangeInLASection()
        ' Common.blnSetData is cleared before SetLADetails runs, and
        ' objFrmProduct.UpdateLADataINALLPRODUCT is called afterwards. Every LA-section control
        ' handler below goes through this one method.
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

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
    ''' Runs in the opposite direction to ChangeInLASection. Each value is loaded from Common into
    ''' this form, and its control is then disabled so the user cannot edit it here.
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

    Public Overrides Sub PopulateUpfront()
        ' Does nothing until both LoadComplete and LoadEXE are set. The result of
        ' ValidateInputData is not checked before AllocateUpfrontValues runs.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        strSalesChannel = cmbSalesChannel.Text
        Set_AnnualPremium()
    End Sub


    Public Sub Set_AnnualPremium()
        ' The minimum is set to 50000 whatever channel is chosen; btnGenerateEBI_Click compares
        ' the premium against it.
        intMinAP = 50000
        strSalesChannel = cmbSalesChannel.Text
    End Sub

    Public Overrides Sub MaritalChange()
        ' UCase makes the "MARRIED" test case-insensitive. Any other status hides all six spouse
        ' date-of-birth and age controls.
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

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' sender is late-bound, so this works on any control that exposes Text. An empty value
        ' becomes "0".
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Returns early during form load so that filling the three date combos does not trigger
        ' validation or recalculation.
        If Not LoadComplete Then Exit Sub
        ''Adds validation on spouse dob for same day validation
        If (Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text))) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' The string is built month/day/year and parsed with the invariant culture.
        txtPODSpouseAge.Text = Common.ageCalculation_IA(Date.Parse(Me.cmbPODSPMonth.Text + "/" + Me.cmbPODSPDay.Text + "/" + Me.cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
        ' Once the spouse age is updated, the upfront values are refreshed through
        ' PopulateUpfront.
        PopulateUpfront()
    End Sub


    ''' <summary>
    ''' Returns the yearly annuity for a purchase price paid after EbiInput_term years. It returns 0
    ''' when a married applicant has no complete spouse date, when the age is below iMinAge, or when
    ''' the result is below LTI_MinAnnuity. objParameterToRead is created at the start and set to
    ''' Nothing at the end.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double
        objParameterToRead = New EBIParameters
        Dim dobApplicant As Date
        Dim dobSpouse As Date
        Dim NumOfYear_ageDiffer As Integer = 0
        Dim GenderFactor As Integer
        Dim iAge As Integer
        Dim iSPAge As Integer
        Dim iGender As Integer

        ' The mode is fixed to "Yearly", so GenderFactor is always 1 and the final division leaves
        ' the annuity unchanged.
        Select Case Trim("Yearly")
            Case "Yearly"
                GenderFactor = 1
            Case "Half-Yearly"
                GenderFactor = 2
            Case "Quarterly"
                GenderFactor = 4
            Case "Monthly"
                GenderFactor = 12
        End Select

        If Gender.ToUpper = "FEMALE" Then
            iGender = 2
        Else
            iGender = 1
        End If

        If UCase(MaritalStatus) = "MARRIED" Then
            If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then
                dobApplicant = DateOfBirth
                dobSpouse = Date.Parse(Me.cmbPODSPMonth.Text + "/" + Me.cmbPODSPDay.Text + "/" + Me.cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
                If iGender = 1 Then
                    NumOfYear_ageDiffer = getAgeDifference(dobApplicant, dobSpouse, iGender)
                Else
                    NumOfYear_ageDiffer = getAgeDifference(dobApplicant, dobSpouse, iGender)
                End If
                On Error GoTo 0
            Else
                Return 0
            End If
        Else
            ' Unmarried applicants are given a fixed age gap of 5, which selects column 5 below.
            ' Their spouse age is taken as five years younger.
            NumOfYear_ageDiffer = 5
        End If
        ' iAge is the applicant's age when the annuity starts, for example 35 + 10 = 45.
        iAge = Age + EbiInput_term
        If UCase(MaritalStatus) = "MARRIED" Then
            iSPAge = Common.ageCalculation_IA(Date.Parse(Me.cmbPODSPMonth.Text + "/" + Me.cmbPODSPDay.Text + "/" + Me.cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)) + EbiInput_term
        Else
            iSPAge = Age + EbiInput_term - 5
        End If
        ' For a female applicant the two ages are swapped and iGender is reset to 1. From then on,
        ' iAge holds the spouse's age and the rest of the code uses it as the lookup age.
        If iGender = 2 Then
            Dim j As Integer
            j = iAge
            iAge = iSPAge
            iSPAge = j
            iGender = 1
        End If
        If iGender = 1 And iAge < iMinAge Then
            Return 0
        ElseIf iGender = 2 And iAge + 4 < iMinAge Then
            Return 0
        End If
        Dim iNewAge As Double
        If iGender = 2 Then
            iNewAge = iSPAge
        Else
            iNewAge = iAge
        End If
        Dim iAgeDiff As Integer
        ' The table row is the lookup age minus 20, so an age of 55 reads row 35.
        iAgeDiff = iNewAge - 20

        Dim iYear As Integer
        ' The age gap picks the table column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10 gives 7,
        ' and above 10 gives 9.
        If NumOfYear_ageDiffer <= 0 Then
            iYear = 3
        End If
        If NumOfYear_ageDiffer > 0 And NumOfYear_ageDiffer <= 5 Then
            iYear = 5
        End If
        If NumOfYear_ageDiffer > 5 And NumOfYear_ageDiffer <= 10 Then
            iYear = 7
        End If
        If NumOfYear_ageDiffer > 10 Then
            iYear = 9
        End If

        Dim dFactor As Double
        Select Case "Yearly"
            Case "Monthly"
                dFactor = objParameterToRead.getValueForDArray("LTI_Monthly_12", iAgeDiff, iYear)
            Case "Half-Yearly"
                dFactor = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", iAgeDiff, iYear)
            Case "Quarterly"
                dFactor = objParameterToRead.getValueForDArray("LTI_Quarterly_12", iAgeDiff, iYear)
            Case "Yearly"
                dFactor = objParameterToRead.getValueForDArray("LTI_Yearly_12", iAgeDiff, iYear)
        End Select
        Dim GenAnnuity As Double
        ' This first estimate only chooses the charge band. For example, a price of 500000 with a
        ' factor of 10000 gives 500000 / 10000 × 1000 = 50000.
        GenAnnuity = Math.Round(Double.Parse(CStr(purchaseprice)) / dFactor * 1000)
        Dim dCharge As Double
        ' Estimates of 24000 and above carry a charge of 0.4%, 0.6% or 0.7%. Estimates below 100
        ' match no band and keep a charge of 0.
        If GenAnnuity >= 100 And GenAnnuity < 24000 Then
            dCharge = 0
        ElseIf GenAnnuity >= 24000 And GenAnnuity < 48000 Then
            dCharge = 0.004
        ElseIf GenAnnuity >= 48000 And GenAnnuity < 120000 Then
            dCharge = 0.006
        ElseIf GenAnnuity >= 120000 Then
            dCharge = 0.007
        End If
        dCharge = 1 - dCharge
        ' The factor is reduced by the charge and the annuity is recalculated. Continuing the
        ' example, 50000 falls in the 0.006 band, so 500000 × 1000 / (10000 × 0.994) = 50301.8,
        ' which rounds to 50302.
        dFactor = Double.Parse(CStr(purchaseprice)) * 1000 / (dFactor * dCharge)
        If Math.Round(dFactor) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            Calculation_Annuaty = 0
        Else
            GenAnnuity = Math.Round(dFactor / GenderFactor, 0)
            Calculation_Annuaty = GenAnnuity
        End If

        objParameterToRead = Nothing
        Return Calculation_Annuaty
    End Function
    ''' <summary>
    ''' Returns the spouse's year of birth minus the applicant's for gender 1, and the reverse
    ''' otherwise, less one when the later-born's birthday falls earlier in the year.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        Dim iAgeDiff As Integer
        Dim m1, d1, m2, d2 As Integer
        If iGender = 1 Then
            iAgeDiff = SpouseDOB.Year - appdob.Year
            m1 = appdob.Month
            d1 = appdob.Day
            m2 = SpouseDOB.Month
            d2 = SpouseDOB.Day
        Else
            iAgeDiff = appdob.Year - SpouseDOB.Year
            m1 = SpouseDOB.Month
            d1 = SpouseDOB.Day
            m2 = appdob.Month
            d2 = appdob.Day
        End If

        ' A negative year gap is returned without adjustment. For gender 1, an applicant born in
        ' June 1977 and a spouse born in March 1980 give 3 - 1 = 2.
        If iAgeDiff >= 0 Then
            If m1 > m2 Then
                iAgeDiff -= 1
            ElseIf m1 < m2 Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf d1 > d2 Then
                iAgeDiff -= 1
            ElseIf d1 < d2 Then
                ' The later birthday falls later in the month, so the year gap stands.
            End If
        End If
        Return iAgeDiff
    End Function
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim mByte As Integer
        'ensure that only numbers would be able to enter
        mByte = Asc(e.KeyChar)
        ' When Common.onlynumber returns True, the key is marked handled and is not entered into
        ' the box.
        e.Handled = Common.onlynumber(mByte)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. Otherwise, the PAN, Form 60 and NRI boxes are
    ''' enabled only when the first pay mode (index 0) is chosen and the total is at least 45000. In
    ''' any other case they are disabled and their flags cleared, so 44999 clears them.
    ''' </summary>
    Public Sub Enable_PAn()
        ''Enable Pan and Form 60 Check BOx based on condition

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

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' PAN, Form 60 and the NRI declaration are kept mutually exclusive: turning one on clears
        ' the other two flags, and turning one off changes nothing.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' This is the handler that is wired to cmbSalesChannel. It refills the planned-age list
        ' and does not call Set_AnnualPremium.
        Fill_PlannedAge()

    End Sub

    Private Sub cmbPlannedAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPlannedAge.SelectedIndexChanged
        ' The term is the planned age minus the current age, so 60 with an age of 35 gives 25. An
        ' empty selection sets the term to the age itself. The modal premium is then recalculated.
        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = Integer.Parse(cmbPlannedAge.Text) - Age
        End If
        Calculate_modal_prem()
    End Sub

    Private Sub RDModal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        ' When the modal-premium mode is chosen after load, the income box is locked and reset to
        ' 0, and the premium is reset to 50000.
        If LoadComplete Then
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnualIncome.Enabled = False
                txtAnnualIncome.Text = 0
                txtPODModalPremium.Text = 50000
            End If
        End If
    End Sub

    Private Sub chkAnnualincome_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
        If LoadComplete Then
            ' When the income mode is chosen, the income box is set to 50000 and the premium box
            ' is locked but keeps its current value.
            If chkAnnualincome.Checked = True Then
                txtAnnualIncome.Enabled = True
                txtPODModalPremium.Enabled = False
                txtAnnualIncome.Text = 50000
            End If
        End If
    End Sub
  
    ''' <summary>
    ''' This handler covers both the income and the sum-assured boxes, so both accept only keys that
    ''' Common.onlynumber allows.
    ''' </summary>
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress, txtPODSumAssured.KeyPress
        Dim mByte As Integer
        'ensure that only numbers would be able to enter
        mByte = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(mByte)
    End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim mByte As Integer
        'ensure that only numbers would be able to enter
        mByte = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(mByte)
    End Sub

    Private Sub txtAnnualIncome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        If LoadComplete Then
            ' An empty income becomes "0", which raises this handler again and then sets the sum
            ' assured to 0. Otherwise the sum assured is ten times the income, so 50000 gives
            ' 500000. Non-numeric text makes Convert.ToInt64 throw.
            If String.Equals(txtAnnualIncome.Text, String.Empty) Then
                txtAnnualIncome.Text = 0
            Else
                txtPODSumAssured.Text = Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * 10)
            End If
        End If
    End Sub

    Private Sub CmbPPT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPT.SelectedIndexChanged
        Calculate_modal_prem()

    End Sub

    Private Sub txtPODModalPremium_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' An empty premium is replaced with "0". Any other text is passed through Double.Parse, so
        ' "050000" becomes "50000"; the normalized string parses back to itself, so a re-entered
        ' pass writes the same text.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            txtPODModalPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ' dSumAssured is refreshed from the sum-assured box on every non-empty premium edit,
            ' and relies on implicit conversion of that text.
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub

    Private Sub txtAnnualIncome_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

 
End Class
