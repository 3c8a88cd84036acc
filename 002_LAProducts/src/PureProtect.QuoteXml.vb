' Drives the PureProtect product screen: it enables or resets the second rider's cover and term
' from the entry age, keeps rider 1 cover equal to the base sum assured, and limits the numeric
' boxes to digits. Generating the EBI validates input and adds the product to the combo. It then
' rebuilds the PP table with one row per illustration year and produces the "PP" report from it.
' WriteApplicantData and WriteProductData copy the same inputs and premium fields into the
' application, applicant, products and riders tables of a DataSet. Rider rows depend on the shared
' blnIsFirstRiderDataFilled flag to decide between filling the template row and appending.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class PureProtect
    Inherits Product
#Region " Declarations "
    'Project name: PureProtect.vbp
    'Variables

    'Calculated Output To Print On EBI
    'Product Specific Variables
#End Region

#Region " TextBox And ComboBox "


    'Click event for checkbox chkPOD2
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPODRider2.CheckedChanged
        ' iAge is refreshed from Age here because the rider term calculation below uses iAge.
        iAge = Age
        If chkPODRider2.Checked = True Then
            ' Both entry age limits are inclusive.
            If (Age >= iMinRiderEntryAge) And (Age <= iMaxRiderEntryAge) Then
                txtPODRiderAmountCover2.Enabled = True
                txtPODRiderAmountCover2.ReadOnly = False
                txtPODRiderAmountCover2.TabStop = True
                ' The rider term is capped so the rider ends by the maximum exit age; for example,
                ' with a 20 year illustration, exit age 65 and age 50 it becomes Min(20, 15) = 15.
                ' Integer.Parse throws if the term combo text is not a whole number.
                txtPODRiderTerm2.Text = Math.Min(Integer.Parse(cmbPODTermofIllustration.Text), iMaxRiderAxitAge - iAge)
            Else
                ' Out of range, the rider is unticked and its checkbox disabled so it cannot be
                ' ticked again. Unticking raises this handler again, which then runs the unchecked
                ' branch.
                MessageBox.Show("The minimum age at entry is " & iMinRiderEntryAge & " Years and the maximum age of entry " & iMaxRiderEntryAge & " Years", StrProductName)
                txtADBRRider.Text = "0"
                txtPODRiderTerm2.Text = "0"
                chkPODRider2.Checked = False
                chkPODRider2.Enabled = False
                txtPODRiderAmountCover2.Enabled = False
                txtPODRiderAmountCover2.ReadOnly = True
                txtPODRiderAmountCover2.Text = "0"
                txtPODRiderAmountCover2.TabStop = False

            End If
        Else
            ' Zeroing cover and term means later code that parses txtPODRiderAmountCover2 or
            ' writes the rider term gets 0 rather than a stale value.
            txtPODRiderAmountCover2.Enabled = False
            txtADBRRider.Text = "0"
            txtPODRiderAmountCover2.Text = "0"
            txtPODRiderTerm2.Text = "0"
        End If

    End Sub
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.Validated
        ' Rider 1 cover is copied from the base sum assured before the recalculation calls run.
        txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        SumAssured_Changed()
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtPODRiderAmountCover2.KeyPress
        Dim KeyAsciiValue As Integer = Asc(e.KeyChar)
        ' Setting Handled to the result of Common.onlynumber suppresses the keystroke; both
        ' numeric boxes share this handler.
        e.Handled = Common.onlynumber(KeyAsciiValue)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtPODRiderAmountCover2.TextChanged
        ' sender is late bound. Writing 0 into an emptied box raises TextChanged again, and that
        ' second pass takes the Else branch. The Else branch copies the sum assured into rider 1
        ' whichever box changed.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else
            txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateQPE.Click
        ' The quote report is produced for the parent product form using the traditional QPE
        ' report file.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub
    Private Sub cmbPODProductType_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODProductType.SelectedIndexChanged
        ' ProductChange always runs, but PopulateUpfront is skipped until both loading flags are
        ' set, so it does not fire while the screen is still loading.
        ProductChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    Private Sub cmbPODProductType_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODProductType.Validated
        ' Only the "SP" product type, compared case-insensitively, and only when
        ' blnShowDeleteButton is False, makes the parent form update its payment modes.
        If cmbPODProductType.Text.ToUpper = "SP" And blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    'Dispose event
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Clears the reference to the parameter reader when the control is disposed.
        objParameterToRead = Nothing
    End Sub
