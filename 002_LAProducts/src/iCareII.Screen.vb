' Part of a product entry form for a single insurance plan. On load it fills the drop-downs and
' default amounts, and then recomputes premiums and upfront values whenever the sum assured, term
' or proposal date changes. CalcModalPremium passes the on-screen inputs to getPremium and stores
' the results in inherited fields such as dBase_PremAmt and dTotalPremiumWOXRT. WriteApplicantData
' and WriteProductData later copy those fields into a DataSet, so a calculation has to run before
' the product rows are written. The LoadComplete and LoadEXE flags keep the change handlers from
' recalculating until the form is fully set up.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Runtime.InteropServices

Partial Public Class iCareII
    Inherits Product

    Private Sub HomeProtect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False until the end of this method. Handlers triggered by setting
        ' SelectedIndex below therefore skip their premium calculations.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData Then UpdateLASection()


        objParameterToRead = New EBIParameters
        iMinAge = 18
        iMaxAge = 60

        cmbSalesChannel.Items.Clear()

        ' The sales-channel list depends on B_OBTERO_SaleChannel. Either way, the first entry is
        ' selected further down.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        ' These are the plan limits used by the inherited validation: a sum assured of at least
        ' 300000, terms from 5 to 30 years, and a maturity age from 23 to 65.
        iMinSA = 300000
        iMinAnnualPremium = 2400
        iMinMaturityAge = 23
        iMaxMaturityAge = 65
        iMaxTerm = 30
        iMinTerm = 5

        ''''''''' RP Code Changes

        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        ''''''End '''''''''''''''

        cmbPODECSCity.SelectedIndex = 0


        cmbPayOption.SelectedIndex = 0
        ' The default sum assured matches iMinSA, so the form opens with a value that passes the
        ' minimum check.
        txtPODSumAssured.Text = 300000
        txtPODSumAssured.ReadOnly = False

        txtModalPremium.Text = 8001
        txtAnnualPremium.Text = txtModalPremium.Text
        ''Premium Frequency
        cmbPremFreq.SelectedIndex = 0
        ' Populate Term based on Paying option
        PopulateTerm()
        cmbPODTermofIllustration.SelectedIndex = 0
        cmbCoverageOption.SelectedIndex = 0
        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPremFreq.SelectedIndex = 0
        End If
        ''''''''''''''''''''''
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        ' Both day and month indexes are the current value minus one. For example, the 15th of
        ' March selects day index 14 and month index 2.
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From April onward only the current year is listed. In January to March the previous year
        ' is also added, so a proposal date can fall in the prior year. Either way, the current
        ' year is selected.
        If DatePart("m", Now()) >= 4 Then
            Me.cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            Me.cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            Me.cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        cmbSalesChannel.SelectedIndex = 0

        txtADB.Text = 0
        CalcModalPremium()
        AllocateUpfrontValues()
        LoadComplete = True
        objParameterToRead = Nothing

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        ' The date is validated first. Upfront values are then refreshed only after loading has
        ' finished.
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' The check runs only when day, month and year all have a selection. Take 31 selected with
        ' April 2023: DaysInMonth returns 30, the user is warned and focus moves back to the day
        ' list.
        If Not cmbPODPCMonth.SelectedIndex = -1 And Not cmbPODPCDay.SelectedIndex = -1 And Not cmbPODPCYear.SelectedIndex = -1 Then
            If System.DateTime.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else

            End If

        End If

    End Sub

    Public Overrides Sub PopulateTerm()
        Dim iPayTerm As Integer
        ' "Regular Pay" gives terms 5, 10, 15, 20, 25 and 30. "One Pay" gives only 5 and 10,
        ' because the loop steps by 5 up to iPayTerm.
        If cmbPayOption.Text = "Regular Pay" Then
            iPayTerm = 30
        ElseIf cmbPayOption.Text = "One Pay" Then
            iPayTerm = 10
        End If

        cmbPODTermofIllustration.Items.Clear()
        Dim iLoop As Integer

        For iLoop = 5 To iPayTerm Step 5
            cmbPODTermofIllustration.Items.Add(iLoop)
        Next
        cmbPODTermofIllustration.SelectedIndex = 0

    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        ' Edits made while the form is loading or while LoadEXE is False are ignored.
        If LoadComplete = False Or LoadEXE = False Then Exit Sub
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        ValidateInputData()
    End Sub


    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim strInputString As Integer
        strInputString = Asc(e.KeyChar)
        ' The keystroke is discarded whenever onlynumber returns True for the character code.
        e.Handled = onlynumber(strInputString)
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' popUpCount is reset before the QPE report is generated from the named report file.
        popUpCount = 0
        QPE(objFrmProduct, "QPE\QPE_ICAREII.rpt")
    End Sub

    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub


    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged

        ' The inputs are validated before the premium is recomputed. Upfront values are
        ' reallocated only once loading is complete.
        ValidateInputData()
        CalcModalPremium()
        If (LoadComplete And LoadEXE) Then
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub txtPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' The pay mode is pushed back to the parent form only when the delete button is hidden.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub



    ''' <summary>
    ''' The method returns True after a calculation. Before loading finishes, or when LoadEXE is
    ''' False, it exits without touching any premium fields.
    ''' </summary>
    Private Function CalcModalPremium() As Boolean
        Dim retValue As Boolean

        Dim strPayingTerm, strPayMode As String

        Dim iMinTerm As Integer
        Dim iServiceTaxOutflag As Integer
        Dim age_proof_rule As Integer
        If LoadComplete = False Or LoadEXE = False Then Exit Function

        ' The three premium fields are cleared so a failed run does not leave figures from an
        ' earlier calculation.
        dBasePremium = 0
        dBase_PremAmt = 0
        dAnnualPremium = 0

        iAge = Age
        objParameterToRead = New EBIParameters
        ' Pay option index 0 is passed to getPremium as "S" and every other option as "R".
        If cmbPayOption.SelectedIndex = 0 Then
            strPayMode = "S"
        Else
            strPayMode = "R"
        End If

        EbiTrad.ServiceTaxNotApplicable = NoServiceTax

        EbiTrad.salesChannel = cmbSalesChannel.Text
        EbiTrad.Term = Convert.ToInt32(cmbPODTermofIllustration.Text)
        EbiTrad.ADBRSumAssured = Convert.ToDouble(txtADB.Text)
        EbiTrad.PremiumPaymentFrequencyDesc = cmbPremFreq.Text
        EbiTrad.Gender = Gender

        ' getPremium returns the modal base premium. It also fills ebiOutputIcare, which supplies
        ' the annual premium and the tax figures read below.
        dBase_PremAmt = getPremium(EbiTrad, cmbSalesChannel.Text, Convert.ToInt32(cmbPODTermofIllustration.Text), Convert.ToDouble(txtADB.Text), cmbPremFreq.Text, strPayMode, Gender, Convert.ToDouble(txtPODSumAssured.Text), Staff, Age, ebiOutputIcare)

        ' The multiplier is the number of instalments collected up front. Monthly ECS and Direct
        ' Debit take two; annual, half-yearly and credit-card modes take one. Any other text keeps
        ' the multiplier's previous value.
        If cmbPremFreq.Text = "Annual" Or cmbPremFreq.Text = "Yearly" Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Half-Yearly" Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-Credit Card" Or cmbPremFreq.Text.ToUpper.Contains("CC") Or cmbPremFreq.Text.ToUpper.Contains("CREDIT") Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-ECS" Or cmbPremFreq.Text = "Monthly-Direct Debit" Then
            totalFirstPremiumMultiplier = 2
        Else
            'do nothing
        End If


        dAnnualPremium = ebiOutputIcare.AnnualPremium

        ' A hidden frequency selector always means a single instalment.
        If cmbPremFreq.Visible = False Then
            totalFirstPremiumMultiplier = 1
        End If

        iMinTerm = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dNSAPCharges = 0
        ' When service tax does not apply, every tax figure and its text box is zeroed. Otherwise
        ' the annual figures come from ServiceTax/EducationCess and the per-instalment figures
        ' from the _US fields.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
            dServiceTaxOnMP = 0
            dEduCessOnMP = 0
            txtServiceTax.Text = 0
            txtEduCess.Text = 0
        Else
            dServiceTax = ebiOutputIcare.ServiceTax
            dEduCess = ebiOutputIcare.EducationCess
            dServiceTaxOnMP = ebiOutputIcare.ServiceTax_US
            dEduCessOnMP = ebiOutputIcare.EducationCess_US
            txtServiceTax.Text = Math.Round(dServiceTaxOnMP)
            txtEduCess.Text = Math.Round(dEduCessOnMP)
        End If

        txtPremInst.Text = Math.Round(dBase_PremAmt)

        ' Both totals are built from the annual premium and the annual taxes, not the modal ones.
        dTotalPremiumWOXRT = dAnnualPremium + dServiceTax + dEduCess
        dTotalFirstPremXRT = dAnnualPremium + dNSAPCharges + dServiceTax + dEduCess


        If AgeProofType(AgeProof) Then
            ' The first premium is the multiplier times one instalment plus its taxes. For
            ' example, a base of 1000 with 30 tax and 10 cess under Monthly-ECS gives 2 × 1040 =
            ' 2080.
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dNSAPCharges + dServiceTaxOnMP + dEduCessOnMP))
        Else
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dServiceTaxOnMP + dEduCessOnMP))
        End If

        txtStEduCess.Text = Math.Round(dServiceTaxOnMP + dEduCessOnMP)
        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess)
        dPremInst = Math.Round(dBase_PremAmt)

        retValue = True
        objParameterToRead = Nothing
        Return retValue
    End Function

    ''' <summary>
    ''' Every value is written into row 0 of the "Application" and "applicant" tables, so those rows
    ''' must already exist.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' A proof counts as provided unless its description is exactly "Not Submitted". Flags are
        ' stored as the strings "true" or "false".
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
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN takes precedence over Form 60/61. If neither applies, the column keeps whatever it
        ' already held.
        If (IsPan = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf (IsForm60 = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        End If

        ' AcceptChanges marks the applicant rows as unchanged after they are filled.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim dr As DataRow
        Dim SumAssured As Integer = 0

        ' A ProductID of 0 overwrites the single existing product row. Any other ID appends a new
        ' row carrying that ID.
        If ProductID = 0 Then 'This is called from QPE, In case of QPE the table will have only one row
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = cmbPODTermofIllustration.Text 'iCareII
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPremFreq.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtTotFirstPrem.Text

            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' Although SumAssured is the variable name, it holds the policy term in years. A term
            ' of "LT" takes the number from txtADB instead.
            If (cmbPODTermofIllustration.Text = "LT") Then
                SumAssured = Integer.Parse(txtADB.Text)
            Else
                SumAssured = Integer.Parse(cmbPODTermofIllustration.Text)
            End If
            dt.Tables("products").Rows(0)("productTerm") = SumAssured

            ' Maturity and vesting ages are entry age plus term; for example, age 30 with a
            ' 20-year term gives 50.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + SumAssured
            dt.Tables("products").Rows(0)("productVestingAge") = Age + SumAssured
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium
            ' The first premium due uses the XRT total when AgeProofType flags the age proof as
            ' non-standard, and the WOXRT total otherwise.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            dr = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            ' In the appended row, the sub-name is the term with "Y" added, such as "20Y", and the
            ' vesting age is left as an empty string.
            dr("productSubName") = cmbPODTermofIllustration.Text & "Y" 'iCareII
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = dBase_PremAmt
            dr("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dr("totalPremiumXRT") = dTotalPremiumXRT
            dr("modeOfPayment") = cmbPremFreq.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dr("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo

            dr("productTerm") = cmbPODTermofIllustration.Text
            If (cmbPODTermofIllustration.Text = "LT") Then
                dr("productMaturityAge") = Age + Integer.Parse(txtADB.Text)
            Else
                dr("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            End If
            dr("productVestingAge") = ""
            dr("modalPremium") = dFinalPremium
            dr("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' The new row is added to the table before AcceptChanges, so it is committed with the
            ' others.
            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
