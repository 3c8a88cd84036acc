' Fills the response DataSet with this product's applicant and product values and reloads a saved
' application's details from the database. WriteApplicantData writes the form number into row 0 of
' "Application" and applicant fields into row 0 of "applicant". WriteProductData either overwrites
' row 0 of "products" or appends a new row, taking every premium figure from
' txtPODTotalFirstPremium.Text. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS and sets the text
' box, combo selections and flags that both writers later read.
Imports System.Data
Imports System.Data.OleDb


Partial Public Class GuaranteedWealthProtector1
    Inherits Product


#Region "Response XML writing sub-rotuines"


    ''' <summary>
    ''' Assumes the "Application" and "applicant" tables each already hold a row 0; it never adds
    ''' rows. Boolean flags are written as the lowercase strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' Each proof code is stored as text, using ToString on whatever FindProofCode returns for
        ' the description.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false". Any other description counts as
        ' provided.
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
        ' Checked in order PAN, then Form 60/61, then the NRI declaration, and the first true flag
        ' wins. If none is true, additionalDocumentRequired keeps whatever value the row already
        ' had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant rows unchanged, so code that reads row state will not see these
        ' edits as modifications.
        dt.Tables("applicant").AcceptChanges()

    End Sub


    ''' <summary>
    ''' A ProductID of 0 overwrites the existing first product row. Any other ID appends a new row
    ''' and does not check for duplicates, so calling twice with the same ID adds two rows.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'Gwp1
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strPrductsubname
            dt.Tables("products").Rows(0)("basePlanSumAssured") = death_Benifit
            ' CDbl throws if the text box does not hold a number. basePremium, both total
            ' premiums, both first-premium totals and modalPremium all get the same rounded value.
            dt.Tables("products").Rows(0)("basePremium") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            dt.Tables("products").Rows(0)("totalPremiumXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' Term and vesting age are fixed at 0 and an empty string, whatever premium was
            ' entered.
            dt.Tables("products").Rows(0)("productTerm") = 0
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            ' Uses the XRT total when AgeProofType returns True for the age proof, otherwise the
            ' WOXRT total. IIf evaluates both ExcelRound calls before it picks one.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))

        Else

            Dim NewRow As DataRow = dt.Tables("products").NewRow
            ' Application_Id is fixed at 0, and products_Id holds the caller's ProductID.
            NewRow("Application_Id") = 0
            NewRow("products_Id") = ProductID
            NewRow("productCode") = strProductCode
            NewRow("productName") = StrProductName
            NewRow("productSubName") = strPrductsubname
            NewRow("basePlanSumAssured") = death_Benifit
            NewRow("basePremium") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("totalPremiumWOXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("totalPremiumXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("modeOfPaymentFPD") = PayModeFPD
            NewRow("totalFirstPremiumWOXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("totalFirstPremiumXRT") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("collectedProductFPD") = TotalFPD
            NewRow("comboSeqNo") = ComboSeqNo
            NewRow("productTerm") = 0
            NewRow("productVestingAge") = ""
            NewRow("modalPremium") = ExcelRound(CDbl(txtPODTotalFirstPremium.Text))
            NewRow("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(NewRow)

        End If
        ' Commits both paths, so the overwritten or appended row no longer reports itself as
        ' Modified or Added.
        dt.Tables("products").AcceptChanges()

    End Sub

#End Region


#Region "Data Retrival Part and Out of XML file Generation part"

    ''' <summary>
    ''' The application number is passed as a parameter, and Nothing becomes an empty string. If
    ''' several rows match, the last row's values remain. If none match, no field changes.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objOleConnection As New OleDbConnection()
        Dim OleCmd As OleDbCommand = New OleDbCommand
        objOleConnection.ConnectionString = ConnectionString
        Dim OleDataReader As OleDbDataReader = Nothing
        Try
        objOleConnection.Open()
        OleCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        OleCmd.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))
        OleCmd.Connection = objOleConnection
        OleDataReader = OleCmd.ExecuteReader()
        While OleDataReader.Read()
            ' Values are assigned straight from the reader. The combo boxes are positioned through
            ' GetComboText, which turns the stored text into an index.
            txtPODTotalFirstPremium.Text = OleDataReader("TOTAL_FIRST_PREMIUM")
            AppNo = OleDataReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(OleDataReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(OleDataReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(OleDataReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = OleDataReader("MICR_CODE")
            PinCode = OleDataReader("PIN_CODE")
            TotalFPD = OleDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CType(OleDataReader("MODEOFPAYMENTFPD"), String), cmbLAPayModeFPD)
            ' Each flag is True only when the column's text is exactly "Submitted".
            IsSignedBI = IIf(OleDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(OleDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(OleDataReader("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased, then compared against three labels. At
            ' most one of the three flags can be True, and WriteApplicantData checks them in the
            ' same order.
            IsPan = IIf(OleDataReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(OleDataReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            ' The label contains a typographic apostrophe, so stored text that uses a plain
            ' apostrophe will not match.
            IsPanDeclarationNRI = IIf(OleDataReader("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
            cmbPODPaymentMode.SelectedIndex = GetComboText(CType(OleDataReader("MODEOFPAYMENT"), String), cmbPODPaymentMode)
        End While
        Finally
            ' The Finally block closes the reader, disposes the command and closes the connection
            ' even when opening or reading throws. The reader is checked first because it stays
            ' Nothing if ExecuteReader never ran.
            If OleDataReader IsNot Nothing Then OleDataReader.Close()
            OleCmd.Dispose()
            objOleConnection.Close()
        End Try

    End Sub


#End Region

End Class
