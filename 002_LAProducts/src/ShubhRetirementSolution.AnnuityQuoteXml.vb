' Builds an annuity quote and the data for a two-part retirement product from the form's fields.
' Calculation_Annuaty turns the two lives' age gap and the maturity age into a row and column of
' an EBIParameters rate table, applies a size discount and checks a minimum annuity.
' WriteApplicantData and WriteProductData fill the Application, applicant, products and decision
' tables of a DataSet. LoadDataonProduct reloads saved product details into the controls from an
' OleDb database, and InsertApplicantData saves two product rows. The writers and savers all take
' half of txtModalPremium as each part's premium.
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class ShubhRetirementSolution
    Inherits Product

#Region "Business Rules"

    ''' <summary>
    ''' Returns the annuity per payment, rounded to a whole number, or 0 when the spouse's birth
    ''' date is incomplete, the maturity age is below iMinAge or the result is below the
    ''' LTI_MinAnnuity minimum. The age gap picks the table column (Counter), the maturity age less
    ''' 20 picks the row (VestedPeriod2), and the table value is the divisor that turns the purchase
    ''' price into the annuity.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal Term As Integer) As Double

        ' objParameterToRead is a class field; it is cleared only at the end, so the early returns
        ' leave it set.
        objParameterToRead = New EBIParameters

        Dim InitAnnuity As Double
        Dim Percentage As Double
        Dim VestedPeriod As Integer
        Dim PriceFactor As Double
        Dim AnnuityValue As Double
        Dim MinAnnuity As Double
        Dim Annuity_Final As Double
        Dim MinAnnuityCheck As Double
        Dim Counter As Integer
        Dim VestedPeriod2 As Integer
        Dim AnnualFrequency As Integer
        Dim temp As Integer
        Dim MaturityAgeParam As Integer
        Dim EntryAge As Integer
        Dim temp2 As Integer
        Dim Life1_FirstDOBDate As Date
        Dim Life2_FirstDOBDate As Date
        Dim static_Age As Integer = 1

        ' strFrequency is the constant "Yearly", so AnnualFrequency is always 1 and the final
        ' division leaves the annual value unchanged.
        Dim strFrequency As String = Trim("Yearly")
        Select Case strFrequency
            Case "Yearly"
                AnnualFrequency = 1
            Case "Half-Yearly"
                AnnualFrequency = 2
            Case "Quarterly"
                AnnualFrequency = 4
            Case "Monthly"
                AnnualFrequency = 12

        End Select

        ' EntryAge 2 marks a female applicant. The swap below resets it to 1, so from then on it
        ' only ever holds 1.
        If Gender.ToUpper = "FEMALE" Then
            EntryAge = 2
        Else
            EntryAge = 1
        End If

        If UCase(MaritalStatus) = "MARRIED" Then
            ' A married applicant needs all three spouse date combos filled; otherwise
            ' Annuity_Final still holds its default 0 and that is returned.
            If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then
                Life1_FirstDOBDate = CDate(DateOfBirth)
                ' The spouse's date is assembled as month/day/year and parsed with the invariant
                ' culture, so it does not depend on the machine's regional date order.
                Dim Life2_DOBstring As String = cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text
                Life2_FirstDOBDate = DateTime.Parse(Life2_DOBstring, System.Globalization.CultureInfo.InvariantCulture)
                If EntryAge = 1 Then
                    static_Age = getAgeDifference(Life1_FirstDOBDate, Life2_FirstDOBDate, EntryAge)
                Else
                    static_Age = getAgeDifference(Life1_FirstDOBDate, Life2_FirstDOBDate, EntryAge)
                End If
                On Error GoTo 0
            Else
                Return Annuity_Final
            End If
        Else
            ' A single applicant is given a fixed gap of 5, which falls in the Counter 5 band.
            static_Age = 5
        End If

        MaturityAgeParam = Age + Term

        If UCase(MaritalStatus) = "MARRIED" Then

            ' The second life's maturity age is the spouse's age plus the term. For a single
            ' applicant it is the applicant's maturity age less 5, matching the fixed gap above.
            Dim lif2_static_Age As Integer = ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)) + Term
            temp2 = lif2_static_Age
        Else
            temp2 = Age + Term - 5
        End If
        ' For a female applicant the two maturity ages are swapped, so MaturityAgeParam then holds
        ' the spouse's. Example: applicant aged 55, spouse aged 58, term 10 gives MaturityAgeParam
        ' 68 and temp2 65.
        If EntryAge = 2 Then
            temp = MaturityAgeParam
            MaturityAgeParam = temp2
            temp2 = temp
            EntryAge = 1
        End If
        ' Because EntryAge is 1 here, this is the only age gate that can fire, and the next
        ' EntryAge 2 checks do not apply.
        If EntryAge = 1 And MaturityAgeParam < iMinAge Then
            InitAnnuity = 0
            Return Annuity_Final

        End If
        If EntryAge = 2 And temp2 + 4 < iMinAge Then
            InitAnnuity = 0
            Return Annuity_Final

        End If
        If EntryAge = 2 Then
            VestedPeriod2 = temp2 - 20
        Else
            ' Example: Age 60 and Term 10 give MaturityAgeParam 70, so VestedPeriod2 is 50.
            VestedPeriod2 = MaturityAgeParam - 20
        End If
        ' The age gap falls into one of four bands: 0 or less gives column 3, 1 to 5 gives 5, 6 to
        ' 10 gives 7, and above 10 gives 9. Example: a gap of 7 gives Counter 7.
        If static_Age <= 0 Then
            Counter = 3
        End If
        If static_Age > 0 And static_Age <= 5 Then
            Counter = 5
        End If
        If static_Age > 5 And static_Age <= 10 Then
            Counter = 7
        End If
        If static_Age > 10 Then
            Counter = 9
        End If

        ' The Select tests the constant "Yearly", so the rate always comes from LTI_Yearly_12.
        Select Case "Yearly"
            Case "Monthly"
                InitAnnuity = objParameterToRead.getValueForDArray("LTI_Monthly_12", VestedPeriod2, Counter)
            Case "Half-Yearly"
                InitAnnuity = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", VestedPeriod2, Counter)
            Case "Quarterly"
                InitAnnuity = objParameterToRead.getValueForDArray("LTI_Quarterly_12", VestedPeriod2, Counter)
            Case "Yearly"
                InitAnnuity = objParameterToRead.getValueForDArray("LTI_Yearly_12", VestedPeriod2, Counter)
        End Select

        ' PriceFactor is the undiscounted annuity, used to pick the discount band. A PriceFactor
        ' below 100 matches no band, so Percentage stays 0 and no discount applies.
        PriceFactor = Math.Round(purchaseprice / InitAnnuity * 1000)
        If PriceFactor >= 100 And PriceFactor < 24000 Then
            Percentage = 0
        ElseIf PriceFactor >= 24000 And PriceFactor < 48000 Then
            Percentage = 0.004
        ElseIf PriceFactor >= 48000 And PriceFactor < 120000 Then
            Percentage = 0.006
        ElseIf PriceFactor >= 120000 Then
            Percentage = 0.007
        End If
        Percentage = 1 - Percentage
        ' Example: a price of 300000 and InitAnnuity 12000 give PriceFactor 25000, Percentage
        ' 0.996 and AnnuityValue 300000000 / 11952, about 25100.4. That is 25100 after rounding.
        AnnuityValue = purchaseprice * 1000 / (InitAnnuity * Percentage)

        MinAnnuityCheck = Math.Round(AnnuityValue)
        MinAnnuity = objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0)
        ' The minimum is checked against the rounded yearly value, before any split by frequency.
        ' A shortfall shows a message box and yields 0.
        If MinAnnuityCheck < MinAnnuity Then

            MessageBox.Show("Premium cannot be less than " & CStr(objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0)), StrProductName)
            Annuity_Final = 0
        Else
            Annuity_Final = Math.Round((AnnuityValue) / AnnualFrequency, 0)
            ' Assigning to the function name sets the same value that the Return below gives back.
            Calculation_Annuaty = Annuity_Final
        End If
        objParameterToRead = Nothing
        Return Annuity_Final


    End Function

