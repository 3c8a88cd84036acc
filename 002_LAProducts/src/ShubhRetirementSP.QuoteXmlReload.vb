' Moves a single-premium retirement product's details between the form, a quote DataSet and a
' saved database record. WriteApplicantData fills row 0 of the "Application" and "applicant"
' tables from the form's fields. WriteProductData either overwrites row 0 of "products" or appends
' a new row for a combo product. LoadDataonProduct reads the saved row for an application number
' back into the combo boxes, text boxes and flags. The write methods later read those same
' controls and flags, so a saved proposal must be loaded before it is written. Option Strict Off
' lets reader values and Booleans convert implicitly into text and numbers.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Partial Public Class ShubhRetirementSP
    Inherits LAProducts.Product

#Region "Product Input Data Writing"
    ''' <summary>
    ''' Both tables must already hold a row at index 0, or the indexing throws. Yes/no values are
    ''' stored as the lowercase text "true" or "false", not as Booleans.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' The proof's description and its looked-up code are stored side by side, with the code
        ' converted to text.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false", so any other description, even an
        ' empty one, counts as provided.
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
        ' Staff is stored lower-cased, in the same form as the other flag columns.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' PAN is checked first, so only one document is written even if several flags are set. If
        ' no flag is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Marks the edited rows as unchanged, so these values become the table's baseline and
        ' later change tracking will not report them.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' A ProductID of 0 means the main product, written into the existing row 0 with " LP" appended
    ''' to its name. Any other id appends a new row keyed by products_Id, with Application_Id set to
    ''' 0.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dRow As DataRow
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName & " LP"
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = 0
            ' Every premium field takes the same text-box value because the policy has a single
            ' premium.
            dt.Tables("products").Rows(0)("basePremium") = txtModalPremium.Text 'Single premium policy
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Single Premium"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD 'This is first premium amount is FPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPolicyTerm.Text
            ' Maturity age is entry age plus term; for example, age 45 with term "10" gives 55.
            ' Integer.Parse throws if the term text is empty or not a number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtModalPremium.Text
            ' Both outcomes are the modal premium text, so the stored value does not depend on
            ' AgeProofType, though IIf still calls it.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtModalPremium.Text, txtModalPremium.Text)
        Else
            ' Columns that are not assigned below keep the table's default values.
            dRow = dt.Tables("products").NewRow()
            dRow("Application_Id") = 0
            dRow("products_Id") = ProductID
            dRow("productCode") = strProductCode
            dRow("productName") = StrProductName
            dRow("productSubName") = ""
            dRow("basePlanSumAssured") = 0
            dRow("basePremium") = txtModalPremium.Text 'Single premium policy
            dRow("totalPremiumWOXRT") = txtModalPremium.Text
            dRow("totalPremiumXRT") = txtModalPremium.Text
            dRow("modeOfPayment") = "Single Premium"
            dRow("modeOfPaymentFPD") = PayModeFPD
            dRow("totalFirstPremiumWOXRT") = txtModalPremium.Text
            dRow("totalFirstPremiumXRT") = txtModalPremium.Text
            dRow("collectedProductFPD") = TotalFPD 'This is first premium amount is FPD
            dRow("singlePremium") = ""
            dRow("comboSeqNo") = ComboSeqNo
            dRow("productTerm") = cmbPolicyTerm.Text
            dRow("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dRow("productVestingAge") = ""
            dRow("modalPremium") = txtModalPremium.Text
            dRow("productFPD") = IIf(AgeProofType(AgeProof), txtModalPremium.Text, txtModalPremium.Text)
            dt.Tables("products").Rows.Add(dRow)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

#Region "Proposal Form Data Reading"
    ''' <summary>
    ''' Every matching row overwrites the controls in turn, so the last row read wins. If no row
    ''' matches, the form is left unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ConnLoadDataonProduct As New OleDbConnection
        Dim CmdLoadDataonProduct As New OleDbCommand
        Dim drLoadDataonProduct As OleDbDataReader = Nothing

        ConnLoadDataonProduct.ConnectionString = ConnectionString
        ' The connection is opened before the Try block, so a failure to open skips the Finally
        ' cleanup.
        ConnLoadDataonProduct.Open()
        Try
        CmdLoadDataonProduct.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds the "?" placeholder by position, so the parameter name is only a label. A
        ' Nothing application number is sent as an empty string.
        CmdLoadDataonProduct.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        CmdLoadDataonProduct.Connection = ConnLoadDataonProduct
        drLoadDataonProduct = CmdLoadDataonProduct.ExecuteReader
        Do While drLoadDataonProduct.Read()
            ' Spouse details are filled only when the year combo already has text. The spouse date
            ' of birth is parsed separately for each part: day, month and year.
            If cmbPODSPYear.Text <> "" Then
                txtPODSpouseAge.Text = drLoadDataonProduct("VESTINGAGE")
                cmbPODSPDay.Text = Date.Parse(drLoadDataonProduct("MA_SPOUSEDOB")).Day
                cmbPODSPMonth.Text = Date.Parse(drLoadDataonProduct("MA_SPOUSEDOB")).Month
                cmbPODSPYear.Text = Date.Parse(drLoadDataonProduct("MA_SPOUSEDOB")).Year
            End If
            ' Each combo box is selected by the index that GetComboText returns for the stored
            ' value.
            cmbCategory.SelectedIndex = GetComboText(drLoadDataonProduct("WITHDB").ToString, cmbCategory)
            txtModalPremium.Text = drLoadDataonProduct("TOTAL_FIRST_PREMIUM")
            cmbPolicyTerm.SelectedIndex = GetComboText(drLoadDataonProduct("PRODUCTTERM"), cmbPolicyTerm)

            cmbSalesChannel.SelectedIndex = GetComboText(drLoadDataonProduct("SalesChannel"), cmbSalesChannel)
            cmbAnnuityOption.SelectedIndex = GetComboText(drLoadDataonProduct("LSRP_PORTFOLIO"), cmbAnnuityOption)
            AppNo = drLoadDataonProduct("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(drLoadDataonProduct("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(drLoadDataonProduct("IDENTITY_PROOF").ToString, cmbLAIdentityProof)

            cmbLAIncomeProof.SelectedIndex = GetComboText(drLoadDataonProduct("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = drLoadDataonProduct("MICR_CODE")
            PinCode = drLoadDataonProduct("PIN_CODE")

            TotalFPD = drLoadDataonProduct("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(drLoadDataonProduct("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the stored text is exactly "Submitted".
            IsSignedBI = IIf(drLoadDataonProduct("EBI_PROOF").ToString = "Submitted", True, False)

            IsHtWtSubmitted = IIf(drLoadDataonProduct("HT_WT").ToString = "Submitted", True, False)

            IsNomPropAppointee = IIf(drLoadDataonProduct("NOM_AP").ToString = "Submitted", True, False)

            ' The PAN column is trimmed and upper-cased, then compared with three fixed texts, so
            ' at most one of the three flags ends up True. WriteApplicantData turns these flags
            ' into additionalDocumentRequired.
            IsPan = IIf(drLoadDataonProduct("PAN").ToString.Trim.ToUpper = "PAN", True, False)

            IsForm60 = IIf(drLoadDataonProduct("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)

            IsPanDeclarationNRI = IIf(drLoadDataonProduct("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        Loop
        Finally
        ' Runs even if a read or conversion throws. The reader is closed before the connection it
        ' depends on.
        If drLoadDataonProduct IsNot Nothing Then drLoadDataonProduct.Close()
        CmdLoadDataonProduct.Dispose()
        ConnLoadDataonProduct.Close()
        End Try
    End Sub
#End Region

End Class
