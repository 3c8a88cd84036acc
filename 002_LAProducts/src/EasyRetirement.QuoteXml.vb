' Fills the EasyRetirement application DataSet from the product's fields and form controls, and
' reloads saved product details from the database into those same controls and fields.
' WriteApplicantData overwrites row 0 of "applicant" and the form number in "Application".
' WriteProductData writes premium, term and age values into "products", either into the existing
' row 0 or as a new appended row. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS rows back into
' the combos, text boxes and flags. Yes/no values are written as the strings "true" and "false".
Imports System.Data.OleDb

Partial Public Class EasyRetirement
    Inherits Product

#Region "Write Applicant"
    ''' <summary>
    ''' Needs the "Application" and "applicant" tables to each hold at least one row already,
    ''' because only row 0 is overwritten and no row is created here.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'Application Form Number
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        'LA Age Proof
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof

        'LA Age at Entry
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age

        'LA Income Proof
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' The stored code is looked up from the same description text and written as a string.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString

        'LA Address Proof
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        ' The description and its code are written even when the proof is "Not Submitted"; the
        ' flag above is "false" only for that exact text.
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        'LA Identity Proof
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString

        'EBIP Submitted?
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        'MICR Code
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode

        'Pin Code
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode

        'Health Proof
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        ' Each Boolean flag becomes the lowercase text "true" or "false", not a Boolean value.
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        'First Name
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        'Last Name
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        'DOB
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        'LA Age
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        'Staff
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        'Marital Status
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' Accepting changes marks the edited rows as Unchanged, so anything reading pending
        ' changes from this DataSet will not see these writes.
        dt.Tables("applicant").AcceptChanges()
    End Sub

#End Region

#Region "Write ProductDETAILS"
    ''' <summary>
    ''' ProductID 0 fills the existing first products row and appends " LP" to the name; any other
    ''' ID appends a new row carrying that ID. ComboSeqNo defaults to 1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dr As DataRow

        'If main form then ID is 0 of combo SeqNo is 1
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName & " LP"
            dt.Tables("products").Rows(0).Item("productSubName") = ""

            ' Sum assured is always written as 0 for this product.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = 0


            ' Base premium and both total premiums (with and without XRT) all take the raw modal
            ' premium text unchanged.
            dt.Tables("products").Rows(0).Item("basePremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD

            ' Both first-premium totals take the same text from the total-first-premium box.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0).Item("singlePremium") = ""

            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = cmbPolicyTerm.Text
            ' Maturity and vesting age are both entry age plus term, e.g. Age 40 and term "20"
            ' give 60; Integer.Parse throws if the term text is not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("modalPremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)
        Else
            dr = dt.Tables("products").NewRow

            ' A new row is given Application_Id 0 and the caller's product ID.
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = ""

            dr("basePlanSumAssured") = 0


            dr("basePremium") = txtModalPremium.Text
            dr("totalPremiumWOXRT") = txtModalPremium.Text
            dr("totalPremiumXRT") = txtModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD

            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dr("collectedProductFPD") = TotalFPD

            dr("singlePremium") = ""

            dr("comboSeqNo") = ComboSeqNo

            dr("productTerm") = cmbPolicyTerm.Text
            dr("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dr("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dr("modalPremium") = txtModalPremium.Text
            dr("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)


            ' The row is added to the table before AcceptChanges runs below, so it too ends up
            ' marked Unchanged.
            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

#Region "Load Data on Product"

    ''' <summary>
    ''' Each matching row overwrites the same controls and fields, so with several rows the last one
    ''' read wins; with no rows nothing changes.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim oleDbConn As New OleDbConnection
        Dim oleDbComm As New OleDbCommand
        Dim oleDbReader As OleDbDataReader = Nothing

        oleDbConn.ConnectionString = ConnectionString
        Try
        oleDbConn.Open()

        ' OleDb binds "?" placeholders by position, so the parameter name given below does not
        ' affect matching.
        oleDbComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        oleDbComm.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        oleDbComm.Connection = oleDbConn
        oleDbReader = oleDbComm.ExecuteReader()

        While oleDbReader.Read()
            ' GetComboText's result is used as the combo's selected index for the stored payment
            ' mode.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(oleDbReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' These columns are assigned directly, while the proof columns below go through
            ' ToString, which turns a database null into an empty string.
            txtPODTotalFirstPremium.Text = oleDbReader("TOTAL_FIRST_PREMIUM")

            AppNo = oleDbReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(oleDbReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(oleDbReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(oleDbReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = oleDbReader("MICR_CODE")
            PinCode = oleDbReader("PIN_CODE")
            TotalFPD = oleDbReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(oleDbReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Only the exact text "Submitted" sets each flag; any other value, including null,
            ' gives False.
            IsSignedBI = IIf(oleDbReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(oleDbReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(oleDbReader("NOM_AP").ToString = "Submitted", True, False)

            ' The PAN column is trimmed and upper-cased before comparing, so at most one of the
            ' three flags is True and an unrecognised value leaves all three False.
            IsPan = IIf(oleDbReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(oleDbReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(oleDbReader("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
            ' Cleanup runs even if opening or reading throws; the reader is still Nothing when the
            ' failure happens before ExecuteReader.
            If oleDbReader IsNot Nothing Then oleDbReader.Close()
            oleDbComm.Dispose()
            oleDbConn.Close()
        End Try
    End Sub

#End Region

End Class
