' Turns the Money Back Solution combo into quote data: it fills the applicant and product tables
' of the quote DataSet, reloads the saved product details into the form controls and properties,
' and saves the combo's two plans as product rows. Every premium figure comes from half of the
' modal premium in txtPODModalPremium. The sum assured is that half multiplied by 7. The product
' table gets an AT01 row from WriteProductData and then an AT02 row from WriteProductData1.
' InsertApplicantData saves two rows, U94 and E05, through SaveProductRows.
Option Explicit On

Partial Public Class MoneyBackSolution
    Inherits Product

    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        ' Only row 0 of each table is written, so the DataSet must already contain an Application
        ' row and an applicant row.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' The proof fields pair the chosen description with the code that FindProofCode gives for
        ' that same text.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' The provided flags are stored as the strings "true" or "false". Only the exact text "Not
        ' Submitted" counts as not provided.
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

        ' PAN wins over Form 60/61, which wins over the NRI declaration. If none of the three is
        ' set, the existing additionalDocumentRequired value is left unchanged.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"

        End If
        ' Only the applicant table's changes are accepted here; the Application table is not
        ' included in this call.
        dt.Tables("applicant").AcceptChanges()

    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' When ProductID is 0, existing row 0 of products is overwritten. Any other ProductID adds
        ' a new row with that products_Id and Application_Id 0.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AT01"

            ' The premium is halved and then rounded with Math.Round's default round-half-to-even.
            ' For example, 10001 gives 5000.5, which rounds to 5000, so the sum assured is 35000.
            ' 10003 gives 5001.5, which rounds to 5002.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
            ' Val reads the leading number of the text, while the sum-assured line above parses
            ' the text with Double.Parse.
            dt.Tables("products").Rows(0)("basePremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            dt.Tables("products").Rows(0)("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = productTerm
            ' The maturity age is the applicant's Age plus productTerm.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("frequency") = cmbPODPaymentMode.Text


        Else
            Dim prodRow As DataRow
            prodRow = dt.Tables("products").NewRow
            prodRow("Application_Id") = 0
            prodRow("products_Id") = ProductID
            prodRow("productCode") = strProductCode
            prodRow("productName") = StrProductName
            prodRow("productSubName") = "AT01"

            prodRow("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
            prodRow("basePremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("modeOfPayment") = cmbPODPaymentMode.Text
            prodRow("modeOfPaymentFPD") = PayModeFPD
            prodRow("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            prodRow("collectedProductFPD") = TotalFPD
            prodRow("singlePremium") = ""
            prodRow("comboSeqNo") = ComboSeqNo
            prodRow("productTerm") = productTerm
            prodRow("productMaturityAge") = Age + productTerm
            prodRow("productVestingAge") = ""
            prodRow("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            prodRow("frequency") = cmbPODPaymentMode.Text
            prodRow("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(prodRow)
        End If
        dt.Tables("products").AcceptChanges()

        Dim BaseSA, BaseP As Double

        BaseSA = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
        BaseP = Math.Round(Val(txtPODModalPremium.Text) / 2)
        ' After the AT01 row, the AT02 row is always added, with a sum assured of 0 and the same
        ' halved premium.
        WriteProductData1(dt, productTerm, 0, BaseP)

    End Sub


    ''' <summary>
    ''' Adds the combo's AT02 product row with products_Id 1 and comboSeqNo 1. It also adds one
    ''' blank ruleDecisions row and one blank finalProductDecision row, both keyed to products_Id 1,
    ''' so each of those tables gains one row per call.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As System.Data.DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        Dim prodRow As DataRow
        prodRow = dt.Tables("products").NewRow
        prodRow("Application_Id") = 0
        prodRow("products_Id") = 1
        prodRow("productCode") = strProductCode
        prodRow("productName") = StrProductName
        prodRow("productSubName") = "AT02"
        prodRow("basePlanSumAssured") = SA
        prodRow("basePremium") = Prem
        prodRow("totalPremiumWOXRT") = Prem

        prodRow("totalPremiumXRT") = Prem
        prodRow("modeOfPayment") = cmbPODPaymentMode.Text
        prodRow("annualPremium") = Prem
        prodRow("modeOfPaymentFPD") = PayModeFPD
        prodRow("totalFirstPremiumWOXRT") = Prem
        prodRow("totalFirstPremiumXRT") = Prem
        prodRow("collectedProductFPD") = TotalFPD

        prodRow("comboSeqNo") = 1
        prodRow("productTerm") = term
        prodRow("productMaturityAge") = Age + term
        ' The vesting age is 0 here, where WriteProductData writes an empty string.
        prodRow("productVestingAge") = 0
        prodRow("modalPremium") = Prem
        ' The premium is rounded again only for productFPD; the other premium fields keep Prem as
        ' passed.
        prodRow("productFPD") = Math.Round(Prem)
        prodRow("modalPremium") = Prem
        prodRow("totalPremium") = Prem
        prodRow("annualPremium") = Prem
        prodRow("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(prodRow)


        dt.Tables("products").AcceptChanges()


        Dim ruleRow As DataRow
        ruleRow = dt.Tables("ruleDecisions").NewRow
        ruleRow("products_Id") = 1
        ruleRow("ruleName") = ""
        ruleRow("decision") = ""
        ruleRow("comment") = ""
        ruleRow("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(ruleRow)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim finalProdDecRow As DataRow
        finalProdDecRow = dt.Tables("finalProductDecision").NewRow
        finalProdDecRow("products_Id") = 1
        finalProdDecRow("ruleName") = ""
        finalProdDecRow("decision") = ""
        finalProdDecRow("comment") = ""
        finalProdDecRow("requirement") = ""

        dt.Tables("finalProductDecision").Rows.Add(finalProdDecRow)
        dt.Tables("finalProductDecision").AcceptChanges()
        dt.Tables("products").AcceptChanges()


        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Reads PQS_LA_PRODUCT_DETAILS for one application and pushes each value back into the form's
    ''' controls and properties. Every matching row overwrites the same targets, so the last row
    ''' read wins. If there is no match, nothing changes.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim oleConnect As New OleDb.OleDbConnection
        Dim oleCmd As New OleDb.OleDbCommand
        Dim oleRdr As OleDb.OleDbDataReader = Nothing


        oleConnect.ConnectionString = ConnectionString
        ' The connection is opened before Try, so a failed Open leaves nothing for the Finally
        ' block to close.
        oleConnect.Open()
        Try

        oleCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds the ? placeholder by position; the parameter name is only a label. A Nothing
        ' application number is sent as an empty string.
        oleCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))

        oleCmd.Connection = oleConnect
        oleRdr = oleCmd.ExecuteReader

        Do While oleRdr.Read
            ' TOTAL_FIRST_PREMIUM holds the full modal premium, so the halving in the write
            ' methods starts again from this value.
            txtPODModalPremium.Text = oleRdr("TOTAL_FIRST_PREMIUM")

            AppNo = oleRdr("APPLICATION_FORM_NO")

            ' The combo selections are restored by index, and Common.GetComboText maps the stored
            ' text to that index.
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(oleRdr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(oleRdr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(oleRdr("INCOME_PROOF").ToString, cmbLAIncomeProof)


            MicrCode = oleRdr("MICR_CODE")
            PinCode = oleRdr("PIN_CODE")
            TotalFPD = oleRdr("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(oleRdr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the stored text is exactly "Submitted".
            IsSignedBI = IIf(oleRdr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(oleRdr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(oleRdr("NOM_AP").ToString = "Submitted", True, False)
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(oleRdr("MODEOFPAYMENT").ToString, cmbPODPaymentMode)


        Loop

        Finally
        ' The reader is closed before the command is disposed and the connection is closed, on
        ' both the normal path and the error path.
        If oleRdr IsNot Nothing Then oleRdr.Close()
        oleCmd.Dispose()
        oleConnect.Close()
        End Try
    End Sub
    'function to insert Prduct data
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' ProdCount is reset before the combo's rows are saved.
        ProdCount = 0
        Dim BaseSA, BaseP As Double

        BaseP = Math.Round(Val(txtPODModalPremium.Text) / 2)
        BaseSA = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
        ' Saves the U94 plan as product row 1, with term 15, premium-paying term 5 and sum assured
        ' 0.
        InsertApplicantData1(QPEorPQS, 15, 5, 0, BaseP, StrProductName, "U94", 1)
        ' Saves the E05 plan as product row 2, with term 15, premium-paying term 7 and the
        ' halved-premium-times-7 sum assured. Both rows carry the same halved premium BaseP.
        InsertApplicantData1(QPEorPQS, 15, 7, BaseSA, BaseP, StrProductName, "E05", 2)

    End Sub

    ''' <summary>
    ''' One plan of the combo (strProductCode1) saved as product row ProdSeq of the QPE or PQS
    ''' application; TOTAL_FIRST_PREMIUM carries the combo's modal premium, which
    ''' LoadDataonProduct puts back.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' The rule decisions read for QPEorPQS from dsQPE and strFilePath are passed in with the
        ' row. Both Prem and the full modal premium are passed, so the saved row keeps the
        ' undivided amount as well.
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode1, strProd_name, cmbPODPaymentMode.Text, SA, term, PPterm, Prem, Val(txtPODModalPremium.Text), cmbPODECSCity.Text, cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