#End Region


    ''' <summary>
    ''' Returns the modal premium only in months when a payment is due, and 0 after the
    ''' premium-paying term. Yearly pays in months 1, 13, 25 and so on, and half-yearly in months 1,
    ''' 7, 13 and so on. Monthly pays every month. The yearly and half-yearly names must match in
    ''' upper case, while MONTHLY is matched after upper-casing. Any other frequency, such as
    ''' quarterly, always gives 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        If intYear > intPPT Then
            Return 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' With iGender 1 the applicant's birth year is subtracted from the spouse's; otherwise the
    ''' spouse's is subtracted from the applicant's. A non-negative result is lowered by one year
    ''' when the later birthday falls earlier in the year. Example: applicant born 10 Mar 1980 and
    ''' spouse born 10 Jun 1985 give 5. A negative difference is returned unchanged.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer

        Dim iYearDifference As Integer
        Dim iDayAge2 As Integer
        Dim iMonthAge1 As Integer
        Dim iMonthAge2 As Integer
        Dim iDayAge1 As Integer


        If iGender = 1 Then
            iYearDifference = SpouseDOB.Year - appdob.Year
            iMonthAge1 = appdob.Month
            iDayAge1 = appdob.Day
            iMonthAge2 = SpouseDOB.Month
            iDayAge2 = SpouseDOB.Day
        Else

            iYearDifference = appdob.Year - SpouseDOB.Year
            iMonthAge1 = SpouseDOB.Month
            iDayAge1 = SpouseDOB.Day
            iMonthAge2 = appdob.Month
            iDayAge2 = appdob.Day
        End If


        ' Equal month and day match no branch, so the plain year gap is kept. Example: both born
        ' 10 Mar, in 1980 and 1985, gives 5.
        If iYearDifference >= 0 Then
            If (iMonthAge1 > iMonthAge2) Then
                iYearDifference = (iYearDifference - 1)
            ElseIf (iMonthAge1 < iMonthAge2) Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf (iDayAge1 > iDayAge2) Then
                iYearDifference = (iYearDifference - 1)
            ElseIf (iDayAge1 < iDayAge2) Then
                ' The later birthday falls later in the month, so the year gap stands.

            End If
        End If
        Return iYearDifference

    End Function

    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, which must already exist. Only
    ''' the applicant table's changes are accepted at the end.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof

        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false"; any other value, including an empty
        ' one, gives "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof

        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof

        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Me.Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' PAN takes precedence over Form 60 and then the NRI declaration. When none is set,
        ' additionalDocumentRequired is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites products row 0 as AT01. Any other ID appends an AT01 row under that
    ''' ID. Both paths then append a further AT02 row through WriteProductData1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "AT01"
            ' The sum assured is the half premium, rounded, times 7. Example: 10001 / 2 = 5000.5,
            ' which Math.Round takes to the even 5000, giving 35000. Double.Parse throws on
            ' non-numeric text, whereas the Val calls below read it as 0.
            Dim BaseSa1 As Double = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2)) * 7)
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = BaseSa1
            dt.Tables("products").Rows(0).Item("basePremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = Integer.Parse(txtTerm.Text)
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("productFPD") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("totalPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("annualPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows(0).Item("frequency") = cmbPODPaymentMode.Text
        Else
            ' A new row takes Application_Id 0 and products_Id from ProductID; rows 0 through the
            ' first branch keep their existing IDs.
            Dim drobjRow As DataRow
            drobjRow = dt.Tables("products").NewRow
            drobjRow.Item("Application_Id") = 0
            drobjRow.Item("products_Id") = ProductID
            drobjRow.Item("productCode") = strProductCode
            drobjRow.Item("productName") = StrProductName
            drobjRow.Item("productSubName") = "AT01"
            Dim BaseSa1 As Double = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2)) * 7)
            drobjRow.Item("basePlanSumAssured") = BaseSa1
            drobjRow.Item("basePremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("totalPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("totalPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("modeOfPayment") = cmbPODPaymentMode.Text
            drobjRow.Item("modeOfPaymentFPD") = PayModeFPD
            drobjRow.Item("totalFirstPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("totalFirstPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("collectedProductFPD") = TotalFPD
            drobjRow.Item("singlePremium") = ""
            drobjRow.Item("comboSeqNo") = ComboSeqNo
            drobjRow.Item("productTerm") = Integer.Parse(txtTerm.Text)
            drobjRow.Item("productMaturityAge") = Age + Integer.Parse(txtTerm.Text)
            drobjRow.Item("productVestingAge") = ""
            drobjRow.Item("modalPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("totalPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("annualPremium") = Math.Round(Val(txtModalPremium.Text) / 2)
            drobjRow.Item("frequency") = cmbPODPaymentMode.Text
            drobjRow.Item("productFPD") = Math.Round(Val(txtModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(drobjRow)
        End If

        dt.Tables("products").AcceptChanges()

        Dim BaseSa, BasePremium As Double
        BaseSa = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2)) * 7)
        BasePremium = Math.Round(Val(txtModalPremium.Text) / 2)
        ' The AT02 part is written with sum assured 0 and the same half premium as AT01.
        WriteProductData1(dt, Integer.Parse(txtTerm.Text), 0, BasePremium)
    End Sub
    ''' <summary>
    ''' Appends the AT02 product row with products_Id and comboSeqNo fixed at 1 and vesting age 0.
    ''' It then adds one blank ruleDecisions row and one blank finalProductDecision row under
    ''' products_Id 1. Each call adds new rows, so calling it twice duplicates them.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        Dim drobjRow As DataRow
        drobjRow = dt.Tables("products").NewRow
        drobjRow.Item("Application_Id") = 0
        drobjRow.Item("products_Id") = 1
        drobjRow.Item("productCode") = strProductCode
        drobjRow.Item("productName") = StrProductName
        drobjRow.Item("productSubName") = "AT02"
        drobjRow.Item("basePlanSumAssured") = SA
        drobjRow.Item("basePremium") = Prem
        drobjRow.Item("totalPremiumWOXRT") = Prem
        drobjRow.Item("totalPremiumXRT") = Prem
        drobjRow.Item("modeOfPayment") = cmbPODPaymentMode.Text
        drobjRow.Item("annualPremium") = Prem
        drobjRow.Item("modeOfPaymentFPD") = PayModeFPD
        drobjRow.Item("totalFirstPremiumWOXRT") = Prem
        drobjRow.Item("totalFirstPremiumXRT") = Prem
        drobjRow.Item("collectedProductFPD") = TotalFPD

        drobjRow.Item("comboSeqNo") = 1
        drobjRow.Item("productTerm") = term
        drobjRow.Item("productMaturityAge") = Age + term
        drobjRow.Item("productVestingAge") = 0
        drobjRow.Item("modalPremium") = Prem
        ' Only productFPD is rounded here; the other premium fields take Prem as given.
        drobjRow.Item("productFPD") = Math.Round(Prem)
        drobjRow.Item("modalPremium") = Prem
        drobjRow.Item("totalPremium") = Prem
        drobjRow.Item("annualPremium") = Prem
        drobjRow.Item("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(drobjRow)
        dt.Tables("products").AcceptChanges()


        Dim RuleRow As DataRow
        RuleRow = dt.Tables("ruleDecisions").NewRow
        RuleRow.Item("products_Id") = 1
        RuleRow.Item("ruleName") = ""
        RuleRow.Item("decision") = ""
        RuleRow.Item("comment") = ""
        RuleRow.Item("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(RuleRow)
        dt.Tables("ruleDecisions").AcceptChanges()


        Dim FinalDecisionRow As DataRow
        FinalDecisionRow = dt.Tables("finalProductDecision").NewRow
        FinalDecisionRow.Item("products_Id") = 1
        FinalDecisionRow.Item("ruleName") = ""
        FinalDecisionRow.Item("decision") = ""
        FinalDecisionRow.Item("comment") = ""
        FinalDecisionRow.Item("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(FinalDecisionRow)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Reads every PQS_LA_PRODUCT_DETAILS row for the application number into the form controls and
    ''' fields. With several rows, the last one read wins.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim DBConnection As OleDbConnection
        Dim DBCommand As OleDbCommand
        Dim DBReader As OleDbDataReader = Nothing

        DBConnection = New OleDbConnection
        DBCommand = New OleDbCommand

        DBConnection.ConnectionString = ConnectionString
        ' The connection opens before the Try, so a failure to open skips the Finally block.
        DBConnection.Open()
        Try
        DBCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds the ? placeholders by position, so the parameter's name does not matter. A
        ' Nothing application number is sent as an empty string.
        DBCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        DBCommand.Connection = DBConnection
        DBReader = DBCommand.ExecuteReader
        While DBReader.Read
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(DBReader("MODEOFPAYMENT").ToString, cmbPODPaymentMode)

            txtModalPremium.Text = DBReader("TOTAL_FIRST_PREMIUM")
            AppNo = DBReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(DBReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(DBReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(DBReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = DBReader("MICR_CODE")
            PinCode = DBReader("PIN_CODE")
            TotalFPD = DBReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(DBReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only for the exact text "Submitted".
            IsSignedBI = IIf(DBReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(DBReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(DBReader("NOM_AP").ToString = "Submitted", True, False)
        End While

        Finally
        ' The reader is closed first, then the command is disposed and the connection closed, so
        ' each step runs whatever the loop did.
        If DBReader IsNot Nothing Then DBReader.Close()
        DBCommand.Dispose()
        DBConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' ProdCount is reset and two product rows are saved, both with term 15 and half the modal
    ''' premium. Row 1 is U94 with a paying term of 5 and sum assured 0. Row 2 is E05 with a paying
    ''' term of 7 and sum assured equal to the half premium times 7.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim BaseSa2, BasePremium As Double
        ProdCount = 0
        BasePremium = Math.Round(Val(txtModalPremium.Text) / 2)
        BaseSa2 = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2)) * 7)
        InsertApplicantData1(QPEorPQS, 15, 5, 0, BasePremium, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, BaseSa2, BasePremium, StrProductName, "E05", 2)

    End Sub

    ''' <summary>
    ''' Saves one part of the product (strProductCode1) as product row ProdSeq.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' The column names and values pass as parallel arrays matched by position, so both must
        ' keep the same ten entries in the same order. Prem fills the modal, annual and total
        ' first premium columns. The next argument is the text of the PAN, Form 60 or NRI
        ' checkbox, in that order of precedence, or an empty string when none is set.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"MODEOFPAYMENT", "SALESCHANNEL", "PRODUCT_CODE", "PROD_NAME", "BASEPLANSUMASSURED", "PRODUCTTERM", "PAYMENTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM"}, _
            New Object() {cmbPODPaymentMode.Text, cmbSalesChannel.Text, strProductCode1, strProd_name, SA, term, PPterm, Prem, Prem, Prem}, IIf(IsPan, ChkPan.Text, IIf(IsForm60, chkFrm60.Text, IIf(IsPanDeclarationNRI, ChkNRI.Text, ""))), Nothing)
    End Sub
End Class
