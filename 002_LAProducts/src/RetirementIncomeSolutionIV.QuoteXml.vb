' Builds quote data for a product that is recorded as two parts, both priced from half of the
' premium typed into txtPODModalPremium. WriteApplicantData fills row 0 of the "Application" and
' "applicant" tables from the applicant fields. WriteProductData writes the first ("AT01") product
' row, either over row 0 or as a new row, and then always calls WriteProductData1 to append a
' second ("AT02") row. LoadDataonProduct reads a saved application back into the form controls and
' fields. InsertApplicantData saves the two parts through SaveProductRows as sequence 1 and then
' sequence 2.
Imports LAProducts.Common
Imports System.Data.Oledb
Imports LAProducts.ProductList
Imports CrystalDecisions.CrystalReports.Engine
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Writes only into Rows(0) of each table, so the DataSet must already hold an "Application"
    ''' row and an "applicant" row.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' The application form number goes to the "Application" table; every other field in this
        ' method goes to "applicant".
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        'Applicant Table Fields
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        ' Age is written both here as age at entry and below as current age, so the two columns
        ' always match.
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The text "false" is stored only when the proof is exactly "Not Submitted"; any other
        ' text, including an empty string, gives "true".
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
        ' Staff is stored as lower-case text, so True becomes "true".
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' The checks run in order, so PAN wins over Form 60/61, which wins over the NRI
        ' declaration. If none is set, the column keeps whatever value it already had.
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
    ''' ProductID 0 overwrites the existing first product row. Any other ID appends a new row with
    ''' that products_Id. Either way, WriteProductData1 then adds the second part.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dr As DataRow

        If (ProductID = 0) Then

            'Product Table Fields
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AT01"
            ' The premium is halved and rounded with Math.Round's default to-even rule, then
            ' multiplied by 7. For example, 10001 gives 5000.5, which rounds to 5000, for a sum
            ' assured of 35000. Double.Parse throws on empty or non-numeric text, whereas the Val
            ' calls below return 0 for such text.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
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
            ' Maturity age is entry age plus term; for example, age 40 with a 15-year term gives
            ' 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows(0)("frequency") = cmbPODPaymentMode.Text

        Else
            ' The new row has Application_Id 0 and takes its products_Id from the caller.
            dr = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = "AT01"
            dr("basePlanSumAssured") = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
            dr("basePremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("totalPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("totalPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("totalFirstPremiumXRT") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = productTerm
            dr("productMaturityAge") = Age + productTerm
            dr("productVestingAge") = ""
            dr("modalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("totalPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("annualPremium") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dr("frequency") = cmbPODPaymentMode.Text
            'Product Table Fields
            dr("productFPD") = Math.Round(Val(txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(dr)
        End If
        ' Both branches end here, so the first product row is accepted before the second row is
        ' appended.
        dt.Tables("products").AcceptChanges()
        Dim SumAssured, Prem As Double
        SumAssured = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
        Prem = Math.Round(Val(txtPODModalPremium.Text) / 2)


        ' The second part gets the same halved premium and term as the first, but a sum assured of
        ' 0.
        WriteProductData1(dt, productTerm, 0, Prem)

    End Sub

    ''' <summary>
    ''' Appends the "AT02" row with a fixed products_Id of 1 and comboSeqNo of 1, whatever the first
    ''' row used. Every premium column takes Prem, and the maturity age is Age + term.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)
        Dim dr As DataRow
        dr = dt.Tables("products").NewRow()
        dr("Application_Id") = 0
        dr("products_Id") = 1

        'Product Table Fields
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
        ' Vesting age is 0 here, where the first row stores an empty string.
        dr("productVestingAge") = 0
        dr("modalPremium") = Prem
        ' Prem arrives already rounded from WriteProductData, so this rounding leaves it unchanged
        ' for that caller.
        dr("productFPD") = Math.Round(Prem)
        dr("modalPremium") = Prem
        dr("totalPremium") = Prem
        dr("annualPremium") = Prem
        dr("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(dr)
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Loads one application from PQS_LA_PRODUCT_DETAILS into the form. If several rows match, the
    ''' last one read wins. If none match, the controls and fields keep their current values.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim sqlConn As New OleDbConnection
        Dim sqlComm As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing
        ' The connection is opened before the Try, so a failure to open never reaches the Finally
        ' block.
        sqlConn.ConnectionString = ConnectionString
        sqlConn.Open()
        Try
        sqlComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, so the parameter name has no effect. A Nothing
        ' application number is sent as an empty string.
        sqlComm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        sqlComm.Connection = sqlConn
        dr = sqlComm.ExecuteReader
        Do While dr.Read
            txtPODModalPremium.Text = dr("TOTAL_FIRST_PREMIUM")
            AppNo = dr("APPLICATION_FORM_NO")
            ' Each saved proof or payment text is turned back into a combo index by GetComboText.
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' A flag becomes True only when the stored text is exactly "Submitted".
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
        Loop
        Finally
        ' The reader is Nothing if ExecuteReader failed, so it is closed only when it exists. The
        ' command and connection are released in every case.
        If dr IsNot Nothing Then dr.Close()
        sqlComm.Dispose()
        sqlConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Resets ProdCount, then saves the two parts in a fixed order. "U94" is saved as sequence 1
    ''' with term 15, paying term 5 and sum assured 0. "E05" is saved as sequence 2 with term 15,
    ''' paying term 7 and sum assured of seven times the halved premium. Both parts use the same
    ''' halved premium.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim Premium, SumAssured As Double
        ProdCount = 0
        Premium = Math.Round(Val(txtPODModalPremium.Text) / 2)
        SumAssured = Math.Round((Math.Round(Double.Parse(txtPODModalPremium.Text) / 2)) * 7)
        InsertApplicantData1(QPEorPQS, 15, 5, 0, Premium, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, SumAssured, Premium, StrProductName, "E05", 2)

    End Sub

    ''' <summary>
    ''' Saves one part of the product (strProductCode1) as product row ProdSeq.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' The column-name and value arrays are paired by position, 10 entries each. Prem fills the
        ' modal, annual and total first premium columns. The document argument is the text of the
        ' first ticked option among PAN, Form 60 and NRI declaration, or an empty string if none
        ' is ticked.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"MODEOFPAYMENT", "SALESCHANNEL", "PRODUCT_CODE", "PROD_NAME", "BASEPLANSUMASSURED", "PRODUCTTERM", "PAYMENTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM"}, _
            New Object() {cmbPODPaymentMode.Text, cmbSalesChannel.Text, strProductCode1, strProd_name, SA, term, PPterm, Prem, Prem, Prem}, IIf(IsPan, ChkPan.Text, IIf(IsForm60, chkFrm60.Text, IIf(IsPanDeclarationNRI, ChkNRI.Text, ""))), Nothing)
    End Sub
End Class
