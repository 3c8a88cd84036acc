' Moves this retirement product's application data between the form controls, the application
' DataSet and the database. WriteApplicantData and WriteProductData copy fields and control text
' into row 0 of the applicant and products tables, or into a new products row. InsertApplicantData
' saves the product choices through SaveProductRows, and LoadDataonProduct reads them back from
' PQS_LA_PRODUCT_DETAILS into the same controls and fields. The PAN flags, the payment mode and
' the spouse age stored as VESTINGAGE make that round trip, so what InsertApplicantData writes
' decides what LoadDataonProduct shows.
Imports System.Data.OleDb
Imports LAProducts.Common


Partial Public Class ShubhRetirement
    Inherits LAProducts.Product


#Region "Save Application"

    ''' <summary>
    ''' Copies the applicant fields into the first row of the Application and applicant tables; that
    ''' row must already exist, since Rows(0) throws on an empty table. Flags are written as the
    ''' lowercase strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided for any description other than the exact text "Not
        ' Submitted", so an empty description also gives "true".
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


        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration;
        ' when none of the three flags is set, the column keeps whatever value it already held.
        Select Case IsPan
            Case True
                dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
            Case Else
                Select Case IsForm60
                    Case True
                        dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
                    Case Else
                        Select Case IsPanDeclarationNRI
                            Case True
                                dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
                        End Select
                End Select


        End Select


        ' Only the applicant table's changes are accepted here; the edit to the Application row
        ' stays pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' With ProductID 0 the method overwrites the existing first products row and adds " LP" to the
    ''' name. With any other ID it appends a new row keyed by that ID, with Application_Id 0 and the
    ''' plain name. Both branches fill the same columns from the same controls.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim row As DataRow
        If (ProductID = 0) Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName + " LP"
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = 0
            dt.Tables("products").Rows(0).Item("basePremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text

            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = cmbPolicyTerm.Text
            ' Maturity age is entry age plus term, e.g. Age 40 and term "15" give 55;
            ' Integer.Parse throws if the term box is empty or not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)

        Else
            row = dt.Tables("products").NewRow
            row("Application_Id") = 0
            row("products_Id") = ProductID
            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("productSubName") = ""
            row("basePlanSumAssured") = 0
            row("basePremium") = txtModalPremium.Text
            row("totalPremiumWOXRT") = txtModalPremium.Text
            row("totalPremiumXRT") = txtModalPremium.Text
            row("modeOfPayment") = cmbPODPaymentMode.Text

            row("modeOfPaymentFPD") = PayModeFPD
            row("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            row("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            row("collectedProductFPD") = TotalFPD

            row("singlePremium") = ""
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = cmbPolicyTerm.Text
            row("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            row("productVestingAge") = ""
            row("modalPremium") = txtModalPremium.Text
            row("productFPD") = IIf(AgeProofType(AgeProof) = True, txtModalPremium.Text, txtModalPremium.Text)
            dt.Tables("products").Rows.Add(row)
        End If


        ' AcceptChanges marks the edited or added row as unchanged, so a later data adapter update
        ' would not treat it as new or modified.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region


#Region "Fetch Application"
    ''' <summary>
    ''' Restores the form from the saved product rows for one application. Every row returned
    ''' overwrites the same controls and fields, so with several rows the last one read wins, and
    ''' with none the form is left as it was.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objConn As New OleDbConnection
        Dim strSQL As String
        Dim objCmd As New OleDbCommand
        Dim objread As OleDbDataReader = Nothing

        ' Open sits outside the Try, so the Finally cleanup only applies once the connection has
        ' opened.
        objConn.ConnectionString = ConnectionString
        Call objConn.Open()
        Try
        strSQL = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objCmd.CommandText = strSQL
        ' OleDb parameters are positional, so this name only labels the single ? placeholder; a
        ' Nothing application number is sent as an empty string.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objCmd.Connection = objConn
        objread = objCmd.ExecuteReader
        While objread.Read

            ' The ECS city only applies to the Monthly-ECS mode, so its label and combo are filled
            ' and shown for that mode and hidden otherwise, which leaves the previous selection in
            ' place.
            If objread("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(objread("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            ' Combos are restored from the display text that InsertApplicantData saved for each of
            ' them.
            cmbInvesmentOption.SelectedIndex = GetComboText(objread("Premium_Option"), cmbInvesmentOption)
            cmbPODPaymentMode.SelectedIndex = GetComboText(objread("MODEOFPAYMENT"), cmbPODPaymentMode)
            cmbPolicyTerm.SelectedIndex = GetComboText(objread("PRODUCTTERM"), cmbPolicyTerm)
            cmbPremPayOption.SelectedIndex = GetComboText(objread("WITHDB"), cmbPremPayOption)
            txtModalPremium.Text = objread("MODALPREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(objread("SalesChannel"), cmbSalesChannel)
            AppNo = objread("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objread("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objread("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objread("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objread("MICR_CODE")
            PinCode = objread("PIN_CODE")
            TotalFPD = objread("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(objread("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            txtPODAnnualPremium.Text = objread("ANNUALPREMIUM")
            txtPODTotalFirstPremium.Text = objread("TOTAL_FIRST_PREMIUM")
            ' A positive VESTINGAGE means a spouse age was saved, because InsertApplicantData
            ' stores the spouse age in that column. The applicant is then marked married, and the
            ' spouse date of birth is split into the day, month and year boxes. A zero leaves
            ' these controls untouched.
            If Convert.ToInt64(objread("VESTINGAGE")) > 0 Then
                MaritalStatus = "Married"
                txtPODSpouseAge.Text = objread("VESTINGAGE")
                cmbPODSPDay.Text = Date.Parse(objread("MA_SPOUSEDOB")).Day
                cmbPODSPMonth.Text = Date.Parse(objread("MA_SPOUSEDOB")).Month
                cmbPODSPYear.Text = Date.Parse(objread("MA_SPOUSEDOB")).Year
                cmbAnnuityOption.SelectedIndex = GetComboText(objread("LSRP_PORTFOLIO"), cmbAnnuityOption)
            End If

            ' Each checklist flag is true only for the exact stored text "Submitted".
            IsSignedBI = IIf(objread("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objread("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objread("NOM_AP").ToString = "Submitted", True, False)

            ' The PAN column is compared after trimming and upper-casing, e.g. " form60/61 " sets
            ' IsForm60. Since the three texts differ, at most one flag ends up true, and any other
            ' value clears all three.
            IsPan = IIf(objread("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objread("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objread("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While
        Finally
        ' Cleanup runs whether or not reading throws; the reader is checked for Nothing because
        ' ExecuteReader may have failed before it was assigned.
        If objread IsNot Nothing Then objread.Close()
        objCmd.Dispose()
        objConn.Close()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves the applicant and this product's row to the QPE or PQS tables, with the choices
    ''' LoadDataonProduct reads back. The spouse's age and date of birth are kept only when the
    ''' spouse age box is shown and the applicant is married; otherwise 0 and today's date.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' Defaults stored when no spouse data applies. Each is replaced under its own condition:
        ' the age by the box's visibility and the date by marital status.
        Dim intSPAge As Integer = 0
        Dim dtmSpouseDOB As DateTime = Date.Today
        ' The text is parsed as a Double and then narrowed to Integer, which rounds, e.g. "42"
        ' gives 42; non-numeric text throws.
        If txtPODSpouseAge.Visible = True Then intSPAge = Convert.ToDouble(txtPODSpouseAge.Text)
        ' The date is assembled as year/month/day from the three boxes, e.g. 1975, 3 and 9 give
        ' "1975/3/9"; the day text is not trimmed like the other two.
        If MaritalStatus = "Married" Then dtmSpouseDOB = Convert.ToDateTime(cmbPODSPYear.Text.Trim + "/" + cmbPODSPMonth.Text.Trim + "/" + cmbPODSPDay.Text)
        ' The column names line up by index with the values in the second array, so both arrays
        ' must keep the same length and order. Combo values go in as display text, which
        ' LoadDataonProduct later matches back. The PAN argument is the caption of whichever
        ' document checkbox is flagged, tested in the same PAN, Form 60, NRI order as
        ' WriteApplicantData, or an empty string when none is.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"MODEOFPAYMENT", "SALESCHANNEL", "PRODUCT_CODE", "PROD_NAME", "PRODUCTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM", "Premium_Option", "WITHDB", "ECSCITY_UI", "VESTINGAGE", "MA_SPOUSEDOB", "LSRP_PORTFOLIO"}, _
            New Object() {cmbPODPaymentMode.Text, cmbSalesChannel.Text, strProductCode, StrProductName, cmbPolicyTerm.Text, txtModalPremium.Text, txtPODAnnualPremium.Text, txtPODTotalFirstPremium.Text, cmbInvesmentOption.Text, cmbPremPayOption.Text, cmbPODECSCity.Text, intSPAge, dtmSpouseDOB.ToString(), cmbAnnuityOption.Text}, IIf(IsPan, ChkPan.Text, IIf(IsForm60, chkFrm60.Text, IIf(IsPanDeclarationNRI, ChkNRI.Text, ""))), Nothing)
    End Sub
End Class
