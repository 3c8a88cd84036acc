' Part of the LifeTimePremier product that turns quote inputs into display strings, projected fund
' values and rows of an application DataSet. ArrangeFunds reads the fund percentages in EbiInput
' and packs them into the shared Fund1 to Fund7 fields. The two top-up helpers read per-year
' values from frmtopup_PW. The two fund-value functions each project one month of growth at a 6%
' or 10% annual rate. WriteApplicantData and WriteProductData copy fields and form controls into
' the "Application", "applicant", "products" and "riders" tables, overwriting row 0 where it is
' expected to exist. The blnIsFirstRiderDataFilled field carries state between WriteProductData
' calls.
Imports LAProducts
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Windows.Forms.TabPage


Partial Public Class LifeTimePremier
    Inherits Product


    ''' <summary>
    ''' Places each fund with a positive percentage into the first empty slot, in a fixed order from
    ''' MultiCap Growth to Money Market. The label is followed by the fraction times 100. For
    ''' example, Bluechip 0.4 and Income 0.6 with all others 0 give Fund1 "Bluechip Fund :40", Fund2
    ''' "Income Fund :60" and "0" in Fund3 to Fund7.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' The slots are cleared first because the checks below treat any non-empty slot as taken,
        ' so values left from an earlier call would push funds into later slots.
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = "" : Fund6 = "" : Fund7 = ""
        If EbiInput.MultiCapGrowthPCT > 0.0# Then
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100.0#
        End If
        If EbiInput.BluechipPCT > 0.0# And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100.0#
        ElseIf EbiInput.BluechipPCT > 0.0# Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100.0#
        End If
        ' Slots fill without gaps, so for each later fund, testing the slots from lowest to
        ' highest finds the first free one. A fund can only reach slot N when the N-1 funds before
        ' it are all positive.
        If EbiInput.OpportunityPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0#
        ElseIf EbiInput.OpportunityPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0#
        ElseIf EbiInput.OpportunityPCT > 0.0# Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0#
        End If
        If EbiInput.DynamicPEPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0#
        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0#
        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0#
        ElseIf EbiInput.DynamicPEPCT > 0.0# Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0#
        End If
        If EbiInput.MultiCapBalPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0#
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0#
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0#
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0#
        ElseIf EbiInput.MultiCapBalPCT > 0.0# Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0#
        End If
        If EbiInput.IncomePCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        ElseIf EbiInput.IncomePCT > 0.0# Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100.0#
        End If
        ' Money Market is the seventh fund, so it can only land in Fund7 when all six earlier
        ' funds are positive. That means seven slots always suffice.
        If EbiInput.MoneyMarketPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        ElseIf EbiInput.MoneyMarketPCT > 0.0# Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0#
        End If
        ' Unused slots hold "0" rather than an empty string, so every slot carries a value for the
        ' quote output.
        If Len(Fund1) = 0 Then Fund1 = "0"
        If Len(Fund2) = 0 Then Fund2 = "0"
        If Len(Fund3) = 0 Then Fund3 = "0"
        If Len(Fund4) = 0 Then Fund4 = "0"
        If Len(Fund5) = 0 Then Fund5 = "0"
        If Len(Fund6) = 0 Then Fund6 = "0"
        If Len(Fund7) = 0 Then Fund7 = "0"
    End Sub

    ''' <summary>
    ''' Returns 0 when the top-up form does not exist. Otherwise it looks up the key "TopUpAmount"
    ''' &amp; YearNo, for example "TopUpAmount3" for year 3.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            Return 0
        End If
        ' When the lookup returns Nothing, execution falls out of the function and returns the
        ' Double default of 0. Double.Parse throws on text that is not numeric.
        If Not IsNothing(frmtopup_PW.GetDesiredData("TopUpAmount" & YearNo)) Then
            Return Double.Parse(frmtopup_PW.GetDesiredData("TopUpAmount" & YearNo))
        End If
    End Function

    ''' <summary>
    ''' Works like TheTopUpAmount, with keys such as "TopUpSumAssured3". It returns 0 when the form
    ''' is absent or the value is Nothing.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            Return 0
        End If
        If Not IsNothing(frmtopup_PW.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            Return Double.Parse(frmtopup_PW.GetDesiredData("TopUpSumAssured" & YearNo))
        End If
    End Function

    ''' <summary>
    ''' Adds this period's premium to last period's fund value and subtracts the policy admin,
    ''' mortality and top-up charges. It then grows the result by one month of a 6% (Low scenario)
    ''' or 10% (any other scenario) annual rate. For example, last value 1000, premium 100 and
    ''' charges 20 in the High scenario give 1080 × 1.10^(1/12) ≈ 1080 × 1.007974 ≈ 1088.61.
    ''' </summary>
    Public Function GetFundValueAsPerFMC(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, _
                                            ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, _
                                            ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, _
                                            Optional ByVal dblTopUp As Double = 0.0, Optional ByVal dblTopUpCharges As Double = 0.0, _
                                            Optional ByVal dblWithdrawl As Double = 0.0) As Double

        Dim dblCharges, dblTempFundValue, dblReturnForTheYear, dblFundValue As Double

        Try
            dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges
            dblTempFundValue = dblFundValueLastYear + dblPremiumAmount - dblCharges
            If intScenario = Common.Scenario.Low Then
                ' The twelfth root turns the annual rate into a monthly factor: 1.06^(1/12) ≈
                ' 1.004868, and 1.10^(1/12) ≈ 1.007974.
                dblReturnForTheYear = (1 + 6 / 100) ^ (1 / 12)
            Else
                dblReturnForTheYear = (1 + 10 / 100) ^ (1 / 12)
            End If

            dblFundValue = dblTempFundValue * dblReturnForTheYear

        Catch ex As Exception
            ' Any exception during the calculation yields 0 instead of propagating to the caller.
            dblFundValue = 0.0#
        End Try

        Return dblFundValue
    End Function

    ''' <summary>
    ''' A projection used for yield. In year 1 the fund starts from the premium alone minus the
    ''' admin charge. In later years it starts from last year's value plus the premium minus the
    ''' admin charge. The monthly growth factor is reduced by the fund management charge, and the
    ''' withdrawal is removed at the same factor.
    ''' </summary>
    Public Function GetFundValueAsPerFMCForYield(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, _
                                            ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, _
                                            ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, _
                                            Optional ByVal dblTopUp As Double = 0.0, Optional ByVal dblTopUpCharges As Double = 0.0, _
                                            Optional ByVal dblWithdrawl As Double = 0.0) As Double

        Dim dblCharges, dblTempFundValue, dblReturnForTheYear, dblFundValue As Double

        Try
            ' Year 1 ignores dblFundValueLastYear, so a caller does not need a prior value for the
            ' first year.
            If intYear = 1 Then
                dblCharges = dblPolicyAdminCharges
                dblTempFundValue = dblPremiumAmount - dblCharges
            Else
                ' In this branch dblCharges holds last year's fund value, not a charge. It is then
                ' used as the base of the new value.
                dblCharges = dblFundValueLastYear
                dblTempFundValue = dblCharges + dblPremiumAmount - dblPolicyAdminCharges
            End If

            If intScenario = Common.Scenario.Low Then
                ' The monthly growth factor is scaled by (1 - FMC). For example, with FMC 0.001 in
                ' the High scenario, 1.007974 × 0.999 ≈ 1.006966.
                dblReturnForTheYear = (1 + 6 / 100) ^ (1 / 12) * (1 - dblFundFMC)
            Else
                dblReturnForTheYear = (1 + 10 / 100) ^ (1 / 12) * (1 - dblFundFMC)
            End If
            ' This equals factor × (temp value − withdrawal). For example, in year 2 with last
            ' value 1000, premium 100, admin 10, no withdrawal and the factor above, 1090 ×
            ' 1.006966 ≈ 1097.59.
            dblFundValue = dblReturnForTheYear * dblTempFundValue - dblReturnForTheYear * dblWithdrawl
        Catch ex As Exception
            ' Any exception yields 0 instead of propagating to the caller.
            dblFundValue = 0.0#
        End Try

        Return dblFundValue
    End Function


    ''' <summary>
    ''' Writes applicant fields into row 0 of the "Application" and "applicant" tables. Both tables
    ''' must already contain a row. Yes/no fields are stored as the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables.Item("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables.Item("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables.Item("applicant").Rows(0).Item("ageAtEntry") = Age 'Age
        dt.Tables.Item("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables.Item("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its description is exactly "Not Submitted". Any other
        ' text, including an empty string, gives "true".
        dt.Tables.Item("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables.Item("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables.Item("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables.Item("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables.Item("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables.Item("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables.Item("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables.Item("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables.Item("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables.Item("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables.Item("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables.Item("applicant").Rows(0).Item("gender") = Gender
        dt.Tables.Item("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables.Item("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables.Item("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables.Item("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables.Item("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower 'Staff
        dt.Tables.Item("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
        ' If none of the three is set, the column keeps whatever value row 0 already held.
        If IsPan = True Then
            dt.Tables.Item("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables.Item("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables.Item("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant table's edits as unchanged rows, so later change tracking on this
        ' DataSet sees no pending edits there.
        dt.Tables.Item("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' When ProductID is 0, the fields overwrite the existing row 0 of "products". Any other
    ''' ProductID appends a new row tagged with that products_Id, with Application_Id set to 0 and
    ''' an empty sub-name. Values come straight from the form controls' text.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim newrow As DataRow
        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = "Life Time Premier"
            dt.Tables("products").Rows(0)("productSubName") = strPrductsubname

            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' The maturity age is entry age plus the selected term, for example 30 + 20 = 50.
            ' Int32.Parse throws if the term combo text is not an integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = (Age) + (Int32.Parse(cmbPODTermofIllustration.Text))
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' Secondary products get their own row, so repeated calls with different ProductIDs
            ' and ComboSeqNo values build one row per product.
            newrow = dt.Tables("products").NewRow()
            newrow("Application_Id") = 0
            newrow("products_Id") = ProductID
            newrow("productCode") = strProductCode
            newrow("productName") = StrProductName
            newrow("productSubName") = ""
            newrow("basePlanSumAssured") = txtPODSumAssured.Text
            newrow("basePremium") = txtPODModalPremium.Text
            newrow("totalPremiumWOXRT") = txtPODModalPremium.Text
            newrow("totalPremiumXRT") = txtPODModalPremium.Text
            newrow("modeOfPayment") = cmbPODPaymentMode.Text
            newrow("modeOfPaymentFPD") = PayModeFPD
            newrow("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            newrow("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            newrow("collectedProductFPD") = TotalFPD
            newrow("singlePremium") = ""
            newrow("comboSeqNo") = ComboSeqNo
            newrow("productTerm") = cmbPODTermofIllustration.Text
            newrow("productMaturityAge") = (Age) + (Int32.Parse(cmbPODTermofIllustration.Text))
            newrow("productVestingAge") = ""
            newrow("modalPremium") = txtPODModalPremium.Text
            newrow("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(newrow)
        End If
        ' The waiver of premium on critical illness rider is written only when the third rider
        ' checkbox is ticked.
        If chkFRDRider3.Checked = True Then
            ' The first rider written into this DataSet fills the existing row 0 of "riders", and
            ' later riders are appended. The flag is set here and never reset in this class, so
            ' the first-rider state persists across calls on the same instance.
            If blnIsFirstRiderDataFilled = False Then
                ' The rider is linked to its product through products_Id. For the primary product
                ' this is 0.
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "WOPCI"
                dt.Tables("riders").Rows(0)("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dt.Tables("riders").Rows(0)("riderSumAssured") = 0
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm3.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = 0
                dt.Tables("riders").Rows(0)("riderVestingAge") = 0
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim dtRow As DataRow
                dtRow = dt.Tables("riders").NewRow
                dtRow("products_Id") = ProductID
                dtRow("riderCode") = "WOPCI"
                dtRow("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dtRow("riderSumAssured") = 0
                dtRow("riderTerm") = txtFRDRiderTerm3.Text
                dtRow("riderMaturityAge") = 0
                dtRow("riderVestingAge") = 0
                dt.Tables("riders").Rows.Add(dtRow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' Commits the products table's new and edited rows as unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
