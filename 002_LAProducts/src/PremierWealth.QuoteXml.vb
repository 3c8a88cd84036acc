' Fills a quote DataSet's Application, applicant, products and riders tables from this product's
' applicant properties and on-screen policy and rider controls. It also holds helpers that build
' up to seven fund-allocation labels and read per-year top-up figures from frmtopup_PW.
' WriteApplicantData and the ProductID = 0 branch of WriteProductData overwrite row 0, so the
' DataSet must already hold a first row in each table they touch. The class-level flag
' blnIsFirstRiderDataFilled persists between calls: the first rider written in any call overwrites
' riders row 0, and every later rider, in that call or later ones, is appended as a new row.
Option Strict Off
Option Explicit On

Partial Public Class PremierWealth
    Inherits Product

    ''' <summary>
    ''' Fills Fund1 to Fund7 with "Name :percent" labels for every fund whose share is above zero,
    ''' packed into the lowest free slots in a fixed fund order, and marks unused slots "0". Shares
    ''' are fractions, so they are multiplied by 100. For example, Bluechip 0.5, Income 0.25 and
    ''' Money Market 0.25 give Fund1 "Bluechip Fund :50", Fund2 "Income Fund :25", Fund3 "Money
    ''' Market Fund :25" and Fund4 to Fund7 "0".
    ''' </summary>
    Private Sub ArrangeFunds()
        ' The slots are fields that keep earlier values, so they are cleared first; every
        ' placement test below checks for an empty slot with Len = 0.
        Fund1 = ""
        Fund2 = ""
        Fund3 = ""
        Fund4 = ""
        Fund5 = ""
        Fund6 = ""
        Fund7 = ""
        ' MultiCap Growth is checked first, so when its share is above zero it always takes Fund1.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            Fund1 = "MultiCap Growth Fund :" + CStr(EbiInput.MultiCapGrowthPCT * 100)
        End If
        If (EbiInput.BluechipPCT > 0) And (Len(Fund1) = 0) Then
            Fund1 = "Bluechip Fund :" + CStr(EbiInput.BluechipPCT * 100)
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" + CStr(EbiInput.BluechipPCT * 100)
        End If
        ' Slots fill in order with no gaps, so an empty Fund2 means Fund1 is already used, and the
        ' first branch only fires when both are free.
        If (EbiInput.OpportunityPCT > 0) And (Len(Fund1) = 0) And (Len(Fund2) = 0) Then
            Fund1 = "Opportunities Fund :" + CStr(EbiInput.OpportunityPCT * 100)
        ElseIf ((EbiInput.OpportunityPCT > 0) And (Len(Fund2) = 0)) Then
            Fund2 = "Opportunities Fund :" + CStr(EbiInput.OpportunityPCT * 100)
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" + CStr(EbiInput.OpportunityPCT * 100)
        End If
        If ((EbiInput.DynamicPEPCT > 0) And (Len(Fund1) = 0) And (Len(Fund2) = 0) And (Len(Fund3) = 0)) Then
            Fund1 = "Dynamic P/E Fund :" + CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf ((EbiInput.DynamicPEPCT > 0) And (Len(Fund2) = 0)) Then
            Fund2 = "Dynamic P/E Fund :" + CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf ((EbiInput.DynamicPEPCT > 0) And (Len(Fund3) = 0)) Then
            Fund3 = "Dynamic P/E Fund :" + CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" + CStr(EbiInput.DynamicPEPCT * 100)
        End If
        If ((EbiInput.MultiCapBalPCT > 0) And (Len(Fund1) = 0) And (Len(Fund2) = 0) And (Len(Fund3) = 0) And (Len(Fund4) = 0)) Then
            Fund1 = "MultiCap Balanced Fund :" + CStr(EbiInput.MultiCapBalPCT * 100)
        ElseIf ((EbiInput.MultiCapBalPCT > 0) And (Len(Fund2) = 0)) Then
            Fund2 = "MultiCap Balanced Fund :" + CStr(EbiInput.MultiCapBalPCT * 100)
        ElseIf ((EbiInput.MultiCapBalPCT > 0) And (Len(Fund3) = 0)) Then
            Fund3 = "MultiCap Balanced Fund :" + CStr(EbiInput.MultiCapBalPCT * 100)
        ElseIf ((EbiInput.MultiCapBalPCT > 0) And (Len(Fund4) = 0)) Then
            Fund4 = "MultiCap Balanced Fund :" + CStr(EbiInput.MultiCapBalPCT * 100)
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" + CStr(EbiInput.MultiCapBalPCT * 100)
        End If
        If ((EbiInput.IncomePCT > 0) And (Len(Fund1) = 0) And (Len(Fund2) = 0) And (Len(Fund3) = 0) And (Len(Fund4) = 0) And (Len(Fund5) = 0)) Then
            Fund1 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        ElseIf ((EbiInput.IncomePCT > 0) And (Len(Fund2) = 0)) Then
            Fund2 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        ElseIf ((EbiInput.IncomePCT > 0) And (Len(Fund3) = 0)) Then
            Fund3 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        ElseIf ((EbiInput.IncomePCT > 0) And (Len(Fund4) = 0)) Then
            Fund4 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        ElseIf ((EbiInput.IncomePCT > 0) And (Len(Fund5) = 0)) Then
            Fund5 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" + CStr(EbiInput.IncomePCT * 100)
        End If
        ' Money Market is the seventh and last fund, so it may need Fund7; with seven funds and
        ' seven slots, every positive share gets a slot.
        If ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund1) = 0) And (Len(Fund2) = 0) And (Len(Fund3) = 0) And (Len(Fund4) = 0) And (Len(Fund5) = 0) And (Len(Fund6) = 0)) Then
            Fund1 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund2) = 0)) Then
            Fund2 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund3) = 0)) Then
            Fund3 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund4) = 0)) Then
            Fund4 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund5) = 0)) Then
            Fund5 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf ((EbiInput.MoneyMarketPCT > 0) And (Len(Fund6) = 0)) Then
            Fund6 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" + CStr(EbiInput.MoneyMarketPCT * 100)
        End If
        ' Slots that no fund used are set to "0" rather than left empty.
        If Len(Fund1) = 0 Then
            Fund1 = "0"
        End If
        If Len(Fund2) = 0 Then
            Fund2 = "0"
        End If
        If Len(Fund3) = 0 Then
            Fund3 = "0"
        End If
        If Len(Fund4) = 0 Then
            Fund4 = "0"
        End If
        If Len(Fund5) = 0 Then
            Fund5 = "0"
        End If
        If Len(Fund6) = 0 Then
            Fund6 = "0"
        End If
        If Len(Fund7) = 0 Then
            Fund7 = "0"
        End If
    End Sub

    ''' <summary>
    ''' Returns the top-up amount for one policy year, looked up under the key "TopUpAmount" plus
    ''' the year, e.g. year 3 reads "TopUpAmount3". It returns 0 when there is no top-up form or the
    ''' key yields Nothing. Double.Parse throws if the stored value is not numeric text.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            TheTopUpAmount = 0
            Exit Function
        ElseIf Not IsNothing(frmtopup_PW.GetDesiredData("TopUpAmount" + CStr(YearNo))) Then
            TheTopUpAmount = Double.Parse(CStr(frmtopup_PW.GetDesiredData("TopUpAmount" + CStr(YearNo))))
        End If
    End Function
    ''' <summary>
    ''' Same lookup as TheTopUpAmount under the key "TopUpSumAssured" plus the year, also returning
    ''' 0 when the form or value is absent.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            TheTopUpSumAssured = 0
            Exit Function
        ElseIf Not IsNothing(frmtopup_PW.GetDesiredData("TopUpSumAssured" + CStr(YearNo))) Then
            TheTopUpSumAssured = Double.Parse(CStr(frmtopup_PW.GetDesiredData("TopUpSumAssured" + CStr(YearNo))))
        End If
    End Function

    ''' <summary>
    ''' Copies applicant details into row 0 of the Application and applicant tables; both rows must
    ''' already exist or the indexing throws.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'Fill Applicant Details
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The proof flags are written as the text "false" only when the description is exactly
        ' "Not Submitted"; any other text, including an empty string, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' Boolean properties are stored as lower-case "true"/"false" text, matching the proof
        ' flags above.
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' Marks the applicant edits as accepted, so the row's state is Unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()

    End Sub


    ''' <summary>
    ''' Writes the base plan into the products table and any checked riders into the riders table.
    ''' ProductID 0 overwrites products row 0; any other ID appends a new row under that ID.
    ''' ComboSeqNo defaults to 1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 is the main product and reuses the existing first row instead of adding one.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text

            ' Both the with-tax and without-tax premium columns take the same modal premium text.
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
            ' Maturity age is the entry age plus the illustration term, e.g. Age 30 with term "20"
            ' gives 50. Integer.Parse throws if the term box does not hold a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(CStr(AgeProof)) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)

        Else
            ' Additional products go into a new row linked by products_Id, with Application_Id set
            ' to 0.
            Dim row2 As DataRow = dt.Tables("products").NewRow()

            row2("Application_Id") = 0
            row2("products_Id") = ProductID
            row2("productCode") = strProductCode
            row2("productName") = StrProductName
            row2("productSubName") = ""
            row2("basePlanSumAssured") = txtPODSumAssured.Text
            row2("basePremium") = txtPODModalPremium.Text


            row2("totalPremiumWOXRT") = txtPODModalPremium.Text
            row2("totalPremiumXRT") = txtPODModalPremium.Text
            row2("modeOfPayment") = cmbPODPaymentMode.Text
            row2("modeOfPaymentFPD") = PayModeFPD
            row2("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            row2("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            row2("collectedProductFPD") = TotalFPD
            row2("singlePremium") = ""
            row2("comboSeqNo") = ComboSeqNo
            row2("productTerm") = cmbPODTermofIllustration.Text
            row2("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            row2("productVestingAge") = ""
            row2("modalPremium") = txtPODModalPremium.Text
            row2("productFPD") = IIf(AgeProofType(CStr(AgeProof)) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(row2)
        End If
        ' Accepts the products row changes before riders are written.
        dt.Tables("products").AcceptChanges()
        ' Rider 1 is handled before rider 2, so when both are checked and no rider has been
        ' written yet, ADBR takes riders row 0 and CIBR is appended.
        If chkFRDRider1.Checked Then
            ' The flag is a class field and is not reset here, so only the first rider written
            ' across all calls on this object reuses row 0; later riders get new rows.
            If Not (blnIsFirstRiderDataFilled) Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider1.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA1.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm1.Text
                ' Rider maturity and vesting ages both use the base plan's illustration term, not
                ' the rider term box. For example, Age 30 and term "20" give 50 for each.
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Every rider after the first is appended to the riders table with the current
                ' ProductID as its link.
                Dim row As DataRow = dt.Tables("riders").NewRow
                row("products_Id") = ProductID
                row("riderCode") = "ADBR"
                row("riderName") = chkFRDRider1.Text
                row("riderSumAssured") = txtFRDRiderSA1.Text
                row("riderTerm") = txtFRDRiderTerm1.Text
                row("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                row("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(row)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' Rider 2 follows the same row-0-or-append rule as rider 1, using the CIBR code and its
        ' own sum assured and term boxes.
        If chkFRDRider2.Checked Then
            If Not (blnIsFirstRiderDataFilled) Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "CIBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA2.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim row As DataRow = dt.Tables("riders").NewRow
                row("products_Id") = ProductID
                row("riderCode") = "CIBR"
                row("riderName") = chkFRDRider2.Text
                row("riderSumAssured") = txtFRDRiderSA2.Text
                row("riderTerm") = txtFRDRiderTerm2.Text
                row("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                row("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(row)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' Accepts products changes again after the rider writes, so the table ends with no pending
        ' row changes.
        dt.Tables("products").AcceptChanges()

    End Sub

End Class