#End Region

#Region " Button "
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click
        ' Combo is reset so this generation is treated as a single product run.
        Combo = False
        If ValidateInputData() Then
            ' When a popup must be shown, focus goes to it and nothing is generated on this click.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                ' EBI_Generate must fill the PP table before CReport("PP") reads it. The wait
                ' cursor covers both steps.
                EBI_Generate()


                CReport("PP")
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub
#End Region

#Region "EBI Generation functions & Procedures "
    '==========================================================================
    'Write All Functionalities which has to be done while generating EBI here
    '==========================================================================

    Public Overrides Sub InsertProdToCombo()
        ' AgeProofType chooses which total first premium is recorded, the XRT one or the WOXRT
        ' one; productFPD in WriteProductData uses the same choice.
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(cmbPODProductType.Text, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dPureProtectPremium)
        Else
            InsertIntoCombo(cmbPODProductType.Text, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dPureProtectPremium)
        End If

    End Sub


    Public Overrides Sub EBI_Generate()

        ' Every existing PP row is deleted first, so the table holds only this illustration.
        InsertProdToCombo()
        strSQL(0) = "Delete * from PP"
        objDB.ExecuteNonSql(strSQL)

        ' One row is written per policy year. For example, a 10 year term gives 10 rows, and year
        ' 1 at age 30 stores attained age 31.
        For i = 1 To Integer.Parse(cmbPODTermofIllustration.Text)
            strSQL(0) = "Insert into PP"
            ' Each value is sent as a quoted text literal. Apostrophes in the names are doubled,
            ' and & "" turns a Nothing name into an empty string.
            strSQL(0) = strSQL(0) & " values('" & Replace(FirstName & "", "'", "''") & " " & Replace(LastName & "", "'", "''") & "','" & DateOfBirth & "','" & Gender & "','" & Integer.Parse(cmbPODTermofIllustration.Text) & "',"
            strSQL(0) = strSQL(0) & "'" & Age & "','" & cmbPODPaymentMode.Text & "','" & txtPODSumAssured.Text & "','" & ExcelRound(dPureProtectPremium) & "',"
            ' The rider cover is parsed as an integer, so it must hold digits. Rider 3 is stored
            ' only as Yes or No.
            strSQL(0) = strSQL(0) & "'" & Integer.Parse(txtPODRiderAmountCover2.Text) & "','" & dADBRPremium & "','" & IIf(chkPODRider3.Checked, "Yes", "No") & "','" & dWOPRPremium & "',"
            ' The date is built as day/month/year from the three date combos.
            strSQL(0) = strSQL(0) & "'" & strProductCode & "','" & cmbPODProductType.Text & "','" & cmbPODPCDay.Text & "/" & cmbPODPCMonth.Text & "/" & cmbPODPCYear.Text & "','" & i & "','" & i + Age & "',"
            strSQL(0) = strSQL(0) & "'" & ExcelRound(dFinalPremium) & "','" & dServiceTax & "','" & dEduCess & "','" & dTotalFirstPremWOXRT & "','" & dPremiumArrear & "','" & dSTEduCessArrear & "','" & dInterestAmount & "','" & Staff & "','" & txtPODRiderTerm2.Text & "','" & txtPODRiderTerm3.Text & "')"
            objDB.ExecuteNonSql(strSQL)
        Next
    End Sub

    Public Sub EBI_Generate_Scenario_PP(ByVal iScenario_PP As Integer)

    End Sub
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' These writes go into row 0 of the Application and applicant tables, which must already
        ' exist.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof

        dt.Tables("applicant").Rows(0)("incomeProofCode") = (FindProofCode(IncomeProof)).ToString
        ' Proof flags are stored as the strings "true" or "false"; only the exact text "Not
        ' Submitted" gives "false".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = (FindProofCode(AddressPhotoProof)).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = (FindProofCode(IdentityProof)).ToString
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
        dt.Tables("applicant").Rows(0)("Staff") = (Staff.ToString).ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        'This change is done for PAN details after NCRB user interface change
        If IsPan = True Then
            ' The flags are checked in the order PAN, Form 60/61, then the NRI declaration, and
            ' only the first true one is written. If none is set, the column keeps whatever it
            ' held.
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the edited applicant rows as unchanged.
        dt.Tables("applicant").AcceptChanges()

    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' A ProductID of 0 overwrites the existing first products row. Any other ID appends a new
        ' row keyed by that ID, with its sub-name taken from the product type combo.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strPrductsubname
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dPureProtectPremium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = ExcelRound(dTotalPremiumWOXRT)
            dt.Tables("products").Rows(0)("totalPremiumXRT") = ExcelRound(dTotalPremiumXRT)
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = ExcelRound(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = ExcelRound(dTotalFirstPremXRT)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' The maturity age is the entry age plus the term, for example 35 + 20 = 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = ""
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))


        Else
            Dim drNewRowP As DataRow
            drNewRowP = dt.Tables("products").NewRow()
            ' Appended product rows carry Application_Id 0 together with the supplied ProductID.
            drNewRowP("Application_Id") = 0
            drNewRowP("products_Id") = ProductID
            drNewRowP("productCode") = strProductCode
            drNewRowP("productName") = StrProductName
            drNewRowP("productSubName") = cmbPODProductType.Text.Trim.ToUpper
            drNewRowP("basePlanSumAssured") = txtPODSumAssured.Text
            drNewRowP("basePremium") = dPureProtectPremium
            drNewRowP("totalPremiumWOXRT") = ExcelRound(dTotalPremiumWOXRT)
            drNewRowP("totalPremiumXRT") = ExcelRound(dTotalFirstPremXRT)
            drNewRowP("modeOfPayment") = cmbPODPaymentMode.Text
            drNewRowP("modeOfPaymentFPD") = PayModeFPD
            drNewRowP("totalFirstPremiumWOXRT") = ExcelRound(dTotalFirstPremWOXRT)
            drNewRowP("totalFirstPremiumXRT") = ExcelRound(dTotalFirstPremXRT)
            drNewRowP("collectedProductFPD") = TotalFPD
            drNewRowP("comboSeqNo") = ComboSeqNo
            drNewRowP("productTerm") = cmbPODTermofIllustration.Text
            drNewRowP("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            drNewRowP("productVestingAge") = ""
            drNewRowP("modalPremium") = ""
            drNewRowP("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(drNewRowP)

        End If
        dt.Tables("products").AcceptChanges()

        ' blnIsFirstRiderDataFilled is shared across calls. The first rider written fills the
        ' template row 0 and sets the flag, and every later rider is appended as a new row.
        If chkPODRider2.Checked = True Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkPODRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtPODRiderAmountCover2.Text
                ' The rider premium is left blank, and the rider term and ages follow the base
                ' plan term rather than txtPODRiderTerm2.
                dt.Tables("riders").Rows(0)("riderPremium") = ""
                dt.Tables("riders").Rows(0)("riderTerm") = cmbPODTermofIllustration.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drNewRowADBR As DataRow
                drNewRowADBR = dt.Tables("riders").NewRow()
                drNewRowADBR("products_Id") = ProductID
                drNewRowADBR("riderCode") = "ADBR"
                drNewRowADBR("riderName") = chkPODRider2.Text
                drNewRowADBR("riderSumAssured") = txtPODRiderAmountCover2.Text
                drNewRowADBR("riderPremium") = ""
                drNewRowADBR("riderTerm") = cmbPODTermofIllustration.Text
                drNewRowADBR("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                drNewRowADBR("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drNewRowADBR)
                dt.Tables("riders").AcceptChanges()

            End If
        End If

        ' WOPR is written with a sum assured of 0. If ADBR already used row 0, this rider is
        ' appended instead.
        If chkPODRider3.Checked = True Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "WOPR"
                dt.Tables("riders").Rows(0)("riderName") = chkPODRider3.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = 0
                dt.Tables("riders").Rows(0)("riderPremium") = ""
                dt.Tables("riders").Rows(0)("riderTerm") = cmbPODTermofIllustration.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()

            Else
                Dim drNewRowCPB As DataRow
                drNewRowCPB = dt.Tables("riders").NewRow()
                drNewRowCPB("products_Id") = ProductID
                drNewRowCPB("riderCode") = "WOPR"
                drNewRowCPB("riderName") = chkPODRider3.Text
                drNewRowCPB("riderSumAssured") = 0
                drNewRowCPB("riderPremium") = ""
                drNewRowCPB("riderTerm") = cmbPODTermofIllustration.Text
                drNewRowCPB("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                drNewRowCPB("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drNewRowCPB)
                dt.Tables("riders").AcceptChanges()

            End If

        End If

        ' The products table is committed once more after the rider rows are written.
        dt.Tables("products").AcceptChanges()

    End Sub


#End Region
End Class
