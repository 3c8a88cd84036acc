' Saves and restores a two-plan combo product for a form-based quote. WriteApplicantData and
' WriteProductData copy applicant fields and amounts derived from the modal premium box into a
' DataSet whose Application, applicant, products, ruleDecisions and finalProductDecision tables
' must already exist with the named columns. WriteProductData always finishes by calling
' WriteProductData1 to append the second plan's row. InsertApplicantData saves the two plans to
' the database through SaveProductRows. LoadDataonProduct reads an application back from
' PQS_LA_PRODUCT_DETAILS into the form's combos, flags and premium box, which every other method
' then uses for its amounts.
Imports System.Data.OleDb
Imports LAProducts.Common
Partial Public Class IncomeForever2
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Fills only the first row of the Application and applicant tables, so each must already hold
    ''' a row; row 0 is overwritten, never appended. Proof flags are stored as the strings "true" or
    ''' "false", and a proof counts as provided whenever its text is anything other than exactly
    ''' "Not Submitted".
    ''' </summary>
    Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'Application
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        'Applicant
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' The proof code is derived by FindProofCode from the same description text written beside
        ' it, and is stored as a string.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' At most one document is recorded, chosen by priority: PAN wins over Form 60/61, which
        ' wins over the NRI declaration. If none is set, the column keeps whatever value it
        ' already held.
        If (IsPan = True) Then

            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"

        ElseIf (IsForm60 = True) Then

            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"

        ElseIf (IsPanDeclarationNRI = True) Then

            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"

        End If


        ' AcceptChanges marks the edited row as unchanged, so change tracking on the applicant
        ' table will not report these writes as pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the existing first products row with 40% of the modal premium, while
    ''' any other ID appends a new row priced at half the premium. In both cases the second plan is
    ''' appended afterwards with 60%. For example, a modal premium of 10000 gives 4000 in row 0 and
    ''' 6000 in the second plan.
    ''' </summary>
    Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' Base Product
        If (ProductID = 0) Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "AT01"
            ' Sum assured here comes from the annual premium box, not the modal premium.
            ' Double.Parse throws on empty or non-numeric text, whereas the Val calls below yield
            ' 0.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtAnnualPremium.Text)))
            dt.Tables("products").Rows(0).Item("basePremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            ' The first-premium totals use dTotalFirstPremWOXRT, which this method does not
            ' compute, so whatever value it holds at call time is written; WOXRT and XRT get the
            ' same amount.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = productTerm
            ' Maturity age is entry age plus term, e.g. age 30 with a 15-year term gives 45.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("productFPD") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("frequency") = "Yearly"
        Else

            Dim drPrd As DataRow
            drPrd = dt.Tables("products").NewRow()
            drPrd("Application_Id") = 0
            drPrd("products_Id") = ProductID
            drPrd("productCode") = strProductCode
            drPrd("productName") = StrProductName
            drPrd("productSubName") = "AT01"

            ' Sum assured is seven times the rounded half premium: 10000 gives 5000 and then
            ' 35000, the same figure InsertApplicantData computes as SAINC.
            drPrd("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)
            ' Math.Round rounds midpoints to even, so 10005 halves to 5002.5 and becomes 5002,
            ' while 10007 halves to 5003.5 and becomes 5004.
            drPrd("basePremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("modeOfPayment") = "Yearly"
            drPrd("modeOfPaymentFPD") = PayModeFPD
            drPrd("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("collectedProductFPD") = TotalFPD
            drPrd("singlePremium") = ""
            drPrd("comboSeqNo") = ComboSeqNo
            drPrd("productTerm") = productTerm
            drPrd("productMaturityAge") = Age + productTerm
            drPrd("productVestingAge") = ""
            drPrd("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            drPrd("frequency") = "Yearly"
            drPrd("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(drPrd)

        End If


        dt.Tables("products").AcceptChanges()
        Dim Prem As Double
        Dim SA As Double = 0
        ' The second plan always takes 60% of the modal premium, whichever branch ran above, and
        ' is given a sum assured of 0; for example, 10000 gives 6000.
        Prem = Math.Round(Val(txtPODModalPremium.Text) * 0.6)



        WriteProductData1(dt, productTerm, 0, Prem) ' Base Product second Plan

    End Sub

    ''' <summary>
    ''' Appends the AT02 plan row with products_Id 1 and comboSeqNo 1, then one blank ruleDecisions
    ''' row and one blank finalProductDecision row, both linked to products_Id 1. Every premium
    ''' field gets the Prem value passed in, and vesting age is 0 rather than the empty string the
    ''' other product rows use.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        ' Base Product
        Dim drPrd As DataRow
        drPrd = dt.Tables("products").NewRow()
        drPrd("Application_Id") = 0
        drPrd("products_Id") = 1
        drPrd("productCode") = strProductCode
        drPrd("productName") = StrProductName
        drPrd("productSubName") = "AT02"

        drPrd("basePlanSumAssured") = SA
        drPrd("basePremium") = Prem
        drPrd("totalPremiumWOXRT") = Prem
        drPrd("totalPremiumXRT") = Prem
        drPrd("modeOfPayment") = "Yearly"
        drPrd("annualPremium") = Prem
        drPrd("modeOfPaymentFPD") = PayModeFPD
        drPrd("totalFirstPremiumWOXRT") = Prem
        drPrd("totalFirstPremiumXRT") = Prem
        drPrd("collectedProductFPD") = TotalFPD
        drPrd("comboSeqNo") = 1
        drPrd("productTerm") = term
        drPrd("productMaturityAge") = Age + term
        drPrd("productVestingAge") = 0
        drPrd("modalPremium") = Prem
        drPrd("productFPD") = Math.Round(Prem)

        drPrd("modalPremium") = Prem
        drPrd("totalPremium") = Prem
        drPrd("annualPremium") = Prem

        drPrd("frequency") = "Yearly"

        dt.Tables("products").Rows.Add(drPrd)

        dt.Tables("products").AcceptChanges()

        Dim drRule As DataRow
        ' The rule and decision rows hold only empty strings, giving the products_Id 1 plan
        ' placeholder entries in both decision tables.
        drRule = dt.Tables("ruleDecisions").NewRow()
        drRule("products_Id") = 1
        drRule("ruleName") = ""
        drRule("decision") = ""
        drRule("comment") = ""
        drRule("requirement") = ""

        dt.Tables("ruleDecisions").Rows.Add(drRule)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim drfpd As DataRow

        drfpd = dt.Tables("finalProductDecision").NewRow()
        drfpd("products_Id") = 1
        drfpd("ruleName") = ""
        drfpd("decision") = ""
        drfpd("comment") = ""
        drfpd("requirement") = ""

        dt.Tables("finalProductDecision").Rows.Add(drfpd)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' If several rows match, each overwrites the form's fields in turn, so the last row read wins;
    ''' if none match, nothing on the form changes.
    ''' </summary>
    Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cnn As OleDbConnection = New OleDbConnection
        Dim cmd As OleDbCommand = New OleDbCommand
        Dim rdr As OleDbDataReader = Nothing
        cnn.ConnectionString = ConnectionString
        Try
        cnn.Open()
        ' OleDb uses positional ? placeholders, so the parameter name is only a label and
        ' parameter order is what binds the value; a Nothing application number is sent as an
        ' empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = cnn
        rdr = cmd.ExecuteReader()
        While rdr.Read()
            AppNo = rdr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(rdr("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(rdr("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(rdr("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            MicrCode = rdr("MICR_CODE")
            PinCode = rdr("PIN_CODE")
            TotalFPD = rdr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(rdr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' A flag is True only for the exact text "Submitted"; any other value, including an
            ' empty field, gives False.
            IsSignedBI = IIf(rdr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rdr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rdr("NOM_AP").ToString = "Submitted", True, False)
            ' The stored first premium goes back into the modal premium box, which the Write and
            ' Insert methods read to derive their amounts.
            txtPODModalPremium.Text = rdr("TOTAL_FIRST_PREMIUM")
        End While
        Finally
            ' Cleanup runs even if Open or the query throws, and the reader is closed before the
            ' connection it reads from.
            If rdr IsNot Nothing Then rdr.Close()
            cmd.Dispose()
            cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Resets ProdCount, then saves both plans as product rows with sequence 1 and 2, each with a
    ''' 15-year term and half the modal premium. The first plan has a 5-year paying term and zero
    ''' sum assured; the second has 7 years and seven times the half premium. For example, 10000
    ''' gives 5000 per plan and a 35000 sum assured on the second.
    ''' </summary>
    Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ProdCount = 0

        Dim txtPODModalPremiumINC As Double = Math.Round(Val(txtPODModalPremium.Text) / 2)

        Dim SAINC As Double = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)

        InsertApplicantData1(QPEorPQS, 15, 5, 0, txtPODModalPremiumINC, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, SAINC, txtPODModalPremiumINC, StrProductName, "E05", 2)
    End Sub

    ''' <summary>
    ''' One plan of the combo (strProductCode1) saved as product row ProdSeq of the QPE or PQS
    ''' application; TOTAL_FIRST_PREMIUM carries the combo's modal premium, which
    ''' LoadDataonProduct puts back.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' Passes the full modal premium alongside the per-plan Prem, together with the rule
        ' decisions read from dsQPE and strFilePath for this QPE or PQS case.
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode1, strProd_name, BaseProdPaymentMode, SA, term, PPterm, Prem, Val(txtPODModalPremium.Text), "", cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
