' Fills an existing DataSet's Application, applicant, products and riders tables from this
' product's fields and form controls, and prepares fund and top-up values for that output.
' ArrangeFunds packs every fund with a positive allocation into the slots Fund1 to Fund7 in a
' fixed order, and the two top-up helpers read per-year values from frmtopup_PW when that form
' exists. WriteProductData either overwrites the first products row or appends a new one. Rider
' rows depend on the class-level blnIsFirstRiderDataFilled flag, which must persist between calls:
' the first rider ever written reuses riders row 0 and every later rider appends a row.
Option Strict Off
Option Explicit On

Imports System.Math


Partial Public Class Ace
    Inherits Product

    ''' <summary>
    ''' Writes each fund whose allocation is above zero, as "Name :" followed by the fraction times
    ''' 100, into the next free slot, in a fixed fund order. For example, Bluechip 0.5 and Income
    ''' 0.5 with all others zero gives Fund1 = "Bluechip Fund :50", Fund2 = "Income Fund :50", and
    ''' "0" in Fund3 to Fund7.
    ''' </summary>
    Private Sub ArrangeFunds()

        ' All slots are cleared first because the placement below tests for empty strings, so
        ' values left over from an earlier call would push funds into later slots.
        Fund1 = ""
        Fund2 = ""
        Fund3 = ""
        Fund4 = ""
        Fund5 = ""
        Fund6 = ""
        Fund7 = ""

        ' Slots fill contiguously from Fund1, so testing which of the earlier slots are still
        ' empty picks the first free slot for each fund in turn.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        End If
        ' Bluechip is the second fund in the order, so it can only land in Fund1 or Fund2.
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
        ' Each later fund adds one more possible slot, so the seventh fund (Money Market) can
        ' reach Fund7 only when all seven allocations are positive.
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

        ' The "0" placeholders are set only after every fund has been placed, so they never affect
        ' the empty-slot tests above.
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
    ''' Returns 0 when the top-up form is absent; otherwise it looks up the key built from the year
    ''' number, e.g. YearNo 3 reads "TopUpAmount3".
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            TheTopUpAmount = 0
            Exit Function
        End If

        ' When the lookup returns Nothing, the assignment is skipped and the function returns its
        ' default of 0.
        If Not IsNothing(frmtopup_PW.GetDesiredData("TopUpAmount" & YearNo)) Then
            ' Double.Parse throws a FormatException if the stored text is not a number, and it
            ' parses using the current culture.
            TheTopUpAmount = Double.Parse(CStr(frmtopup_PW.GetDesiredData("TopUpAmount" & YearNo)))
        End If
    End Function
    ''' <summary>
    ''' Follows the same pattern as TheTopUpAmount with keys such as "TopUpSumAssured3", returning 0
    ''' when the form or the value is missing.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PW) Then
            TheTopUpSumAssured = 0
            Exit Function
        End If
        If Not IsNothing(frmtopup_PW.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            TheTopUpSumAssured = Double.Parse(CStr(frmtopup_PW.GetDesiredData("TopUpSumAssured" & YearNo)))
        End If
    End Function
    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both rows must already exist
    ''' in the DataSet.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any address proof text other than the exact string "Not Submitted" is reported as
        ' "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' The flags are written as the lowercase strings "true" and "false" rather than as Boolean
        ' values.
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
        ' Lowercases whatever text Staff produces, so a Boolean True is written as "true".
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' Only the applicant table is committed here, and AcceptChanges marks its rows as
        ' unchanged.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Every product value comes from form control text, and the maturity ages are computed from
    ''' the illustration term.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' For an Integer, Nothing equals 0, so this branch runs when ProductID is 0 and overwrites
        ' the existing first products row.
        If ProductID = Nothing Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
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
            ' The maturity age is entry age plus term, e.g. Age 30 and term "20" gives 50;
            ' Int32.Parse throws if the term text is not an integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' For a non-zero ProductID a new row is appended with Application_Id fixed at 0 and
            ' products_Id set to the given ID.
            Dim dr As DataRow = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = ""
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = txtPODModalPremium.Text
            dr("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalPremiumXRT") = txtPODModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = cmbPODTermofIllustration.Text
            dr("productMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(dr)
        End If
        ' The products table is committed before the riders are written, so the new or changed
        ' product row is already marked unchanged.
        dt.Tables("products").AcceptChanges()

        ' The first rider maps to code "ADBR"; its row is linked to the product only through
        ' products_Id, which is 0 in the single-product branch.
        If chkFRDRider1.Checked = True Then
            ' The flag records whether riders row 0 has already been used, so the first rider
            ' written overwrites that existing row instead of adding one.
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider1.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA1.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm1.Text
                ' Both rider maturity age and rider vesting age use the product's illustration
                ' term, not the rider term from txtFRDRiderTerm1.
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                ' Setting the flag sends every later rider, in this call or in later calls for
                ' other products, to the append path.
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Once row 0 is in use, each further rider gets its own new row carrying the same
                ' products_Id.
                Dim drRider As DataRow = dt.Tables("riders").NewRow
                drRider("products_Id") = ProductID
                drRider("riderCode") = "ADBR"
                drRider("riderName") = chkFRDRider1.Text
                drRider("riderSumAssured") = txtFRDRiderSA1.Text
                drRider("riderTerm") = txtFRDRiderTerm1.Text
                drRider("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                drRider("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' The second rider maps to code "CIBR"; if the first rider was also checked, the flag is
        ' already set and this rider is appended rather than written into row 0.
        If chkFRDRider2.Checked = True Then
            ' When only the second rider is checked and no rider has been written yet, it takes
            ' over riders row 0.
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "CIBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA2.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drRider As DataRow = dt.Tables("riders").NewRow
                drRider("products_Id") = ProductID
                drRider("riderCode") = "CIBR"
                drRider("riderName") = chkFRDRider2.Text
                drRider("riderSumAssured") = txtFRDRiderSA2.Text
                drRider("riderTerm") = txtFRDRiderTerm2.Text
                drRider("riderMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                drRider("riderVestingAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If


        ' Commits the products table again, leaving every products row marked unchanged after the
        ' rider writes.
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
