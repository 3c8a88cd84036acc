' Drives the data-entry screen of a retirement product and turns its inputs into a benefit
' illustration. Load sets fixed limits for age, maturity age, premium and riders, fills the sales
' channel, pay mode, proof and spouse birth date lists, and reloads a saved application in edit
' mode. ValidateInputData checks the premium, age and maturity limits, and the Generate button
' calls EBI_Generate only when that check passes. EBI_Generate fills two input objects, one for
' each generation call, writes a header row into empty tables cloned from create_dataSet, then
' builds a PDF and opens it. LoadComplete stays False until Load has filled the controls, so
' AgeorPCDChange does not recompute the retirement age while Load runs.
Imports System.Data.OleDb
Imports LAProducts.SharedValidationModule
Imports LAProducts.Product
Imports ILAPFADOAPI
Partial Public Class ShubhRetirementSolution
    Inherits Product




    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first so change events raised while the controls are being filled skip the
        ' retirement age update in AgeorPCDChange.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then
            UpdateLASection()
        End If
        cmbPODPaymentMode.SelectedIndex = 0 'put it before yearly auto while loading

        cmbInvesmentOption.SelectedIndex = 0

        cmbPODPaymentMode.SelectedIndex = 0
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0

        ' Fixed product limits. ValidateInputData compares Age with 35..60 and Age plus term with
        ' 45..80, and the modal premium box starts at the 48000 annual minimum.
        iMinAge = 35
        iMaxAge = 60
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        iMinAnnualPremium = 48000
        txtModalPremium.Text = iMinAnnualPremium
        Dim iCount As Integer


        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        ' Rider sum assured ceiling: 25 * 100000 = 2,500,000.
        intMaxRiderSA = 25 * 100000
        intRiderExitAge = 75

        ' The earlier SelectedIndex on this list is overwritten here, because clearing and
        ' refilling the list replaces its items.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0


        ' Spouse age bounds come from the parameter reader, which is released once Load no longer
        ' needs it.
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' Preselects today's day and month, assuming the lists hold days from 1 and months in
        ' calendar order.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1


        Dim iMinYear As Integer = (Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge)
        Dim iMaxYear As Integer = (Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge)

        ' Lists birth years from oldest to youngest. If the bounds were 18 and 60, the list would
        ' run from the current year minus 60 to the current year minus 18, and index 0 would pick
        ' the oldest spouse.
        For iCount = iMinYear To iMaxYear
            cmbPODSPYear.Items.Add(iCount)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Caps the day at the last day of the chosen month and year. Day 31 in a 30-day month
        ' drops to index 29 (day 30), and in February of a non-leap year it drops to index 27.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)






        ' Date.Parse reads this month/day/year text with the invariant culture.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString


        MaritalChange()

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton) ' for edit mode it should come from QuickQuote

        cmbPODPaymentMode.SelectedIndex = 0

        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        ' Set here because AgeorPCDChange ignores age changes until LoadComplete is True.
        ' Retirement age is the rounded age plus 15.
        txtRetirmentAge.Text = Math.Round(Age + 15)
        LoadComplete = True
        ' Edit-mode data loads after LoadComplete is True, so handlers fired by the restored
        ' values run their full logic.
        If objFrmProduct.Tag.ToString = "Edit" Then

            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub


    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The parent form refreshes its pay mode only when the delete button is hidden.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    Public Sub UpdateMode()
        ' Keeps the current position so that, after the list is rebuilt, SetPayModeIndex can map
        ' it onto the new list.
        Dim sMoneyBackTO As Short = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(sMoneyBackTO)

    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere. Upfront values are
    ''' recomputed only after Load has finished and LoadEXE is set.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then

            ' Retirement age follows the insured's age, for example age 40 gives 55.
            txtRetirmentAge.Text = Math.Round(Age + 15)
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        ' Caches the current Age into iAge each time the date of birth changes.
        iAge = Age
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If Not blnShowDeleteButton Then

            ' Records the chosen mode in BaseProdPaymentMode only when the delete button is
            ' hidden, the same condition used by the Validated handler.
            BaseProdPaymentMode = cmbPODPaymentMode.Text

        End If


    End Sub

    Public Overrides Function ValidateInputData() As Boolean


        Dim iFrequencty As Integer = 0

        ' Yearly maps to 1, Half-Yearly to 2, and any other non-empty mode to 12, so the modal
        ' premium times the frequency gives the annual premium.
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                iFrequencty = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iFrequencty = 2
            Else

                iFrequencty = 12 ' Monthly Mode

            End If
        End If
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * iFrequencty)

        ' A True result from the parent's basic check means that check failed, so validation stops
        ' here.
        If objFrmProduct.ValidateBasicInput = True Then
            Return False
        End If
        ' Both sides use integer division by the frequency. With Monthly, a modal premium of 4000
        ' gives 48000 \ 12 = 4000, which is not below 4000, so it passes. A modal premium of 3999
        ' gives 47988 \ 12 = 3999, so the message shows and the box is reset to 4000. With
        ' Half-Yearly the floor is 24000.
        If CLng(dblAnnualPremium) \ iFrequencty < iMinAnnualPremium \ iFrequencty Then
            MessageBox.Show("Modal Premium should not be less than " & Math.Round(iMinAnnualPremium \ iFrequencty), StrProductName, MessageBoxButtons.OK)
            txtModalPremium.Text = Math.Round(iMinAnnualPremium \ iFrequencty)
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        ' Maturity age is Age plus the term in the box. Age 50 with term 35 gives 85, which is
        ' above 80 and is rejected. The premium check runs before the age checks.
        If (Age + Convert.ToInt64(txtTerm.Text)) > iMaxMaturityAge Then
            MessageBox.Show("Maximum Maturity Age is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If ((Age + Convert.ToInt64(txtTerm.Text)) < iMinMaturityAge) Then
            MessageBox.Show("Minimum Maturity Age is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function
    Private Sub EDRiders()

    End Sub
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber's result becomes Handled, and a True value discards the keystroke.
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box is set back to 0 so later parsing of the text finds a number. The
        ' late-bound sender must expose Text.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Cleared so this illustration is treated as a single product rather than a combo. The
        ' check runs before generation and the wait cursor.
        Combo = False
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            ' The modal premium text is passed for both premium arguments, along with the product
            ' name and pay mode.
            InsertIntoCombo(StrProductName, txtModalPremium.Text, cmbPODPaymentMode.Text, txtModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtModalPremium.Text, cmbPODPaymentMode.Text, txtModalPremium.Text)
        End If
    End Sub

    Public Overrides Sub EBI_Generate()
        ds = New DataSet
        ' Clone copies only the table and column structure from create_dataSet, so every table
        ' starts with no rows.
        ds = create_dataSet.Clone
        Dim row As DataRow
        Dim objTradEbi_GSIP As New TradInputParameter

        ' Frequency codes for the GSIP run are 1 for Yearly, 2 for Half-Yearly, 3 for the four
        ' named monthly instruments, and 4 for any other mode. These differ from the 0/1/2 codes
        ' used for EbiInput below.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency_GSIP = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_GSIP = 2
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then

            iPremFrequency_GSIP = 3
        Else

            iPremFrequency_GSIP = 4 ' Monthly Mode

        End If


        sName_GSIP = FirstName & " " & LastName
        iage_GSIP = Age
        iTerm_GSIP = Integer.Parse(txtTerm.Text)
        iPPT_GSIP = Integer.Parse(txtPPTerm.Text)
        ' Half the modal premium is rounded, then multiplied by 7 and rounded again. A modal
        ' premium of 48000 gives 24000 and then 168000. Math.Round rounds halves to even, so 4001
        ' gives 2000.5, which rounds to 2000 and yields 14000.
        dDeathBenefit_GSIP = Math.Round((Math.Round((Double.Parse(txtModalPremium.Text) / 2))) * 7)
        dADBRSA_GSIP = 0
        dABRSA_GSIP = 0
        dCIRSA_GSIP = 0
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble
        ' The base, premium amount and annual premium all come from dSNPPremDouble, which is not
        ' computed in this method.
        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble
        dPremiumAmount_GSIP = dSNPPremDouble
        dAnnualpre_GSIP = dSNPPremDouble
        bIsLifeTime_GSIP = False
        bADBR_GSIP = False

        bCIR_GSIP = False
        ' Any gender other than male, case-insensitive, gets code 2.
        If Gender.toupper = "MALE" Then
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If

        sGender_GSIP = Gender

        objTradEbi_GSIP.Term = iTerm_GSIP
        objTradEbi_GSIP.Age = Age
        objTradEbi_GSIP.PremiumPaymentTerm = iPPT_GSIP
        objTradEbi_GSIP.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        ' Double.Parse throws on non-numeric text. The EbiInput lines below use Val, which reads
        ' leading digits instead.
        objTradEbi_GSIP.ModalPremium = Math.Round(Double.Parse(txtModalPremium.Text) / 2)
        objTradEbi_GSIP.DeathBenefit = dDeathBenefit_GSIP
        objTradEbi_GSIP.FirstName = FirstName
        objTradEbi_GSIP.LastName = LastName
        objTradEbi_GSIP.Gender = Gender
        objTradEbi_GSIP.GenderID = iGender_GSIP
        ' The GSIP illustration is generated from objTradEbi_GSIP before EbiInput is built for the
        ' second generation call.
        GenerateEBI_GSIP(objTradEbi_GSIP)
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(txtTerm.Text)
        ' The premium payment term is fixed at 5 here, while the GSIP input takes it from
        ' txtPPTerm.
        EbiInput.PremiumPaymentTerm = 5
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.ModalPremium = Math.Round(Convert.ToDouble(Val(txtModalPremium.Text)) / 2)
        EbiInput.PremiumAmount = Math.Round(Convert.ToDouble(Val(txtModalPremium.Text)) / 2)
        EbiInput.SalesChannel = cmbSalesChannel.Text
        If cmbPODPaymentMode.Text = "Yearly" Then
            EbiInput.PremiumPaymentFrequency = 0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            EbiInput.PremiumPaymentFrequency = 1
        Else
            EbiInput.PremiumPaymentFrequency = 2
        End If
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = 1
            EbiInput.GenderID = 1
            ' The title is prefixed to FirstName only in EbiInput, and that prefixed name is what
            ' the response row stores.
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = 2
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.RequiredYield = True
        ' The cloned table is empty, so the row added here is Rows(0), which the With block fills.
        row = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(row)
        With ds.Tables("EBIResponse")
            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = Gender
            .Rows(0)("MaritalStatus") = MaritalStatus
            .Rows(0)("Age") = Age
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
            .Rows(0)("ErrorCode") = "E00"
            .Rows(0)("ErrorMessage") = "Success"
        End With

        GenerateEBI()


        ' Commits the pending rows before the dataset is handed to CreatePDF.
        ds.AcceptChanges()
        Me.Cursor = Cursors.WaitCursor
        Dim fullPath As String = CreatePDF(ds)
        ' Process.Start opens the returned file with the application registered for it.
        System.Diagnostics.Process.Start(fullPath)
        Me.Cursor = Cursors.Default

    End Sub



    ''' <summary>
    ''' The empty illustration tables EBI_Generate clones and fills: one DataTable per name before
    ''' the colon, with the text columns listed after it.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        ' The dataset and its first table share the name EBIResponse.
        Dim dsEBI As New DataSet("EBIResponse")
        For Each spec As String In New String() { _
            "EBIResponse:FirstName,LastName,DateOfBirth,Gender,MaritalStatus,Age,Staff,AgeProof,ErrorCode,ErrorMessage", _
            "InvestmentReturn1:PolicyYear,Age,AnnualPremium,EstimatedRegularAdditions6,EstimatedRegularAdditions10,EstimatedMaturityAddition6,EstimatedMaturityAddition10,GuarantedDeathBenefit6,GuarantedDeathBenefit10,EstimatedSurrendervalue6,EstimatedSurrendervalue10,EstimatedLoanAvailable6,EstimatedLoanAvailable10", _
            "PremiumSummary1:ProductType,ProductName,StoryCode,StoryName,ProductCode,ModeOfPayment,AnnualPremium,BasePremium,ServiceTax,EduCess,SalesChannel,Term,DeathBenefit,MaturityAmount,PremiumInstallmentWithTax,AnnualPremiumWithTax,TotalFirstPremium,Age,PremiumPaymentTerm,EstimatedRegularAdditions6,EstimatedRegularAdditions10,EstimatedMaturityAddition6,EstimatedMaturityAddition10,EstimatedMaturityBenefit6,EstimatedMaturityBenefit10,EstimatedBenefitAtMaturity6,EstimatedBenefitAtMaturity10", _
            "InvestmentReturn2:Year,Age,AnnualPremium,CumulativeAnnualPremium,PremiumAllocationCharge,AmountForInvestment,PolicyAdminCharge,ServiceTax6,ServiceTax10,OtherCharge6,OtherCharge10,FundBeforeFMC6,FundBeforeFMC10,FMC6,FMC10,GuaranteeCharge6,GuaranteeCharge10,ATF6,ATF10,FundValue6,FundValue10,TotalAmountAtVestingScen6,TotalAmountAtVestingScen10,Guaranteed_SV6,Guaranteed_SV10,SurrenderValue6,SurrenderValue10,Guaranteed_Death_Benefit6,Guaranteed_Death_Benefit10,DeathBenefit6,DeathBenefit10,Commission", _
            "PremiumSummary2:ProductType,ProductName,ProductCode,ModeOfPayment,AnnualPremium,Term,DeathBenefit,PremiumPaymentTerm,SalesChannel,PortfolioStrategy,RGF,AnnuityOption,PensionFrequency,AnnuityYears,SpouseAge,ChildAge,Yield6,Yield10,AssuredBenefitfactor,AssuredBenefit,AnnuityScene8_8,AnnuityScene8_4,AnnuityScene4_8,AnnuityScene4_4", _
            "ComboSummary:LumSumAmt_Option1_Per8,LumSumAmt_Option1_Per4,IAPurchaseAmt_Option1_Per8,IAPurchaseAmt_Option1_Per4,Annuity_Prev_Option1_Per8,Annuity_Prev_Option1_Per4,Annuity8_Option1_Per8,Annuity8_Option1_Per4,Annuity4_Option1_Per8,Annuity4_Option1_Per4,AF80_Annuity_Prev_Option1_Per8,AF80_Annuity_Prev_Option1_Per4,AF80_Annuity8_Option1_Per8,AF80_Annuity8_Option1_Per4,AF80_Annuity4_Option1_Per8,AF80_Annuity4_Option1_Per4,Annuity_AfterDeath_Option1_Per8,Annuity_AfterDeath_Option1_Per4,Total_Benefits_Recievable_Option1,LumSumAmt_Option2_Per8,LumSumAmt_Option2_Per4,IAPurchaseAmt_Option2_Per8,IAPurchaseAmt_Option2_Per4,Annuity_Prev_Option2_Per8,Annuity_Prev_Option2_Per4,Annuity8_Option2_Per8,Annuity8_Option2_Per4,Annuity4_Option2_Per8,Annuity4_Option2_Per4,AF80_Annuity_Prev_Option2_Per8,AF80_Annuity_Prev_Option2_Per4,AF80_Annuity8_Option2_Per8,AF80_Annuity8_Option2_Per4,AF80_Annuity4_Option2_Per8,AF80_Annuity4_Option2_Per4,Annuity_AfterDeath_Option2_Per8,Annuity_AfterDeath_Option2_Per4,Total_Benefits_Recievable_Option2,SumOfAllPremium,TotalMaturityBenefit10,TotalMaturityBenefit6,SumofAssuredBenefits"}
            ' The text before the colon names the table and the comma list after it gives the
            ' column names. Columns added by name only are of String type.
            Dim parts() As String = spec.Split(":"c)
            Dim tbl As DataTable = dsEBI.Tables.Add(parts(0))
            For Each col As String In parts(1).Split(","c)
                tbl.Columns.Add(col)
            Next
        Next
        Return dsEBI
    End Function
End Class
