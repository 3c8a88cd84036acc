' Reloads a saved application into this product's screen, checks the plan and life-assured inputs,
' and writes applicant, product and rider values into a quote DataSet. LoadDataonProduct fills the
' controls and the application fields from one database row. ValidateInputData and Validate_LA
' then run their checks in a fixed order and stop at the first failure. WriteApplicantData and
' WriteProductData copy the values into the "Application", "applicant", "products" and "riders"
' tables. The blnIsFirstRiderDataFilled flag decides whether a rider fills the riders table's
' first row or gets a new row. Edits to life-assured fields go through ChangeInLASection, which
' refreshes the details and asks the parent form to pass them to its other products.
Partial Public Class SmartkidNewULSP
    Inherits Product
#Region " Routines "

    ''' <summary>
    ''' Loads the stored row for one application number into the controls and the application
    ''' fields, then closes the reader, command and connection in the Finally block. The connection
    ''' is opened before the Try.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objOleDbConnection As New System.Data.OleDb.OleDbConnection
        Dim objOleDbCommand As New System.Data.OleDb.OleDbCommand
        Dim objOleDbDataReader As System.Data.OleDb.OleDbDataReader = Nothing
        objOleDbConnection.ConnectionString = ConnectionString
        objOleDbConnection.Open()
        Try
        ' OleDb binds "?" placeholders by position, not by name, so the parameter name added below
        ' does not matter. Only the order of the parameters counts.
        objOleDbCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objOleDbCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        objOleDbCommand.Connection = objOleDbConnection
        objOleDbDataReader = objOleDbCommand.ExecuteReader()
        ' If several rows match, each row overwrites the same controls and the last row read wins.
        ' If no row matches, the controls keep whatever they already held.
        Do While objOleDbDataReader.Read
            'Term & Smart Invest
            txtPODTermOfIllustration.Text = objOleDbDataReader("PRODUCTTERM")
            txtPODSinglePremium.Text = objOleDbDataReader("MODALPREMIUM")
            txtPODSumAssured.Text = objOleDbDataReader("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = objOleDbDataReader("TOTAL_FIRST_PREMIUM")
            txtPODAgeofChildEntry.Text = objOleDbDataReader("CHILDAGEATENTRY")
            txtPODAgeofChildMaturity.Text = objOleDbDataReader("CHILDAGEATMATURITY")

            txtFRDGrowth.Text = objOleDbDataReader("MAXIMISER")
            txtFRDBalance.Text = objOleDbDataReader("BALANCER")
            txtFRDProtecter.Text = objOleDbDataReader("PROTECTOR")
            txtFRDPreserver.Text = objOleDbDataReader("PRESERVER")
            ' These three fund columns are shown as 0 when the stored value is null. IIf evaluates
            ' both branches, so the column is read twice either way.
            txtFRDMultiplier.Text = IIf(IsDBNull(objOleDbDataReader("MULTIPLIER")), 0, objOleDbDataReader("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(objOleDbDataReader("RICH")), 0, objOleDbDataReader("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(objOleDbDataReader("FLEXIBAL")), 0, objOleDbDataReader("FLEXIBAL"))

            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            ' A rider is ticked only when its stored sum assured is above zero. For example,
            ' ADBR_SA 50000 ticks rider 1, while 0 leaves it unticked after the reset above.
            chkFRDRider1.Checked = IIf(objOleDbDataReader("ADBR_SA") > 0, True, False)
            chkFRDRider2.Checked = IIf(objOleDbDataReader("CIR_SA") > 0, True, False)

            txtFRDRiderSA1.Text = objOleDbDataReader("ADBR_SA")
            txtFRDRiderSA2.Text = objOleDbDataReader("CIR_SA")
            txtFRDRiderTerm1.Text = objOleDbDataReader("ADBR_TERM")
            txtFRDRiderTerm2.Text = objOleDbDataReader("CIR_TERM")

            AppNo = objOleDbDataReader("APPLICATION_FORM_NO")
            ' GetComboText turns the stored proof text into the index to select. Changing
            ' SelectedIndex raises the combo's SelectedIndexChanged handler below, which runs
            ' ChangeInLASection during the load.
            cmbLAAddressProof.SelectedIndex = GetComboText(objOleDbDataReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objOleDbDataReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objOleDbDataReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objOleDbDataReader("MICR_CODE")
            PinCode = objOleDbDataReader("PIN_CODE")
            TotalFPD = objOleDbDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objOleDbDataReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only for the exact text "Submitted". Any other text gives False,
            ' and so does a null value, whose ToString is empty.
            IsSignedBI = IIf(objOleDbDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objOleDbDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objOleDbDataReader("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
            ' The reader is still Nothing if ExecuteReader failed, so it is closed only when it
            ' was created.
            If objOleDbDataReader IsNot Nothing Then objOleDbDataReader.Close()
            objOleDbCommand.Dispose()
            objOleDbConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The report's application number is taken from AppNo before the life-assured section is
    ''' refreshed.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Runs the plan checks in a fixed order and returns False at the first one that fails. Each
    ''' check in this method shows its own message and, for term and premium, moves focus to the
    ''' field. It returns True only when every check passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim blnValue As Boolean
        blnValue = objFrmProduct.ValidateBasicInput()
        ' A True result from ValidateBasicInput stops validation here with False.
        If blnValue = True Then Return False

        'Check for the Age
        blnValue = Age < intMinAge

        ' Both age bounds are inclusive: an Age equal to intMinAge or intMaxAge passes.
        If blnValue = True Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        'Check for Maximum Age
        blnValue = Age > intMaxAge

        If blnValue = True Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        'Check for the Minimum Term
        blnValue = (Integer.Parse(txtPODTermOfIllustration.Text) < intMinTerm)
        ' The term text must parse as an integer here. The same parse is done again for the
        ' maximum check, and both term bounds are inclusive.
        If blnValue = True Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTermOfIllustration.Focus()
            Return False
        End If
        'Check for the Maximum Term
        blnValue = (Integer.Parse(txtPODTermOfIllustration.Text) > intMaxTerm)
        If blnValue = True Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTermOfIllustration.Focus()
            Return False
        End If

        'Check the premimum HERE
        blnValue = Double.Parse(txtPODSinglePremium.Text) = 0.0

        ' Only a premium of exactly zero is rejected here. Other amounts are left to
        ' ValidateModalPremium further down.
        If blnValue = True Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODSinglePremium.Focus()
            Return False
        End If

        'Check for the validity of the Sum Assured
        blnValue = Not ValidateBaseSA()
        If blnValue = True Then Return False

        'Check for Rider Values

        blnValue = Not ValidateAllRidersData()
        ' The rider, fund, modal-premium and sustainability checks run only after age, term,
        ' premium and base sum assured have passed.
        If blnValue = True Then Return False

        'Check for the Funds
        blnValue = Not ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName)
        ' The seven fund boxes are passed in the same order they are loaded from the MAXIMISER to
        ' FLEXIBAL columns.
        If blnValue = True Then Return False
        blnValue = Not ValidateModalPremium()
        If blnValue = True Then Return False

        ' The sustainability check runs last, on inputs that have passed every earlier check.
        blnValue = Not CheckSustainability()
        If blnValue = True Then Return False

        Return True
    End Function
    ''' <summary>
    ''' The result starts as True and is changed only by the early returns. Each check shows one
    ''' message and stops, so the user sees only the first problem in this order.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
    End Function
    Private Sub btnWithDrawal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWithDrawal.Click
        ' The withdrawal form is built once and kept. Its term and year lists are filled again on
        ' every opening, so a later term change is picked up.
        If IsNothing(frmwithdrawal_SKNULSP) Then
            frmwithdrawal_SKNULSP = New frmWirhDrawalNew
            frmwithdrawal_SKNULSP.CloseMe = False
        End If

            frmwithdrawal_SKNULSP.ProductTerm = txtPODTermOfIllustration.Text

            ' A cap of 5 withdrawals is set on the form on every opening.
            frmwithdrawal_SKNULSP.MaximumWithdrawal = 5

            Dim iRowCount As Integer
            ' Withdrawal years offered start at year 6 and run up to the policy term.
            Dim iStartPoint As Integer = 6
            Dim iDropDownStartValue As Integer
            Dim iDropDownEndValue As Integer
            Dim iPreviousSelectedIndex As Integer


            ' Rows 4 to 13 are refilled, ten withdrawal combos in all.
            For iRowCount = 4 To 13
                If frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).Items.Count > 0 Then
                    ' The old selection is kept so it can be restored after refilling. For a combo
                    ' with no items, the index left from the previous row is used, or 0 for the
                    ' first row. With term 10 the list is 6 to 10, five items, so a previous index
                    ' of 7 becomes Min(7, 4) = 4, which selects year 10.
                    iPreviousSelectedIndex = frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).SelectedIndex
                End If

                frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).Items.Clear()

                iDropDownStartValue = iStartPoint
                iDropDownEndValue = Integer.Parse(txtPODTermOfIllustration.Text)

                For iDropDownStartValue = iStartPoint To iDropDownEndValue
                    frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).Items.Add(iDropDownStartValue)
                Next iDropDownStartValue

                ' With a term below 6 the list is empty and nothing is selected.
                frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).SelectedIndex = Math.Min(iPreviousSelectedIndex, frmwithdrawal_SKNULSP.GetRequired_WithDrawalCombo(iRowCount).Items.Count - 1)
            Next iRowCount

        frmwithdrawal_SKNULSP.ShowDialog()


        ' A white button shows that the withdrawal details were saved.
        If frmwithdrawal_SKNULSP.SavedSuccessfully Then
            btnWithDrawal.BackColor = Color.White
        End If

        ' When the form asks to close, it is disposed and released, so the next click builds a new
        ' one. The button goes back to grey.
        If frmwithdrawal_SKNULSP.CloseMe = True Then
            frmwithdrawal_SKNULSP.Dispose()
            frmwithdrawal_SKNULSP = Nothing
            btnWithDrawal.BackColor = Color.Gray
        End If
    End Sub
    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so those rows must already
    ''' exist. AcceptChanges at the end marks the applicant row as unchanged.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' A proof counts as provided unless its description is exactly "Not Submitted". No such
        ' flag is written for income proof.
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
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' With ProductID 0 the existing first products row is filled. Any other ID adds a new row with
    ''' Application_Id 0 and products_Id set to that ID. Both branches write the same product
    ''' values.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""

            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODSinglePremium.Text
            ' The base, modal and single premium fields, and both total-premium fields, all take
            ' the single-premium box. Payment mode is always "Yearly".
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("singlePremium") = txtPODSinglePremium.Text

            dt.Tables("products").Rows(0)("productTerm") = txtPODTermOfIllustration.Text
            ' Maturity age is current age plus term. For example, age 30 with a 15-year term gives
            ' 45.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)

            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODSinglePremium.Text
            ' Both branches of this IIf give the single premium, so productFPD equals it whatever
            ' AgeProofType returns.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)

        Else
            Dim productRow As DataRow = dt.Tables("products").NewRow
            productRow("Application_Id") = 0
            productRow("products_Id") = ProductID

            productRow("productCode") = strProductCode
            productRow("productName") = StrProductName
            productRow("productSubName") = ""

            productRow("basePlanSumAssured") = txtPODSumAssured.Text
            productRow("basePremium") = txtPODSinglePremium.Text
            productRow("totalPremiumWOXRT") = txtPODSinglePremium.Text
            productRow("totalPremiumXRT") = txtPODSinglePremium.Text
            productRow("modeOfPayment") = "Yearly"
            productRow("modeOfPaymentFPD") = PayModeFPD
            productRow("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            productRow("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            productRow("collectedProductFPD") = TotalFPD
            productRow("singlePremium") = txtPODSinglePremium.Text
            productRow("comboSeqNo") = ComboSeqNo

            productRow("productTerm") = txtPODTermOfIllustration.Text
            productRow("productMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
            productRow("productVestingAge") = ""
            productRow("modalPremium") = txtPODSinglePremium.Text
            productRow("productFPD") = IIf(AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)
            dt.Tables("products").Rows.Add(productRow)
        End If
        dt.Tables("products").AcceptChanges()

        ' blnIsFirstRiderDataFilled is shared across calls. The first rider written fills riders
        ' row 0 and sets the flag, and every later rider gets a new row. Nothing here sets the
        ' flag back to False.
        If chkFRDRider1.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider1.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA1.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm1.Text
                ' Rider maturity and vesting ages come from the base plan term, not the rider
                ' term. For example, age 30 with term 15 gives 45 for both.
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim riderRow As DataRow = dt.Tables("riders").NewRow
                riderRow("products_Id") = ProductID
                riderRow("riderCode") = "ADBR"
                riderRow("riderName") = chkFRDRider1.Text
                riderRow("riderSumAssured") = txtFRDRiderSA1.Text
                riderRow("riderTerm") = txtFRDRiderTerm1.Text
                riderRow("riderMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                riderRow("riderVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(riderRow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' The second rider follows the same first-row-or-new-row rule, so with only rider 2 ticked
        ' it fills row 0.
        If chkFRDRider2.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "IBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA2.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim riderRow As DataRow = dt.Tables("riders").NewRow
                riderRow("products_Id") = ProductID
                riderRow("riderCode") = "IBR"
                riderRow("riderName") = chkFRDRider2.Text
                riderRow("riderSumAssured") = txtFRDRiderSA2.Text
                riderRow("riderTerm") = txtFRDRiderTerm2.Text
                riderRow("riderMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                riderRow("riderVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(riderRow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Clears blnSetData before SetLADetails runs, then has the parent form update the life-assured
    ''' data in all its products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each life-assured proof, MICR, pin-code and EBI control below routes its change through
    ''' ChangeInLASection, so every edit is passed on at once.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
#End Region

End Class
