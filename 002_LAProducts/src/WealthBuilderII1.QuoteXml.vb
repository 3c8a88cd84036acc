' Copies the applicant's details and the chosen plan's figures into a shared application DataSet
' by overriding two Product hooks. WriteApplicantData fills the first row of the "Application" and
' "applicant" tables from the form's properties, turning proof selections and checkbox flags into
' "true"/"false" text. WriteProductData either overwrites the first "products" row or appends a
' new one, taking sum assured, premiums, payment mode and term from the on-screen controls. Each
' method ends by calling AcceptChanges on the table it mainly fills.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Partial Public Class WealthBuilderII1

    Inherits Product


    ''' <summary>
    ''' Both tables must already hold a row, since every write targets Rows(0); an empty table makes
    ''' the first assignment throw.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' Each proof is stored twice: the chosen description and the code FindProofCode returns
        ' for it, written as text.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Only the exact text "Not Submitted" counts as missing, so any other value, including an
        ' empty string, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' The checks run in the order PAN, Form 60/61, NRI declaration, and the first set flag
        ' wins. If none is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table is accepted here, so the change to the Application row stays
        ' pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Int32, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 overwrites the existing first products row. Any other value appends a new
        ' row with that products_Id and Application_Id 0, so repeating a call with the same ID
        ' adds a second row.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            ' Base premium and both XRT totals all take the same modal premium text, stored as
            ' entered without parsing.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbTerm.Text
            ' Maturity age is entry age plus term; for example, age 35 with term "20" gives 55. A
            ' non-numeric term makes Integer.Parse throw, leaving the earlier columns of row 0
            ' already overwritten.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            Dim drProduct As System.Data.DataRow = dt.Tables("products").NewRow()
            With drProduct
                .Item("Application_Id") = 0
                .Item("products_Id") = ProductID
                .Item("productCode") = strProductCode
                .Item("productName") = StrProductName
                .Item("productSubName") = ""
                .Item("basePlanSumAssured") = txtPODSumAssured.Text
                .Item("basePremium") = txtPODModalPremium.Text
                .Item("totalPremiumWOXRT") = txtPODModalPremium.Text
                .Item("totalPremiumXRT") = txtPODModalPremium.Text
                .Item("modeOfPayment") = cmbPODPaymentMode.Text
                .Item("modeOfPaymentFPD") = PayModeFPD
                .Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
                .Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
                .Item("collectedProductFPD") = TotalFPD
                .Item("singlePremium") = ""
                .Item("comboSeqNo") = ComboSeqNo
                .Item("productTerm") = cmbTerm.Text
                .Item("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
                .Item("productVestingAge") = ""
                .Item("modalPremium") = txtPODModalPremium.Text
                .Item("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
                ' The row is added only after every column is set, so a parse failure above leaves
                ' the table without a half-filled row.
                dt.Tables("products").Rows.Add(drProduct)
            End With
        End If
        ' Marks the overwritten or appended product row as unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
