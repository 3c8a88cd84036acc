' A Windows Forms product screen that sets up defaults for a child-focused savings bundle, checks
' the proposer's age, premium and child ages, and writes applicant and product rows into a
' DataSet. The fields iTerm, iPP_Term and Age, plus the SKP_, GSIP_ and PinSup_ premium and sum
' assured values, are shared across its methods. WriteProductData and InsertApplicantData each
' call CalculateComboPremium first, so those values match the current inputs before anything is
' written. A term of 10 pairs the base plan with the PinSup figures, and any other term pairs it
' with the GSIP figures. LoadComplete stops change handlers from recalculating while the form is
' still being filled.
Imports System
Imports System.Data
Imports LAProducts.Product
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class ShubhVivahSolution
    Inherits Product


    ''Declaration for Standalone Delete operation

    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False for the whole setup, so AgeorPCDChange and
        ' cmbPODPCD_SelectedIndexChanged skip recalculation while combo indexes are being set
        ' below; it becomes True only at the end of load.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' objParameterToRead exists only while the form loads and is released once load finishes.
        objParameterToRead = New EBIParameters
        If (blnSetData) Then
            UpdateLASection()
        End If

        lblHighestFundB.Visible = False
        txtHighestFundB.Visible = False

        ' Declare Variables
        intChildAge = 0
        ' Minimum annual premium depends on term: 100000 for 10 years, 72000 for 15 and 48000 for
        ' 20. The 20-year figure is the starting value because iTerm starts at 20.
        intChildAgeAtMaturity = 20
        iMaxAge = 60
        iMinAge = 20
        intMaxAgeAtMaturity = 70
        Common.ProdCount = 0
        Prod_count1 = 0
        intMaxChildAgeAtMaturity = 25
        intMinChildAgeAtMaturity = 18
        intMinAP_10 = 100000
        intMinAP_15 = 72000
        intMinAP_20 = 48000
        intMinAP = intMinAP_20
        intMaxAP = 200000
        iTerm = 20
        iPP_Term = 10
        ' The premium box starts at the 20-year minimum so its first value passes the
        ' minimum-premium check for the default term.
        txtPremiumAmount.Text = intMinAP_20
        cmbSalesChannel.Items.Clear()
        txtPPT.Text = iPP_Term
        ' The sales channel list depends on Common.B_OBTERO_SaleChannel, and the first entry of
        ' whichever list is loaded becomes the selection.
        If (Not Common.B_OBTERO_SaleChannel) Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        CmbChildGender.SelectedIndex = 0
        CmbChildEntryAge.SelectedIndex = 0
        cmbChildMaturtyage.SelectedIndex = 0

        ' The payment mode list is filled and then disabled with index 0 selected, so the mode
        ' cannot be picked on this screen; UpdateMode is what refreshes it.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbInflation.Items.Clear()
        ' Fills half-point steps 0, 0.5, 1 … 19.5, 20, which is 41 entries; the i < 20 test keeps
        ' 20.5 off the list.
        For i As Integer = 0 To 20
            cmbInflation.Items.Add(i)
            If (i < 20) Then
                cmbInflation.Items.Add(i + 0.5)
            End If

        Next
        cmbInflation.SelectedIndex = 0


        ' MaritalChange and Check_Changed run after the combo defaults are set, and
        ' Fill_AmountRequied runs last, so each one reads filled controls.
        MaritalChange()
        txtBenefitOption.Text = "Option III(Term " + iTerm.ToString + " Years)"
        lblCostAfterTerm.Text = "Cost Of Marriage After " + iTerm.ToString + " Years"
        chkPremiumAmount.Checked = True
        Check_Changed()

        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
        CmbAtpFund.SelectedIndex = 0
        Fill_AmountRequied()
        LoadComplete = True
        objParameterToRead = Nothing

    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAsciiValue As Integer
        ' onlynumber decides from the character code, and a True result marks the key as handled
        ' so it never reaches the text box.
        KeyAsciiValue = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAsciiValue)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is late-bound as Object. Clearing the box puts 0 back, so the later
        ' Convert.ToInt64 calls on the premium text never see an empty string.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so the base class's term population does not run for this screen; the term comes
    ''' from iTerm.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The child maturity list is refreshed through the LoadComplete guard in AgeorPCDChange.
        ' PopulateUpfront also needs LoadEXE to be set.
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            Fill_ChildMaturity()
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' When the screen runs with the delete button shown, the parent form is not told about
        ' payment mode changes.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        Dim Index As Short
        ' The old index is saved before the list is filled again, and SetPayModeIndex maps it back
        ' so the user's choice survives the refresh.
        Index = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(Index)
    End Sub

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' Writes into row 0 of the Application and applicant tables, so those rows must already
        ' exist. Only the applicant table is accepted at the end.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Each proof flag is "false" only when its description is exactly "Not Submitted"; any
        ' other text, including an empty one, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(Me.IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(Me.IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(Me.IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower

        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' AgeProofType returning True means the age proof is written as "Non Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")


        ' PAN takes priority over Form 60, which takes priority over NRI. If none of these
        ' applies, additionalDocumentRequired keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf chkNRI.Checked = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' Premium figures are calculated again before any row is written, so the SKP_, GSIP_ and
        ' PinSup_ values match the current inputs.
        CalculateComboPremium()
        ' ProductID 0 fills the existing first products row; any other ID adds a new row carrying
        ' that products_Id.
        If (ProductID = 0) Then
            dt.Tables("products").Rows(0)("productName") = "Shubh Vivah Solution"
            ' Term to code mapping: 10 gives AR/AR01, 15 gives AS/AS02, and any other term gives
            ' AS/AS03.
            If iTerm = 10 Then
                dt.Tables("products").Rows(0)("productCode") = "AR"
                dt.Tables("products").Rows(0)("productSubName") = "AR01"
            ElseIf iTerm = 15 Then
                dt.Tables("products").Rows(0)("productSubName") = "AS02"
                dt.Tables("products").Rows(0)("productCode") = "AS"
            Else
                dt.Tables("products").Rows(0)("productSubName") = "AS03"
                dt.Tables("products").Rows(0)("productCode") = "AS"

            End If
            dt.Tables("products").Rows(0)("basePlanSumAssured") = SKP_SumAssured
            dt.Tables("products").Rows(0)("basePremium") = SKP_Premium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = SKP_Premium
            dt.Tables("products").Rows(0)("totalPremiumXRT") = SKP_Premium
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = SKP_Premium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = SKP_Premium
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = iTerm
            ' Maturity age is the proposer's age plus the term, for example 35 + 20 = 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + iTerm
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = SKP_Premium
            dt.Tables("products").Rows(0)("productFPD") = SKP_Premium
            dt.Tables("products").Rows(0)("totalPremium") = SKP_Premium
            dt.Tables("products").Rows(0)("annualPremium") = SKP_Premium
            dt.Tables("products").Rows(0)("frequency") = cmbPODPaymentMode.Text

        Else

            Dim dr As System.Data.DataRow
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            ' In this branch productCode comes from strProductCode, while productSubName still
            ' follows the term mapping.
            dr("productCode") = strProductCode
            dr("productName") = "Shubh Vivah Solution"
            dr("productSubName") = If(iTerm = 10, "AR01", If(iTerm = 15, "AS02", "AS03"))
            dr("basePlanSumAssured") = SKP_SumAssured
            dr("basePremium") = SKP_Premium
            dr("totalPremiumWOXRT") = SKP_Premium
            dr("totalPremiumXRT") = SKP_Premium
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = SKP_Premium
            dr("totalFirstPremiumXRT") = SKP_Premium
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = iTerm
            dr("productMaturityAge") = Age + iTerm
            dr("productVestingAge") = ""
            dr("modalPremium") = SKP_Premium
            dr("totalPremium") = SKP_Premium
            dr("annualPremium") = SKP_Premium
            dr("frequency") = cmbPODPaymentMode.Text
            dr("productFPD") = SKP_Premium
            dt.Tables("products").Rows.Add(dr)
        End If
        dt.Tables("products").AcceptChanges()
        Dim Sa, Prem As Double
        ' Picks the companion plan's figures to go with the base plan row written above.
        ' WriteProductData1 then adds that companion as a further products row.
        If iTerm = 10 Then
            Sa = PinSup_SumAssured
            Prem = PinSup_Premium
        Else
            Sa = GSIP_SumAssured
            Prem = GSIP_Premium
        End If
        WriteProductData1(dt, iTerm, Sa, Prem)
    End Sub
    ''' <summary>
    ''' Adds the companion plan row with products_Id and comboSeqNo both fixed at 1, plus one blank
    ''' ruleDecisions row and one blank finalProductDecision row keyed to the same products_Id.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double)

        Dim dr As System.Data.DataRow
        dr = dt.Tables("products").NewRow
        dr("Application_Id") = 0
        dr("products_Id") = 1
        ' The term branch below replaces this code value. That branch tests the iTerm field, while
        ' the term argument is used only for productTerm and maturity age.
        dr("productCode") = strProductCode
        dr("productName") = "Shubh Vivah Solution"
        If iTerm = 10 Then
            dr("productSubName") = "AR01"
            dr("productCode") = "AR"
        ElseIf iTerm = 15 Then
            dr("productSubName") = "AS02"
            dr("productCode") = "AS"
        Else
            dr("productSubName") = "AS03"
            dr("productCode") = "AS"

        End If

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
        dr("productVestingAge") = 0
        dr("modalPremium") = Prem
        ' Only productFPD is rounded, using Math.Round's default to-even midpoint rule, so 2500.5
        ' becomes 2500 while the other premium columns keep the unrounded value.
        dr("productFPD") = Math.Round(Prem)
        dr("modalPremium") = Prem
        dr("totalPremium") = Prem
        dr("annualPremium") = Prem

        dr("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(dr)
        dt.Tables("products").AcceptChanges()

        'Adding Data in ruleDecision Table
        Dim drRule As System.Data.DataRow
        ' Rule rows are written with empty strings, so these tables have one row for the product
        ' even before any decision exists.
        drRule = dt.Tables("ruleDecisions").NewRow

        drRule("products_Id") = 1
        drRule("ruleName") = ""
        drRule("decision") = ""
        drRule("comment") = ""
        drRule("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(drRule)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim drRulef As System.Data.DataRow
        drRulef = dt.Tables("finalProductDecision").NewRow
        drRulef("products_Id") = 1
        drRulef("ruleName") = ""
        drRulef("decision") = ""
        drRulef("comment") = ""
        drRulef("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(drRulef)
        dt.Tables("finalProductDecision").AcceptChanges()
        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' ValidateBasicInput returning True counts as a failure here, and nothing after it is
        ' checked.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        ' Checks run in order and the first failure ends validation, so only one message is shown
        ' per attempt.
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " + iMinAge.ToString, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf txtChildName.Text.Trim = "" Then
            MessageBox.Show("Please Enter Child Name", StrProductName, MessageBoxButtons.OK)
            txtChildName.Focus()
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Minimum Age is " + iMinAge.ToString, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " + iMaxAge.ToString, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf ((Integer.Parse(iTerm) + Integer.Parse(Age)) > intMaxAgeAtMaturity) Then
            MessageBox.Show("(Age + Term) should not be greater than  " + intMaxAgeAtMaturity.ToString, StrProductName)
            Return False

        ElseIf Convert.ToInt64(txtPremiumAmount.Text) Mod 2000 > 0 Then
            ValidateInputData = False

            If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & _
               CStr((Double.Parse(txtPremiumAmount.Text) - Convert.ToInt64(txtPremiumAmount.Text) Mod 2000) + 2000) & " Click OK to accept or Cancel to modify.", _
               StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                txtPremiumAmount.Text = CStr(Double.Parse(txtPremiumAmount.Text) - (Convert.ToInt64(txtPremiumAmount.Text) Mod 2000) + 2000)
            Else
                txtPremiumAmount.Focus()
                Exit Function
            End If
        ElseIf (Convert.ToInt64(txtPremiumAmount.Text) < intMinAP) Then
            ValidateInputData = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." + intMinAP.ToString, StrProductName)
            txtPremiumAmount.Text = intMinAP
        ElseIf Convert.ToInt64(txtPremiumAmount.Text) < intMinAP Then
            ValidateInputData = False
            txtPremiumAmount.Text = intMinAP
            MessageBox.Show("Minimum Annual Premium Should be Rs." + intMinAP.ToString, StrProductName)
        ElseIf Convert.ToInt64(txtPremiumAmount.Text) > intMaxAP Then
            ValidateInputData = False
            MessageBox.Show("Maximum Annual Premium Should be Rs." + intMaxAP.ToString, StrProductName)
            txtPremiumAmount.Text = intMaxAP
        ElseIf cmbChildMaturtyage.Items.Count <= 0 Then
            ValidateInputData = False
            MessageBox.Show("Please Select Valid Child Age", StrProductName, MessageBoxButtons.OK)
            CmbChildEntryAge.Focus()
        Else

            Return True
        End If

    End Function

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' Premiums are recalculated first. Term 10 selects the PinSup figures and sets both
        ' product counters to 1; any other term selects the GSIP figures and sets both counters to
        ' 0.
        CalculateComboPremium()
        Dim Prem As Double
        Dim SA As Double
        Dim IRDAC As String
        If iTerm = 10 Then
            SA = PinSup_SumAssured
            Prem = PinSup_Premium
            Common.ProdCount = 1
            Prod_count1 = 1
            IRDAC = "U92"
        Else
            SA = GSIP_SumAssured
            Prem = GSIP_Premium
            Common.ProdCount = 0
            Prod_count1 = 0
            IRDAC = "E05"
        End If
        ' The base plan is inserted as sequence 1 with its fixed code, followed by the companion
        ' plan as sequence 2 with the code chosen above.
        InsertApplicantData1(QPEorPQS, iTerm, iPP_Term, SKP_SumAssured, SKP_Premium, StrProductName, "U82", 1)
        InsertApplicantData1(QPEorPQS, iTerm, iPP_Term, SA, Prem, StrProductName, IRDAC, 2)

    End Sub

End Class
