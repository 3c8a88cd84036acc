' Maps a two-part Young Genius combo sale between the form and storage. Applicant fields and two
' product rows, with sub-names AT01 and AT02, are written into a shared DataSet. Saved details are
' loaded back into the form by application number. The two product records, with codes U94 and
' E05, are inserted through SaveProductRows. Every premium figure is half the modal premium typed
' in txtPODModalPremium, and the sum assured is seven times that half. WriteProductData needs the
' products, ruleDecisions and finalProductDecision tables in the DataSet, and it always ends by
' calling WriteProductData1 to add the second product row.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class YoungGenius
    Inherits LAProducts.Product


    ''' <summary>
    ''' Fills row 0 of the Application and applicant tables, so both tables must already hold a row.
    ''' The yes/no columns are written as the strings "true" and "false" rather than as Boolean
    ''' values. AcceptChanges at the end leaves the applicant row marked unchanged.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided for any description other than exactly "Not Submitted",
        ' including an empty one.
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
        ' Written as the lower-cased text of Staff, so True is stored as "true".
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' Only one document is recorded, chosen in order: PAN, then Form 60/61, then the NRI
        ' declaration. When none of the three flags is set, the column keeps whatever value it
        ' already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' With ProductID 0, the AT01 product overwrites the existing row 0 of products, so that row
    ''' must exist. Any other ID adds a new row with that ID as products_Id and Application_Id 0.
    ''' Either way, WriteProductData1 then appends the AT02 row.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dr As DataRow

        If ProductID = 0 Then


            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AT01"
            ' Sum assured is seven times the rounded half premium. A typed 10001 gives 5000.5,
            ' which Math.Round takes to 5000 because ties go to the even number, and then 35000.
            ' Double.Parse throws on blank or non-numeric text, while the Val-based premium lines
            ' give 0 for it.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)
            dt.Tables("products").Rows(0)("basePremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("totalPremiumXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = Int32.Parse(txtTerm.Text)
            ' Maturity age is entry age plus term, so age 10 with term 15 gives 25. Int32.Parse
            ' throws if txtTerm does not hold a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + (Int32.Parse(txtTerm.Text))
            dt.Tables("products").Rows(0)("productVestingAge") = ""

            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)

            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows(0)("frequency") = cmbPODPaymentMode.Text

        Else
            dr = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = "AT01"
            dr("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)
            dr("basePremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("totalPremiumWOXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("totalPremiumXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("totalFirstPremiumXRT") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = Int32.Parse(txtTerm.Text)
            dr("productMaturityAge") = Age + (Int32.Parse(txtTerm.Text))
            dr("productVestingAge") = ""

            dr("modalPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("totalPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("annualPremium") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dr("frequency") = cmbPODPaymentMode.Text
            dr("productFPD") = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()

        Dim Premium As Double, sumAssured As Double

        sumAssured = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)
        Premium = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
        ' The AT02 row gets sum assured 0, the same half premium and the same term as AT01.
        WriteProductData1(dt, Int32.Parse(txtTerm.Text), 0, Premium)
    End Sub

    ''' <summary>
    ''' Appends the AT02 product row with a fixed products_Id of 1 and comboSeqNo 1. It then adds
    ''' one row each to ruleDecisions and finalProductDecision, both tied to products_Id 1. These
    ''' tables therefore gain a row on every call.
    ''' </summary>
    Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double) ''Adding to the LV_AT02 Table

        Dim dr As DataRow

        dr = dt.Tables("products").NewRow()
        dr("Application_Id") = 0
        dr("products_Id") = 1
        dr("productCode") = strProductCode
        dr("productName") = StrProductName
        dr("productSubName") = "AT02"
        dr("basePlanSumAssured") = SA
        dr("basePremium") = Prem
        dr("totalPremiumWOXRT") = Prem
        dr("totalPremiumXRT") = Prem
        dr("modeOfPayment") = cmbPODPaymentMode.Text
        dr("annualPremium") = Prem

        dr("modeOfPaymentFPD") = PayModeFPD
        dr("totalFirstPremiumWOXRT") = Prem
        dr("totalFirstPremiumXRT") = Prem
        dr("collectedProductFPD") = TotalFPD
        dr("comboSeqNo") = 1
        dr("productTerm") = term
        dr("productMaturityAge") = Age + term
        dr("productVestingAge") = 0

        dr("modalPremium") = Prem
        dr("productFPD") = Math.Round(Prem)

        dr("modalPremium") = Prem
        dr("totalPremium") = Prem
        dr("annualPremium") = Prem
        dr("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(dr)
        dt.Tables("products").AcceptChanges()

        Dim drSalary As DataRow

        ' ruleName, decision, comment and requirement are filled with empty strings rather than
        ' left null.
        drSalary = dt.Tables("ruleDecisions").NewRow()
        drSalary("products_Id") = 1
        drSalary("ruleName") = ""
        drSalary("decision") = ""
        drSalary("comment") = ""
        drSalary("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(drSalary)

        dt.Tables("ruleDecisions").AcceptChanges()


        Dim dtSalary As DataRow

        dtSalary = dt.Tables("finalProductDecision").NewRow()
        dtSalary("products_Id") = 1
        dtSalary("ruleName") = ""
        dtSalary("decision") = ""
        dtSalary("comment") = ""
        dtSalary("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(dtSalary)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub
    ''' <summary>
    ''' Loads the saved product details for one application into the form controls and product
    ''' properties.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim rs As OleDbDataReader = Nothing

        conn = New OleDbConnection
        cmd = New OleDbCommand

        conn.ConnectionString = ConnectionString
        ' The connection is opened before the Try, so a failed Open throws without reaching the
        ' Finally block.
        conn.Open()
        Try
        ' OleDb binds ? placeholders by position, so the parameter name is not matched against the
        ' SQL. A Nothing application number is sent as an empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = conn
        rs = cmd.ExecuteReader
        ' Each returned row overwrites the same controls, so with several matches the last row
        ' read wins. With no match, the form is left as it was.
        Do While rs.Read
            ' SelectedIndex is set to the index Common.GetComboText returns for the stored text
            ' within that combo.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(rs.Item("MODEOFPAYMENT").ToString, cmbPODPaymentMode)

            txtPODModalPremium.Text = rs.Item("TOTAL_FIRST_PREMIUM")
            AppNo = rs.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(rs.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(rs.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)

            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(rs.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = rs.Item("MICR_CODE")
            PinCode = rs.Item("PIN_CODE")
            TotalFPD = rs.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(rs.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the stored text is exactly "Submitted". Any other value,
            ' including empty, gives False.
            IsSignedBI = IIf(rs.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rs.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rs.Item("NOM_AP").ToString = "Submitted", True, False)

        Loop
        Finally
            ' Closes the reader, the command and the connection in that order, whether or not
            ' reading fails.
            If rs IsNot Nothing Then rs.Close()
            cmd.Dispose()
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the combo as two product records that share the same half premium and a term of 15.
    ''' U94 is saved with PPterm 5 and sum assured 0 as sequence 1. E05 is saved with PPterm 7 and
    ''' the sevenfold sum assured as sequence 2. For a modal premium of 12000, both get premium 6000
    ''' and E05 gets 42000.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Common.ProdCount = 0

        Dim Prem, sumAssured As Double

        Prem = Math.Round(Convert.ToDouble(Val(txtPODModalPremium.Text)) / 2)
        sumAssured = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)

        InsertApplicantData1(QPEorPQS, 15, 5, 0, Prem, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, sumAssured, Prem, StrProductName, "E05", 2)

    End Sub

    ''' <summary>
    ''' Saves one of the two combo products (code, terms, sum assured and premium as given) to the
    ''' QPE or PQS tables, with the rules-engine decisions.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' Hands the save to SaveProductRows.SaveProductRow, passing the full, unhalved modal
        ' premium from the text box along with the payment mode, ECS city and sales channel. It
        ' also passes the decisions that SaveProductRows.ReadDecisions reads from dsQPE and
        ' strFilePath for the chosen QPE or PQS target.
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode1, strProd_name, cmbPODPaymentMode.Text, SA, term, PPterm, Prem, Val(txtPODModalPremium.Text), cmbPODECSCity.Text, cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
