' Screen logic for a product form. Control_Load fills the sales-channel, payment-mode, proof and
' spouse date-of-birth lists, seeds the modal premium and then builds the age-dependent
' policy-term list through AgeorPCDChange. Payment-mode handling sets two shared multipliers,
' iPremMultiplyFactor and intAPMultiplier, which ValidatePremium uses to derive the annual premium
' and the minimum modal amount. The LoadComplete and loadCounter flags hold back term rebuilding
' and the minimum-premium message until loading has finished. WriteApplicantData and
' WriteProductData copy applicant fields and computed product values into fixed rows of the
' caller's DataSet.
Option Strict Off
Option Explicit On
Partial Public Class FamilyIncomeSolution2Aggressive
	Inherits Product
	
    ''' <summary>
    ''' Despite its name, this value 30 serves in AgeorPCDChange as the lower bound of the 30–34
    ''' entry-age band.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30

    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeping LoadComplete False while the controls are filled stops AgeorPCDChange from
        ' rebuilding the term list until the explicit call at the end of this method.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' The parameter object exists only for the duration of the load and is released again at
        ' the end of this method.
        objParameterToRead = New EBIParameters()

        If blnSetData Then
            UpdateLASection()

        End If
        ' These limits bound the entry age (25 to 54), matching the bands in AgeorPCDChange;
        ' intMinAP is the minimum annual premium that ValidatePremium divides by the payment-mode
        ' multiplier.
        iMaxAge = 54
        iMinAge = 25
        intMinAP = 65000

        cmbSalesChannel.Items.Clear()
        ' The sales-channel list depends on the sale-channel flag, and the first channel is always
        ' preselected.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        cmbPolicyTerm.Enabled = True
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False
        ' Selecting index 0 below raises cmbPaymentMode_SelectedIndexChanged, so the multipliers
        ' are set before ValidatePremium runs.
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        iMaxSpouseAge = 99
        iMinSpouseAge = 0

        ' Day and month start at today's values; the day list is indexed from 0, so day d maps to
        ' index d − 1.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' The year list runs from the current year minus 99 up to the current year, 100 entries in
        ' all, and index 0 picks the oldest year.
        Dim startYear As Integer = Integer.Parse((DatePart(DateInterval.Year, Now))) - iMaxSpouseAge
        Dim endYear As Integer = Integer.Parse((DatePart(DateInterval.Year, Now))) - iMinSpouseAge
        Dim iCounter1 As Integer
        For iCounter1 = startYear To endYear
            cmbPODSPYear.Items.Add(iCounter1)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month and year; for example, a load on 29
        ' February with a non-leap oldest year gives min(28, 27) = 27, that is day 28.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' The date text is built month/day/year and parsed under the invariant culture.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange()
        If RdbFundAllc.Checked Then
            PnlFundAllc.Visible = True
        End If

        ' The modal premium starts at the full annual minimum of 65000, whatever payment mode is
        ' selected.
        txtModalPremium.Text = intMinAP
        If RdbFundAllc.Checked Then
            PnlFundAllc.Visible = True
        End If
        ' A single term of 10 stands until AgeorPCDChange replaces the list; an age outside 25–54
        ' leaves it in place.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0
        LoadComplete = True
        ' Setting loadCounter to 1 only after the controls are filled lets ValidatePremium show
        ' its minimum-premium message from now on.
        loadCounter = 1
        AgeorPCDChange()

        cmbPPT.Enabled = False
        objParameterToRead = Nothing

    End Sub
	
	
	''' <summary>
	''' Reads the modal premium and sets the multipliers from the exact payment-mode text: Yearly
	''' 1/1, Half-Yearly 1/2, the four listed Monthly modes 4/12, and any other text, such as
	''' Monthly-ECS, 2/12.
	''' </summary>
	Private Sub PremiumSTCalc()
		
		Dim dModalPoremium As Double
		Dim dPolicyTerm As Double
		Dim PPT As Double = 0
		Dim TotalInterestRate As Double = 0
		Dim D_InterestRate As Double = 0.03 ' As Double
		Dim TotalInterestRate_a As Double = 1 + D_InterestRate
		
		If txtModalPremium.Text = "" Then
			' Option Strict Off lets the number 0 be assigned to Text, where it becomes "0", so
			' the conversions below never see an empty string.
			txtModalPremium.Text = 0
		End If
		
		iTerm = Convert.ToInt32(txtModalPremium.Text)
        If txtModalPremium.Text.Length > 0 Then

            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)

            If cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2
            ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If

        End If
    End Sub
	
	''' <summary>
	''' When onlynumber returns True, setting Handled discards the keystroke before it reaches the
	''' text box.
	''' </summary>
	Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		Dim iKey As Integer = Asc(e.KeyChar)
		e.Handled = onlynumber(iKey)
	End Sub
	
	''' <summary>
	''' Replaces emptied text with 0 so later numeric conversions of the field do not fail; sender
	''' is late-bound under Option Strict Off.
	''' </summary>
	Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If Equals(sender.Text, String.Empty) Then
			sender.Text = 0
		End If
	End Sub
	
    ''' <summary>
    ''' Left empty; the term list is built in Control_Load and AgeorPCDChange instead.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

    End Sub
	
	''' <summary>
	''' Rebuilds the policy-term list for the entry age and selects its first item; for example, age
	''' 42 falls in the 40–44 band and gets 10 and 15, with 10 selected. Nothing happens before
	''' LoadComplete is set.
	''' </summary>
	Public Overrides Sub AgeorPCDChange()
		
        If LoadComplete = True Then
            'Policy Term Changes Based on Age
            If Age >= 25 And Age <= 29 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"20", "25"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= iRowsPerPage_GSIP And Age <= 34 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"15", "20", "25"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 35 And Age <= 39 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15", "20", "25"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 40 And Age <= 44 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 45 And Age <= 49 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15"})
                cmbPolicyTerm.SelectedIndex = 0


            ElseIf Age >= 50 And Age <= 54 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10"})
                cmbPolicyTerm.SelectedIndex = 0

            End If
        End If
	End Sub

    ''' <summary>
    ''' "HALF" must be tested before "YEARLY" because "Half-Yearly" contains both, so swapping the
    ''' tests would give half-yearly the yearly multipliers. Other monthly variants match "MONTHLY"
    ''' and get 4/12; any other text gets 2/12.
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        If cmbPaymentMode.Text.ToUpper.Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("YEARLY") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12

        End If
        ValidatePremium()
        ValidatePremium()
    End Sub

    ''' <summary>
    ''' Pushes the payment mode to the owning product form only when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the modal amount is below the minimum for the mode, after telling the
    ''' user and resetting the field to that minimum.
    ''' </summary>
    Private Function ValidatePremium() As Boolean

        Dim IPRate As Double
        Dim i_SA_factor As Short
        Dim annualizedPremium As Double
        Dim sumAssured As Double
        Dim TrmInsu As Integer
        Dim TrmPAY As Double

        Dim Term As Double
        i_SA_factor = 0
        Term = 0
        annualizedPremium = 0
        sumAssured = 0
        ValidatePremium = True

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        ' The annual premium is the modal amount times the current intAPMultiplier; for example,
        ' 5417 monthly × 12 = 65004.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
        annualizedPremium = Convert.ToDouble(txtAnnualPremium.Text)
        ' Despite its name, sumAssured holds the modal amount here; it is what gets compared with
        ' the minimum below.
        sumAssured = Convert.ToDouble(txtModalPremium.Text)


        If cmbPaymentMode.Text = "Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If

        ' The city list is shown only for Monthly-ECS, and its first entry is picked if nothing is
        ' selected yet.
        If cmbPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False

        End If

        If loadCounter > 0 Then
            ' The minimum modal amount is intMinAP divided by the mode's annual multiplier and
            ' rounded: 65000 yearly, 32500 half-yearly, and 65000 / 12 = 5416.67 → 5417 monthly.
            If sumAssured < Math.Round(intMinAP / intAPMultiplier) Then
                ValidatePremium = False
                MessageBox.Show("Modal Investment Amount should not be less than Rs." & Math.Round(intMinAP / intAPMultiplier), StrProductName)
                txtModalPremium.Text = Math.Round(intMinAP / intAPMultiplier)
            End If

        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so both rows must already
    ''' exist. Flags are stored as the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode((IncomeProof)).ToString()

        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")

        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode((AddressPhotoProof)).ToString()

        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode((IdentityProof)).ToString()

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
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' AgeProofType returning True marks the proof "Non Standard"; otherwise it is "Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' The first true flag among PAN, Form 60/61 and NRI declaration sets the additional
        ' document; if none is set, the column keeps its previous value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table's changes are accepted here.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' CalculateComboPremium and generateInput run first to fill the dblProduct1/dblProduct2 fields
    ''' read below. ProductID 0 writes row 0 with the combined totals of both products; any other ID
    ''' writes row 1 with the second product alone.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'Populate dataset with product data.
        CalculateComboPremium()
        generateInput()
        If ProductID = 0 Then
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow()

            ' Values go into the existing Rows(0), so the products table must already hold that
            ' row.
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0)("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0)("basePremium") = dblProduct1Premium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("totalPremiumXRT") = (dblProduct1TotalPremium + dblProduct2TotalPremium)

            dt.Tables("products").Rows(0)("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(0)("annualPremium") = dblProduct1AnnualPremium
            dt.Tables("products").Rows(0)("multiplyingFactor") = saMult
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = (dblProduct1TotalPremium + dblProduct2TotalPremium)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = dblProduct1Term
            ' Maturity age is entry age plus the selected policy term, for example 40 + 15 = 55;
            ' the term text must parse as an integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text())
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0)("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0)("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0)("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0)("modalPremium") = dblProduct1Premium

            dt.Tables("products").Rows(0)("productFPD") = 0
            dt.Tables("products").AcceptChanges()
        Else
            ' This branch needs a second existing row in the products table.
            dt.Tables("products").Rows(1)("productCode") = strProductCode
            dt.Tables("products").Rows(1)("productName") = StrProductName
            dt.Tables("products").Rows(1)("productSubName") = strProduct2Code
            dt.Tables("products").Rows(1)("basePlanSumAssured") = dblProduct2SumAssured
            dt.Tables("products").Rows(1)("basePremium") = dblProduct2Premium
            dt.Tables("products").Rows(1)("totalPremiumWOXRT") = (dblProduct2TotalPremium)
            dt.Tables("products").Rows(1)("totalPremiumXRT") = (dblProduct2TotalPremium)

            dt.Tables("products").Rows(1)("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(1)("annualPremium") = dblProduct2AnnualPremium
            dt.Tables("products").Rows(1)("multiplyingFactor") = saMult
            dt.Tables("products").Rows(1)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(1)("totalFirstPremiumWOXRT") = (dblProduct2TotalPremium)
            dt.Tables("products").Rows(1)("totalFirstPremiumXRT") = (dblProduct2TotalPremium)
            dt.Tables("products").Rows(1)("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(1)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(1)("productTerm") = dblProduct2Term
            dt.Tables("products").Rows(1)("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text())
            dt.Tables("products").Rows(1)("productVestingAge") = 0
            dt.Tables("products").Rows(1)("paymentTerm") = dblProduct2PPT
            dt.Tables("products").Rows(1)("premiumInstallment") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("eduCess") = dblEduCess2
            dt.Tables("products").Rows(1)("serviceTax") = dblServiceTax2
            dt.Tables("products").Rows(1)("stAndEduCessArrears") = dblTotalTax2
            dt.Tables("products").Rows(1)("modalPremium") = dblProduct2Premium

            dt.Tables("products").Rows(1)("productFPD") = 0
            dt.Tables("products").AcceptChanges()
        End If
        dt.Tables("products").AcceptChanges()

    End Sub
End Class
