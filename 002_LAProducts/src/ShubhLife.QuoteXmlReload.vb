' Copies a ShubhLife quote's applicant and product details from this object's properties and form
' controls into a DataSet's "Application", "applicant" and "products" tables. It also reloads the
' saved values for an application number from PQS_LA_PRODUCT_DETAILS back into those controls and
' properties. The premium text, payment modes, proof selections and flags that LoadDataonProduct
' sets are the same state the two Write methods read. Both Write methods call AcceptChanges on the
' tables they fill, so the written values become the rows' current unmodified values.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Public Class ShubhLife
    Inherits Product


#Region "Data Members"









#End Region

#Region "Public Function-WriteApplicantData(ByRef dt As System.Data.DataSet)"

    ''' <summary>
    ''' Expects row 0 to already exist in both the "Application" and "applicant" tables, because
    ''' Rows(0) throws otherwise. Flags are written as the lowercase strings "true" and "false", not
    ''' as Boolean values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof


        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' Only the exact text "Not Submitted" gives "false". Any other description, including an
        ' empty one, gives "true". The identity proof flag below follows the same rule.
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

        ' The checks run in order, so PAN wins over FORM60/61, which wins over LIEU_PAN. If none
        ' of the flags is set, additionalDocumentRequired keeps whatever value the row already
        ' had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"

        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table is committed here. The applicationFormNumber change in the
        ' Application table is not covered by this call.
        dt.Tables("applicant").AcceptChanges()
    End Sub

#End Region

#Region "Public Function-WriteProductData(ByRef dt As System.Data.DataSet)"

    ''' <summary>
    ''' ProductID 0 overwrites the existing first row of "products". Any other ID appends a new row
    ''' with Application_Id 0 and products_Id set to ProductID. Two calls with the same nonzero ID
    ''' therefore add two rows.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)


        If ProductID = 0 Then 'Firstproduct
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strPrductsubname

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = death_Benifit
            ' basePremium, both total premiums, both first premiums and modalPremium all take the
            ' same ExcelRound of the first-premium text box. productTerm is fixed at 0 and
            ' productVestingAge is left empty.
            dt.Tables("products").Rows(0).Item("basePremium") = ExcelRound(txtPODTotalFirstPremium.Text)

            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = 0
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = ExcelRound(txtPODTotalFirstPremium.Text)

            ' When AgeProofType(AgeProof) is true, productFPD takes the XRT first premium;
            ' otherwise it takes the WOXRT one. IIf evaluates both arguments, so both ExcelRound
            ' calls always run.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
        Else
            Dim NewRow = dt.Tables("products").NewRow()
            NewRow("Application_Id") = 0
            NewRow("products_Id") = ProductID
            NewRow("productCode") = strProductCode
            NewRow("productName") = StrProductName
            NewRow("productSubName") = strPrductsubname
            NewRow("basePlanSumAssured") = death_Benifit
            NewRow("basePremium") = ExcelRound(txtPODTotalFirstPremium.Text)

            NewRow("totalPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)

            NewRow("totalPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            NewRow("modeOfPaymentFPD") = PayModeFPD
            NewRow("totalFirstPremiumWOXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            NewRow("totalFirstPremiumXRT") = ExcelRound(txtPODTotalFirstPremium.Text)
            NewRow("collectedProductFPD") = TotalFPD
            NewRow("comboSeqNo") = ComboSeqNo
            NewRow("productTerm") = 0
            NewRow("productVestingAge") = ""
            NewRow("modalPremium") = ExcelRound(txtPODTotalFirstPremium.Text)
            NewRow("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(NewRow)
        End If


        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

#Region "LoadDataonProduct"
    ''' <summary>
    ''' The connection is opened before the Try block. If Open fails, the Finally block never runs
    ''' and there is nothing to close.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim myOleDbConnection As New OleDbConnection()
        Dim myOleDbCommand As New OleDbCommand()
        Dim myOleDbDataReader As OleDbDataReader = Nothing
        myOleDbConnection.ConnectionString = ConnectionString
        myOleDbConnection.Open()
        Try
        ' OleDb binds "?" markers by position, so the parameter name is not used. A Nothing
        ' application number is sent as an empty string.
        myOleDbCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        myOleDbCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        myOleDbCommand.Connection = myOleDbConnection
        myOleDbDataReader = myOleDbCommand.ExecuteReader()
        ' Each row read overwrites the same controls and properties, so the last matching row
        ' wins. If no row matches, everything keeps its previous values.
        Do While myOleDbDataReader.Read()
            ' The payment mode is set from the stored MODEOFPAYMENT.
            cmbPODPaymentMode.SelectedIndex = GetComboText(myOleDbDataReader("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            ' The reader returns Object values, and Option Strict Off lets them be assigned to
            ' text and typed properties through implicit runtime conversion.
            txtPODTotalFirstPremium.Text = myOleDbDataReader("TOTAL_FIRST_PREMIUM")
            AppNo = myOleDbDataReader.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(myOleDbDataReader.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(myOleDbDataReader.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(myOleDbDataReader.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = myOleDbDataReader.Item("MICR_CODE")
            PinCode = myOleDbDataReader.Item("PIN_CODE")
            TotalFPD = myOleDbDataReader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(myOleDbDataReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets these flags to True. Any other value, including
            ' an empty or null column, gives False.
            IsSignedBI = IIf(myOleDbDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(myOleDbDataReader.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(myOleDbDataReader.Item("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and uppercased before comparison, so " pan " still matches
            ' "PAN". All three flags compare the same value against different strings, so at most
            ' one of them can be True.
            IsPan = IIf(myOleDbDataReader.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(myOleDbDataReader.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(myOleDbDataReader.Item("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        Loop
        Finally
        ' The reader is closed, the command disposed and the connection closed whether the loop
        ' finishes or throws partway.
        If myOleDbDataReader IsNot Nothing Then myOleDbDataReader.Close()
        myOleDbCommand.Dispose()
        myOleDbConnection.Close()
        End Try
    End Sub

#End Region

End Class
