' Moves one product's data between this partial class's form controls and fields and a DataSet,
' and reloads saved values from an OLE DB table. WriteApplicantData and WriteProductData copy
' fields and control text into the "Application", "applicant" and "products" tables.
' LoadDataonProduct reads the stored row for an application number back into the same controls and
' fields. The writers expect those tables to exist. Where they write to row 0, that row must
' already be present. Each writer ends with AcceptChanges, so the written values become the rows'
' unchanged baseline.
Imports System.Data.OleDb

Partial Public Class EasyRetirementSP
    Inherits Product


#Region "WriteDataonProduct"
    ''' <summary>
    ''' Writes only to row 0 of each table and never adds rows. Proof flags are stored as the
    ''' strings "true" or "false" rather than Boolean values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' FindProofCode maps the proof description to a code, which is stored as text next to the
        ' description.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Only the exact text "Not Submitted" gives "false"; any other description counts as
        ' provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        ' Boolean fields are turned into the strings "true" or "false" to match the other flag
        ' columns.
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = Me.MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' Committing clears the Modified state, so later code that checks row state will see these
        ' values as original.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' A ProductID of 0 overwrites the existing first products row. Any other value appends a new
    ''' row whose products_Id is that ID and whose Application_Id is 0. Both branches write the same
    ''' values: sum assured 0, mode "Single Premium", and the modal premium text in every premium
    ''' column.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = 0
            dt.Tables("products").Rows(0).Item("basePremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtModalPremium.Text

            dt.Tables("products").Rows(0).Item("modeOfPayment") = "Single Premium"
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = cmbPolicyTerm.Text
            ' Maturity and vesting age are both current age plus term, so age 45 with term "15"
            ' gives 60. Integer.Parse throws if the term text is not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("modalPremium") = txtModalPremium.Text
            'added for first premium deposit
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)
        Else
            ' NewRow takes the table's schema, but the row is not in the table until Rows.Add
            ' below.
            Dim TmpRow As DataRow = dt.Tables("products").NewRow
            TmpRow("Application_Id") = 0
            TmpRow("products_Id") = ProductID
            TmpRow("productCode") = strProductCode
            TmpRow("productName") = StrProductName
            TmpRow("productSubName") = ""
            TmpRow("basePlanSumAssured") = 0
            TmpRow("basePremium") = txtModalPremium.Text
            TmpRow("totalPremiumWOXRT") = txtModalPremium.Text
            TmpRow("totalPremiumXRT") = txtModalPremium.Text
            TmpRow("modeOfPayment") = "Single Premium"
            TmpRow("modeOfPaymentFPD") = PayModeFPD
            TmpRow("totalFirstPremiumWOXRT") = txtModalPremium.Text
            TmpRow("totalFirstPremiumXRT") = txtModalPremium.Text
            TmpRow("collectedProductFPD") = TotalFPD
            TmpRow("singlePremium") = ""
            TmpRow("comboSeqNo") = ComboSeqNo
            TmpRow("productTerm") = cmbPolicyTerm.Text
            TmpRow("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            TmpRow("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            TmpRow("modalPremium") = txtModalPremium.Text
            'added for first premium deposit
            TmpRow("productFPD") = IIf(AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)
            ' The row is added only after every column is set, so the table never holds a
            ' half-filled row.
            dt.Tables("products").Rows.Add(TmpRow)
        End If
        ' Marks both the updated and the appended rows as unchanged.
        dt.Tables("products").AcceptChanges()

    End Sub
#End Region
    '------------------------------------------------------------

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        ' Each matching row overwrites the same controls and fields, so when several rows share
        ' the application number, the last one read wins.
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing
        cn.ConnectionString = ConnectionString
        cn.Open()
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OLE DB binds "?" placeholders by position, so only the order of parameters matters, not
        ' the name. A Nothing application number is sent as an empty string.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))

        cmd.Connection = cn
        dr = cmd.ExecuteReader()
        While dr.Read()
            txtModalPremium.Text = dr("TOTAL_FIRST_PREMIUM")
            TxtBalancedFund.Text = dr("MAXIMISER")
            TxtSecureFund.Text = dr("MULTIPLIER")
            AppNo = dr("APPLICATION_FORM_NO")
            ' GetComboText gives the index of the combo entry that matches the stored text, which
            ' then becomes the selection.
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when its column reads exactly "Submitted".
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased before comparison, so at most one of the
            ' three PAN flags is True. An unmatched value leaves all three False.
            IsPan = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While
        Finally
            ' The reader is closed, the command disposed and the connection closed even when the
            ' query or an assignment throws.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            cn.Close()
        End Try


    End Sub

#Region " Windows Form Designer generated code "


#End Region

End Class
