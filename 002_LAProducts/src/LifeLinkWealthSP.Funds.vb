' Builds the LifeLinkWealthSP fund labels, reads per-year top-up values, handles the illustration
' button, and writes applicant and product details into a DataSet. ArrangeFunds packs each fund
' with a positive share into Fund1 to Fund7 in a fixed order. The top-up helpers build lookup keys
' from a year number and ask frmtopup_LLW for them. The button handler validates the input, then
' either defers to the product form's pop-up or generates the illustration and report. The two
' Write methods expect the named tables to exist already, and write to their first row or add a
' product row.
Imports LAProducts.CLRCalculations

Partial Public Class LifeLinkWealthSP
	Inherits Product

    ''' <summary>
    ''' Places each fund whose share is above zero into the next free slot, in the order MultiCap
    ''' Growth, Bluechip, Opportunities, Dynamic P/E, MultiCap Balanced, Income, Money Market, as
    ''' "Name :" followed by the share times 100.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every later test treats an empty slot as free, so clearing first stops labels from an
        ' earlier call from pushing funds into later slots.
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = "" : Fund6 = "" : Fund7 = ""

        If EbiInput.MultiCapGrowthPCT > 0 Then Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100

        ' Slots are only ever filled from the front, so an empty Fund2 means every slot after it
        ' is free, and each ElseIf chain lands on the first free slot. For example, with only
        ' Bluechip and Income above zero, Bluechip takes Fund1, Income takes Fund2, and Fund3 to
        ' Fund7 end as "0".
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If

        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If

        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If

        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If


        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If


        ' Fund7 is reached only when all seven shares are above zero, because every earlier fund
        ' then holds one of slots 1 to 6.
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If

        ' Unused slots get "0" rather than staying empty, so each of the seven fields always
        ' carries text.
        If Len(Fund1) = 0 Then Fund1 = "0"
        If Len(Fund2) = 0 Then Fund2 = "0"
        If Len(Fund3) = 0 Then Fund3 = "0"
        If Len(Fund4) = 0 Then Fund4 = "0"
        If Len(Fund5) = 0 Then Fund5 = "0"
        If Len(Fund6) = 0 Then Fund6 = "0"
        If Len(Fund7) = 0 Then Fund7 = "0"

    End Sub

	''' <summary>
	''' Returns the top-up amount for policy year YearNo, read under the key "TopUpAmount" plus the
	''' year, for example "TopUpAmount3".
	''' </summary>
	Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double

		' With no top-up form, or no value stored under the key, the result is 0. In the second
		' case this is only the Double default, because the function is never assigned.
		If IsNothing(frmtopup_LLW) Then
			TheTopUpAmount = 0
		ElseIf Not IsNothing(frmtopup_LLW.GetDesiredData("TopUpAmount" & CStr(YearNo))) Then
			TheTopUpAmount = Double.Parse(frmtopup_LLW.GetDesiredData("TopUpAmount" & CStr(YearNo)))
		End If

	End Function

	''' <summary>
	''' Works like TheTopUpAmount but reads keys of the form "TopUpSumAssured" plus the year, with
	''' the same 0 result when the form or the value is absent.
	''' </summary>
	Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double

		If IsNothing(frmtopup_LLW) Then
			TheTopUpSumAssured = 0
		ElseIf Not IsNothing(frmtopup_LLW.GetDesiredData("TopUpSumAssured" & CStr(YearNo))) Then
			TheTopUpSumAssured = Double.Parse(frmtopup_LLW.GetDesiredData("TopUpSumAssured" & CStr(YearNo)))
		End If

	End Function

    ''' <summary>
    ''' Nothing is generated unless ValidateInputData returns True.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        If ValidateInputData() = True Then
            ' When ShowPopUp returns True, focus goes to the product form's pop-up combo and no
            ' illustration or report is produced on this click.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()

                ' RGFTranch_term is copied from EbiInput after EBI_Generate runs and before
                ' CReport is called.
                RGFTranch_term = EbiInput.RGFTerm

                ' The report is always produced for "LLW"; only its second argument changes,
                ' matching the state of chkFRDRGF.
                If chkFRDRGF.Checked = True Then
                    CReport("LLW", True)
                Else
                    CReport("LLW", False)
                End If

                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes applicant details into row 0 of the "Application" and "applicant" tables, so both
    ''' tables must already hold at least one row.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof is marked "false" only when its description is exactly "Not Submitted"; any
        ' other text, including an empty one, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' Flags go into the table as the strings "true" and "false", not as Boolean values.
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

        ' PAN wins over Form 60/61, which wins over the NRI box. If none applies,
        ' additionalDocumentRequired keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf chkNRI.Checked Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table's changes are accepted here; the Application table's change is
        ' left pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' A ProductID of 0 overwrites the first products row; any other ID appends a new row tagged
    ''' with that ID and Application_Id 0. Both paths write the same values.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' Every premium field takes the single-premium text, and modeOfPayment is fixed at
        ' "Yearly" whatever is entered.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSA.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTermofpolicy.Text
            ' Maturity age is the entry age plus the term, for example 30 plus "10" gives 40.
            ' Integer.Parse throws if the term box does not hold a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTermofpolicy.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = cmbPODVestingAge.Text
            dt.Tables("products").Rows(0)("modalPremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)


        Else
            ' The new row must be added to the products table before AcceptChanges runs, or it
            ' would not be kept in the table.
            Dim row As DataRow = dt.Tables("products").NewRow
            row("Application_Id") = 0
            row("products_Id") = ProductID
            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("basePlanSumAssured") = txtPODSA.Text
            row("basePremium") = txtPODSinglePremium.Text
            row("totalPremiumWOXRT") = txtPODSinglePremium.Text
            row("totalPremiumXRT") = txtPODSinglePremium.Text
            row("modeOfPayment") = "Yearly"
            row("modeOfPaymentFPD") = PayModeFPD
            row("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            row("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            row("collectedProductFPD") = TotalFPD
            row("singlePremium") = txtPODSinglePremium.Text
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = txtPODTermofpolicy.Text
            row("productMaturityAge") = Age + Integer.Parse(txtPODTermofpolicy.Text)
            row("productVestingAge") = cmbPODVestingAge.Text
            row("modalPremium") = txtPODSinglePremium.Text
            row("productFPD") = IIf(AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)
            dt.Tables("products").Rows.Add(row)
        End If
        ' AcceptChanges runs after either path, so both an updated first row and a newly added row
        ' are marked unchanged.
        dt.Tables("products").AcceptChanges()

    End Sub

End Class
