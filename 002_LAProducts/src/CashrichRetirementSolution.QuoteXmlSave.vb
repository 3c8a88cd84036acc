' Turns the retirement combo screen's entries into application data and stores it, and loads saved
' details back onto the screen. WriteApplicantData fills the first applicant row of an in-memory
' DataSet. WriteProductData writes the first product row and then always calls WriteProductData1,
' which appends a fixed AT02 row and placeholder decision rows. LoadDataonProduct fills the form's
' fields and combos from PQS_LA_PRODUCT_DETAILS. InsertApplicantData splits the premium box value
' in half and saves the U94 part and then the E05 part through InsertApplicantData1, in that
' order.
Imports System.Data.OleDb

Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports iTextSharp.text.pdf

Partial Public Class CashrichRetirementSolution
    Inherits LAProducts.Product

    ''' <summary>
    ''' Copies the applicant's properties into row 0 of the Application and applicant tables, so
    ''' both tables must already hold a row. Boolean flags are stored as the strings "true" and
    ''' "false", not as Boolean values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' Each proof code comes from the same description text that is stored in the column before
        ' it.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The flag is "false" only when the text is exactly "Not Submitted". Any other text, empty
        ' included, gives "true".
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
        ' PAN wins over Form 60/61, which wins over the NRI declaration. If none is set, the
        ' column keeps whatever it held before.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table's changes are accepted here. The Application table's edit is
        ' left pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' With ProductID 0 it fills the existing first products row with a 40% share of the premium
    ''' box. Otherwise it appends a new row with a 50% share and a derived sum assured. Either way,
    ''' the 60% second row is added afterwards.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' LA Products
        Dim LAProducts As DataRow
        ' Insert a record for the Product 

        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode

            dt.Tables("products").Rows(0)("productName") = StrProductName

            dt.Tables("products").Rows(0)("productSubName") = "AT01"

            ' Double.Parse throws on text that is not a number, while the Val calls below yield 0
            ' for such text. Rounding an already rounded value changes nothing.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtSumAssured.Text)))

            ' Example: a premium of 10001 gives 10001 × 0.4 = 4000.4, which rounds to 4000.
            ' Math.Round's default rounds midpoints to the even neighbour.
            dt.Tables("products").Rows(0)("basePremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)

            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)

            dt.Tables("products").Rows(0)("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)

            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD

            ' Reads the field Me.dTotalFirstPremWOXRT. The local variable of the same name
            ' declared below does not update it.
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Math.Round(Me.dTotalFirstPremWOXRT)

            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Math.Round(Me.dTotalFirstPremWOXRT)

            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = productTerm
            ' Example: age 40 with a term of 15 gives a maturity age of 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0)("frequency") = "Yearly"

        Else

            ' A non-zero ProductID appends a row instead of editing row 0, and tags it with that
            ' id.
            LAProducts = dt.Tables("products").NewRow

            LAProducts("Application_Id") = 0
            LAProducts("products_Id") = ProductID

            LAProducts("productCode") = strProductCode

            LAProducts("productName") = StrProductName

            LAProducts("productSubName") = "AT01"

            ' Example: a premium of 20000 gives round(10000) × 7 = 70000 as the sum assured. A
            ' midpoint such as 10001 / 2 = 5000.5 rounds to 5000.
            LAProducts("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)

            LAProducts("basePremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            LAProducts("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            LAProducts("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            LAProducts("modeOfPayment") = "Yearly"
            LAProducts("modeOfPaymentFPD") = PayModeFPD

            LAProducts("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            LAProducts("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            LAProducts("collectedProductFPD") = TotalFPD

            LAProducts("singlePremium") = ""
            LAProducts("comboSeqNo") = ComboSeqNo
            LAProducts("productTerm") = productTerm
            LAProducts("productMaturityAge") = Age + productTerm
            LAProducts("productVestingAge") = ""
            LAProducts("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            LAProducts("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            LAProducts("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            LAProducts("frequency") = "Yearly"
            LAProducts("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)

            ' Add the new row created to the Products Table's rows collection.
            dt.Tables("products").Rows.Add(LAProducts)

        End If

        dt.Tables("products").AcceptChanges()


        Dim SubProdSA As Double = 0
        Dim dTotalFirstPremWOXRT As Double
        ' This local shadows the field of the same name. Example: 10000 × 0.6 = 6000 is passed on
        ' as the second row's premium.
        dTotalFirstPremWOXRT = Math.Round(Val(txtPODModalPremium.Text) * 0.6)
        ' New Double is 0, so the second row's sum assured is 0.
        WriteProductData1(dt, productTerm, New Double, dTotalFirstPremWOXRT)



    End Sub

    ''' <summary>
    ''' Appends the AT02 product row with the given term, sum assured and premium, plus one empty
    ''' ruleDecisions row and one empty finalProductDecision row. The product row and both decision
    ''' rows all use products_Id 1, whatever ProductID the caller had.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)
        Dim LAProducts As DataRow

        LAProducts = dt.Tables("products").NewRow

        LAProducts("Application_Id") = 0
        LAProducts("products_Id") = 1
        LAProducts("productCode") = strProductCode
        LAProducts("productName") = StrProductName
        LAProducts("productSubName") = "AT02"
        LAProducts("basePlanSumAssured") = SA
        LAProducts("basePremium") = Prem
        LAProducts("totalPremiumWOXRT") = Prem
        LAProducts("totalPremiumXRT") = Prem
        LAProducts("modeOfPayment") = "Yearly"
        LAProducts("annualPremium") = Prem
        LAProducts("modeOfPaymentFPD") = PayModeFPD

        LAProducts("totalFirstPremiumWOXRT") = Prem
        LAProducts("totalFirstPremiumXRT") = Prem

        LAProducts("collectedProductFPD") = TotalFPD
        ' comboSeqNo is fixed at 1 here, unlike the first row, which uses the caller's value.
        LAProducts("comboSeqNo") = 1
        LAProducts("productTerm") = term
        LAProducts("productMaturityAge") = Age + term
        ' The vesting age is stored as 0 here, whereas the other product rows store an empty
        ' string.
        LAProducts("productVestingAge") = 0
        LAProducts("modalPremium") = Prem
        ' Only productFPD is rounded here. The other premium columns take Prem as passed in, which
        ' WriteProductData has already rounded.
        LAProducts("productFPD") = Math.Round(Prem)

        LAProducts("modalPremium") = Prem
        LAProducts("totalPremium") = Prem
        LAProducts("annualPremium") = Prem

        LAProducts("frequency") = "Yearly"

        ' Add the new row created to the Products Table's rows collection.
        dt.Tables("products").Rows.Add(LAProducts)

        dt.Tables("products").AcceptChanges()

        Dim LARuleDecisions As DataRow
        ' The rule and final decision rows carry only empty strings, keyed to products_Id 1.
        LARuleDecisions = dt.Tables("ruleDecisions").NewRow
        LARuleDecisions("products_Id") = 1
        LARuleDecisions("ruleName") = ""
        LARuleDecisions("decision") = ""
        LARuleDecisions("comment") = ""
        LARuleDecisions("requirement") = ""
        ' Add the new row created to the Product Rules Table's rows collection.
        dt.Tables("ruleDecisions").Rows.Add(LARuleDecisions)
        dt.Tables("ruleDecisions").AcceptChanges()

        'Insert the records for Finaldecision table
        Dim LAFinalProductDecision As DataRow
        LAFinalProductDecision = dt.Tables("finalProductDecision").NewRow
        LAFinalProductDecision("products_Id") = 1
        LAFinalProductDecision("ruleName") = ""
        LAFinalProductDecision("decision") = ""
        LAFinalProductDecision("comment") = ""
        LAFinalProductDecision("requirement") = ""
        ' Add the new row created to the Product Rules Table's rows collection.
        dt.Tables("finalProductDecision").Rows.Add(LAFinalProductDecision)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()

        dt.Tables("products").AcceptChanges()

    End Sub


    ''' <summary>
    ''' Reads the saved product details for one application number and pushes them into the form's
    ''' properties, combos and premium box. If no row matches, everything keeps its current value.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim LAPenOptConnection As New System.Data.OleDb.OleDbConnection
        Dim LAPenOptCommand As New System.Data.OleDb.OleDbCommand
        LAPenOptConnection.ConnectionString = ConnectionString
        Dim LAPenOptDataReader As OleDbDataReader = Nothing
        Try
        LAPenOptConnection.Open()

        ' OleDb binds the ? placeholder by position, so the parameter name given below is not used
        ' for matching.
        LAPenOptCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' An application number of Nothing is sent as an empty string instead.
        LAPenOptCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        LAPenOptCommand.Connection = LAPenOptConnection
        LAPenOptDataReader = LAPenOptCommand.ExecuteReader()
        ' Every matching row overwrites the same fields, so with several rows the last one read
        ' wins.
        While LAPenOptDataReader.Read
            AppNo = LAPenOptDataReader.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(LAPenOptDataReader.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(LAPenOptDataReader.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(LAPenOptDataReader.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = LAPenOptDataReader.Item("MICR_CODE")
            PinCode = LAPenOptDataReader.Item("PIN_CODE")
            TotalFPD = LAPenOptDataReader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(LAPenOptDataReader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each of these flags is True only when the column text is exactly "Submitted".
            IsSignedBI = IIf(LAPenOptDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(LAPenOptDataReader.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(LAPenOptDataReader.Item("NOM_AP").ToString = "Submitted", True, False)
            ' The stored total first premium goes back into the premium box, which
            ' WriteProductData and InsertApplicantData later split into their shares.
            txtPODModalPremium.Text = LAPenOptDataReader.Item("TOTAL_FIRST_PREMIUM")
        End While
        Finally
        ' Runs even if the open, the query or a field read throws, so the reader, command and
        ' connection are released. The reader may still be Nothing if the failure came before
        ' ExecuteReader.
        If LAPenOptDataReader IsNot Nothing Then LAPenOptDataReader.Close()
        LAPenOptCommand.Dispose()
        LAPenOptConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the combo as two parts, in the order 1 then 2, each taking half of the premium box
    ''' value. Both parts use a 15-year term but different payment terms.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ProdCount = 0
        Dim dModalPrem As Double
        'modal premium is round up value is divided by 2 for calculating First year and Second year premium
        dModalPrem = Math.Round(Val(txtPODModalPremium.Text) / 2)

        Dim dRegSA As Double
        ' Double.Parse throws here on non-numeric text, even though the Val call above would have
        ' given 0. Example: 20000 gives 10000 × 7 = 70000.
        dRegSA = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)

        ' The U94 part is saved with a 5-year payment term and a sum assured of 0, as sequence 1.
        InsertApplicantData1(QPEorPQS, 15, 5, 0, dModalPrem, StrProductName, "U94", 1)
        ' The E05 part carries the derived sum assured and a 7-year payment term, as sequence 2.
        InsertApplicantData1(QPEorPQS, 15, 7, dRegSA, dModalPrem, StrProductName, "E05", 2)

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
            New Object() {strProductCode1, strProd_name, "Yearly", SA, term, PPterm, Prem, Prem, Val(txtPODModalPremium.Text), cmbSalesChannel.Text}, Nothing, strFilePath)
    End Sub
End Class
