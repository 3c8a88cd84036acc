' Moves a Guaranteed Wealth Protector quote between the form and a DataSet, and reloads saved
' product details from the database. WriteApplicantData fills the "Application" and "applicant"
' rows. WriteProductData either fills the first "products" row or appends a new one for a combo
' product. LoadDataonProduct reads a saved application back into the combos, the text box and the
' flags (IsPan, IsSignedBI and others), and the write methods later turn those same flags into
' "true"/"false" strings. Each write method calls AcceptChanges on the table it fills.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class GuaranteedWealthProtector
    Inherits Product

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Writes only into row 0 of each table, so those rows must already exist in the DataSet, or
    ''' indexing throws. Boolean values are stored as lowercase strings, not as Boolean column
    ''' values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The flag is "false" only for the exact text "Not Submitted"; any other value, including
        ' an empty one, gives "true".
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

        ' currentAge and ageAtEntry both take the same Age value.
        dt.Tables("applicant").Rows(0)("currentAge") = Age

        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' PAN wins over Form 60/61, which wins over the NRI declaration; if no flag is set,
        ' additionalDocumentRequired keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf (IsPanDeclarationNRI = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Marks the applicant rows as unchanged, so the edits above are not reported as pending
        ' changes.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' A ProductID of 0 fills the existing first products row; any other value appends a new row
    ''' with products_Id set to ProductID and Application_Id 0. Both branches write the same
    ''' columns.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strPrductsubname
            dt.Tables("products").Rows(0)("basePlanSumAssured") = death_Benifit

            ' Every premium column gets the same rounded total first premium from the text box,
            ' whatever the payment mode.
            dt.Tables("products").Rows(0)("basePremium") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("totalPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' productTerm is always 0. Maturity and vesting ages are Age plus the policy term, so
            ' Age 35 with term 10 gives 45. Integer.Parse throws if the policy term text is not a
            ' whole number.
            dt.Tables("products").Rows(0)("productTerm") = 0
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("modalPremium") = ExcelRound(txtPODTotalFirstPremium.Text)

            ' Uses the XRT total when AgeProofType accepts the age proof, and the WOXRT total
            ' otherwise. IIf evaluates both ExcelRound calls either way.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
        Else
            Dim drData As DataRow
            drData = dt.Tables("products").NewRow
            drData("Application_Id") = 0
            drData("products_Id") = ProductID
            drData("productCode") = strProductCode
            drData("productName") = StrProductName
            drData("productSubName") = strPrductsubname
            drData("basePlanSumAssured") = death_Benifit

            drData("basePremium") = ExcelRound(txtPODTotalFirstPremium.Text)
            drData("totalPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            drData("totalPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            drData("modeOfPayment") = cmbPODPaymentMode.Text
            drData("modeOfPaymentFPD") = PayModeFPD
            drData("totalFirstPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            drData("totalFirstPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            drData("collectedProductFPD") = TotalFPD

            drData("comboSeqNo") = ComboSeqNo
            drData("productTerm") = 0
            drData("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            drData("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            drData("modalPremium") = ExcelRound(txtPODTotalFirstPremium.Text)

            drData("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(drData)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Loads the saved product row for strAppNo back into the form and the flags that
    ''' WriteApplicantData and WriteProductData read later.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objCon As New OleDbConnection
        Dim objCmd As New OleDbCommand
        Dim objReader As OleDbDataReader = Nothing

        objCon.ConnectionString = ConnectionString
        Try
        objCon.Open()
        ' OleDb binds parameters by position, so the "?" name does not matter; only the order
        ' counts.
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objCmd.Parameters.AddWithValue("?", strAppNo)
        objCmd.Connection = objCon

        objReader = objCmd.ExecuteReader

        ' Each row read overwrites the previous values, so with several rows the last one wins.
        ' With no rows, the form and flags stay as they were.
        Do While objReader.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(objReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            txtPODTotalFirstPremium.Text = objReader("TOTAL_FIRST_PREMIUM")
            AppNo = objReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objReader("MICR_CODE")
            PinCode = objReader("PIN_CODE")
            TotalFPD = objReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' These flags are True only for the exact stored text "Submitted"; anything else,
            ' including NULL, gives False.
            IsSignedBI = IIf(objReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objReader("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and uppercased before comparison, so at most one of the
            ' three flags can be True. The NRI text must match character for character, including
            ' its apostrophe.
            IsPan = IIf(objReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objReader("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        Loop
        Finally
            ' The reader is Nothing if Open or ExecuteReader failed, hence the check. It is closed
            ' before the connection it uses.
            If objReader IsNot Nothing Then objReader.Close()
            objCmd.Dispose()
            objCon.Close()
        End Try
    End Sub
End Class
