' Copies an applicant's details and a single-premium product's premium and term between this form
' and a DataSet's "Application", "applicant" and "products" tables, and reloads a saved
' application's product details from a database table back into the form. WriteApplicantData and
' WriteProductData read the same members and controls that LoadDataonProduct fills, so a reload
' followed by a write carries the saved values into the DataSet. The DataSet must already hold the
' named tables, and for the applicant write and the ProductID 0 case each needs at least one row.
Imports System.Data.OleDb
Partial Public Class ShubhRetirementSP1
    Inherits Product

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Overwrites values in the existing first row of each table rather than adding rows. Proof
    ''' flags are stored as the strings "true" or "false", and any proof text other than exactly
    ''' "Not Submitted" counts as provided, including an empty string.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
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
        ' Lowercases the text of Staff, so a Boolean True is stored as "true" to match the other
        ' flag strings.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' Only the first true flag in the order PAN, Form 60, NRI declaration is written; if none
        ' is true the column keeps whatever value the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"    '#7128
        ElseIf IsPanDeclarationNRI = True Then ' 13272: Allow FIRC/Passport document upload for NRI
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant row as unchanged, so the written values become the row's original
        ' values and a later RejectChanges will not undo them.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the first products row and adds " LP" to the name. Any other ID
    ''' appends a new row carrying that ID with Application_Id 0. Every premium column receives the
    ''' same modal premium text.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim R As DataRow
        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName & " LP"
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = 0
            dt.Tables("products").Rows(0)("basePremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Single Premium"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPolicyTerm.Text
            ' Maturity age is entry age plus term, e.g. age 45 and term "10" gives 55. Int32.Parse
            ' throws if the term text is empty or not a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtModalPremium.Text
            ' IIf evaluates all its arguments, so Common.AgeProofType is called whichever value is
            ' chosen.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), txtModalPremium.Text, txtModalPremium.Text)


        Else

            R = dt.Tables("products").NewRow
            R("Application_Id") = 0
            R("products_Id") = ProductID
            R("productCode") = strProductCode
            R("productName") = StrProductName
            R("productSubName") = ""
            R("basePlanSumAssured") = 0
            R("basePremium") = txtModalPremium.Text
            R("totalPremiumWOXRT") = txtModalPremium.Text
            R("totalPremiumXRT") = txtModalPremium.Text
            R("modeOfPayment") = "Single Premium"
            R("modeOfPaymentFPD") = PayModeFPD
            R("totalFirstPremiumWOXRT") = txtModalPremium.Text
            R("totalFirstPremiumXRT") = txtModalPremium.Text
            R("collectedProductFPD") = TotalFPD
            R("singlePremium") = ""
            R("comboSeqNo") = ComboSeqNo
            R("productTerm") = cmbPolicyTerm.Text
            R("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text)
            R("productVestingAge") = ""
            R("modalPremium") = txtModalPremium.Text
            R("productFPD") = IIf(Common.AgeProofType(AgeProof), txtModalPremium.Text, txtModalPremium.Text)
            dt.Tables("products").Rows.Add(R)

        End If

        ' Commits both the overwrite and the append cases, so the new row counts as unchanged
        ' rather than added.
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Looks up saved product rows by application number, with a Nothing number sent as an empty
    ''' string through the positional "?" parameter. If several rows match, the last one's values
    ''' remain; if none match, the form is left unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim dbcon As OleDbConnection
        Dim dbcmd As OleDbCommand
        Dim dbdataread As OleDbDataReader = Nothing

        dbcon = New OleDb.OleDbConnection
        dbcmd = New OleDb.OleDbCommand
        dbcon.ConnectionString = ConnectionString
        ' The connection opens before the Try, so a failed Open raises the error without reaching
        ' the Finally block.
        dbcon.Open()
        Try
        dbcmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        dbcmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        dbcmd.Connection = dbcon
        dbdataread = dbcmd.ExecuteReader
        While dbdataread.Read
            ' The category is always reset to the first item, whatever the saved row holds.
            cmbCategory.SelectedIndex = 0
            txtModalPremium.Text = dbdataread.Item("TOTAL_FIRST_PREMIUM")       '#12552
            AppNo = dbdataread.Item("APPLICATION_FORM_NO")
            ' Common.GetComboText's return value is used directly as the combo box's selected
            ' index.
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dbdataread.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dbdataread.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dbdataread.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dbdataread.Item("MICR_CODE")
            PinCode = dbdataread.Item("PIN_CODE")
            TotalFPD = dbdataread.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dbdataread.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets the flag; any other value, including an empty
            ' one, gives False.
            IsSignedBI = IIf(dbdataread.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dbdataread.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dbdataread.Item("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' Runs even if a read throws, so the reader, the command and the connection are always
        ' released in that order.
        If dbdataread IsNot Nothing Then dbdataread.Close()
        dbcmd.Dispose()
        dbcon.Close()
        End Try
    End Sub
End Class
