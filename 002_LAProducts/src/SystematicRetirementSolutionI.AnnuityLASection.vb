' Drives the annuity-plan product form: its event handlers react to premium, income,
' sales-channel, planned-age, spouse-date and life-assured (LA) section changes, and keep the
' premium, term and sum-assured boxes in step with each other. Two edit paths meet in the modal
' premium box: the annual-income box fills it as income times Prem_factor, and any change to it
' rewrites the sum assured at ten times the premium. LA-section edits are pushed through Common to
' every product, and UpdateLASection pulls them back in read-only form. Calculation_Annuaty turns
' a purchase price into a yearly annuity using age-indexed factor tables, with getAgeDifference
' supplying the couple's age gap.
Imports System
Imports System.Data
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Object
Imports Microsoft.Office.Interop

Partial Public Class SystematicRetirementSolutionI
    Inherits Product

    ''' <summary>
    ''' CalculateComboPremium runs before the premium box is read. Convert.ToInt64 on a string needs
    ''' a whole number, so the text must hold no decimal part.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtPODModalPremium.Text), "Yearly", Convert.ToInt64(txtPODModalPremium.Text))
    End Sub


    ''' <summary>
    ''' Parses a fixed embedded XML response into a DataSet. ReadXml in Auto mode infers the schema,
    ''' so each repeating or nested element becomes its own table, linked to its parent by a
    ''' relation.
    ''' </summary>
    Function create_dataSet() As DataSet
        Dim strtest As String = "<EBIResponse><FirstName>Sample</FirstName><LastName></LastName><DateOfBirth>1977-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>SINGLE</MaritalStatus><Staff>False</Staff><Age>30</Age><SpouseAge>25</SpouseAge><AgeProof>0</AgeProof><ComboDetails><ComboInvestmentReturn><PolicyYear>1</PolicyYear><Age>35</Age><AnnualPremium>78144</AnnualPremium><DeathBenefit6>853633</DeathBenefit6><DeathBenefit10>856472</DeathBenefit10><DeathBenefit_IA6>0</DeathBenefit_IA6><DeathBenefit_IA10>0</DeathBenefit_IA10><FundValue6>72193</FundValue6><FundValue10>75032</FundValue10><ATF6>0</ATF6><ATF10>0</ATF10><AnnualIncome6>0</AnnualIncome6><AnnualIncome10>0</AnnualIncome10></ComboInvestmentReturn></ComboDetails><Illustration><InvestmentReturn><Year>1</Year><Age>35</Age><AnnualPremium>78144</AnnualPremium><PremiumAllocationCharge>2344</PremiumAllocationCharge><PolicyAdminCharge>4407</PolicyAdminCharge><AmountForInvestment>75800</AmountForInvestment><Topup>0</Topup><Commission>0</Commission><MortalityCharge6>1368</MortalityCharge6><ServiceTax6>1127</ServiceTax6><GuaranteeCharge6>0</GuaranteeCharge6><FMC6>996</FMC6><FundBeforeFMC6>73189</FundBeforeFMC6><TotalCharge6>0</TotalCharge6><FundValue6>72193</FundValue6><ATF6>0</ATF6><SurrenderValue6>0</SurrenderValue6><DeathBenefit6>853633</DeathBenefit6><MortalityCharge10>1368</MortalityCharge10><ServiceTax10>1129</ServiceTax10><GuaranteeCharge10>0</GuaranteeCharge10><FMC10>1017</FMC10><FundBeforeFMC10>76049</FundBeforeFMC10><TotalCharge10>0</TotalCharge10><FundValue10>75032</FundValue10><ATF10>0</ATF10><SurrenderValue10>0</SurrenderValue10><DeathBenefit10>856472</DeathBenefit10></InvestmentReturn></Illustration><AnnuityDetails><Age>45</Age><SpouseAge>40</SpouseAge><ModeOfPayment>Yearly</ModeOfPayment><AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption><Annuity10><PurchasePrice>661212</PurchasePrice><ServiceTax>19836</ServiceTax><EduCess>595</EduCess><ServiceTaxAndEduCess>20431</ServiceTaxAndEduCess><AnnuityAmount>49004</AnnuityAmount></Annuity10><Annuity6><PurchasePrice>485344</PurchasePrice><ServiceTax>14560</ServiceTax><EduCess>437</EduCess><ServiceTaxAndEduCess>14997</ServiceTaxAndEduCess><AnnuityAmount>35898</AnnuityAmount></Annuity6></AnnuityDetails><PremiumSummary><ProductType>ULIP</ProductType><ProductName>WealthBuilderII</ProductName><StoryCode>AP</StoryCode><StoryName>Contoso Life Systematic Retirement Solution</StoryName><ProductCode>U91</ProductCode><ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>78144</AnnualPremium><Term>10</Term><DeathBenefit>781440</DeathBenefit><PremiumInstallmentWithTax>0</PremiumInstallmentWithTax><TotalFirstPremium>0</TotalFirstPremium>" & vbTab & "<TargetFundATP>Bluechip</TargetFundATP><ATPTransferDate>1</ATPTransferDate><ATPAmount>6512</ATPAmount><PremiumPaymentTerm>5</PremiumPaymentTerm><SalesChannel>0</SalesChannel><PortfolioStrategy>Fixed</PortfolioStrategy><Yield6>3.73</Yield6><Yield10>7.68</Yield10><AnnuityScene6>485344</AnnuityScene6><AnnuityScene10>661212</AnnuityScene10><FundAllocations><Fund><Name>Income</Name><Value>100</Value></Fund></FundAllocations></PremiumSummary><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        Dim xmlFile As XmlTextReader
        Dim DS As DataSet
        xmlFile = New XmlTextReader(New System.IO.StringReader(strtest.Trim))
        DS = New DataSet()
        ' Building an XML to build the dataset.
        DS.ReadXml(xmlFile, XmlReadMode.Auto)


        ' Setting the function name and then returning DS gives the caller the same object either
        ' way.
        create_dataSet = DS
        Return DS
    End Function

    ''' <summary>
    ''' Turns a per-installment premium into a yearly total: frequency 0 keeps it as is, 1 doubles
    ''' it, and any other value multiplies by 12. For example, 5000 at frequency 2 gives 60000.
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

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Dim intAnswer As Integer
        ' Marks this run as a single-product illustration rather than a combo.
        Product.Combo = False


        'Test for modal premium
        Dim intModPrem As Integer
        ' This is the remainder below the nearest hundred. For example, 50250 gives 50.
        intModPrem = Double.Parse(txtPODModalPremium.Text) Mod 100

        ' intMinAP is set to 50000 by Set_AnnualPremium, so rounding is offered only above that
        ' amount.
        If Double.Parse(txtPODModalPremium.Text) > intMinAP Then
            If intModPrem > 0 Then


                ' The offered value drops the remainder and adds 1000. For example, 50250 becomes
                ' 50250 - 50 + 1000 = 51200.
                intAnswer = MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - intModPrem + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel)

                If intAnswer = Windows.Forms.DialogResult.OK Then
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - intModPrem + 1000
                Else
                    ' Cancel only moves focus back to the box; the validation and generation below
                    ' still run with the unrounded value.
                    txtPODModalPremium.Focus()
                End If

            End If
        End If

        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Returns True after emptying the GSIP table. It returns False, without rethrowing, if the
    ''' delete raises any exception.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ClearGSIP = True
        ' The statement array has two slots, and only the first one is filled.
        Dim StrForError(1) As String
        Try
            ' Remove existing output data before generating EBI 
            StrForError(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(StrForError)

        Catch exc As Exception
            ClearGSIP = False

        End Try
    End Function


    ''' <summary>
    ''' Gathers every broken rule into one semicolon-separated message, so an empty string means the
    ''' inputs passed. blnValid is never returned; it only decides whether the per-term premium
    ''' minimums below are checked.
    ''' </summary>
    Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strbldError As New System.Text.StringBuilder("")
        Dim blnValid As Boolean = True

        ' Only two term pairs are accepted: 7 years of premiums with a 15-year term, or 10 years
        ' with a 20-year term.
        If Not (objTradInput.PremiumPaymentTerm = 7 Or objTradInput.PremiumPaymentTerm = 10) Then
            strbldError.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnValid = False
        End If


        If objTradInput.PremiumPaymentTerm = 7 And Not objTradInput.Term = 15 Then

            blnValid = False
            strbldError.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And Not objTradInput.Term = 20 Then
            blnValid = False
            strbldError.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")

        ElseIf Not (objTradInput.Term = 20 Or objTradInput.Term = 15) Then
            blnValid = False
            strbldError.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            blnValid = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            blnValid = True


        End If


        ' Age must lie between 0 and 60 inclusive. Within that range, age plus term must reach at
        ' least 18; for example, age 0 with a 15-year term fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then

            If objTradInput.Age + objTradInput.Term < 18 Then
                blnValid = False
                strbldError.Append("Maturity age cannot be less then 18; ")

            End If

        Else
            blnValid = False
            strbldError.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            blnValid = False
            strbldError.Append("Annual Premium cannot be less then 12000; ")
        End If


        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnValid Then
            blnValid = False
            strbldError.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnValid Then
            blnValid = False
            strbldError.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term exactly. For
        ' example, 12000 × 10 needs 120000.
        If Not (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm = objTradInput.DeathBenefit) Then
            blnValid = False
            strbldError.Append("Invalid Death Benefit; ")
        End If

        Return strbldError.ToString
    End Function


    ''' <summary>
    ''' Clears Common.blnSetData before rereading the LA fields, then has the product form copy the
    ''' LA data into every other product. Each LA control's change handler below routes through
    ''' here.
    ''' </summary>
    Private Sub ChangeInLASection()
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
    ''' Copies the shared LA values from Common into this product and disables each control, so the
    ''' section is shown read-only here. Assigning a SelectedIndex that differs from the current one
    ''' raises SelectedIndexChanged, which routes back through ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()

        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        'Set the Address proof in combobox
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        'set the identity proof
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False

        'set the income proof
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False

        'Set the Checkbox EBI Signed
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        'PinCode
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        'nomination
        IsNomPropAppointee = Common.blnNominee

        chkLANomProposerAppointee.Enabled = False

    End Sub
    Public Overrides Sub PopulateUpfront()

        ' Does nothing until both the form and the product loader report completion, which keeps
        ' load-time control events from validating half-filled inputs.
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub
    Private Function AllocateUpfrontValues()

    End Function

    Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        strSalesChannel = cmbSalesChannel.Text
        Set_AnnualPremium()

    End Sub
    Sub Set_AnnualPremium()
        ' This is the threshold above which btnGenerateEBI_Click offers to round the modal
        ' premium.
        intMinAP = 50000
        strSalesChannel = cmbSalesChannel.Text

    End Sub
    Public Overrides Sub MaritalChange()

        ' The spouse date-of-birth and age controls are visible only for a married status, matched
        ' case-insensitively.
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

        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged

        Dim strDate As String
        Dim strPremCalcAge As Integer
        ' Ignores the index changes raised while the combos are being filled during load.
        If LoadComplete = False Then Exit Sub

        ' Rejects a day that the chosen month does not have. For example, 30 in month 2 of 2001
        ' fails because DaysInMonth returns 28.
        If DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text)) < Int32.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built month/day/year and parsed with the invariant culture.
            strDate = cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text

            strPremCalcAge = Common.ageCalculation_IA(DateTime.Parse(strDate, System.Globalization.CultureInfo.InvariantCulture))

            txtPODSpouseAge.Text = strPremCalcAge.ToString

            ' A new spouse age feeds the upfront recalculation.
            PopulateUpfront()
        End If

    End Sub

    ''' <summary>
    ''' Returns the annuity per installment for a purchase price at the vesting point, which is the
    ''' current age plus EbiInput_term. It returns 0 when the spouse date is incomplete, when the
    ''' main age is below iMinAge, or when the result is below the table minimum.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double

        Dim InputData_DOB, InputData_DOB_Spouse As Date
        Dim LTI, Annuity, Total_annuity_pym As Double
        Dim intAgeMain, int_Age_diff, intAgeSpouse, int_qte, int_LTI_Hash_key As Integer
        Dim LTI_Mode As Integer
        objParameterToRead = New EBIParameters()
        int_Age_diff = 0
        Dim Int_Gender_Flag As Integer
        Dim str_app_dob As Date
        LTI_Mode = 1
        ' The mode string is fixed to Yearly, so LTI_Mode always ends as 1 and the final division
        ' leaves the annual amount unchanged.
        Select Case Trim("Yearly")
            Case "Yearly"
                LTI_Mode = 1
            Case "Half-Yearly"
                LTI_Mode = 2
            Case "Quarterly"
                LTI_Mode = 4
            Case "Monthly"
                LTI_Mode = 12
        End Select
        If Gender.ToUpper = "FEMALE" Then
            Int_Gender_Flag = 2
        Else
            Int_Gender_Flag = 1
        End If
        ' For a married applicant the age gap is computed from the two birth dates. Otherwise a
        ' gap of 5 years is assumed, which matches the five-year-younger spouse age used below.
        If UCase(MaritalStatus) = "MARRIED" Then
            If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then

                InputData_DOB = Date.Parse(DateOfBirth)
                Dim strDate As String
                strDate = cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text


                str_app_dob = Date.Parse(strDate, System.Globalization.CultureInfo.InvariantCulture)

                If Int_Gender_Flag = 1 Then
                    int_Age_diff = Me.getAgeDifference((InputData_DOB), str_app_dob, Int_Gender_Flag)
                Else
                    int_Age_diff = Me.getAgeDifference(InputData_DOB, str_app_dob, Int_Gender_Flag)
                End If
                On Error GoTo 0
            Else
                ' LTI has not been assigned at this point, so an incomplete spouse date returns 0.
                Return LTI
            End If
        Else
            int_Age_diff = 5
        End If
        intAgeMain = Age + EbiInput_term
        If UCase(MaritalStatus) = "MARRIED" Then
            ' The month/day/year string is parsed with the invariant culture.
            InputData_DOB_Spouse = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
            intAgeSpouse = Common.ageCalculation_IA(InputData_DOB_Spouse) + EbiInput_term
        Else
            intAgeSpouse = Age + EbiInput_term - 5
        End If

        ' For a female applicant the two vesting ages are swapped and the flag is reset to 1. From
        ' then on, the main-life branches below always read the partner's vesting age.
        If Int_Gender_Flag = 2 Then

            Dim int_temp As Integer
            int_temp = intAgeMain
            intAgeMain = intAgeSpouse
            intAgeSpouse = int_temp
            Int_Gender_Flag = 1
        End If
        If Int_Gender_Flag = 1 And intAgeMain < iMinAge Then
            Calculation_Annuaty = 0
            Exit Function

        End If
        If Int_Gender_Flag = 2 And intAgeSpouse < iMinAge Then
            Calculation_Annuaty = 0
            Exit Function
        End If

        If Int_Gender_Flag = 2 Then
            int_qte = intAgeSpouse - 20
        Else
            ' The table row is the vesting age less 20. For example, age 35 with a 20-year term
            ' gives 55, which is row 35.
            int_qte = intAgeMain - 20
        End If

        ' The age gap chooses the table column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10 gives
        ' 7, and over 10 gives 9. An unmarried applicant, with an assumed gap of 5, always uses
        ' column 5.
        If int_Age_diff <= 0 Then
            int_LTI_Hash_key = 3
        End If

        If int_Age_diff > 0 And int_Age_diff <= 5 Then
            int_LTI_Hash_key = 5
        End If

        If int_Age_diff > 5 And int_Age_diff <= 10 Then
            int_LTI_Hash_key = 7
        End If

        If int_Age_diff > 10 Then
            int_LTI_Hash_key = 9
        End If

        'get the Modal Annuity factor 
        Select Case Trim("Yearly")
            Case "Monthly"
                LTI = objParameterToRead.getValueForDArray("LTI_Monthly_12", int_qte, int_LTI_Hash_key)
            Case "Half-Yearly"
                LTI = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", int_qte, int_LTI_Hash_key)
            Case "Quarterly"
                LTI = objParameterToRead.getValueForDArray("LTI_Quarterly_12", int_qte, int_LTI_Hash_key)
            Case "Yearly"
                LTI = objParameterToRead.getValueForDArray("LTI_Yearly_12", int_qte, int_LTI_Hash_key)
        End Select

        ' This first pass gives the annuity before any bonus and is used only to pick the bonus
        ' tier.
        total_annuity_pym = Math.Round((Double.Parse(CStr(purchaseprice)) / LTI) * 1000)

        ' Addition of Bonus percentage
        Dim dBonusPer As Double
        ' A first-pass amount below 100 matches no tier, so dBonusPer keeps its default of 0.
        If total_annuity_pym >= 100 And total_annuity_pym < 24000 Then
            dBonusPer = 0

        ElseIf total_annuity_pym >= 24000 And total_annuity_pym < 48000 Then
            dBonusPer = 0.004

        ElseIf total_annuity_pym >= 48000 And total_annuity_pym < 120000 Then

            dBonusPer = 0.006


        ElseIf total_annuity_pym >= 120000 Then
            dBonusPer = 0.007

        End If

        ' The tier rate is turned into a divisor factor: for example, the 0.006 tier gives 0.994.
        ' Dividing by it raises the annuity by about 0.6%.
        dBonusPer = 1 - dBonusPer

        ' LTI is reused here to hold the bonus-adjusted annual annuity. With a price of 661212 and
        ' a factor of 12500, the first pass gives 52897, which falls in the 0.006 tier; 661212000
        ' / (12500 × 0.994) then gives about 53216.
        LTI = (Double.Parse(CStr(purchaseprice)) * 1000) / (LTI * dBonusPer)


        If Math.Round(LTI) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)

            Calculation_Annuaty = 0
        Else
            Annuity = Math.Round(LTI / LTI_Mode, 0)
            Calculation_Annuaty = Annuity
        End If
        objParameterToRead = Nothing

    End Function
    ''' <summary>
    ''' Returns the couple's age gap in whole years. For iGender 1 it counts how much younger the
    ''' spouse is; otherwise it counts how much younger the applicant is. In each case, one year is
    ''' taken off when the older person's birthday falls later in the calendar year than the younger
    ''' person's.
    ''' </summary>
    Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer


        Dim SpouseDay, SpouseMonth, SpouseYear As Integer
        Dim AppDay, AppMonth, AppYear, Age_diff As Integer

        ' In this branch the variables named Spouse hold the applicant's month and day, and the
        ' App variables hold the spouse's. For example, applicant 15/06/1977 and spouse 10/03/1982
        ' give 5, and then 4 because month 6 comes after month 3.
        If iGender = 1 Then
            Age_diff = SpouseDOB.Year - appdob.Year
            SpouseMonth = appdob.Month
            SpouseDay = appdob.Day

            AppMonth = SpouseDOB.Month
            AppDay = SpouseDOB.Day

        Else
            Age_diff = appdob.Year - SpouseDOB.Year
            SpouseMonth = SpouseDOB.Month
            SpouseDay = SpouseDOB.Day

            AppMonth = appdob.Month
            AppDay = appdob.Day

        End If

        ' A negative gap is returned without any birthday adjustment.
        If Age_diff >= 0 Then
            If SpouseMonth > AppMonth Then
                Age_diff = Age_diff - 1
            ElseIf SpouseMonth < AppMonth Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf SpouseDay > AppDay Then
                Age_diff = Age_diff - 1

            ElseIf SpouseDay < AppDay Then
                ' The later birthday falls later in the month, so the year gap stands.
            End If
        End If
        Return Age_diff
    End Function

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Setting Handled to the result of onlynumber drops any keystroke that it flags, so it
        ' never reaches the box.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    Public Sub Enable_PAn()
        ' Nothing changes while the first-premium total is blank.
        If TotalFPD <> "" Then
            ' The PAN, Form 60 and NRI declarations are offered only for the first payment mode
            ' with a total of 45000 or more. Otherwise all three are disabled and cleared, so no
            ' stale choice remains.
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
    ''' <summary>
    ''' This handler and the two after it make the three declarations mutually exclusive: ticking
    ''' one clears the other two.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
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

    Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        Fill_PlannedAge()
    End Sub
    Private Sub cmbPlannedAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPlannedAge.SelectedIndexChanged

        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            ' The term runs up to the planned age. For example, planned age 60 at age 35 gives 25.
            ' A blank planned age puts the current age into the term box instead.
            txtPODTerm.Text = Int32.Parse(cmbPlannedAge.Text) - Age
        End If
        Calculate_modal_prem()
    End Sub

    Private Sub RDModal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        If LoadComplete = True Then
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnualIncome.Enabled = False
                ' Setting the income to 0 first raises the income TextChanged handler, which
                ' writes 0 × Prem_factor into the premium. The next line then overwrites that with
                ' the 50000 default, so these two lines must stay in this order.
                txtAnnualIncome.Text = 0
                txtPODModalPremium.Text = 50000

            End If
        End If
    End Sub

    Private Sub chkAnnualincome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
        If LoadComplete = True Then
            If chkAnnualincome.Checked = True Then

                txtAnnualIncome.Enabled = True
                txtPODModalPremium.Enabled = False
                ' Assigning the income raises txtAnnualIncome_TextChanged, which fills the premium
                ' box from this default.
                txtAnnualIncome.Text = 200000
            End If
        End If

    End Sub
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Private Sub txtAnnualIncome_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        ' The premium is the income times Prem_factor, converted to a whole number. Writing it
        ' raises the premium TextChanged handler, which in turn recomputes the sum assured.
        txtPODModalPremium.Text = Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * Prem_factor)

    End Sub

    Private Sub CmbPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPT.SelectedIndexChanged

        Calculate_modal_prem()

    End Sub

    Private Sub txtPODModalPremium_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' An emptied box is reset to 0. That assignment raises this handler again, and the second
        ' pass takes the non-empty branch.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else

            ' Reparsing normalizes the text, for example turning 050000 into 50000, before the sum
            ' assured is derived from it.
            txtPODModalPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            If Age < 45 Then
                ' Both age branches set the sum assured to ten times the premium. For example,
                ' 50000 gives 500000, which is then stored in dSumAssured.
                txtPODSumAssured.Text = txtPODModalPremium.Text * 10
            Else
                txtPODSumAssured.Text = txtPODModalPremium.Text * 10
            End If
            dSumAssured = txtPODSumAssured.Text
        End If

    End Sub

    Private Sub txtAnnualIncome_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
