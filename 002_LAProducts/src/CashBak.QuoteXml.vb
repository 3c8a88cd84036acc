' Copies the applicant's details and this product's on-screen quote values into a caller-supplied
' DataSet with "Application", "applicant", "products" and "riders" tables. WriteApplicantData
' fills row 0 of the applicant table. WriteProductData either overwrites products row 0 (when
' ProductID is 0) or appends a new products row, then writes one riders row for each checked rider
' checkbox. The shared Product.blnIsFirstRiderDataFilled flag decides whether a rider goes into
' the existing riders row 0 or a new row, so its value before the call controls how rider rows are
' laid out. Each table is committed with AcceptChanges, so written rows end up in the Unchanged
' state.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class CashBak
    Inherits Product

#Region "Variable Declaration"

#End Region

#Region "Write Data into Dataset for Applicant and Product related Data during Save and Update"
    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both tables must already hold
    ''' at least one row or the indexer throws. Proof and checklist flags are stored as the strings
    ''' "true" or "false", not as Boolean values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' FindProofCode turns the proof description into its code, and the result is stored as
        ' text through ToString.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(CType(IncomeProof, String)).ToString
        ' The flag comes from a literal comparison with "Not Submitted". Any other text, including
        ' an empty description, gives "true"; for example "Not Submitted" gives "false" and
        ' "Passport" gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(CType(AddressPhotoProof, String)).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(CType(IdentityProof, String)).ToString
        ' CBool converts the value before choosing the string, so a value it cannot convert raises
        ' InvalidCastException and stops the write partway through.
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(CBool(IsSignedBI), "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(CBool(IsHtWtSubmitted), "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(CBool(IsNomPropAppointee), "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        ' Lowercased so that a Boolean True is stored as "true", matching the other flag columns.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' A True result from Common.AgeProofType marks the proof "Non Standard". The same test
        ' chooses productFPD in WriteProductData.
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(CType(AgeProof, String)) = True, "Non Standard", "Standard")

        ' Checked in order PAN, then FORM60/61, then LIEU_PAN, so the first true flag wins. When
        ' none is set, the column is left holding whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"

        End If

        ' After AcceptChanges the rows no longer show as Modified, so RowState cannot be used
        ' later to detect these edits.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    'Write Data into Dataset for Product Data
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 reuses the existing products row 0 and leaves its products_Id and
        ' Application_Id unchanged. Any other ID appends a new row with that products_Id and
        ' Application_Id 0.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            ' The sub name is the term text with "Y" appended; for example a term of "10" gives
            ' "10Y".
            dt.Tables("products").Rows(0)("productSubName") = cmbPODTermofIllustration.Text + "Y"
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' Maturity age is current age plus the policy term; for example age 35 with a term of
            ' "10" gives 45. Integer.Parse throws if the term combo text is empty or not an
            ' integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium
            ' Uses the first premium with XRT when the age proof is non-standard and the one
            ' without XRT otherwise, the same test used for ageProofType.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(CType(AgeProof, String)) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            ' Builds the appended row with the same values as the row 0 branch, so a change to one
            ' branch needs the same change in the other.
            Dim rowNew As DataRow = dt.Tables("products").NewRow()
            rowNew("Application_Id") = 0
            rowNew("products_Id") = ProductID
            rowNew("productCode") = strProductCode
            rowNew("productName") = StrProductName
            rowNew("productSubName") = cmbPODTermofIllustration.Text + "Y"
            rowNew("basePlanSumAssured") = txtPODSumAssured.Text
            rowNew("basePremium") = dBase_PremAmt
            rowNew("totalPremiumWOXRT") = dTotalPremiumWOXRT
            rowNew("totalPremiumXRT") = dTotalPremiumXRT
            rowNew("modeOfPayment") = cmbPODPaymentMode.Text
            rowNew("modeOfPaymentFPD") = PayModeFPD
            rowNew("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            rowNew("totalFirstPremiumXRT") = dTotalFirstPremXRT
            rowNew("collectedProductFPD") = TotalFPD
            rowNew("comboSeqNo") = ComboSeqNo
            rowNew("productTerm") = cmbPODTermofIllustration.Text
            rowNew("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            rowNew("productVestingAge") = ""
            rowNew("modalPremium") = dFinalPremium
            rowNew("productFPD") = IIf(Common.AgeProofType(CType(AgeProof, String)) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(rowNew)
        End If
        ' Commits the products rows before any rider rows are written.
        dt.Tables("products").AcceptChanges()
        '*********************CHANGED FOR RIDER********************

        '============================= ADBR Rider Checked================

        If chkFRDRider2.Checked = True Then
            ' The first checked rider across all calls fills the template riders row 0, then sets
            ' the shared flag so later riders, including those of later products, are appended
            ' instead. The flag is never reset here.
            If Product.blnIsFirstRiderDataFilled = False Then
                ' Rider rows are tied to their product through products_Id, which is 0 when the
                ' base product was written into row 0.
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0)("riderPremium") = dADBR_PremAmt
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                ' Vesting age uses the same formula as maturity age, based on the base policy term
                ' rather than the rider's own coverage term text.
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                Product.blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Reached when an earlier rider or product has already filled row 0, so this rider
                ' gets its own new row.
                Dim row2 As DataRow = dt.Tables("riders").NewRow()
                row2("products_Id") = ProductID
                row2("riderCode") = "ADBR"
                row2("riderName") = chkFRDRider2.Text
                row2("riderSumAssured") = txtFRDRiderSumAssured2.Text
                row2("riderPremium") = dADBR_PremAmt
                row2("riderTerm") = txtFRDRiderCoverageTerm2.Text
                row2("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                row2("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(row2)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        '============================= ABR Rider Checked================

        If chkFRDRider3.Checked = True Then
            ' Follows the same row 0 or append rule as the first rider. If that rider already
            ' filled row 0, this one is appended.
            If Product.blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ABR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured3.Text
                ' The ABR premium comes from dABR_PremAmt, which must already hold the computed
                ' premium when this runs.
                dt.Tables("riders").Rows(0)("riderPremium") = dABR_PremAmt
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                Product.blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Appended row for ABR when row 0 is already taken.
                Dim row3 As DataRow = dt.Tables("riders").NewRow()
                row3("products_Id") = ProductID
                row3("riderCode") = "ABR"
                row3("riderName") = chkFRDRider3.Text
                row3("riderSumAssured") = txtFRDRiderSumAssured3.Text
                row3("riderPremium") = dABR_PremAmt
                row3("riderTerm") = txtFRDRiderCoverageTerm3.Text
                row3("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                row3("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(row3)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        '============================= CIBR Rider Checked================

        If chkFRDRider4.Checked = True Then
            ' Same pattern for the third rider checkbox. The rider code stored for it is "CIR".
            If Product.blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "CIR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSumAssured4.Text
                ' The premium written for this rider is dCIBR_PremAmt.
                dt.Tables("riders").Rows(0)("riderPremium") = dCIBR_PremAmt
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                Product.blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Appended row for CIR when row 0 is already taken.
                Dim row4 As DataRow = dt.Tables("riders").NewRow()
                row4("products_Id") = ProductID
                row4("riderCode") = "CIR"
                row4("riderName") = chkFRDRider4.Text
                row4("riderSumAssured") = txtFRDRiderSumAssured4.Text
                row4("riderPremium") = dCIBR_PremAmt
                row4("riderTerm") = txtFRDRiderCoverageTerm4.Text
                row4("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                row4("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(row4)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        '*********************END CHANGED FOR RIDER********************
        dt.Tables("products").AcceptChanges()
    End Sub
#End Region
End Class
