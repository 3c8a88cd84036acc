' Fills a shared quote DataSet for this product. WriteApplicantData copies the applicant's details
' and proof choices into the first rows of the "Application" and "applicant" tables.
' WriteProductData picks a plan sub-name from the payment option and entry age, then writes
' premiums, term and mode from the form controls into a "products" row. Both methods write to
' columns by name, so the tables, columns and any row they index must already exist. Each method
' ends by calling AcceptChanges on the table it filled, and the chosen sub-name is kept in the
' shared strSubName field.
Partial Public Class EliteWealthII
    Inherits Product


#Region "Base Properties"

    ''' <summary>
    ''' Writes only into row 0 of each table, so the caller must have created those rows first; if a
    ''' row is missing, Rows(0) throws.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Flags are stored as the strings "true" or "false", not Booleans; any proof text other
        ' than exactly "Not Submitted" is reported as provided.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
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
        ' The three flags are checked in order, so if several are set, PAN wins over FORM60/61,
        ' which wins over LIEU_PAN; if none is set, the column keeps whatever value the row
        ' already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table is accepted here; the change to the Application row is left
        ' pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dr As DataRow
        ' The option text is upper-cased, so matching ignores case. Five Pay splits only at 45
        ' (age 46 gives UA4FP2). Regular Pay has three bands: age 45 gives UA4RP1, age 50 gives
        ' UA4RP2 and age 56 gives UA4RP3. Any other option leaves the sub-name empty.
        If CmbPPo.Text.ToUpper = "FIVE PAY" Then
            If Age <= 45 Then
                strSubName = "UA4FP1"
            Else
                strSubName = "UA4FP2"
            End If

        ElseIf CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            If Age <= 45 Then
                strSubName = "UA4RP1"
            ElseIf Age >= 46 And Age <= 55 Then
                strSubName = "UA4RP2"
            Else
                strSubName = "UA4RP3"
            End If
        Else
            strSubName = ""
        End If
        ' ProductID 0 overwrites the first existing row of "products", which must already be
        ' there. Any other ID appends a new row carrying that ID and the computed sub-name.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strSubName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTerm.Text
            ' Maturity age is entry age plus the term typed in; for example, age 30 with term "20"
            ' gives 50. Int32.Parse throws if the term text is not a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' The appended row sets Application_Id to 0 and products_Id to ProductID, and it is
            ' filled with the same values as the overwrite branch.
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = strSubName
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = txtPODModalPremium.Text
            dr("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalPremiumXRT") = txtPODModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = txtPODTerm.Text
            dr("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dr)
        End If
        ' Marks both an overwritten row and a newly added row as unchanged, so the DataSet no
        ' longer reports them as pending edits.
        dt.Tables("products").AcceptChanges()
    End Sub
#End Region



End Class
