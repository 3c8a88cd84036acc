' Copies the applicant's proof and personal details, and the product figures shown on the quote
' form, into a DataSet holding "Application", "applicant" and "products" tables.
' WriteApplicantData writes into the first existing row of "Application" and "applicant", so those
' rows must already exist. WriteProductData overwrites the first "products" row when ProductID is
' 0, and otherwise appends a new row carrying that ProductID. Product values are read as text
' straight from the form controls. The illustration-term combo must hold an integer, or parsing
' fails.
Option Strict Off
Option Explicit On
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing

Partial Public Class LifeStageAssure
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' Assumes a row already exists at index 0. An empty table throws here instead of adding a
        ' row.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' The proof code is looked up from the same description that is stored in the line above,
        ' so the two stay consistent.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The flag is "false" only when the description equals "Not Submitted" exactly. Any other
        ' text, including an empty string, yields "true".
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
        ' Stored as the lower-cased text form of Staff rather than the raw value.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' Only the applicant table is accepted. The edit to the Application row above stays
        ' pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub
    ''' <summary>
    ''' ComboSeqNo defaults to 1. A ProductID of 0 selects the overwrite branch; any other value
    ''' appends a row.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If (ProductID = 0) Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""

            ' Values are copied as raw control text without validation. The premium field fills
            ' four columns and the first-premium field fills two.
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
            ' Maturity age is entry age plus the term in years. For example, Age 35 with term "20"
            ' gives 55. A non-numeric term throws a FormatException.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)

            ' Vesting age uses the same sum as maturity age.
            dt.Tables("products").Rows(0)("productVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)

        Else
            ' The new row is built in full before Rows.Add, so it joins the table only once every
            ' column is set.
            Dim row As DataRow = dt.Tables("products").NewRow()
            ' Application_Id is fixed at 0 and products_Id takes the caller's ProductID.
            row("Application_Id") = 0
            row("products_Id") = ProductID

            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("productSubName") = ""

            row("basePlanSumAssured") = txtPODSumAssured.Text
            row("basePremium") = txtPODModalPremium.Text
            row("totalPremiumWOXRT") = txtPODModalPremium.Text
            row("totalPremiumXRT") = txtPODModalPremium.Text

            row("modeOfPayment") = cmbPODPaymentMode.Text
            row("modeOfPaymentFPD") = PayModeFPD
            row("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            row("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            row("collectedProductFPD") = TotalFPD

            row("singlePremium") = ""
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = cmbPODTermofIllustration.Text
            row("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)

            row("productVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            row("modalPremium") = txtPODModalPremium.Text
            row("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(row)

        End If

        ' Commits both the overwritten row and any appended row, so afterward they read as
        ' Unchanged rather than Modified or Added.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
