' Turns the quote form's values into rows of a DataSet, reloads saved product details from a
' database by application number, and sends applicant data on through InsertApplicantData1. The
' modal premium is split between two sub-products according to the cash start year. A year of 6
' splits it two-thirds and one-third, and a year of 8 splits it in half. WriteProductData writes
' the first share as the AV01 row and then calls WriteProductData1 for the AV02 row and its linked
' decision rows. InsertApplicantData repeats the same split and makes two InsertApplicantData1
' calls. Every DataSet write is followed by AcceptChanges, so the rows end up marked unchanged.
Imports System.Text

Partial Public Class EarlyCashSolution
    Inherits Product


#Region "Public Functions"
#Region "WriteApplicantData"
    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both rows must already exist
    ''' or indexing throws.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' FindProofCode's result is stored as text, so the DataSet column receives a string
        ' whatever type the code is.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The comparison is exact and case-sensitive, so only the literal text "Not Submitted"
        ' gives "false" and any other description gives "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")

        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")

        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' Boolean flags are written as the lowercase strings "true"/"false" rather than as Boolean
        ' values, matching the proof flags above.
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
        ' Lowercased so this value uses the same lowercase form as the other flag strings in the
        ' row.
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' PAN wins over FORM60/61, which wins over LIEU_PAN. If no flag is set, the column keeps
        ' whatever value the row already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table is accepted here, so the applicationFormNumber change in the
        ' Application table stays pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub
#End Region


#Region "WriteProductData"
    ''' <summary>
    ''' ProductID chooses between overwriting and appending the AV01 row. Either way,
    ''' WriteProductData1 is called afterwards to append AV02.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim BasePremAnnualAV1, BasePremAnnualAV2 As Double
        Dim BasePremAV1, BasePremAV2 As Double
        Dim SARAV1, SARAV2 As Double
        If System.Convert.ToDouble(Me.cmbCashStartYear.Text) = 6 Then
            BasePremAV1 = (0.6666666666666666 * Double.Parse(Me.txtPODModalPremium.Text))
            BasePremAV2 = (0.3333333333333333 * Double.Parse(Me.txtPODModalPremium.Text))
        ElseIf System.Convert.ToDouble(Me.cmbCashStartYear.Text) = 8 Then
            BasePremAV1 = (0.5 * Double.Parse(Me.txtPODModalPremium.Text))
            BasePremAV2 = (0.5 * Double.Parse(Me.txtPODModalPremium.Text))
        End If

        ' Annual premium is the modal share times intPremiumFrequency. For example, 6000 with a
        ' frequency of 12 gives 72000, and with a multiple of 10 the sum assured computed next is
        ' 720000.
        BasePremAnnualAV1 = BasePremAV1 * Me.intPremiumFrequency
        BasePremAnnualAV2 = BasePremAV2 * Me.intPremiumFrequency

        SARAV1 = BasePremAnnualAV1 * System.Convert.ToDouble(Me.cmbSAMult.Text)
        SARAV2 = BasePremAnnualAV2 * System.Convert.ToDouble(Me.cmbSAMult.Text)

        ' ProductID 0 overwrites the existing first products row with AV01. Any other ID appends a
        ' new AV01 row instead.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = Me.strProductCode
            dt.Tables("products").Rows(0).Item("productName") = Me.StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "AV01"
            ' Math.Round without arguments rounds halves to even, so 2.5 becomes 2 and 3.5 becomes
            ' 4.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Math.Round(SARAV1)
            dt.Tables("products").Rows(0).Item("basePremium") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("modeOfPayment") = Me.cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = Me.PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = Me.TotalFPD

            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = Me.productTerm
            ' Maturity age is entry age plus term. For example, age 35 with a term of 15 gives 50.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Me.productTerm
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("productFPD") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("totalPremium") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows(0).Item("annualPremium") = Math.Round(BasePremAnnualAV1)
            dt.Tables("products").Rows(0).Item("frequency") = Me.cmbPODPaymentMode.Text

        Else
            ' The appended row gets Application_Id 0 and no products_Id, unlike the AV02 row,
            ' which sets products_Id explicitly.
            Dim drProducts As DataRow

            drProducts = dt.Tables("products").NewRow

            drProducts("Application_Id") = 0
            drProducts.Item("productCode") = Me.strProductCode
            drProducts.Item("productName") = Me.StrProductName
            drProducts.Item("productSubName") = "AV01"
            drProducts.Item("basePlanSumAssured") = Math.Round(SARAV1)
            drProducts.Item("basePremium") = Math.Round(BasePremAV1)
            drProducts.Item("totalPremiumWOXRT") = Math.Round(BasePremAV1)
            drProducts.Item("totalPremiumXRT") = Math.Round(BasePremAV1)
            drProducts.Item("modeOfPayment") = Me.cmbPODPaymentMode.Text
            drProducts.Item("modeOfPaymentFPD") = Me.PayModeFPD
            drProducts.Item("totalFirstPremiumWOXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
            drProducts.Item("totalFirstPremiumXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
            drProducts.Item("collectedProductFPD") = Me.TotalFPD

            drProducts.Item("singlePremium") = ""
            drProducts.Item("comboSeqNo") = ComboSeqNo

            drProducts.Item("productTerm") = Me.productTerm
            drProducts.Item("productMaturityAge") = Age + Me.productTerm
            drProducts.Item("productVestingAge") = ""
            drProducts.Item("modalPremium") = Math.Round(BasePremAV1)
            drProducts.Item("productFPD") = Math.Round(BasePremAV1)
            drProducts.Item("totalPremium") = Math.Round(BasePremAV1)
            drProducts.Item("annualPremium") = Math.Round(BasePremAnnualAV1)
            drProducts.Item("frequency") = Me.cmbPODPaymentMode.Text
            drProducts.Item("productFPD") = Math.Round(BasePremAV1)
            dt.Tables("products").Rows.Add(drProducts)

        End If
        ' Accepts the AV01 change before AV02 is added, so both rows end up unchanged.
        dt.Tables("products").AcceptChanges()
        Me.WriteProductData1(dt, Me.productTerm, SARAV2, BasePremAV2, BasePremAnnualAV2)
    End Sub

    ''' <summary>
    ''' Appends the AV02 row with products_Id 1 and comboSeqNo fixed at 1, whatever ComboSeqNo the
    ''' caller passed. It then adds one blank ruleDecisions row and one blank finalProductDecision
    ''' row, both linked by products_Id 1.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal sumAssured2 As Double, ByVal modalPremium2 As Double, ByVal annualPremium2 As Double)

        Dim dr As DataRow
        dr = dt.Tables("products").NewRow

        dr("Application_Id") = 0
        dr("products_Id") = 1
        dr("productCode") = Me.strProductCode
        dr("productName") = Me.StrProductName
        dr("productSubName") = "AV02"
        dr("basePlanSumAssured") = Math.Round(sumAssured2)
        dr("basePremium") = Math.Round(modalPremium2)
        dr("totalPremiumWOXRT") = Math.Round(modalPremium2)
        dr("totalPremiumXRT") = Math.Round(modalPremium2)
        dr("modeOfPayment") = Me.cmbPODPaymentMode.Text
        dr("modeOfPaymentFPD") = Me.PayModeFPD
        dr("totalFirstPremiumWOXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
        dr("totalFirstPremiumXRT") = Math.Round(Me.dTotalFirstPremWOXRT)
        dr("collectedProductFPD") = Me.TotalFPD

        dr("singlePremium") = ""
        dr("comboSeqNo") = 1

        dr("productTerm") = Me.productTerm
        ' Term and maturity age are read from productTerm on the instance, exactly as for the AV01
        ' row.
        dr("productMaturityAge") = Age + Me.productTerm
        dr("productVestingAge") = ""
        dr("modalPremium") = Math.Round(modalPremium2)
        dr("productFPD") = Math.Round(modalPremium2)
        dr("totalPremium") = Math.Round(modalPremium2)
        dr("annualPremium") = Math.Round(annualPremium2)
        dr("frequency") = Me.cmbPODPaymentMode.Text

        dt.Tables("products").Rows.Add(dr)
        dt.Tables("products").AcceptChanges()


        Dim dr2 As DataRow

        ' Every rule field is an empty string, so this row only supplies the link to products_Id
        ' 1.
        dr2 = dt.Tables("ruleDecisions").NewRow

        dr2("products_Id") = 1
        dr2("ruleName") = ""
        dr2("decision") = ""
        dr2("comment") = ""
        dr2("requirement") = ""


        dt.Tables("ruleDecisions").Rows.Add(dr2)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim dr3 As DataRow

        ' Same blank, linked layout as the ruleDecisions row, but in finalProductDecision.
        dr3 = dt.Tables("finalProductDecision").NewRow

        dr3("products_Id") = 1
        dr3("ruleName") = ""
        dr3("decision") = ""
        dr3("comment") = ""
        dr3("requirement") = ""


        dt.Tables("finalProductDecision").Rows.Add(dr3)
        dt.Tables("finalProductDecision").AcceptChanges()
        dt.Tables("products").AcceptChanges()

        dt.Tables("products").AcceptChanges()
    End Sub
#End Region


#End Region

#Region "Load Data"
    ''' <summary>
    ''' Reads PQS_LA_PRODUCT_DETAILS for one application number and copies the columns into form
    ''' controls and properties.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ConnLoad As New OleDb.OleDbConnection
        Dim CmdLoad As New OleDb.OleDbCommand

        Dim LoadRdr As OleDb.OleDbDataReader = Nothing

        ConnLoad.ConnectionString = ConnectionString
        Try
        ConnLoad.Open()

        CmdLoad.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, so the name given here is only a label. A
        ' Nothing application number is sent as String.Empty.
        CmdLoad.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))
        CmdLoad.Connection = ConnLoad

        LoadRdr = CmdLoad.ExecuteReader

        ' Each matching row overwrites the same fields, so when several rows match, the last one
        ' read wins.
        While LoadRdr.Read

            Me.txtPODModalPremium.Text = LoadRdr("TOTAL_FIRST_PREMIUM")

            AppNo = LoadRdr("APPLICATION_FORM_NO")
            ' Common.GetComboText returns a list index, which is assigned straight to
            ' SelectedIndex.
            Me.cmbLAAddressProof.SelectedIndex = Common.GetComboText(LoadRdr("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            Me.cmbLAIdentityProof.SelectedIndex = Common.GetComboText(LoadRdr("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            Me.cmbLAIncomeProof.SelectedIndex = Common.GetComboText(LoadRdr("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)
            MicrCode = LoadRdr("MICR_CODE")
            PinCode = LoadRdr("PIN_CODE")
            TotalFPD = LoadRdr("COLLECTEDPRODUCTFPD")
            Me.cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(LoadRdr("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            ' These flags are True only when the column text is exactly "Submitted". Any other
            ' text, or a database null rendered as text, gives False.
            IsSignedBI = IIf(LoadRdr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(LoadRdr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(LoadRdr("NOM_AP").ToString = "Submitted", True, False)


            Me.cmbPODPaymentMode.SelectedIndex = Common.GetComboText(LoadRdr("MODEOFPAYMENT"), Me.cmbPODPaymentMode)
        End While
        Finally
            ' The Finally block runs even if Open or a read throws. It closes the reader first,
            ' then disposes the command, then closes the connection.
            If LoadRdr IsNot Nothing Then LoadRdr.Close()
            CmdLoad.Dispose()
            ConnLoad.Close()
        End Try
    End Sub
#End Region

#Region "Insert Data"
    ''' <summary>
    ''' Resets Common.ProdCount to 0, then makes two InsertApplicantData1 calls that share QPEorPQS,
    ''' the product name and "E10".
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Common.ProdCount = 0

        Dim BasePremAnnualAV1, BasePremAnnualAV2 As Double
        Dim BasePremAV1, BasePremAV2 As Double
        Dim SARAV1, SARAV2 As Double

        Dim BPM As Integer, MPPTM As Integer
        Dim BPM1 As Double, BPM2 As Double

        BPM1 = Math.Round(Val(txtPODModalPremium.Text) / 2)
        BPM2 = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)

        ' The same split as in WriteProductData. It also picks the paired integers passed to the
        ' first call: 15 and 5 for a year of 6, 17 and 7 for a year of 8, and 0 and 0 for any
        ' other year.
        If System.Convert.ToDouble(Me.cmbCashStartYear.Text) = 6 Then
            BasePremAV1 = (0.6666666666666666 * Double.Parse(Me.txtPODModalPremium.Text))
            BasePremAV2 = (0.3333333333333333 * Double.Parse(Me.txtPODModalPremium.Text))
            BPM = 15
            MPPTM = 5
        ElseIf System.Convert.ToDouble(Me.cmbCashStartYear.Text) = 8 Then
            BasePremAV1 = (0.5 * Double.Parse(Me.txtPODModalPremium.Text))
            BasePremAV2 = (0.5 * Double.Parse(Me.txtPODModalPremium.Text))
            BPM = 17
            MPPTM = 7
        End If


        BasePremAnnualAV1 = BasePremAV1 * Me.intPremiumFrequency
        BasePremAnnualAV2 = BasePremAV2 * Me.intPremiumFrequency

        ' The sum assured for each share is its annual premium times the cmbSAMult value.
        SARAV1 = BasePremAnnualAV1 * System.Convert.ToDouble(Me.cmbSAMult.Text)
        SARAV2 = BasePremAnnualAV2 * System.Convert.ToDouble(Me.cmbSAMult.Text)

        ' The first call carries the AV01 values with sequence 1. The second call always passes 20
        ' and 10 with the AV02 values and sequence 2.
        Me.InsertApplicantData1(QPEorPQS, BPM, MPPTM, SARAV1, BasePremAV1, Me.StrProductName, "E10", 1)
        Me.InsertApplicantData1(QPEorPQS, 20, 10, SARAV2, BasePremAV2, Me.StrProductName, "E10", 2)
    End Sub

#End Region


End Class
