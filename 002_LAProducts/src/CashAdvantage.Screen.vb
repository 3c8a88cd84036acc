' Drives the Cash Advantage product screen: the load handler fills default plan values and
' dropdowns, and the change handlers keep premium frequency, annual premium, sum assured and the
' ECS city field in step with the chosen payment mode and age. LoadComplete is False during load,
' so the SelectedIndexChanged handlers that fire while defaults are being set skip their
' recalculation until it is set to True at the end. Recalculations finish in
' Guaranteed_Maturity_Benefit, called with the annual premium and the sum-assured multiplier.
' ValidateInputData sets the frequency and mode loading, then checks age, term and the premium
' floor. WriteApplicantData and WriteProductData copy screen and inherited values into the
' "applicant" and "products" tables of a DataSet.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared

Partial Public Class CashAdvantage
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Resets LoadComplete first so events raised by the SelectedIndex assignments below do not
    ''' recalculate from half-set values, and sets it back to True only after every default and
    ''' dropdown is in place.
    ''' </summary>
    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' objParameterToRead exists only for the duration of the load and is set to Nothing again
        ' at the end of this handler.
        objParameterToRead = New EBIParameters()

        ' UpdateLASection runs before the defaults below are assigned.
        If blnSetData = True Then
            UpdateLASection()
        End If

        cmbSalesChannel.Items.Clear()

        ' The sales channel list depends on B_OBTERO_SaleChannel, and index 0 of whichever list is
        ' loaded is selected further down.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbPPOption.SelectedIndex = 0
        txtPPT.Text = 5
        txtPolicyTerm.Text = 15
        cmbPODPaymentMode.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        cmbCashBenefitMode.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0

        cmbSAMult.Enabled = False

        iMaxVestingAge = 80
        iMinVestingAge = 18
        iMaxAge = 60
        iMinAge = 0
        ' The minimum annual premium follows the pay option text: "5 Pay" gives 30000, "7 Pay"
        ' gives 18000 and any other text gives 12000; ValidateInputData divides this by the
        ' premium frequency to get the modal floor.
        If cmbPPOption.Text = "5 Pay" Then

            intMinAP = 30000
        ElseIf cmbPPOption.Text = "7 Pay" Then

            intMinAP = 18000
        Else
            intMinAP = 12000
        End If

        ' Starts as yearly, so annual premium = 30000 × 1 = 30000 and sum assured = 30000 × 10 =
        ' 300000; this uses a fixed factor of 10 rather than the cmbSAMult value used by the
        ' payment mode handler.
        iPremFrequency_Cash = 1
        txtPODModalPremium.Text = 30000
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency_Cash)
        txtPODSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 10


        ' PopulatePayModeRP refills the pay mode combo, so its selection is set back to index 0
        ' straight afterwards; the other dropdowns are filled with True as the third argument.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' With no delete button shown, BaseProdPaymentMode is recorded as "Yearly", matching the
        ' frequency of 1 set above.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If
        LoadComplete = True
        objParameterToRead = Nothing

    End Sub

    ''' <summary>
    ''' Stores the ECS city index in BaseProdECSCityIndex only when no delete button is shown and
    ''' the mode is Monthly-ECS; UpdateMode reads this value back.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Does nothing but the ecsOrCCEnable call until loading has finished; the ECS city fields are
    ''' shown only for Monthly-ECS, and the first city is selected if none is chosen yet.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then

            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                If cmbPODECSCity.SelectedIndex = -1 Then
                    cmbPODECSCity.SelectedIndex = 0
                End If
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If

            ' PopulateUpfront is called only when LoadEXE is also set.
            If LoadComplete = True And LoadEXE Then
                PopulateUpfront()
            End If
            ' "Yearly" gives 1, "Half-Yearly" gives 2 and any other mode text gives 12; e.g. a
            ' monthly modal premium of 2500 gives annual 30000, and a multiplier text of "10" then
            ' gives sum assured 300000.
            If cmbPODPaymentMode.Text = "Yearly" Then iPremFrequency_Cash = 1 _
                    Else If cmbPODPaymentMode.Text = "Half-Yearly" Then iPremFrequency_Cash = 2 _
                    Else iPremFrequency_Cash = 12
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency_Cash)
            txtPODSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
            If LoadComplete = True Then
                Call Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToDouble(cmbSAMult.Text))
            End If
        End If

        ' ecsOrCCEnable runs on every selection change, including those raised while the form is
        ' loading.
        ecsOrCCEnable(sender, e)

    End Sub

    ''' <summary>
    ''' Builds the quotation report from the QPE_TRAD report file through QPE with objFrmProduct.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click

        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")

    End Sub

    ''' <summary>
    ''' Applies the age rules through AgeorPCDChange, then refreshes upfront values once loading is
    ''' done and LoadEXE is set.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        AgeorPCDChange()
        If LoadComplete = True And LoadEXE Then PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Age bands set the sum-assured multiplier: 45 to 54 lets the user choose and starts at index
    ''' 0, under 45 locks it at index 1, and 55 or over locks it at index 0; e.g. age 30 locks index
    ''' 1. After load, the maturity benefit is recomputed only if validation passes.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()

        If (Age >= 45 And Age <= 54) Then

            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0

        ElseIf (Age < 45) Then

            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1

        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
        End If

        If (LoadComplete = True) Then
            If (ValidateInputData() = True) Then
                Call Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToDouble(cmbSAMult.Text))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles validation of both the pay mode and ECS city combos, passing the change to
    ''' objFrmProduct.UpdatePayMode when no delete button is shown.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the current pay mode position across the repopulation by passing the old index through
    ''' SetPayModeIndex; when the base mode is Monthly-ECS the stored base city is copied in and the
    ''' combo is locked.
    ''' </summary>
    Public Sub UpdateMode()

        Dim ind As Int16
        ind = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(ind)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Scales a modal premium to an annual one by case-insensitive mode text, e.g. 5000 half-yearly
    ''' returns 10000; any text other than yearly or half-yearly is multiplied by 12, and with no
    ''' declared return type the result is an Object.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If

    End Function

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so those rows must already
    ''' exist; proof flags are "false" only when the description is exactly "Not Submitted", and
    ''' codes come from FindProofCode.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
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
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration; if
        ' none is set the column is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the applicant rows as unchanged after writing.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Total premium is (modal premium + dServiceTax + dEduCess) times the frequency; e.g. modal
    ''' 2500 monthly with both taxes at 0 gives 30000.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim drNew As DataRow
        Dim dblTotalPremium As Double

        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Then
            dblTotalPremium = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dblTotalPremium = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        Else
            dblTotalPremium = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 12
        End If

        ' ProductID 0 overwrites row 0 of "products"; any other ID appends a new row with
        ' Application_Id 0, whose premium totals use the modal premium alone instead of
        ' dblTotalPremium.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = Convert.ToInt64(txtPODModalPremium.Text)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dblTotalPremium 'Total Premium
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dblTotalPremium 'Total Premium
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPolicyTerm.Text
            ' Maturity age is entry age plus term, e.g. 30 + 15 = 45.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Convert.ToInt64(txtPODModalPremium.Text)
            ' productFPD takes the XRT first-premium total when AgeProofType reports the age proof
            ' as non-standard, and the WOXRT total otherwise.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            drNew = dt.Tables("products").NewRow
            drNew("Application_Id") = 0
            drNew("products_Id") = ProductID
            drNew("productCode") = strProductCode
            drNew("productName") = StrProductName
            drNew("productSubName") = ""
            drNew("basePlanSumAssured") = txtPODSumAssured.Text
            drNew("basePremium") = Convert.ToInt64(txtPODModalPremium.Text)
            drNew("totalPremiumWOXRT") = Convert.ToInt64(txtPODModalPremium.Text)
            drNew("totalPremiumXRT") = Convert.ToInt64(txtPODModalPremium.Text)
            drNew("modeOfPayment") = cmbPODPaymentMode.Text
            drNew("modeOfPaymentFPD") = PayModeFPD
            drNew("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            drNew("totalFirstPremiumXRT") = dTotalFirstPremWOXRT
            drNew("collectedProductFPD") = TotalFPD
            drNew("comboSeqNo") = ComboSeqNo
            drNew("productTerm") = txtPolicyTerm.Text
            drNew("productMaturityAge") = Age + Integer.Parse(txtPolicyTerm.Text)
            drNew("productVestingAge") = ""
            drNew("modalPremium") = Convert.ToInt64(txtPODModalPremium.Text)
            drNew("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(drNew)
        End If

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Sets intPremiumFrequency and the dblMode loading from the mode text, runs checks in order so
    ''' the first failure shows a message and returns False, and computes the maturity benefit only
    ''' on success.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' Yearly has no loading, half-yearly 0.025 and every listed monthly variant 0.045;
        ' unrecognised text is treated as yearly.
        Select Case cmbPODPaymentMode.Text.ToUpper
            Case "ANNUAL", "YEARLY"

                intPremiumFrequency = 1
                dblMode = 0

            Case "HALF-YEARLY"

                intPremiumFrequency = 2
                dblMode = 0.025

            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"

                intPremiumFrequency = 12
                dblMode = 0.045

            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"

                intPremiumFrequency = 12
                dblMode = 0.045

            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select

        ' A True result from objFrmProduct.ValidateBasicInput ends validation at once with False,
        ' before any age or premium check.
        If objFrmProduct.ValidateBasicInput Then
            ValidateInputData = False
            Exit Function
        End If

        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            ValidateInputData = False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            ValidateInputData = False
        ElseIf ((Integer.Parse(txtPolicyTerm.Text) + Integer.Parse(Age)) < iMinVestingAge) Then
            MessageBox.Show("(Age + Term) should be greater than or equal to " & iMinVestingAge, StrProductName)
            txtPolicyTerm.Focus()
            ValidateInputData = False
        ElseIf (Integer.Parse(txtPolicyTerm.Text) + Integer.Parse(Age)) > iMaxVestingAge Then
            MessageBox.Show("(Age + Term) should be less than  " & iMaxVestingAge, StrProductName)
            txtPolicyTerm.Focus()
            ValidateInputData = False
        ElseIf (Integer.Parse(txtPODModalPremium.Text) < Math.Round(intMinAP / intPremiumFrequency)) Then

            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(intMinAP / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Math.Round(intMinAP / intPremiumFrequency)
            ValidateInputData = False

        Else
            ValidateInputData = True
        End If

        ' Passes the multiplier as Int16 here, while the other callers pass it as Double.
        If ValidateInputData = True Then
            Call Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToInt16(cmbSAMult.Text))
        End If

    End Function

End Class
