' Turns one premium entered in txtModalPremium into a two-part combo: every premium figure is that
' amount halved and rounded, and the sum assured is seven times the half. WriteApplicantData and
' WriteProductData copy screen and class state into the DataSet tables. Each WriteProductData call
' ends in WriteProductData1, which appends a second AT02 product row with a zero sum assured plus
' blank rule-decision rows. InsertApplicantData saves the same two parts to the database through
' InsertApplicantData1. LoadDataonProduct reads the saved details back into the premium box, the
' combo boxes and the proof flags.
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System
Partial Public Class CashrichWealthSolution
    Inherits LAProducts.Product

#Region "Common Variables"

#End Region

#Region "Writing Data to dataset tables"

    ''' <summary>
    ''' Only row 0 of Application and applicant is filled and no row is added, so both tables must
    ''' already hold a row before this runs, or Rows(0) throws.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo



        'applicant table writing of data
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' A proof counts as provided unless its text is exactly "Not Submitted", so an empty or
        ' differently cased value still gives "true". These flags are stored as the strings "true"
        ' and "false", not as Booleans.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        ' Staff goes through ToString().ToLower(), so a Boolean Staff lands as "true" or "false"
        ' like the flags above.
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' The checks run in a fixed order, PAN before Form 60/61 before the NRI declaration, so
        ' only the first true flag is recorded. With none set, additionalDocumentRequired keeps
        ' whatever value the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the applicant edits as committed, so the row reads as Unchanged
        ' afterwards and a later GetChanges on this table will not return them.
        dt.Tables("applicant").AcceptChanges()
    End Sub


    ''' <summary>
    ''' ProductID 0 overwrites the existing first products row, and any other value appends a new
    ''' row keyed by that ProductID. Either way the AT02 row from WriteProductData1 is appended
    ''' afterwards, so each call grows the table by one or two rows.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1) 'ProductID=0 is base product
        Dim drProduct As DataRow
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AT01"
            ' Sum assured is the half premium rounded, times seven, rounded again: 100000 entered
            ' gives 50000, then 350000. Math.Round rounds halves to even, so 100001 halves to
            ' 50000.5 and becomes 50000. Double.Parse throws on text that is not a number, while
            ' the Val calls below read only the leading numeric part and give 0 when there is
            ' none.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2) * 7))
            dt.Tables("products").Rows(0)("basePremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("totalPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = productTerm
            ' Maturity age is the entry Age plus the term, so an Age of 30 and a term of 15 give
            ' 45.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows(0)("frequency") = "Yearly"
        Else
            ' A new row gets Application_Id 0 and the caller's ProductID as products_Id. Its field
            ' values match those of the base-row branch.
            drProduct = dt.Tables("products").NewRow()            'Adding New Row Product
            drProduct("Application_Id") = 0
            drProduct("products_Id") = ProductID
            drProduct("productCode") = strProductCode
            drProduct("productName") = StrProductName
            drProduct("productSubName") = "AT01"
            drProduct("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2) * 7))
            drProduct("basePremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("totalPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("totalPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("modeOfPayment") = "Yearly"
            drProduct("modeOfPaymentFPD") = PayModeFPD
            drProduct("totalFirstPremiumWOXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("totalFirstPremiumXRT") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("collectedProductFPD") = TotalFPD
            drProduct("singlePremium") = ""
            drProduct("comboSeqNo") = ComboSeqNo
            drProduct("productTerm") = productTerm
            ' As in the base-row branch, Age is added to the term here.
            drProduct("productMaturityAge") = Age + productTerm
            drProduct("productVestingAge") = ""
            drProduct("modalPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("totalPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("annualPremium") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            drProduct("frequency") = "Yearly"
            drProduct("productFPD") = Math.Round(Val(txtModalPremium.Text) / 2, 0)
            dt.Tables("products").Rows.Add(drProduct)
        End If

        dt.Tables("products").AcceptChanges()
        Dim SA As Double
        Dim basepremtotal As Double
        SA = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2) * 7))
        basepremtotal = Math.Round(Val(txtModalPremium.Text) / 2, 0)
        ' The second part always gets a sum assured of 0 and the same half premium as the first,
        ' 50000 each for an entered 100000, so the two rows together carry the full amount.
        WriteProductData1(dt, productTerm, 0, basepremtotal)
    End Sub

    ''' <summary>
    ''' Appends the AT02 product row plus one empty row each in ruleDecisions and
    ''' finalProductDecision. All of them use products_Id 1 and comboSeqNo 1, whatever ProductID or
    ''' ComboSeqNo was given to WriteProductData, so repeated calls add more rows sharing that id.
    ''' </summary>
    Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        Dim drProduct As DataRow
        drProduct = dt.Tables("products").NewRow()
        'Adding New Row Product
        drProduct("Application_Id") = 0
        drProduct("products_Id") = 1
        drProduct("productCode") = strProductCode
        drProduct("productName") = StrProductName
        drProduct("productSubName") = "AT02"
        drProduct("basePlanSumAssured") = SA
        drProduct("basePremium") = Prem
        drProduct("totalPremiumWOXRT") = Prem
        drProduct("totalPremiumXRT") = Prem
        drProduct("modeOfPayment") = "Yearly"
        drProduct("annualPremium") = Prem
        drProduct("modeOfPaymentFPD") = PayModeFPD
        drProduct("totalFirstPremiumWOXRT") = Prem
        drProduct("totalFirstPremiumXRT") = Prem
        drProduct("collectedProductFPD") = TotalFPD
        drProduct("comboSeqNo") = 1
        drProduct("productTerm") = term
        drProduct("productMaturityAge") = Age + term
        ' Vesting age is 0 here, while the AT01 row writes an empty string.
        drProduct("productVestingAge") = 0
        drProduct("modalPremium") = Prem
        drProduct("productFPD") = Math.Round(Prem)
        drProduct("modalPremium") = Prem

        drProduct("totalPremium") = Prem
        drProduct("annualPremium") = Prem
        drProduct("frequency") = "Yearly"
        dt.Tables("products").Rows.Add(drProduct)
        dt.Tables("products").AcceptChanges()
        Dim drRuleDecision As DataRow
        ' The decision rows hold only blanks and serve to give products_Id 1 an entry in each
        ' decision table.
        drRuleDecision = dt.Tables("ruleDecisions").NewRow
        drRuleDecision("products_Id") = 1
        drRuleDecision("ruleName") = ""
        drRuleDecision("decision") = ""
        drRuleDecision("comment") = ""
        drRuleDecision("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(drRuleDecision)
        dt.Tables("ruleDecisions").AcceptChanges()
        Dim drRuleDecisionFinal As DataRow
        drRuleDecisionFinal = dt.Tables("finalProductDecision").NewRow
        drRuleDecisionFinal("products_Id") = 1
        drRuleDecisionFinal("ruleName") = ""
        drRuleDecisionFinal("decision") = ""
        drRuleDecisionFinal("comment") = ""
        drRuleDecisionFinal("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(drRuleDecisionFinal)
        dt.Tables("finalProductDecision").AcceptChanges()
        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

    ''' <summary>
    ''' Reads the saved product rows for strAppNo back into the screen and class state. If several
    ''' rows match, each pass of the loop overwrites the same fields, so the last row returned wins.
    ''' With no match, nothing is changed.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim con As New OleDb.OleDbConnection()
        Dim cmd As New OleDb.OleDbCommand()
        Dim dr As OleDb.OleDbDataReader = Nothing
        Try
        con.ConnectionString = ConnectionString
        con.Open()
        ' OleDb binds parameters by position, so the single ? takes the one value added below,
        ' whatever its name. A Nothing application number is sent as an empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmd.Connection = con
        dr = cmd.ExecuteReader()

        While dr.Read()
            ' The stored premium goes back into the premium box, and the next write recomputes
            ' every half premium and sum assured from it.
            txtModalPremium.Text = dr("TOTAL_FIRST_PREMIUM")
            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString(), cmbLAAddressProof)

            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)

            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = dr("MICR_CODE")

            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)


            ' Each flag is True only when the column reads exactly "Submitted". A DBNull becomes
            ' an empty string through ToString and so gives False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
            ' The Finally block closes the reader and connection even when opening the connection
            ' or running the query throws. dr is checked because it stays Nothing if ExecuteReader
            ' was never reached.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the combo as two parts in a fixed order. U94 goes first as ProdSeq 1, with sum assured
    ''' 0 and paying term 5. E05 follows as ProdSeq 2, with the sevenfold sum assured and paying
    ''' term 7. Both parts have term 15. An entered 100000 gives a 50000 premium for each part and
    ''' 350000 sum assured for E05.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ProdCount = 0
        Dim BP_Prem As Double = Math.Round(Val(txtModalPremium.Text) / 2, 0)
        ' BP_SA uses the same formula as the DataSet rows, so the saved E05 sum assured equals the
        ' AT01 row's figure.
        Dim BP_SA As Double = Math.Round((Math.Round(Double.Parse(txtModalPremium.Text) / 2) * 7))

        InsertApplicantData1(QPEorPQS, 15, 5, 0, BP_Prem, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, BP_SA, BP_Prem, StrProductName, "E05", 2)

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
            New Object() {strProductCode1, strProd_name, "Yearly", SA, term, PPterm, Prem, Prem, Val(txtModalPremium.Text), "Proprietary"}, Nothing, strFilePath)
    End Sub
End Class
