' Drives the LifeGuard product screen from illustration through application output. A button click
' validates the form and then either hands focus to the combo pop-up or rebuilds the LG table,
' writing one row per policy year, before creating a report chosen by product type. The premium
' totals and form values that feed the illustration also feed WriteApplicantData and
' WriteProductData, which fill a shared DataSet. In that DataSet, blnIsFirstRiderDataFilled
' decides whether a rider overwrites the first riders row or adds a new one. LoadDataonProduct
' works the other way, reading a saved application back into the controls and fields by its
' application number.
Imports System.Data.OleDb

Partial Public Class LifeGuard
    Inherits Product

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        Dim strReportFileName As String
        ' The product type picks the report name: WROP gives LGWROP, ROP gives LGROP and SP gives
        ' LGSP.
        If cmbPODProductType.Text = "WROP" Then
            strReportFileName = "LGWROP"
        ElseIf cmbPODProductType.Text = "ROP" Then
            strReportFileName = "LGROP"
        ElseIf cmbPODProductType.Text = "SP" Then
            strReportFileName = "LGSP"
        End If
        ' Nothing is generated unless validation passes. When ShowPopUp returns True, focus goes
        ' to the combo pop-up instead, and neither the LG rows nor the report are produced.
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                ' EBI_Generate runs first and rewrites the LG table. The report is created only
                ' after that, and the wait cursor covers both steps.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport(strReportFileName)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the product in the combo, choosing the first premium by age proof: when AgeProofType
    ''' is True the XRT total is used, otherwise the WOXRT total. SP always passes "Yearly" as the
    ''' frequency, while the other types pass the selected payment mode. CInt rounds halves to the
    ''' nearest even number, so 1234.5 becomes 1234 and 1235.5 becomes 1236.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        Dim AgeProofTypeStatus As Boolean
        If cmbPODProductType.Text.ToUpper = "SP" Then
            AgeProofTypeStatus = AgeProofType(AgeProof)
            If AgeProofTypeStatus Then
                InsertIntoCombo(StrProductName, CInt(dTotalFirstPremXRT), "Yearly", CInt(dLifeGuardPremium))
            Else
                InsertIntoCombo(StrProductName, CInt(dTotalFirstPremWOXRT), "Yearly", CInt(dLifeGuardPremium))
            End If
        Else
            AgeProofTypeStatus = AgeProofType(AgeProof)
            If AgeProofTypeStatus Then
                InsertIntoCombo(StrProductName, CInt(dTotalFirstPremXRT), cmbPODPaymentMode.Text, CInt(dLifeGuardPremium))
            Else
                InsertIntoCombo(StrProductName, CInt(dTotalFirstPremWOXRT), cmbPODPaymentMode.Text, CInt(dLifeGuardPremium))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the combo entry, empties LG, then inserts one row for each year from 1 to the
    ''' selected term. For example, with a term of 10 and Age 35, ten rows are written, with year
    ''' 1..10 and attained age 36..45.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        ' Clearing the table first means it holds only the current illustration and no rows from
        ' an earlier run.
        strSQL(0) = "Delete * from LG"
        objDB.ExecuteNonSql(strSQL)

        ' Integer.Parse throws on non-numeric term text, and that happens after the delete has
        ' already run. A term of 0 leaves LG empty.
        For i = 1 To Integer.Parse(cmbPODTermofIllustration.Text)

            strSQL(0) = "Insert into LG"

            ' Values are inserted by position, so their order must match the LG column order.
            ' Single quotes are doubled so that text such as O'Neil, written as O''Neil, stays
            ' inside its SQL literal.
            strSQL(0) = strSQL(0) & " values('" & Replace(FirstName, "'", "''") & " " & Replace(LastName, "'", "''") & "','" & Replace(DateOfBirth, "'", "''") & "','" & Replace(Gender, "'", "''") & "','" & Integer.Parse(cmbPODTermofIllustration.Text) & "',"

            strSQL(0) = strSQL(0) & "'" & Replace(Age, "'", "''") & "','" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & Replace(txtPODSumAssured.Text, "'", "''") & "','" & dLifeGuardPremium & "',"

            ' The ADBR cover box is parsed whether or not that rider is checked, so it must hold
            ' an integer. The WOPR column stores the text Yes or No.
            strSQL(0) = strSQL(0) & "'" & Integer.Parse(txtPODRiderAmountCover2.Text) & "','" & dADBRPremium & "','" & IIf(chkPODRider3.Checked, "Yes", "No") & "','" & dWOPRPremium & "',"

            ' The last two values are the policy year i and the attained age i + Age.
            strSQL(0) = strSQL(0) & "'" & Replace(strProductCode, "'", "''") & "','" & Replace(StrProductName, "'", "''") & "','" & Replace(strrptHeader, "'", "''") & "','" & i & "','" & i + Age & "')"

            objDB.ExecuteNonSql(strSQL)

        Next
    End Sub
    Sub EBI_Generate_Scenario_LG(ByVal iScenario_LG As Integer)

    End Sub
    ''' <summary>
    ''' Writes into the existing first row of the Application and applicant tables, so those rows
    ''' must already exist. Yes/no fields are stored as the lowercase strings "true" and "false"
    ''' rather than as Boolean values.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof

        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' A proof counts as provided unless its description is exactly "Not Submitted". Any other
        ' text, including an empty one, gives "true".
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

        ' This uses the same AgeProofType test that picks the XRT premium: True is labelled "Non
        ' Standard" and False "Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        ' The checks run in order PAN, Form 60/61, then NRI declaration, and the first flag that
        ' is True wins. When none is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges commits the edits, so the rows no longer report themselves as modified.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' A ProductID of 0 overwrites the first products row. Any other ID adds a new row with
    ''' Application_Id 0 and products_Id set to ProductID. Maturity age is Age plus the term, so Age
    ''' 35 with a term of 20 gives 55. productFPD follows the same XRT/WOXRT choice made from the
    ''' age proof.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        '+++ PRODUCT DETAILS +++++
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = cmbPODProductType.Text.Trim.ToUpper
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dLifeGuardPremium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = ""
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim dRow As DataRow
            dRow = dt.Tables("products").NewRow
            dRow("Application_Id") = 0
            dRow("products_Id") = ProductID
            dRow("productCode") = strProductCode
            dRow("productName") = StrProductName
            dRow("productSubName") = cmbPODProductType.Text.Trim.ToUpper
            dRow("basePlanSumAssured") = txtPODSumAssured.Text
            dRow("basePremium") = dLifeGuardPremium
            dRow("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dRow("totalPremiumXRT") = dTotalPremiumXRT
            dRow("modeOfPayment") = cmbPODPaymentMode.Text
            dRow("modeOfPaymentFPD") = PayModeFPD
            dRow("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dRow("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dRow("collectedProductFPD") = TotalFPD
            dRow("comboSeqNo") = ComboSeqNo
            dRow("productTerm") = cmbPODTermofIllustration.Text
            dRow("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dRow("productVestingAge") = ""
            dRow("modalPremium") = ""
            dRow("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)

            dt.Tables("products").Rows.Add(dRow)
        End If
        dt.Tables("products").AcceptChanges()

        ' +++ ADBR RIDER ++++

        If (chkPODRider2.Checked) Then
            ' blnIsFirstRiderDataFilled outlives this call. The first checked rider overwrites the
            ' first riders row, and every later rider, in this call or a later one, is added as a
            ' new row. With both riders checked, ADBR takes the first row and WOPR is appended.
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkPODRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtPODRiderAmountCover2.Text
                ' No rider premium is written; the column gets an empty string.
                dt.Tables("riders").Rows(0)("riderPremium") = ""
                dt.Tables("riders").Rows(0)("riderTerm") = cmbPODTermofIllustration.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                ' Both vesting age and maturity age are set to Age plus the term.
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()

            Else
                Dim dRow As DataRow
                dRow = dt.Tables("riders").NewRow

                dRow("products_Id") = ProductID
                dRow("riderCode") = "ADBR"
                dRow("riderName") = chkPODRider2.Text
                dRow("riderSumAssured") = txtPODRiderAmountCover2.Text
                dRow("riderPremium") = ""
                dRow("riderTerm") = cmbPODTermofIllustration.Text
                dRow("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dRow("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(dRow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        '+++ WOPR RIDER +++++
        If (chkPODRider3.Checked) Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "WOPR"
                dt.Tables("riders").Rows(0)("riderName") = chkPODRider3.Text
                ' WOPR has no cover amount of its own, so its sum assured is written as 0.
                dt.Tables("riders").Rows(0)("riderSumAssured") = 0
                dt.Tables("riders").Rows(0)("riderPremium") = ""
                dt.Tables("riders").Rows(0)("riderTerm") = cmbPODTermofIllustration.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim dRow As DataRow
                dRow = dt.Tables("riders").NewRow
                dRow("products_Id") = ProductID
                dRow("riderCode") = "WOPR"
                dRow("riderName") = chkPODRider3.Text
                dRow("riderSumAssured") = 0
                dRow("riderPremium") = ""
                dRow("riderTerm") = cmbPODTermofIllustration.Text
                dRow("riderMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dRow("riderVestingAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(dRow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' The products table is committed a second time after the rider writes.
        dt.Tables("products").AcceptChanges()

    End Sub
    ''' <summary>
    ''' Loads the saved application into the form fields. Each row read overwrites the controls, so
    ''' when several rows match, the last one read wins.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDb.OleDbConnection
        Dim cmd As New OleDb.OleDbCommand
        Dim rsData As OleDb.OleDbDataReader = Nothing

        cn.ConnectionString = ConnectionString
        cn.Open()
        ' The connection opens before the Try, so if opening fails nothing is cleaned up. After
        ' that point, the Finally block closes the reader, disposes the command and closes the
        ' connection even when a read throws.
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb matches the ? placeholder by position and ignores the parameter name. A Nothing
        ' application number is sent as an empty string.
        cmd.Parameters.AddWithValue("?", If(strAppNo, String.Empty))
        cmd.Connection = cn

        rsData = cmd.ExecuteReader

        While rsData.Read
            cmbPODProductType.SelectedIndex = GetComboText(rsData("PRODUCTTYPE"), cmbPODProductType)
            cmbPODPaymentMode.SelectedIndex = GetComboText(rsData("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city selector is shown and filled only for "Monthly-ECS", and hidden for
            ' every other payment mode.
            If rsData("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(rsData("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = rsData("BASEPLANSUMASSURED")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(rsData("PRODUCTTERM"), cmbPODTermofIllustration)

            ' A nonzero ADBR sum assured ticks the rider and fills its cover amount. A zero leaves
            ' both the checkbox and the text as they were.
            If rsData("ADBR_SA") <> 0 Then
                chkPODRider2.Checked = True
                txtPODRiderAmountCover2.Text = rsData("ADBR_SA")
            End If

            ' WOPR is detected from a nonzero total premium, because no sum assured is stored for
            ' it.
            If rsData("T_WOPR_PREMIUM") <> 0 Then
                chkPODRider3.Checked = True
            End If

            AppNo = rsData("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(rsData("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(rsData("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(rsData("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = rsData("MICR_CODE")
            PinCode = rsData("PIN_CODE")
            TotalFPD = rsData("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(rsData("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each proof flag is True only when the column text is exactly "Submitted".
            IsSignedBI = IIf(rsData("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rsData("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rsData("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and uppercased, then compared with three different texts,
            ' so at most one of these three flags ends up True.
            IsPan = IIf(rsData("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(rsData("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(rsData("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        If rsData IsNot Nothing Then rsData.Close()

        cmd.Dispose()
        cn.Close()
        End Try

    End Sub

End Class
