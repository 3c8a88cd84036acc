' Maps one combo product's screen values into a DataSet and loads and saves them against the
' database, treating the product as two parts that each take half of the premium in
' txtPODModalPremium. WriteApplicantData fills the first row of the Application and applicant
' tables. WriteProductData writes the AT01 products row and then always calls WriteProductData1,
' which appends the AT02 row and blank decision rows. LoadDataonProduct copies saved values back
' onto the screen by application number. InsertApplicantData saves the U94 part and then the E05
' part through InsertApplicantData1, in that order.
Imports System.Data.OleDb
Imports LAProducts.ExcelFunctions

Partial Public Class AssetBuilderSolution
    Inherits Product

    ''' <summary>
    ''' Needs row 0 to exist in both the Application and applicant tables. It only overwrites that
    ''' row's columns and never adds rows.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any text other than exactly "Not Submitted" counts as provided, so an empty description
        ' still gives "true".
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
        ' The column gets the lower-cased text of Staff's value, not the value itself.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' The checks run in this order, so PAN wins when several flags are set. When none is set,
        ' the column keeps whatever the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table's changes are accepted here. The Application row edited above
        ' stays uncommitted.
        dt.Tables("applicant").AcceptChanges()

    End Sub
    ''' <summary>
    ''' Each call ends by appending the AT02 row through WriteProductData1. ProductID 0 therefore
    ''' adds one new products row in total, and any other ID adds two.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim drproduct As DataRow
        ' ProductID 0 overwrites the existing first products row as part AT01. Any other ID
        ' appends a new AT01 row under that ID. The first row must already exist.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AT01"
            ' Sum assured is half the premium, rounded to a whole number and then multiplied by 7.
            ' Math.Round rounds halves to even, so 12001 / 2 = 6000.5 becomes 6000 and gives
            ' 42000. Double.Parse throws on blank or non-numeric text, whereas the Val calls below
            ' read 0 or the leading number.
            Dim x As Double = Math.Round((Math.Round((Double.Parse(txtPODModalPremium.Text) / 2), 0)) * 7)
            dt.Tables("products").Rows(0)("basePlanSumAssured") = x
            ' Every premium column of this part gets this same rounded half. For example, "12000"
            ' gives 6000.
            Dim ModalPremBasePlan As Double = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("basePremium") = ModalPremBasePlan
            Dim TotalPremWOXRTBasePlan As Double = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = TotalPremWOXRTBasePlan
            dt.Tables("products").Rows(0)("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            ' In this part the single premium and vesting age are written as empty strings, while
            ' WriteProductData1 writes vesting age 0.
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = productTerm
            ' Maturity age is entry age plus term, so age 30 with a 15-year term gives 45.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("frequency") = cmbPODPaymentMode.Text
        Else
            drproduct = dt.Tables("products").NewRow
            ' New rows get Application_Id 0 and the caller's ID as products_Id. Row 0 keeps
            ' whatever IDs it already had.
            drproduct("Application_Id") = 0
            drproduct("products_Id") = ProductID
            drproduct("productCode") = strProductCode
            drproduct("productName") = StrProductName
            drproduct("productSubName") = "AT01"
            Dim x As Double = Math.Round((Math.Round((Double.Parse(txtPODModalPremium.Text) / 2), 0)) * 7)
            drproduct("basePlanSumAssured") = x
            Dim ModalPremBasePlan As Double = Math.Round(Val(txtPODModalPremium.Text) / 2)

            drproduct("basePremium") = ModalPremBasePlan
            Dim TotalPremWOXRTBasePlan As Double = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("totalPremiumWOXRT") = TotalPremWOXRTBasePlan
            drproduct("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("modeOfPayment") = cmbPODPaymentMode.Text
            drproduct("modeOfPaymentFPD") = PayModeFPD
            drproduct("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("collectedProductFPD") = TotalFPD
            drproduct("singlePremium") = ""
            drproduct("comboSeqNo") = ComboSeqNo
            drproduct("productTerm") = productTerm
            drproduct("productMaturityAge") = Age + productTerm
            drproduct("productVestingAge") = ""
            drproduct("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drproduct("frequency") = cmbPODPaymentMode.Text
            drproduct("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(drproduct)
        End If

        ' Commits the AT01 row before the AT02 row is appended.
        dt.Tables("products").AcceptChanges()
        Dim SA As Double
        Dim ModalPrem As Double
        SA = Math.Round((Math.Round((Double.Parse(txtPODModalPremium.Text) / 2), 0)) * 7)
        ModalPrem = Math.Round(Val(txtPODModalPremium.Text) / 2)
        ' The AT02 row always follows, with sum assured 0 and the same rounded half premium. Its
        ' products_Id is fixed at 1 whatever ProductID was given.
        WriteProductData1(dt, productTerm, 0.0, ModalPrem)



    End Sub
    ''' <summary>
    ''' Appends the AT02 part with the given term, sum assured and premium, then adds one empty row
    ''' each to ruleDecisions and finalProductDecision. The products, ruleDecisions and
    ''' finalProductDecision tables must already exist with these columns.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As System.Data.DataSet, _
    ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)
        Dim drproduct As DataRow
        drproduct = dt.Tables("products").NewRow
        drproduct("Application_Id") = 0
        ' products_Id and comboSeqNo are fixed at 1 here, so repeated calls add rows with the same
        ' keys.
        drproduct("products_Id") = 1
        drproduct("productCode") = strProductCode
        drproduct("productName") = StrProductName
        drproduct("productSubName") = "AT02"
        drproduct("basePlanSumAssured") = SA
        drproduct("basePremium") = Prem
        drproduct("totalPremiumWOXRT") = Prem
        drproduct("totalPremiumXRT") = Prem
        drproduct("modeOfPayment") = cmbPODPaymentMode.Text
        drproduct("annualPremium") = Prem
        drproduct("modeOfPaymentFPD") = PayModeFPD
        drproduct("totalFirstPremiumWOXRT") = Prem
        drproduct("totalFirstPremiumXRT") = Prem
        drproduct("collectedProductFPD") = TotalFPD
        drproduct("comboSeqNo") = 1
        drproduct("productTerm") = term
        drproduct("productMaturityAge") = Age + term
        drproduct("productVestingAge") = 0
        drproduct("modalPremium") = Prem
        ' WriteProductData passes an already rounded premium, so here this Math.Round leaves the
        ' value unchanged.
        drproduct("productFPD") = Math.Round(Prem)

        drproduct("modalPremium") = Prem
        drproduct("totalPremium") = Prem
        drproduct("annualPremium") = Prem
        drproduct("frequency") = cmbPODPaymentMode.Text

        dt.Tables("products").Rows.Add(drproduct)
        dt.Tables("products").AcceptChanges()

        'Adding Blank row in Rule Decision Table
        Dim rowRuleDec As DataRow
        Dim rowProdDec As DataRow
        ' The empty decision rows share products_Id 1 with the AT02 row added above.
        rowRuleDec = dt.Tables("ruleDecisions").NewRow
        rowRuleDec("products_Id") = 1
        rowRuleDec("ruleName") = ""
        rowRuleDec("decision") = ""
        rowRuleDec("comment") = ""
        rowRuleDec("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(rowRuleDec)
        dt.Tables("ruleDecisions").AcceptChanges()
        'Adding Blank row in Product Decision Table
        rowProdDec = dt.Tables("finalProductDecision").NewRow
        rowProdDec("products_Id") = 1
        rowProdDec("ruleName") = ""
        rowProdDec("decision") = ""
        rowProdDec("comment") = ""
        rowProdDec("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(rowProdDec)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub
    ''' <summary>
    ''' Every matching row overwrites the same fields, so the last row read wins. When no row
    ''' matches, the screen is left unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim dr As OleDbDataReader

        Dim Connection As OleDbConnection = New OleDbConnection
        Dim Command As OleDbCommand = New OleDbCommand

        Connection.ConnectionString = ConnectionString
        Try
        Connection.Open()
        ' OleDb binds "?" placeholders by position, so the parameter name below is ignored. A
        ' Nothing application number is sent as an empty string.
        Command.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        Command.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        Command.Connection = Connection
        dr = Command.ExecuteReader

        Do While (dr.Read)

            ' TOTAL_FIRST_PREMIUM holds the full screen premium that InsertApplicantData1 saves
            ' with Val, so the box gets back the undivided amount and not a half.
            txtPODModalPremium.Text = dr("TOTAL_FIRST_PREMIUM")
            AppNo = dr("APPLICATION_FORM_NO")
            ' Each combo index comes from Common.GetComboText matched against the stored text.
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CType(dr("MODEOFPAYMENTFPD"), String), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets a flag. DBNull converts to empty text and gives
            ' False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
        Loop
        Finally
        ' The Finally block also runs when Open or ExecuteReader throws. In that case dr is still
        ' Nothing, hence the guard.
        If dr IsNot Nothing Then dr.Close()
        Command.Dispose()
        Connection.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Saves the two parts of the combo one after the other, both carrying half the screen premium.
    ''' The U94 part must go first because it is passed sequence 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, _
                                                    Optional ByVal ProdSeq As Integer = 1)
        ' Common.ProdCount is reset to 0 before the two saves.
        Common.ProdCount = 0
        Dim ModalPrem As Double
        ModalPrem = Math.Round(Val(txtPODModalPremium.Text) / 2)
        ' Same sum-assured rule as WriteProductData, so a 12000 premium gives 42000. Double.Parse
        ' throws if the box is not a number.
        Dim x As Double = Math.Round((Math.Round((Double.Parse(txtPODModalPremium.Text) / 2), 0)) * 7)

        ' U94 part: 15-year term, 5-year paying term, sum assured 0, sequence 1.
        InsertApplicantData1(QPEorPQS, 15, 5, 0.0, ModalPrem, StrProductName, "U94", 1)
        ' E05 part: 15-year term, 7-year paying term, the derived sum assured, sequence 2.
        InsertApplicantData1(QPEorPQS, 15, 7, x, ModalPrem, StrProductName, "E05", 2)

    End Sub

    ''' <summary>
    ''' Saves one part of the combo (strProductCode1: U94 unit-linked or E05 traditional) to the
    ''' QPE or PQS tables. The first part (ProdSeq 1) writes the customer row, and for PQS first
    ''' clears the form's earlier rows; each part adds its product row, and for PQS the login
    ''' details that LoadDataonProduct reads back.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' Each part carries its share as modal and annual premium; TOTAL_FIRST_PREMIUM holds the
        ' premium entered on the screen, which LoadDataonProduct puts back in the premium box.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"PRODUCT_CODE", "PROD_NAME", "MODEOFPAYMENT", "BASEPLANSUMASSURED", "PRODUCTTERM", "PAYMENTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM", "SALESCHANNEL"}, _
            New Object() {strProductCode1, strProd_name, cmbPODPaymentMode.Text, SA, term, PPterm, Prem, Prem, Val(txtPODModalPremium.Text), cmbSalesChannel.Text}, Nothing, strFilePath)
    End Sub
End Class
