' Copies an immediate annuity's applicant and product details into a shared DataSet whose tables
' mirror the quote XML ("Application", "applicant", "products"). WriteApplicantData first runs
' Calculation, then overwrites fields of row 0 in the Application and applicant tables, so that
' row must already exist. WriteProductData either fills the first products row or appends a new
' one, depending on ProductID. Both methods end with AcceptChanges on the table they finish with.
Imports LAProducts
Imports iTextSharp

Partial Public Class ImmediateAnnuity
    Inherits Product

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'update Application info
        Me.Calculation()
        ' Rows(0) throws IndexOutOfRangeException if the table has no rows, so the caller must
        ' supply a DataSet with one row already present.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = Me.AppNo

        'Update Applicant Info. 
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = Me.AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Me.Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = Me.IncomeProof
        ' The proof code is found from the proof's description text and stored as a string.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = Me.FindProofCode(CStr(IncomeProof)).ToString
        ' Any value other than the exact text "Not Submitted", including an empty one, yields
        ' "true". The flags are written as the lowercase strings "true" and "false", not as
        ' Boolean values.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = Me.AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = Me.FindProofCode(CStr(AddressPhotoProof)).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = Me.IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = Me.FindProofCode(CStr(IdentityProof)).ToString
        ' CBool throws InvalidCastException if IsSignedBI cannot be converted to a Boolean; the
        ' same holds for the two flags below.
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(CBool(IsSignedBI), "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = Me.MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = Me.PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(CBool(IsHtWtSubmitted), "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(CBool(IsNomPropAppointee), "true", "false")

        dt.Tables("applicant").Rows(0).Item("gender") = Me.Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = Me.FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = Me.LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = Me.DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Me.Age
        ' The value is lowercased, so it matches the lowercase flag text written above.
        dt.Tables("applicant").Rows(0).Item("Staff") = Me.Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = Me.MaritalStatus

        'FOR ADITIONAL DOCUMENTS
        If IsPan = True Then 'pan
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then  'form60/61
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table is committed here, so its rows become Unchanged. The edit to
        ' the Application table stays pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' A ProductID of 0 overwrites the first existing products row. Any other value appends a
        ' new row with products_Id set to ProductID and Application_Id set to 0.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = Me.strProductCode
            dt.Tables("products").Rows(0).Item("productName") = Me.StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            ' The sum assured is the purchase price text as typed, while every premium column
            ' receives dAnnuityAmount.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Me.txtPODPurchasePrice.Text
            dt.Tables("products").Rows(0).Item("basePremium") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("modeOfPayment") = Me.cmbPODPeriodicity.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = Me.PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = Me.TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            ' With a term of 0, the maturity age equals the applicant's current age. For example,
            ' age 60 gives a maturity age of 60.
            dt.Tables("products").Rows(0).Item("productTerm") = 0
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Me.Age + 0
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Me.dAnnuityAmount
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(CStr(Me.AgeProof)), Me.dAnnuityAmount, Me.dAnnuityAmount)
        Else
            ' NewRow returns a row with the table's schema, but it belongs to the table only after
            ' Rows.Add below.
            Dim rwProduct As DataRow = dt.Tables("products").NewRow()
            rwProduct.Item("Application_Id") = 0
            rwProduct.Item("products_Id") = ProductID
            rwProduct.Item("productCode") = Me.strProductCode
            rwProduct.Item("productName") = Me.StrProductName
            rwProduct.Item("productSubName") = ""
            rwProduct.Item("basePlanSumAssured") = Me.txtPODPurchasePrice.Text
            rwProduct.Item("basePremium") = Me.dAnnuityAmount
            rwProduct.Item("totalPremiumWOXRT") = Me.dAnnuityAmount
            rwProduct.Item("totalPremiumXRT") = Me.dAnnuityAmount
            rwProduct.Item("modeOfPayment") = Me.cmbPODPeriodicity.Text
            rwProduct.Item("modeOfPaymentFPD") = Me.PayModeFPD
            rwProduct.Item("totalFirstPremiumWOXRT") = Me.dAnnuityAmount
            rwProduct.Item("totalFirstPremiumXRT") = Me.dAnnuityAmount
            rwProduct.Item("collectedProductFPD") = Me.TotalFPD
            rwProduct.Item("comboSeqNo") = ComboSeqNo
            rwProduct.Item("productTerm") = 0
            rwProduct.Item("productMaturityAge") = Me.Age + 0
            rwProduct.Item("productVestingAge") = ""
            rwProduct.Item("modalPremium") = Me.dAnnuityAmount
            rwProduct.Item("productFPD") = IIf(Common.AgeProofType(CStr(Me.AgeProof)), Me.dAnnuityAmount, Me.dAnnuityAmount)
            dt.Tables("products").Rows.Add(rwProduct)
        End If
        ' Committing here marks both an overwritten row and an appended row as Unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
