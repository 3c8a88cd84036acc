' Moves one retirement-income product's data between the on-screen form, a DataSet and an OLE DB
' database. WriteApplicantData copies applicant fields into row 0 of the "Application" and
' "applicant" tables. WriteProductData works out service tax, education cess and the first
' premium, then fills the "products" table. LoadDataonProduct reads a saved product-details record
' back into the form's combo boxes and fields. InsertApplicantData passes fixed term values to
' InsertApplicantData1, which hands paired column names and values to
' SaveProductRows.SaveProductColumns.
Imports System.Data.OleDb
Imports System.Math
Partial Public Class RetirementIncomeSolutionIII
    Inherits Product
#Region "Insert Applicant Details"
    ''' <summary>
    ''' Writes into row 0 of both tables, so the caller must supply a DataSet whose "Application"
    ''' and "applicant" tables each already hold at least one row.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The flag is "false" only when the description exactly equals "Not Submitted". Any other
        ' text, including a different spelling or case, gives "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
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
        ' The checks run in order, so PAN wins over Form 60/61, and that wins over the NRI
        ' declaration. If none is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the edited rows as unchanged, so later change tracking on this table
        ' will not see these writes as pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub
#End Region
    ''' <summary>
    ''' ProductID 0 means overwrite the first products row. Any other value appends a new row under
    ''' that id.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim row As DataRow
        ' With NoServiceTax set, both levies are zero and the first premium is the bare modal
        ' premium.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            ' Convert.ToInt64 on the text throws if the modal premium box does not hold a whole
            ' number, before any table is touched.
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' For example, a modal premium of 10000 with tax 300 and cess 9 gives 10309 for yearly or
        ' half-yearly modes. Any other mode doubles it to 20618.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "AW01"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Round(Double.Parse(txtSumAssured.Text))
            dt.Tables("products").Rows(0).Item("basePremium") = Round(Convert.ToDouble(txtPODModalPremium.Text))
            ' Val, unlike Double.Parse above, reads leading digits and returns 0 for non-numeric
            ' text. These total columns hold the rounded modal premium without tax.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            ' Only this first-row branch stores the tax-inclusive total computed above.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = productTerm
            ' Maturity age is entry age plus term, for example 40 + 15 = 55.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("productFPD") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("totalPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("annualPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows(0).Item("frequency") = cmbPODPaymentMode.Text
        Else
            row = dt.Tables("products").NewRow()
            row("Application_Id") = 0
            row("products_Id") = ProductID
            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("productSubName") = "AW01"
            row("basePlanSumAssured") = Round(Double.Parse(txtSumAssured.Text))
            row("basePremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("totalPremiumWOXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("totalPremiumXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("modeOfPayment") = cmbPODPaymentMode.Text
            row("modeOfPaymentFPD") = PayModeFPD
            ' In an appended row, the first-premium columns take the rounded modal premium rather
            ' than the tax-inclusive total.
            row("totalFirstPremiumWOXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("totalFirstPremiumXRT") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("collectedProductFPD") = TotalFPD
            row("singlePremium") = ""
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = productTerm
            row("productMaturityAge") = Age + productTerm
            row("productVestingAge") = ""
            row("modalPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("totalPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("annualPremium") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            row("frequency") = cmbPODPaymentMode.Text
            row("productFPD") = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
            dt.Tables("products").Rows.Add(row)
        End If
        ' Commits the overwritten or added products row, so it counts as unchanged afterward.
        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Reads every product-details row for the application number. Each row overwrites the same
    ''' controls and fields, so the last row read is the one that stays.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim OLEDBConn As New System.Data.OleDb.OleDbConnection
        Dim OLEDBCmd As New System.Data.OleDb.OleDbCommand
        OLEDBConn.ConnectionString = ConnectionString
        OLEDBConn.Open()
        Dim reader As OleDbDataReader = Nothing
        Try
        ' OLE DB binds "?" placeholders by position, so the parameter name added below is not used
        ' for matching.
        OLEDBCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        OLEDBCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        OLEDBCmd.Connection = OLEDBConn
        reader = OLEDBCmd.ExecuteReader()
        While reader.Read()
            ' Common.GetComboText turns the stored text into a combo index, which selects the
            ' matching entry.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(reader.Item("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            ' Reloads the total first premium column into the modal premium box.
            txtPODModalPremium.Text = reader.Item("TOTAL_FIRST_PREMIUM")
            AppNo = reader.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(reader.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(reader.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(reader.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = reader.Item("MICR_CODE")
            PinCode = reader.Item("PIN_CODE")
            TotalFPD = reader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(reader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is true only when the stored text is exactly "Submitted".
            IsSignedBI = IIf(reader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(reader.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(reader.Item("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' Closes the reader, disposes the command and closes the connection whether or not reading
        ' threw.
        If reader IsNot Nothing Then reader.Close()
        OLEDBCmd.Dispose()
        OLEDBConn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared product counter, then saves this product with term 15, payment term 5, sum
    ''' assured 0 and code "AW01". The sequence number passed on is always 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Common.ProdCount = 0
        ' Val gives 0 for non-numeric text, so an empty or invalid premium box is saved as premium
        ' 0.
        Dim modalpremium1 As Double = Round(Convert.ToDouble(Val(txtPODModalPremium.Text)))
        Dim sumAssured As Double = Round(Double.Parse(txtSumAssured.Text))
        InsertApplicantData1(QPEorPQS, 15, 5, 0, modalpremium1, StrProductName, "AW01", 1)
    End Sub
#Region "Controls"

#End Region
    ''' <summary>
    ''' Saves one part of the product (strProductCode1) as product row ProdSeq.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' The name and value arrays pair by position: "PRODUCTTERM" gets term, and "MODALPREMIUM",
        ' "ANNUALPREMIUM" and "TOTAL_FIRST_PREMIUM" all get Prem. The next argument picks the PAN
        ' checkbox text, else Form 60, else NRI, else "". This follows the same precedence as
        ' WriteApplicantData.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"MODEOFPAYMENT", "SALESCHANNEL", "PRODUCT_CODE", "PROD_NAME", "BASEPLANSUMASSURED", "PRODUCTTERM", "PAYMENTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM"}, _
            New Object() {cmbPODPaymentMode.Text, cmbSalesChannel.Text, strProductCode1, strProd_name, SA, term, PPterm, Prem, Prem, Prem}, IIf(IsPan, ChkPan.Text, IIf(IsForm60, chkFrm60.Text, IIf(IsPanDeclarationNRI, ChkNRI.Text, ""))), Nothing)
    End Sub
End Class
