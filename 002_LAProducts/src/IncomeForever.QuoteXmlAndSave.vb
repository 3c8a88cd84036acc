' Moves quote and applicant data for a two-part product between the form's fields, a DataSet of
' application tables and the database. WriteApplicantData fills the first applicant row.
' WriteProductData writes one products row for the first part, then hands off to
' WriteProductData1, which appends the second part together with placeholder decision rows.
' LoadDataonProduct reads a saved application back into the form, and InsertApplicantData saves
' two plan rows. Every premium is derived from the modal premium text box, so that box should hold
' a number before any write or save runs.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data
Imports System.Runtime.CompilerServices
Partial Public Class IncomeForever
    Inherits Product

    ''' <summary>
    ''' Writes only into row 0 of the Application and applicant tables, so both tables must already
    ''' exist and hold a row; otherwise the indexers throw.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' Each proof code is looked up from its description text by FindProofCode and stored as a
        ' string.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Any proof text other than the exact string "Not Submitted", including an empty one,
        ' counts as provided and writes "true".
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
        ' Staff is stored as lower-cased text, so a True value becomes "true" like the other flag
        ' fields.
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' The flags are checked in order: PAN, then Form 60, then the NRI declaration. The first
        ' true flag wins, and if none is set the existing additionalDocumentRequired value is left
        ' untouched.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"

        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Commits the applicant row edits so the row reads as unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the existing first products row, while any other id appends a new row
    ''' with that id. In both cases WriteProductData1 then adds a second row carrying the remaining
    ''' 60% of the modal premium.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "AT01"
            ' Sum assured here is taken from txtAnnualPremium rather than the modal premium.
            ' Double.Parse throws on non-numeric text, whereas Val below yields 0.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtAnnualPremium.Text)))
            ' The first part gets 40% of the modal premium, so 10000 gives 4000 for each premium
            ' field in this branch.
            dt.Tables("products").Rows(0).Item("basePremium") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(dTotalFirstPremWOXRT)
            ' Both first-premium totals come from dTotalFirstPremWOXRT, rounded.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = productTerm
            ' Maturity age is entry age plus term, e.g. 35 + 15 = 50.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + productTerm
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("productFPD") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("totalPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("annualPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.4)
            dt.Tables("products").Rows(0).Item("frequency") = "Yearly"
        Else
            ' The new row is keyed by ProductID under Application_Id 0. Premiums here are half the
            ' modal premium, and sum assured is seven times that rounded half, so 10000 gives 5000
            ' and 35000.
            Dim drProduct As DataRow = dt.Tables("products").NewRow()
            drProduct.Item("Application_Id") = 0
            drProduct.Item("products_Id") = ProductID
            drProduct.Item("productCode") = strProductCode
            drProduct.Item("productName") = StrProductName
            drProduct.Item("productSubName") = "AT01"
            drProduct.Item("basePlanSumAssured") = Math.Round(Math.Round(Double.Parse(txtPODModalPremium.Text) / 2) * 7)
            drProduct.Item("basePremium") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("totalPremiumWOXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("totalPremiumXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("modeOfPayment") = "Yearly"
            drProduct.Item("modeOfPaymentFPD") = PayModeFPD
            drProduct.Item("totalFirstPremiumWOXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("totalFirstPremiumXRT") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("collectedProductFPD") = TotalFPD
            drProduct.Item("singlePremium") = ""
            drProduct.Item("comboSeqNo") = ComboSeqNo
            drProduct.Item("productTerm") = productTerm
            drProduct.Item("productMaturityAge") = Age + productTerm
            drProduct.Item("productVestingAge") = ""
            drProduct.Item("modalPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("totalPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("annualPremium") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            drProduct.Item("frequency") = "Yearly"
            drProduct.Item("productFPD") = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
            dt.Tables("products").Rows.Add(drProduct)
        End If
        dt.Tables("products").AcceptChanges()
        Dim basePremium = 0.0

        ' The second part gets 60% of the modal premium whichever branch ran, so 10000 gives 6000,
        ' passed with sum assured 0.
        basePremium = Math.Round(Val(Me.txtPODModalPremium.Text) * 0.6)

        WriteProductData1(dt, productTerm, 0, basePremium)

    End Sub

    ''' <summary>
    ''' Appends the second part (AT02) as products_Id 1 with the given term, sum assured and
    ''' premium. It also adds one blank ruleDecisions row and one blank finalProductDecision row for
    ''' the same id, so dt must contain both tables.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        Dim drProduct As DataRow = dt.Tables("products").NewRow()
        drProduct.Item("Application_Id") = 0
        drProduct.Item("products_Id") = 1
        drProduct.Item("productCode") = strProductCode
        drProduct.Item("productName") = StrProductName
        drProduct.Item("productSubName") = "AT02"
        drProduct.Item("basePlanSumAssured") = SA
        drProduct.Item("basePremium") = Prem
        drProduct.Item("totalPremiumWOXRT") = Prem
        drProduct.Item("totalPremiumXRT") = Prem
        drProduct.Item("modeOfPayment") = "Yearly"
        drProduct.Item("annualPremium") = Prem
        drProduct.Item("modeOfPaymentFPD") = PayModeFPD
        drProduct.Item("totalFirstPremiumWOXRT") = Prem
        drProduct.Item("totalFirstPremiumXRT") = Prem
        drProduct.Item("collectedProductFPD") = TotalFPD
        ' comboSeqNo is fixed at 1 here, whatever sequence the caller used for the first part.
        drProduct.Item("comboSeqNo") = 1
        drProduct.Item("productTerm") = term
        drProduct.Item("productMaturityAge") = Age + term
        drProduct.Item("productVestingAge") = 0
        drProduct.Item("modalPremium") = Prem
        ' Only productFPD is rounded; the other premium fields store Prem exactly as passed.
        drProduct.Item("productFPD") = Math.Round(Prem)
        drProduct.Item("modalPremium") = Prem
        drProduct.Item("totalPremium") = Prem
        drProduct.Item("annualPremium") = Prem
        drProduct.Item("frequency") = "Yearly"
        dt.Tables("products").Rows.Add(drProduct)
        dt.Tables("products").AcceptChanges()


        ' Placeholder decision row filled with empty strings and tied to products_Id 1.
        Dim drDecisionRP As DataRow = dt.Tables("ruleDecisions").NewRow()
        drDecisionRP.Item("products_Id") = 1
        drDecisionRP.Item("ruleName") = ""
        drDecisionRP.Item("decision") = ""
        drDecisionRP.Item("comment") = ""
        drDecisionRP.Item("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(drDecisionRP)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim finalProductDecision As DataRow = dt.Tables("finalProductDecision").NewRow
        finalProductDecision.Item("products_Id") = 1
        finalProductDecision.Item("ruleName") = ""
        finalProductDecision.Item("decision") = ""
        finalProductDecision.Item("comment") = ""
        finalProductDecision.Item("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(finalProductDecision)
        dt.Tables("finalProductDecision").AcceptChanges()


        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Loads the saved rows for one application number into form fields and properties. When
    ''' several rows match, each overwrites the previous one, so the last row read wins; when none
    ''' match, nothing changes.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cnAdoConn As OleDbConnection = New OleDbConnection()
        Dim cmdAdoCmd As OleDbCommand = New OleDbCommand
        Dim drAdoReader As OleDbDataReader = Nothing

        cnAdoConn.ConnectionString = ConnectionString
        Try
        cnAdoConn.Open()

        ' OleDb binds ? placeholders by position, so the parameter's name plays no part in
        ' matching. A null application number is sent as an empty string.
        cmdAdoCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdAdoCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdAdoCmd.Connection = cnAdoConn

        drAdoReader = cmdAdoCmd.ExecuteReader()

        While drAdoReader.Read

            ' The saved total first premium becomes the modal premium text, which
            ' InsertApplicantData and the write methods then split into plan premiums.
            Me.txtPODModalPremium.Text = drAdoReader("TOTAL_FIRST_PREMIUM")

            AppNo = drAdoReader("APPLICATION_FORM_NO")
            ' Combo selections are restored by index, which Common.GetComboText finds from the
            ' stored text.
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drAdoReader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drAdoReader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drAdoReader("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drAdoReader("MICR_CODE")
            PinCode = drAdoReader("PIN_CODE")
            TotalFPD = drAdoReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drAdoReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only for the exact text "Submitted"; anything else, including a
            ' null column read as an empty string, gives False.
            IsSignedBI = IIf(drAdoReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drAdoReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drAdoReader("NOM_AP").ToString = "Submitted", True, False)

        End While


        Finally
            ' The reader, command and connection are released even when opening or reading throws.
            ' The reader is still Nothing if ExecuteReader never ran.
            If drAdoReader IsNot Nothing Then drAdoReader.Close()
            cmdAdoCmd.Dispose()
            cnAdoConn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Resets Common.ProdCount, then saves the combo as two plan rows, both with term 15 and the
    ''' same premium, half the modal premium. U94 pays for 5 years with sum assured 0. E05 pays for
    ''' 7 years with sum assured seven times the rounded half, so 10000 gives 5000 for each plan and
    ''' 35000 for E05.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Common.ProdCount = 0

        Dim basePremium As Double = Math.Round(Val(Me.txtPODModalPremium.Text) / 2)
        ' Double.Parse throws on non-numeric text, while the Val above returns 0.
        Dim basePremiumSA As Double = Math.Round(Math.Round(Double.Parse(Me.txtPODModalPremium.Text) / 2) * 7)
        InsertApplicantData1(QPEorPQS, 15, 5, 0, basePremium, StrProductName, "U94", 1)
        InsertApplicantData1(QPEorPQS, 15, 7, basePremiumSA, basePremium, StrProductName, "E05", 2)

    End Sub


    ''' <summary>
    ''' One plan of the combo (strProductCode1) saved as product row ProdSeq of the QPE or PQS
    ''' application; TOTAL_FIRST_PREMIUM carries the combo's modal premium, which
    ''' LoadDataonProduct puts back.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        ' Payment mode, ECS city and sales channel are read from the combo boxes' current text.
        ' The rule decisions that ReadDecisions returns from dsQPE and strFilePath are passed in
        ' with the row.
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode1, strProd_name, cmbPODPaymentMode.Text, SA, term, PPterm, Prem, Val(txtPODModalPremium.Text), cmbPODECSCity.Text, cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
