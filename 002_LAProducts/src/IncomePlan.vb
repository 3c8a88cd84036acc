' Prices and illustrates a single-premium regular-income plan with an Immediate and a Future
' variant, on a product page driven by a host form held in objFrmProduct. Changes to plan type,
' payout term, life cover, income mode or amount all lead to getPremium. getPremium reads rate
' tables through EBIParameters, fills the shared EbiInput and updates the premium, tax and total
' boxes. EBI_Generate then turns EbiInput into a year-by-year table in the IP table for the "IP"
' report, while the Common module mirrors the applicant proof section across product pages.
' WriteApplicantData, WriteProductData and InsertApplicantData copy screen values into a DataSet
' and QPE or PQS tables, and LoadDataonProduct reads a saved PQS row back.
Imports System.Xml
Public Class IncomePlan
#Region "Variable Declaration"
    ''' <summary>
    ''' Starts as I06 for the Immediate variant. The plan-type handler switches it and
    ''' StrProductName to I07 for Future, and both values go into every saved row and message box
    ''' title.
    ''' </summary>
    Private strProductCode As String = "I06"
    Private StrProductName As String = "Income Plan"
    Dim strPrductsubname As String
    ''' <summary>
    ''' Host product form, called late-bound for validation, pay mode updates, deletion and
    ''' applicant propagation. It must be set before Load runs, because Load reads its Tag.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Rate reader created in Load and in CalcModalPremium and set back to Nothing afterwards, so
    ''' it is Nothing between those calls. getPremium creates its own local reader instead.
    ''' </summary>
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Shared by getPremium and EBI_Generate. getPremium overwrites its fields on every
    ''' recalculation, and EBI_Generate calls getPremium again before reading them, so the
    ''' illustration always uses the current screen.
    ''' </summary>
    Private EbiInput As TradInputParameter = New TradInputParameter
    ''' <summary>
    ''' Entry and maturity age limits filled by ProductChange from plan type and life cover; the
    ''' entry limits are checked in ValidateInputData.
    ''' </summary>
    Private iMinTerm, iMaxTerm, iMinAge, iMaxAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinMaturityAge As Integer
    ''' <summary>
    ''' Divisor used only to display the computed income: 1 for the first income mode and 12 for the
    ''' other, set by the income-mode handler.
    ''' </summary>
    Private Pay_mode As Integer
    ''' <summary>
    ''' Minimum annual regular income, set to 6000 in Load; the monthly minimum is a twelfth of it,
    ''' 500, which is also the lower edge of income band 1 in getPremium.
    ''' </summary>
    Private dMinAP As Double
    Private dMaxSA_PPC, dMinSA_PPC As Double
    Private dMaxSA_PPE, dMinSA_PPE As Double
    Private iAge, iTerm As Integer
    ''' <summary>
    ''' False while Load assigns defaults, so the plan-type and income-mode handlers skip
    ''' PopulateUpfront and getPremium until every combo and box holds a value.
    ''' </summary>
    Private LoadComplete As Boolean
    Private dMinADBRSA, dMaxADBRSA As Double
    Private dPureProtectPremium, dADBRPremium, dWOPRPremium, dFinalPremium As Double
    ''' <summary>
    ''' Tax on the single premium computed by getPremium and written unchanged into each
    ''' illustration row.
    ''' </summary>
    Private dServiceTax As Double
    Private dServiceTaxVal As Double
    Private dEduCessVal As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Single premium plus unrounded tax, set by getPremium and stored in every IP row; declared
    ''' Object but assigned a Double.
    ''' </summary>
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private strrptHeader As String
    Private objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' Statement arrays passed whole to ExecuteNonSql as batches; strInsertDataSQL slots 0 to 3
    ''' hold the customer insert, the product insert and the two decision updates.
    ''' </summary>
    Private strSQL(1), strInsertDataSQL(4), strDeleteExitingData(3) As String
    Dim dStaffDiscount As Double
    ''' <summary>
    ''' Base sum assured chosen by the life cover option in getPremium, later saved as
    ''' basePlanSumAssured, T_AMOUNTOFCOVER and BASEPLANSUMASSURED.
    ''' </summary>
    Dim death_Benifit As Double
    Dim sName_IP, sProductCode, sProductType, sBirthDate_IP, sPremFreq_IP, sWaiver_IP As String
    Dim iIterations_IP As Integer
    Dim strfname, strLname As String
    Dim iAge_IP, iTerm_IP As Integer
    Dim iPPT_IP As Integer
    Dim iGender_IP As Integer
    Dim i As Integer
    Public str1, str As String
    Dim dEstAccumB_Scen2 As Double
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP, dInitialDeathBenefit_IP, dPremiumAmount_IP As Double
    Dim dADBRAmount_IP, dWopAmount_IP As Double
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP, dBalPercent_IP, dProPercent_IP As Double
    Dim dPrePercent_IP, dCIRSA_IP As Double
    Dim dTotalWithdrawls(1), dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAnnualGuarantAdd, dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dAnnualPremium, dAnnualADBRAmt, dAnnualWOPAmt As Double
    'These variables are used to hold the status of the riders whether chosen or not
    Dim bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean
    Dim dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP, dPOWSA_IP As Double
    Dim dEBIof10_IP(,) As String, dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP(), dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
#End Region
    ''' <summary>
    ''' Held as a Boolean. When True, the Delete button shows at Load, and the pay-mode handlers
    ''' stop informing the host form.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property
#Region "Validate Applicant"
    ''' <summary>
    ''' Copies the applicant proof section into Common once. blnSetData stays True until
    ''' ChangeInLASection clears it, so repeated calls without an edit change nothing.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            blnSetData = True
        End If
    End Sub
    ''' <summary>
    ''' The host removes the page; the control name tells it which product to drop.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    ''' <summary>
    ''' Checks the applicant section in a fixed order and stops at the first failure with a single
    ''' message. The number must be 8 to 15 characters, and a MICR code is optional but if given
    ''' must be 9 characters not starting with 0. A 6-character PIN not starting with 0, a collected
    ''' first premium and a choice in each of the four proof lists are required. For example, a
    ''' 7-digit number fails on length before the PIN is examined.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim bValidate_LA As Boolean
        bValidate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            bValidate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            bValidate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            bValidate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            bValidate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            bValidate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            bValidate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            bValidate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            bValidate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            bValidate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            bValidate_LA = False
        End If
        Return bValidate_LA
    End Function
    ''' <summary>
    ''' Keeps the report copy of the application number in step with the box before the change is
    ''' propagated to other pages.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' The four applicant boxes accept only keys that onlynumber lets through; setting Handled to
    ''' its result discards any other key.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim Character As Integer
        Character = Asc(e.KeyChar)
        e.Handled = onlynumber(Character)
    End Sub
#End Region
#Region "Initialize Page"
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region
    ''' <summary>
    ''' Order matters here. LoadComplete is False, so handlers raised by the SelectedIndex
    ''' assignments skip the upfront recalculation. Term 10, income 100000 and premium 100000 are
    ''' set before ProductChange derives age limits. The income-mode handler is called directly so
    ''' Pay_mode is set, and selecting plan type 1 raises the plan-type handler. Only then is
    ''' LoadComplete set and the premium computed.
    ''' </summary>
    Private Sub PureProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' Reuses applicant details another page already stored in Common and locks those inputs.
        If Common.blnSetData Then
            UpdateLASection()
        End If
        cmbPODProductType.SelectedIndex = 0
        cmbPayoutTerm.SelectedIndex = 0
        cmbIncomeMode.SelectedIndex = 0
        cmbLifeCover.SelectedIndex = 0
        cmbPremium.SelectedIndex = 0
        objParameterToRead = New EBIParameters
        ' Default policy term, income and premium that the first ProductChange and getPremium work
        ' from.
        txtPolicyTerm.Text = 10
        txtRegularIncome.Text = 100000
        txtSinglePremium.Text = 100000
        ProductChange()
        ' Fills the four proof and payment lists that Validate_LA requires a choice from.
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        dMinAP = 6000
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        ' Switching to the second plan type makes ProductChange add the 5-year deferral to the
        ' policy term and sets code I07.
        cmbPODProductType.SelectedIndex = 1
        objParameterToRead = Nothing
        LoadComplete = True
        getPremium()
        'Below code calls the LoadDataonProduct function when the user clicks on the editproduct button from QuickQuote Form
        If objFrmProduct.Tag.ToString = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub
#Region "Rates and Validation"
    Public Overrides Sub PopulateTerm()
    End Sub
    ''' <summary>
    ''' Recalculates the plan in one of two directions chosen by cmbPremium: from a regular income
    ''' it finds the single premium, and from a single premium it finds the income. It builds a
    ''' table name from plan type, life cover, policy term, income mode and an income band. It picks
    ''' a row from the reference rate and a column from age, then fills EbiInput and the premium,
    ''' tax and total boxes. It returns the annuity factor times annual income, which is 0 in the
    ''' premium-driven direction; every call in the class discards it.
    ''' </summary>
    Private Function getPremium() As Double
        Dim dSumAssured As Double
        Dim objParameterToRead_IP As New EBIParameters
        Dim dRegularIncome, dMonthlyPremium, dAnnualPremium_IP As Double
        Dim dRefLevy, dCareAndADBRate, iCareAndCISA As Double
        Dim dAnnuity_Val As Double
        Dim strLookupKey As String
        Dim strRateKey As String = ""
        Dim strIncomeMode As String
        Dim m_iTerm As Integer
        Dim iPlan As String = Nothing
        Dim dMortality As Long
        Dim iIndex As Integer
        Dim iIRate As Integer
        Dim iAnnuity As Double
        Dim iDBRI As Integer
        Dim iAnnualRate_IP As Double
        Dim iVestingPeriod As Integer

        ' Zeroes the box this run will compute, so a value left from the other direction is never
        ' read back as input.
        If cmbPremium.Text = "Enter Premium-Calculate Regular Income" Then
            txtRegularIncome.Text = 0
        Else
            txtSinglePremium.Text = 0
        End If
        ' Nothing is computed until a life cover option and an income text exist. In the
        ' premium-driven direction the income box holds "0" and still passes the length check.
        If cmbLifeCover.Text.Length > 0 Then
            If txtRegularIncome.Text.Length > 0 Then
                dRegularIncome = Convert.ToDouble(txtRegularIncome.Text)
                ' A monthly income of 3000 gives 3000 a month and 36000 a year. An annual income
                ' of 36000 gives 3000 a month. Both the monthly and annual figures feed the band
                ' test below.
                If cmbIncomeMode.Text = "Monthly" Then
                    dMonthlyPremium = dRegularIncome
                    dAnnualPremium_IP = dRegularIncome * 12
                    EbiInput.PremiumPaymentFrequencyDesc = "Monthly"
                Else
                    dMonthlyPremium = dRegularIncome / 12
                    dAnnualPremium_IP = dRegularIncome
                    EbiInput.PremiumPaymentFrequencyDesc = "Annual"
                End If

                ' Bands the monthly income: 500 to 2499 is plan 1, 2500 to 4999 is plan 2, and
                ' 5000 or more is plan 3. Below 500, including the 0 of the premium-driven
                ' direction, iPlan stays Nothing and adds no character to the key.
                If dMonthlyPremium >= 500 And dMonthlyPremium < 2500 Then
                    iPlan = "1"
                ElseIf dMonthlyPremium >= 2500 And dMonthlyPremium < 5000 Then
                    iPlan = "2"
                ElseIf dMonthlyPremium >= 5000 Then
                    iPlan = "3"
                End If
                If cmbIncomeMode.Text = "Monthly" Then
                    strIncomeMode = "Monthly"
                Else
                    strIncomeMode = "Annual"
                End If
                ' Example: Future, Return of Premium, policy term 15, Monthly and band 2 give
                ' "FR15M2", read as table "IP_FR15M2". strRateKey keeps "FR15M" so that the three
                ' band tables can be read separately further down.
                strLookupKey = cmbPODProductType.Text.Substring(0, 1)
                strLookupKey &= cmbLifeCover.Text.Substring(0, 1)
                strLookupKey &= txtPolicyTerm.Text.Trim
                strLookupKey &= strIncomeMode.Substring(0, 1)
                strRateKey = strLookupKey
                strLookupKey &= iPlan
                iIRate = 0
                ' Fields EBI_Generate reads: term from the policy term box, a payment term fixed
                ' at 1 for the single premium, and plan type and life cover in upper case to match
                ' its comparisons.
                EbiInput.ModalPremium = dSumAssured
                EbiInput.Term = Convert.ToInt32(txtPolicyTerm.Text)
                EbiInput.PremiumPaymentTerm = 1
                EbiInput.PlanType = cmbPODProductType.Text.ToUpper
                EbiInput.LifeCoverOption = cmbLifeCover.Text.ToUpper
                EbiInput.AnnualPremium = dAnnualPremium_IP
                EbiInput.SinglePremium = Convert.ToDouble(txtSinglePremium.Text)
                EbiInput.Age = CInt(Age)
                ' The reference-rate table holds the Immediate columns first and the Future
                ' columns three places further on.
                If cmbPODProductType.Text = "Immediate" Then
                    iIRate = 0
                Else
                    iIRate = 3
                End If
                ' The row is the payout term position plus 1, and the column is the life cover
                ' position plus 1 plus that offset. For Future with the third life cover option
                ' the column is 3 + 3 = 6.
                iVestingPeriod = Convert.ToInt32(cmbPayoutTerm.SelectedIndex) + 1
                iIndex = Convert.ToInt32(cmbLifeCover.SelectedIndex) + 1 + iIRate
                iDBRI = CInt(objParameterToRead_IP.getValueLookUp("IP_Ref_Rate", iVestingPeriod, iIndex))
                ' Only results 1, 2 and 3 are mapped. Any other value leaves iAnnuity at 0, which
                ' falls into Case Else below and selects row 0.
                If iDBRI = 1 Then
                    iAnnuity = 0.086
                ElseIf iDBRI = 2 Then
                    iAnnuity = 0.086
                ElseIf iDBRI = 3 Then
                    iAnnuity = 0.088
                End If
                EbiInput.ApplicableRefRate = iAnnuity

                ' The small increment keeps a rate that sits exactly on a band edge inside its
                ' band despite binary rounding of the decimal value.
                iAnnualRate_IP = iAnnuity + 0.0001

                ' Maps the rate into bands 0.002 wide, from 0.06 (row 1) to 0.11 (row 26). For
                ' example, 0.086 becomes 0.0861 and row 14, and 0.088 becomes 0.0881 and row 15.
                Select Case iAnnualRate_IP
                    Case 0.06 To 0.0619
                        m_iTerm = 1
                    Case 0.062 To 0.0639
                        m_iTerm = 2
                    Case 0.064 To 0.0659
                        m_iTerm = 3
                    Case 0.066 To 0.0679
                        m_iTerm = 4
                    Case 0.068 To 0.0699
                        m_iTerm = 5
                    Case 0.07 To 0.0719
                        m_iTerm = 6
                    Case 0.072 To 0.0739
                        m_iTerm = 7
                    Case 0.074 To 0.0759
                        m_iTerm = 8
                    Case 0.076 To 0.0779
                        m_iTerm = 9
                    Case 0.078 To 0.0799
                        m_iTerm = 10
                    Case 0.08 To 0.0819
                        m_iTerm = 11
                    Case 0.082 To 0.0839
                        m_iTerm = 12
                    Case 0.084 To 0.0859
                        m_iTerm = 13
                    Case 0.086 To 0.0879
                        m_iTerm = 14
                    Case 0.088 To 0.0899
                        m_iTerm = 15
                    Case 0.09 To 0.0919
                        m_iTerm = 16
                    Case 0.092 To 0.0939
                        m_iTerm = 17
                    Case 0.094 To 0.0959
                        m_iTerm = 18
                    Case 0.096 To 0.0979
                        m_iTerm = 19
                    Case 0.098 To 0.0999
                        m_iTerm = 20
                    Case 0.1 To 0.1019
                        m_iTerm = 21
                    Case 0.102 To 0.1039
                        m_iTerm = 22
                    Case 0.104 To 0.1059
                        m_iTerm = 23
                    Case 0.106 To 0.1079
                        m_iTerm = 24
                    Case 0.108 To 0.1099
                        m_iTerm = 25
                    Case 0.11 To 0.1119
                        m_iTerm = 26
                    Case Else
                        m_iTerm = 0
                End Select

                ' Female lives are read two years younger, floored at 0, so a female aged 1 is
                ' read at age 0.
                If Gender = "Male" Then
                    dAnnuity_Val = objParameterToRead_IP.getValueLookUp("IP_" & strLookupKey, m_iTerm, CDbl(Age))
                Else
                    dAnnuity_Val = objParameterToRead_IP.getValueLookUp("IP_" & strLookupKey, m_iTerm, CDbl(Math.Max(0, Age - 2)))
                End If
                ' In the income-driven direction this product is the single premium shown; for
                ' instance, a factor of 12 with 36000 a year gives 432000.
                dSumAssured = dAnnuity_Val * dAnnualPremium_IP
                If cmbPremium.Text = "Enter Premium-Calculate Regular Income" Then
                    EbiInput.SinglePremium = Convert.ToDouble(txtSinglePremium.Text)
                Else
                    txtSinglePremium.Text = Math.Round(dSumAssured)
                    EbiInput.SinglePremium = Math.Round(dSumAssured)
                End If
                ' Sum assured by life cover option: five times the single premium, the single
                ' premium itself, or payout term times annual income.
                If EbiInput.LifeCoverOption.ToUpper = "5 TIMES SINGLE PREMIUM" Then
                    death_Benifit = Math.Round(5 * EbiInput.SinglePremium)
                ElseIf EbiInput.LifeCoverOption.ToUpper = "RETURN OF PREMIUM" Then
                    death_Benifit = Math.Round(EbiInput.SinglePremium)
                Else
                    death_Benifit = Math.Round(EbiInput.PayoutTerm * EbiInput.AnnualPremium)
                End If

                ' Tax is 1.545% of the single premium, so 100000 gives 1545 and a displayed total
                ' of 101545. The stored total keeps the unrounded tax, while the box adds rounded
                ' parts.
                dNSAPCharges = 0
                dServiceTax = EbiInput.SinglePremium * 0.01545
                dTotalFirstPremium = CDbl(EbiInput.SinglePremium) + dServiceTax + Math.Round(dNSAPCharges)
                dFinalPremium = Math.Round(EbiInput.SinglePremium)
                txtPremInst.Text = Math.Round(EbiInput.SinglePremium)
                txtServiceTax.Text = Math.Round(dServiceTax)
                txtTotFirstPrem.Text = Math.Round(EbiInput.SinglePremium) + Math.Round(dServiceTax) + Math.Round(dNSAPCharges)

                ' The factor and reference rate stored here are what EBI_Generate discounts with.
                EbiInput.AnnuityRate = dAnnuity_Val
                ' Same two-year setback as above, used as the age column of the three band tables.
                If Gender = "Male" Then
                    dMortality = CLng(Age)
                Else
                    dMortality = CLng(Math.Max(0, Age - 2))
                End If
                ' Single premium divided by each band's factor gives the annual income that band
                ' would pay; table suffixes 1, 2 and 3 match the income bands above.
                dRefLevy = (EbiInput.SinglePremium / objParameterToRead_IP.getValueLookUp("IP_" & strRateKey & "1", m_iTerm, dMortality))
                dCareAndADBRate = (EbiInput.SinglePremium / objParameterToRead_IP.getValueLookUp("IP_" & strRateKey & "2", m_iTerm, dMortality))
                iCareAndCISA = (EbiInput.SinglePremium / objParameterToRead_IP.getValueLookUp("IP_" & strRateKey & "3", m_iTerm, dMortality))
                EbiInput.AnnualIncome_R1 = dRefLevy
                EbiInput.AnnualIncome_R2 = dCareAndADBRate
                EbiInput.AnnualIncome_R3 = iCareAndCISA
                EbiInput.PayoutTerm = Convert.ToInt32(cmbPayoutTerm.SelectedItem)
                ' Takes the highest band the income qualifies for. 60000 a year is 5000 a month
                ' and 30000 is 2500, the thresholds of bands 3 and 2 above. The annual figure is
                ' shown per month when Pay_mode is 12, so band 3 at 72000 a year shows 6000.
                If cmbPremium.Text = "Enter Premium-Calculate Regular Income" Then
                    If iCareAndCISA >= 60000 Then
                        txtRegularIncome.Text = Math.Round(iCareAndCISA / Pay_mode)
                    ElseIf dCareAndADBRate >= 30000 Then
                        txtRegularIncome.Text = Math.Round(dCareAndADBRate / Pay_mode)
                    Else
                        txtRegularIncome.Text = Math.Round(dRefLevy / Pay_mode)
                    End If
                End If
            End If
        End If
        Return dSumAssured
    End Function
    ''' <summary>
    ''' Sets entry and maturity age limits from plan type and life cover, and derives the policy
    ''' term from the payout term. The term equals the payout term for Immediate and is 5 years
    ''' longer for Future, so a payout of 10 gives 10 or 15.
    ''' </summary>
    Private Sub ProductChange()
        '*********************************************************************************************
        '* Purpose - To set the Different parameters on the change in Plan Term and Income Frequency
        '*********************************************************************************************
        Dim Selected_Index As Int16 = CType(cmbPODProductType.SelectedIndex, Int16)

        ' Index 0 is the Immediate variant, as the plan-type handler shows. With no payout term
        ' selected, its policy term is left blank.
        If Selected_Index = 0 Then
            txtPolicyTerm.Text = ""
            If cmbLifeCover.SelectedIndex = 0 Then
                iMinAge = 7
                iMaxAge = 45
                iMinMaturityAge = 12
                iMaxMaturityAge = 60
            ElseIf cmbLifeCover.SelectedIndex = 1 Then
                iMinAge = 0
                iMaxAge = 70
                iMinMaturityAge = 5
                iMaxMaturityAge = 85
            ElseIf cmbLifeCover.SelectedIndex = 2 Then
                iMinAge = 0
                iMaxAge = 70
                iMinMaturityAge = 5
                iMaxMaturityAge = 85

            End If
            If cmbPayoutTerm.Text.Length > 0 Then
                txtPolicyTerm.Text = Convert.ToInt32(cmbPayoutTerm.Text)
            End If
        Else
            ' Future adds a 5-year deferral before payouts start.
            If cmbPayoutTerm.Text.Length > 0 Then
                txtPolicyTerm.Text = Convert.ToInt32(cmbPayoutTerm.Text) + 5
            End If
            If cmbLifeCover.SelectedIndex = 0 Then
                iMinAge = 7
                iMaxAge = 45
                iMinMaturityAge = 17
                iMaxMaturityAge = 65
            ElseIf cmbLifeCover.SelectedIndex = 1 Then
                iMinAge = 0
                iMaxAge = 70
                iMinMaturityAge = 10
                iMaxMaturityAge = 90

            ElseIf cmbLifeCover.SelectedIndex = 2 Then

                iMinAge = 0
                iMaxAge = 70
                iMinMaturityAge = 10
                iMaxMaturityAge = 85
            End If

        End If

    End Sub
#End Region
#Region "Others"
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' A change of age or commencement only requires a fresh price.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        getPremium()
    End Sub
    ''' <summary>
    ''' Tells the host form the pay mode changed, except when the page shows a Delete button.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIncomeMode.Validated
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub
    Public Sub UpdateMode()
        Dim iMode As Int16
    End Sub
    ''' <summary>
    ''' Caches the age; pricing reads Age again directly each time.
    ''' </summary>
    Public Overrides Sub DateOfBirthChange()
        iAge = CInt(Age)
    End Sub
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim dSumAssured As Double = 0
        Dim iPPT As Integer
        Dim iMinHYPrem, iMinPMPrem As Integer
        'Now assiging all the additional riders premiums to zero
        dPureProtectPremium = 0
        dADBRPremium = 0
        dWOPRPremium = 0
        dFinalPremium = 0

        objParameterToRead = New EBIParameters
        iAge = CInt(Age)

        iMinHYPrem = objParameterToRead.getValueForSArray("PPC_MinHalfYearlyPremium", 0)
        iMinPMPrem = objParameterToRead.getValueForSArray("PPC_MinMonthlyPremium", 0)
        If iAge < iMinAge Or iAge > iMaxAge Then
            If bShowMessage = True Then
                MessageBox.Show("The minimum age at entry is " & iMinAge & " Years and the maximum age of entry " & iMaxAge & " Years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If

        If dPureProtectPremium + dADBRPremium < dSumAssured * 0.3 Then
            dADBRPremium = dADBRPremium
        Else
            dADBRPremium = 0
        End If

        dADBRPremium = Math.Round(dADBRPremium, 0)

        dFinalPremium = dADBRPremium + dWOPRPremium + dPureProtectPremium
        dServiceTax = Math.Round(dPureProtectPremium * 0.1 + (dADBRPremium + dWOPRPremium) * 0.1)
        dEduCess = Math.Round(0.03 * dServiceTax)
        dServiceTaxVal = Math.Round(dPureProtectPremium * 0.1)
        dEduCessVal = Math.Round(0.03 * dServiceTaxVal)
        dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
        dTotalPremiumXRT = dFinalPremium + dServiceTax + dEduCess

        If Combo = False Then
            If iPPT = 2 And System.Math.Round(dSumAssured + dServiceTaxVal + dEduCessVal) < iMinHYPrem Or iPPT = 12 And System.Math.Round(dSumAssured + dServiceTaxVal + dEduCessVal) < iMinPMPrem Then
                If bShowMessage = True Then
                    If iPPT = 2 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " & iMinHYPrem & " for half-yearly." & "Please ReEnter the Sum Assured.", StrProductName)
                    ElseIf iPPT = 12 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " & iMinPMPrem & " per month." & "Please ReEnter the Sum Assured.", StrProductName)
                    End If
                End If
                CalcModalPremium = False
                Exit Function
            End If
        End If
        objParameterToRead = Nothing

    End Function
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0 Then
            MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
            Return False
        End If
        If Integer.Parse(txtBox.Text) > dMaxADBRSA Then
            MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
            Return False
        End If
        Return True
    End Function
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub SumAssured_Changed()
    End Sub
    ''' <summary>
    ''' Income mode index 0 shows the computed income as a yearly amount (Pay_mode 1), and any other
    ''' index shows it monthly (Pay_mode 12). While the page is not deletable, it reports Annual as
    ''' the base payment mode whatever the income mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIncomeMode.SelectedIndexChanged
        If Not blnShowDeleteButton Then BaseProdPaymentMode = "Annual"

        If cmbIncomeMode.SelectedIndex = 0 Then
            Pay_mode = 1
        Else
            Pay_mode = 12
        End If
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            getPremium()
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first failed rule. The host's ValidateBasicInput signals failure by
    ''' returning True. Next come entry age against the ProductChange limits and a minimum income of
    ''' 6000 a year or 500 a month. One combination is excluded: Future with the third life cover
    ''' option and a 15-year payout.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim msg As String()
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If
        If Age < iMinAge Or Age > iMaxAge Then
            ' The parts are joined with String.Concat, and the numeric limits convert to text on
            ' assignment.
            ReDim msg(4)
            msg(0) = "The minimum age at entry is "
            msg(1) = iMinAge
            msg(2) = " Years and the maximum age of entry is "
            msg(3) = iMaxAge
            msg(4) = " Years"
            MessageBox.Show(String.Concat(msg), StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        ' A monthly income of 400 passes this annual check but fails the next one, since 400 is
        ' below 6000 / 12 = 500.
        If (Double.Parse(txtRegularIncome.Text) < dMinAP) And cmbIncomeMode.Text = "Annual" Then
            MessageBox.Show("Your minimum annual " & "Regular Income" & " should be at least  " & dMinAP, StrProductName)
            Return False
        End If

        If (Double.Parse(txtRegularIncome.Text) < dMinAP / 12) And cmbIncomeMode.Text = "Monthly" Then
            MessageBox.Show("Your minimum monthly " & "Regular Income" & " should be at least " & dMinAP / 12, StrProductName)
            Return False
        End If
        If cmbPODProductType.SelectedIndex = 1 And cmbLifeCover.SelectedIndex = 2 And cmbPayoutTerm.Text = "15" Then
            MessageBox.Show("Pay out term 15 is unavailable with Life cover option 'Return of Premium' and Plan type 'Future'", StrProductName)
            Return False
        End If
        Return True
    End Function
    Private Sub EDRiders()
    End Sub
    ''' <summary>
    ''' Leaving the premium box reprices twice: through PopulateUpfront once loading is complete,
    ''' and once directly.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSinglePremium.Validated
        SumAssured_Changed()
        PopulateUpfront()
        getPremium()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSinglePremium.KeyPress, txtRegularIncome.KeyPress
        Dim Character As Integer
        Character = Asc(e.KeyChar)
        e.Handled = onlynumber(Character)
    End Sub

    ''' <summary>
    ''' An emptied premium box becomes "0", so getPremium and the inserts can still convert it to a
    ''' number.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSinglePremium.TextChanged
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    ''' <summary>
    ''' ProductChange runs first so the age limits and policy term match the new plan type before
    ''' repricing. The code and name then switch between I06 and I07, and those strings are saved
    ''' with the product.
    ''' </summary>
    Private Sub cmbPODProductType_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODProductType.SelectedIndexChanged
        ProductChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            getPremium()
        End If
        If cmbPODProductType.SelectedIndex = 0 Then
            strProductCode = "I06"
            lblInfo.Text = "OBTERO Income Plan Immediate (I06)"
            StrProductName = "OBTERO Income Plan Immediate "
        Else
            strProductCode = "I07"
            lblInfo.Text = "OBTERO Income Plan Future(I07)"
            StrProductName = "OBTERO Income Plan Future "
        End If
    End Sub

    Private Sub cmbPODProductType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODProductType.Validated
        If cmbPODProductType.Text.ToUpper = "SP" And Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub
    ''' <summary>
    ''' Releases the rate reader when the page is disposed.
    ''' </summary>
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub
    ''' <summary>
    ''' After validation, focus goes to a pending popup if ShowPopUp reports one. Otherwise the IP
    ''' table is refilled and the IP report is shown, with a wait cursor in between.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("IP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the product to the host's combination list, using the total first premium for both
    ''' premium arguments and the income mode as the frequency.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, CInt(txtTotFirstPrem.Text), cmbIncomeMode.Text, CInt(txtTotFirstPrem.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtTotFirstPrem.Text), cmbIncomeMode.Text, CInt(txtTotFirstPrem.Text))
        End If
    End Sub
    ''' <summary>
    ''' Refreshes pricing through getPremium, then builds one illustration row per policy year and
    ''' replaces the contents of the IP table with them. Each year gets the income paid, a
    ''' guaranteed surrender value, and two non-guaranteed values discounted at the reference rate
    ''' plus 1% and at 11%. Each year also gets a death benefit. OutputParams holds 21 rows, so the
    ''' loop relies on a policy term of at most 21.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim iVestingTerm, iTermCounter As Integer
        Dim OutputParams() As TraditionalOutputParameters = New TraditionalOutputParameters(20) {}
        Dim dAnnualGuarantAdd, dAnnualEstBonusAdd, dAnnuityRate As Double
        Dim dCareAndADBR_EBI As Double
        Dim iA_RofR As Double
        Dim iPoncyTermForEBI, iRemainPremPaid, iAge, iTermCAGR_GAR_EBI As Integer
        Dim dAmountOfCover, dAmountOfCover1, dAmountOfCover2, dTotalAmountOfCover As Double
        Dim dNGSVAnnuityFactor, dNGSVAnnuityFactor10 As Double

        iTermCounter = 0
        iA_RofR = 0
        InsertProdToCombo()
        getPremium()
        ' Only the return-of-premium option adds the discounted single premium to the
        ' non-guaranteed values; this flag multiplies that term by 1 or 0.
        If EbiInput.LifeCoverOption.ToUpper.Trim = "RETURN OF PREMIUM" Then
            iA_RofR = 1
        Else
            iA_RofR = 0
        End If
        'Annuity rate = EBI input sheet->Annuity Rate->F10
        dAnnuityRate = EbiInput.ApplicableRefRate

        dCareAndADBR_EBI = 0
        dAnnualGuarantAdd = 0
        dAnnualEstBonusAdd = 0

        ' Annual income times the annuity factor, which in the income-driven direction equals the
        ' single premium before rounding.
        dCareAndADBR_EBI = EbiInput.AnnualPremium * EbiInput.AnnuityRate

        ' Premium-driven direction: income is taken from the band above 60000 or 30000 a year, and
        ' the single premium goes into dAnnualEstBonusAdd.
        If EbiInput.AnnualIncome_R3 > 60000 Then
            dAnnualGuarantAdd = EbiInput.AnnualIncome_R3
        ElseIf EbiInput.AnnualIncome_R2 > 30000 Then
            dAnnualGuarantAdd = EbiInput.AnnualIncome_R2
        Else
            dAnnualGuarantAdd = EbiInput.AnnualIncome_R1
        End If

        ' The income-driven direction replaces both values. From here on, dAnnualGuarantAdd is the
        ' yearly income and dAnnualEstBonusAdd the single premium in either direction.
        If cmbPremium.SelectedItem = "Enter Premium-Calculate Regular Income" Then
            dAnnualEstBonusAdd = EbiInput.SinglePremium
        Else
            dAnnualGuarantAdd = EbiInput.AnnualPremium
            dAnnualEstBonusAdd = dCareAndADBR_EBI
        End If

        iAge = 0 : iRemainPremPaid = 0
        iPoncyTermForEBI = 0 : iTermCAGR_GAR_EBI = 0
        dAmountOfCover1 = 0 : dNGSVAnnuityFactor = 0
        dAmountOfCover2 = 0 : dNGSVAnnuityFactor10 = 0
        iVestingTerm = 0
        dTotalAmountOfCover = 0

        ' Income starts in year 1 for Immediate and in year 6 for Future, after the 5-year
        ' deferral.
        If EbiInput.PlanType.ToUpper.Trim = "IMMEDIATE" Then
            iVestingTerm = 1
        Else
            iVestingTerm = 6
        End If

        ' Counter k runs 1 to Term and fills slot k - 1.
        For iTermCounter = 1 To EbiInput.Term
            'Year of the illustration
            OutputParams(iTermCounter - 1) = New TraditionalOutputParameters
            OutputParams(iTermCounter - 1).Year = iTermCounter
            OutputParams(iTermCounter - 1).Age = EbiInput.Age + iTermCounter - 1
            iAge = iTermCounter - 1
            iRemainPremPaid = EbiInput.Term - (iTermCounter - 1)
            ' During the Future deferral (years 1 to 5) the remaining payout span is the whole
            ' payout term; afterwards it is the years left, Term - (k - 1). For Future with payout
            ' 10 and term 15, years 1 to 6 use 10 and year 15 uses 1.
            If EbiInput.PlanType.ToUpper = "FUTURE" And (iTermCounter - 1) < 5 Then
                iPoncyTermForEBI = EbiInput.PayoutTerm
            Else
                iPoncyTermForEBI = iRemainPremPaid
            End If
            If EbiInput.PlanType.ToUpper = "FUTURE" Then
                iTermCAGR_GAR_EBI = Math.Max(0, 5 - (iTermCounter - 1))
            End If
            ' Years before the vesting year show 0 income; from the vesting year on they show the
            ' yearly income.
            If iTermCounter >= iVestingTerm Then
                OutputParams(iTermCounter - 1).AnnualPremium = dAnnualGuarantAdd
            Else
                OutputParams(iTermCounter - 1).AnnualPremium = 0
            End If
            If EbiInput.PlanType.ToUpper.Trim = "IMMEDIATE" Then
                dAmountOfCover1 = 1
                dAmountOfCover2 = 1
            Else
                ' Before year 6 of a Future plan, both values are discounted back from year 6, at
                ' the reference rate plus 1% and at 11%. The result is cut to the first four
                ' characters of its text. With 0.086, year 1 gives 1.096 ^ -5, about 0.6323, which
                ' is kept as 0.63.
                If iTermCounter < 6 Then
                    dAmountOfCover = (1 + dAnnuityRate + 0.01) ^ (-(6 - iTermCounter))
                    dAmountOfCover1 = Convert.ToDouble(dAmountOfCover.ToString.Substring(0, 4))
                    dAmountOfCover = 1.11 ^ (-(6 - iTermCounter))
                    dAmountOfCover2 = Convert.ToDouble(dAmountOfCover.ToString.Substring(0, 4))
                Else
                    dAmountOfCover1 = 1
                    dAmountOfCover2 = 1
                End If
            End If

            ' Annuity factors for the remaining payout span at the reference rate and at 10%, each
            ' with the extra 1% that GetNGSVAnnuityFactor adds.
            dNGSVAnnuityFactor = GetNGSVAnnuityFactor(dAnnuityRate, iPoncyTermForEBI)
            dNGSVAnnuityFactor10 = GetNGSVAnnuityFactor(0.1, iPoncyTermForEBI)
            ' Remaining income is valued by the annuity factor, and for return of premium the
            ' single premium is added, discounted over the same span. Both parts are scaled by the
            ' deferral discount. The span is at least 1, so the discount is below 1 and its text
            ' has the four characters the cut expects.
            dAmountOfCover = Convert.ToDouble((1 + dAnnuityRate + 0.01) ^ (-iPoncyTermForEBI))
            OutputParams(iTermCounter - 1).NonGuaranteedSurrenderValue1 = Math.Round(dAmountOfCover1 * dNGSVAnnuityFactor * dAnnualGuarantAdd + iA_RofR * dAmountOfCover1 * dAnnualEstBonusAdd * CDbl(dAmountOfCover.ToString.Substring(0, 4)))
            dAmountOfCover = Convert.ToDouble(1.11 ^ (-iPoncyTermForEBI))
            OutputParams(iTermCounter - 1).NonGuaranteedSurrenderValue2 = Math.Round(dAmountOfCover2 * dNGSVAnnuityFactor10 * dAnnualGuarantAdd + iA_RofR * dAmountOfCover2 * dAnnualEstBonusAdd * CDbl(dAmountOfCover.ToString.Substring(0, 4)))
            ' Year 1 carries no surrender value, so all three values are forced to 0.
            If iTermCounter > 1 Then
                ' The guaranteed value is 20% of total payout during the Future deferral and 30%
                ' of the income still to come afterwards. Income 36000 with payout 10 gives 72000
                ' in years 2 to 5 and 108000 in year 6.
                If EbiInput.PlanType.ToUpper.Trim = "FUTURE" And (iTermCounter < 6) Then
                    OutputParams(iTermCounter - 1).GuaranteedSurrenderValue1 = Math.Round(0.2 * dAnnualGuarantAdd * EbiInput.PayoutTerm)
                Else
                    OutputParams(iTermCounter - 1).GuaranteedSurrenderValue1 = Math.Round(0.3 * dAnnualGuarantAdd * iPoncyTermForEBI)
                End If
            Else
                OutputParams(iTermCounter - 1).GuaranteedSurrenderValue1 = 0
                OutputParams(iTermCounter - 1).NonGuaranteedSurrenderValue1 = 0
                OutputParams(iTermCounter - 1).NonGuaranteedSurrenderValue2 = 0
            End If


            ' Income counts as already paid only after the vesting year, so for the third option
            ' the death benefit starts dropping in the year after the first payout.
            If iTermCounter > iVestingTerm Then
                dTotalAmountOfCover = dTotalAmountOfCover + dAnnualGuarantAdd
            End If

            ' Death benefit is five times the single premium, the single premium, or total payout
            ' less income already paid. For Immediate with payout 10 and income 36000, this gives
            ' 360000 in year 1, 324000 in year 2 and 36000 in year 10.
            If EbiInput.LifeCoverOption.ToUpper = "5 TIMES SINGLE PREMIUM" Then
                OutputParams(iTermCounter - 1).DeathBenefit6 = Math.Round(5 * dAnnualEstBonusAdd)

                OutputParams(iTermCounter - 1).DeathBenefit10 = Math.Round(5 * dAnnualEstBonusAdd)

            ElseIf EbiInput.LifeCoverOption.ToUpper = "RETURN OF PREMIUM" Then
                OutputParams(iTermCounter - 1).DeathBenefit6 = Math.Round(dAnnualEstBonusAdd)

                OutputParams(iTermCounter - 1).DeathBenefit10 = Math.Round(dAnnualEstBonusAdd)

            Else

                OutputParams(iTermCounter - 1).DeathBenefit6 = Math.Round(EbiInput.PayoutTerm * dAnnualGuarantAdd - dTotalAmountOfCover)

                OutputParams(iTermCounter - 1).DeathBenefit10 = Math.Round(EbiInput.PayoutTerm * dAnnualGuarantAdd - dTotalAmountOfCover)

            End If

        Next
        ' The IP table holds one illustration at a time. It is emptied first, and then one row per
        ' year is inserted.
        strSQL(0) = "Delete * from IP"
        objDB.ExecuteNonSql(strSQL)
        For i = 1 To EbiInput.Term

            strSQL(0) = "Insert into IP "
            ' Values are appended by position, so their order must match the columns of the IP
            ' table.
            strSQL(0) = strSQL(0) & " values(" & i & ",'" & SqlText(FirstName) & " " & SqlText(LastName) & "','" & EbiInput.Age & "','" & Convert.ToDateTime(DateOfBirth).ToString("dd-MMM-yyyy") & "','" & EbiInput.Term & "','" & SqlText(Gender) & "',"
            strSQL(0) = strSQL(0) & "'" & SqlText(EbiInput.LifeCoverOption) & "','" & OutputParams(i - 1).DeathBenefit6 & "','" & SqlText(txtRegularIncome.Text) & "','" & SqlText(EbiInput.PremiumPaymentFrequencyDesc) & "',"
            strSQL(0) = strSQL(0) & "'" & EbiInput.PayoutTerm & "','" & EbiInput.SinglePremium & "','" & dServiceTax & "','" & dTotalFirstPremium & "',"
            ' The single premium appears in the premium column of year 1 only.
            strSQL(0) = strSQL(0) & "'" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "','" & OutputParams(i - 1).Age & "','" & IIf(i = 1, EbiInput.SinglePremium, 0) & "','" & OutputParams(i - 1).AnnualPremium & "',"
            strSQL(0) = strSQL(0) & "'" & OutputParams(i - 1).DeathBenefit6 & "','" & OutputParams(i - 1).GuaranteedSurrenderValue1 & "','" & OutputParams(i - 1).NonGuaranteedSurrenderValue1 & "','" & OutputParams(i - 1).NonGuaranteedSurrenderValue2 & "',"
            ' The reference rate is stored as a percentage, so 0.086 becomes 8.6.
            strSQL(0) = strSQL(0) & "'" & EbiInput.ApplicableRefRate * 100 & "','" & EbiInput.SinglePremium & "')"
            objDB.ExecuteNonSql(strSQL)
        Next
    End Sub
    ''' <summary>
    ''' Fills the first row of the Application and applicant tables of the passed DataSet from the
    ''' applicant section. Each proof flag is the text "false" only when its description is "Not
    ''' Submitted", and the codes come from FindProofCode. AcceptChanges then marks the applicant
    ''' rows as unchanged.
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
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' With ProductID 0 it overwrites the first products row; otherwise it appends a row with
    ''' products_Id set to ProductID and Application_Id set to 0. Premium columns take the total
    ''' first premium box through ExcelRound, and the sum assured comes from death_Benifit.
    ''' productFPD picks between dTotalFirstPremXRT and dTotalFirstPremWOXRT according to
    ''' AgeProofType.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strPrductsubname
            dt.Tables("products").Rows(0)("basePlanSumAssured") = death_Benifit
            dt.Tables("products").Rows(0)("basePremium") = ExcelRound(CDbl(txtPremInst.Text))
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dt.Tables("products").Rows(0)("totalPremiumXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("payOutTerm") = cmbPayoutTerm.Text
            dt.Tables("products").Rows(0)("productTerm") = txtPolicyTerm.Text
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))

        Else
            Dim dr As DataRow = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            ' In an appended row the sub-name is the upper-case plan type.
            dr("productSubName") = cmbPODProductType.Text.Trim.ToUpper
            dr("basePlanSumAssured") = death_Benifit
            dr("basePremium") = ExcelRound(CDbl(txtPremInst.Text))
            dr("totalPremiumWOXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dr("totalPremiumXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dr("totalFirstPremiumXRT") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            dr("payOutTerm") = cmbPayoutTerm.Text
            dr("productTerm") = txtPolicyTerm.Text
            dr("productVestingAge") = ""
            dr("modalPremium") = ExcelRound(CDbl(txtTotFirstPrem.Text))
            dr("productFPD") = IIf(AgeProofType(AgeProof), ExcelRound(dTotalFirstPremXRT), ExcelRound(dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(dr)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Restores the page from PQS_LA_PRODUCT_DETAILS rows for the given application number. Column
    ''' names follow the positional inserts of InsertApplicantData, so CHILDAGEATENTRY carries the
    ''' regular income, T_BENEFITILLUSTRATION the payout term and MODALPREMIUM the single premium.
    ''' With several rows the last one wins. The reader, command and connection are released in
    ''' Finally even when a read fails.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim LoadConnection As New OleDb.OleDbConnection
        Dim LoadCommand As New OleDb.OleDbCommand
        Dim LoadReader As OleDb.OleDbDataReader = Nothing
        LoadConnection.ConnectionString = ConnectionString
        Try
        LoadConnection.Open()

        LoadCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds ? placeholders by position, so the parameter name is only a label; a Nothing
        ' number is sent as an empty string.
        LoadCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        LoadCommand.Connection = LoadConnection
        LoadReader = LoadCommand.ExecuteReader()

        While LoadReader.Read
            ' Selecting plan type and payout term raises their handlers, which rewrite the policy
            ' term and reprice. The box assignments that follow then overwrite those results with
            ' the saved values.
            cmbPODProductType.SelectedIndex = GetComboText(LoadReader("PRODUCTTYPE"), cmbPODProductType)
            cmbPayoutTerm.SelectedIndex = GetComboText(LoadReader("T_BENEFITILLUSTRATION"), cmbPayoutTerm)
            cmbIncomeMode.SelectedIndex = 0
            txtPolicyTerm.Text = LoadReader("PRODUCTTERM")
            txtSinglePremium.Text = LoadReader("MODALPREMIUM")
            txtRegularIncome.Text = LoadReader("CHILDAGEATENTRY")
            txtPremInst.Text = LoadReader("T_PREMIUM_INSTALLMENT")
            txtTotFirstPrem.Text = LoadReader("TOTAL_FIRST_PREMIUM")
            ' The tax box shows tax and cess combined.
            txtServiceTax.Text = LoadReader("SERVICETAX") + LoadReader("EDUCESS")
            AppNo = LoadReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(LoadReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(LoadReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(LoadReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = LoadReader("MICR_CODE")
            PinCode = LoadReader("PIN_CODE")
            TotalFPD = LoadReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(LoadReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' A proof column reading "Submitted" checks the box; any other text clears it.
            IsSignedBI = IIf(LoadReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(LoadReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(LoadReader("NOM_AP").ToString = "Submitted", True, False)
            cmbPODProductType.SelectedIndex = GetComboText(LoadReader("PRODUCTTYPE"), cmbPODProductType)
        End While

        Finally
            If LoadReader IsNot Nothing Then LoadReader.Close()
            LoadCommand.Dispose()
            LoadConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the page in one of two modes chosen by QPEorPQS. QPE writes a customer row and a
    ''' product row under form number "1". PQS uses the real application number; for the first
    ''' product sequence it deletes that application's customer, product and BRE rows and inserts
    ''' the customer. Every PQS sequence inserts the product and copies decisions into the customer
    ''' row, the product row and PQS_BRE_DETAILS. Both modes end by passing that sequence's
    ''' productFPD to SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsXml As DataSet
        Dim iRowNumber As Integer
        Dim xms As XmlReadMode
        Dim strInsertBRE(1), strAppNoInsertBRE(1) As String
        Dim strDistanceMarket As String
        If Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' BRE rows are matched on the right-hand characters of APPLICATION_NO, so any
                ' number ending in this form number is removed as well.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The customer rows differ only in STAFF Yes or No, and ProposerNRI is Yes when
                ' NoServiceTax is set. The date of birth is written month/day/year in the
                ' invariant culture between # delimiters.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                      "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                      "values('" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & _
                                     Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                      "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                      "values('" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & _
                                     Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                         "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                         "values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & _
                                         Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                         "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                         "values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & _
                                         Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' Later product sequences add no customer row, so this slot is left empty.
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' QPE row: form number 1, application number APP1 and mode 'Single Premium'. The tax
            ' columns store 1.5% of the single premium and 3% of that, so 100000 gives 1500 and
            ' 45. T_COVERAGETILLAGE is age plus policy term, for example 40 + 15 = 55.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
            "(APPLICATION_FORM_NO,MODEOFPAYMENT,PRODUCTTYPE,T_BENEFITILLUSTRATION,CHILDAGEATENTRY,T_AMOUNTOFCOVER, " & _
            "T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS, " & _
            "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, " & _
            "BASEPLANSUMASSURED, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, " & _
            "LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE,SALESCHANNEL,RGFTerm) " & _
            "values('" & 1 & "','Single Premium','" & SqlText(cmbPODProductType.Text) & "'," & _
            cmbPayoutTerm.Text & "," & Double.Parse(txtRegularIncome.Text) & "," & _
            death_Benifit & "," & txtPolicyTerm.Text & "," & CStr(Convert.ToInt64(Age) + Convert.ToInt64(txtPolicyTerm.Text)) & "," & _
            Double.Parse(txtPremInst.Text) & "," & Double.Parse(txtPremInst.Text) & "," & _
            Double.Parse(CStr(Double.Parse(txtSinglePremium.Text) * 0.015)) & "," & _
            Double.Parse(CStr(Double.Parse(txtSinglePremium.Text) * 0.015 * 0.03)) & "," & _
            ProdSeq & ",'" & "APP" & 1 & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "'," & txtPolicyTerm.Text & "," & Double.Parse(txtSinglePremium.Text) & _
             "," & txtTotFirstPrem.Text & "," & death_Benifit & ",'" & "No" & "',0"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS row starts with a state value of 1 and the real application number, then
            ' follows the same value order as the QPE row.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
            "(state,APPLICATION_FORM_NO,MODEOFPAYMENT,PRODUCTTYPE,T_BENEFITILLUSTRATION,CHILDAGEATENTRY,T_AMOUNTOFCOVER, " & _
            "T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT, " & _
            "SERVICETAX,EDUCESS,PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, " & _
            "MODALPREMIUM, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED, " & _
            "PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, " & _
            "LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, " & _
            "SPOUSE_AGE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, " & _
            "COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL,RGFTerm) " & _
            "values(" & 1 & ",'" & SqlText(AppNo) & "','Single Premium','" & SqlText(cmbPODProductType.Text) & "'," & _
            cmbPayoutTerm.Text & "," & Double.Parse(txtRegularIncome.Text) & "," & _
            death_Benifit & "," & txtPolicyTerm.Text & "," & CStr(Convert.ToInt64(Age) + Convert.ToInt64(txtPolicyTerm.Text)) & "," & _
            Double.Parse(txtPremInst.Text) & "," & Double.Parse(txtPremInst.Text) & "," & _
            Double.Parse(CStr(Double.Parse(txtSinglePremium.Text) * 0.015)) & "," & _
            Double.Parse(CStr(Double.Parse(txtSinglePremium.Text) * 0.015 * 0.03)) & "," & _
            ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "'," & txtPolicyTerm.Text & "," & Double.Parse(txtSinglePremium.Text) & _
             "," & txtTotFirstPrem.Text & "," & death_Benifit & ",'" & "No" & "',0"

        End If
        ' Appended after PREMIUM_TYPE and VESTINGAGE: five 'False' flags for the four annuity
        ' columns and LIFEANNUITYGUARANTEEDFOR, then the life cover text into FREQUENCYOFPENSION,
        ' then 0 for SPOUSE_AGE.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(cmbLifeCover.Text) & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        ' PQS only: the applicant columns from ADDRESS_PROOF to MODEOFPAYMENTFPD, in the order of
        ' its column list. TotalFPD must parse as a number.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Double.Parse(TotalFPD)
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "'"
        End If
        ' The last two values in both modes are a blank SALESCHANNEL and an RGFTerm of 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",' '"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        ' QPE decisions come from dsQPE in memory. PQS reads the decision XML at strFilePath with
        ' DTD processing ignored and no resolver, so no external resources are fetched.
        dsXml = New DataSet
        If QPEorPQS = "QPE" Then
            dsXml = dsQPE
        Else
            Dim xmlSettings As New XmlReaderSettings
            xmlSettings.DtdProcessing = DtdProcessing.Ignore
            xmlSettings.XmlResolver = Nothing
            Using xmlRead As XmlReader = XmlReader.Create(strFilePath, xmlSettings)
                xms = dsXml.ReadXml(xmlRead)
            End Using
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer decision comes from the first finalApplicationDecision row. The product
            ' decision and its application number come from row ProdSeq - 1 of
            ' finalProductDecision and products, so sequence 2 reads row 1.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(dsXml.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlText(dsXml.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', " & _
                                "Comment ='" & SqlText(dsXml.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlText(dsXml.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & SqlText(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlText(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', " & _
                                "Comment ='" & SqlText(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlText(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlText(dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' All four slots run as one batch, including any left empty.
        objDB.ExecuteNonSql(strInsertDataSQL)
        ReDim strInsertBRE(1)
        Dim opq As Integer = 0
        ' Only ruleDecisions rows whose products_Id equals ProdSeq - 1 produce a BRE insert; the
        ' other rows leave an empty statement.
        For iRowNumber = opq To dsXml.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsXml.Tables("ruleDecisions").Rows(iRowNumber).Item("products_Id") = (ProdSeq - 1) Then
                    strInsertBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(dsXml.Tables("ruleDecisions").Rows(iRowNumber).Item("ruleName")) & "','" & SqlText(dsXml.Tables("ruleDecisions").Rows(iRowNumber).Item("decision")) & "','" & SqlText(dsXml.Tables("ruleDecisions").Rows(iRowNumber).Item("comment")) & "','" & SqlText(dsXml.Tables("ruleDecisions").Rows(iRowNumber).Item("requirement")) & "')"
                Else
                    strInsertBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBRE)
            End If
        Next

        ReDim strAppNoInsertBRE(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row per product records the total first premium under the decision
            ' ACCEPTED.
            strAppNoInsertBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(dsXml.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strAppNoInsertBRE)
        End If
        SetSummaryFPD(dsXml.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsXml.Dispose()

    End Sub
    ''' <summary>
    ''' Clears blnSetData so that SetLADetails copies the new values into Common, then asks the host
    ''' to push them to every other product page.
    ''' </summary>
    Private Sub ChangeInLASection()
        'Called by Textchanged, Indexchanged, Validated events to set the textchanged to true for all rows in Summary.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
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
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' The reverse of SetLADetails: loads the applicant section from Common and disables each
    ''' input, so details entered on another page show here read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub
#End Region
    ''' <summary>
    ''' Runs only after Load. It prices, lets ValidateInputData show any message, allocates upfront
    ''' values, then prices again so the boxes match the final state.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            getPremium()
            ValidateInputData()
            AllocateUpfrontValues()
            getPremium()
        End If
    End Sub
    Private Function AllocateUpfrontValues() As Object
    End Function
    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iAge = Age
        PopulateUpfront()
    End Sub
    ''' <summary>
    ''' Switches which box is the input. In the premium-driven direction the premium box is enabled
    ''' and the income zeroed; otherwise the income box is enabled and the premium zeroed.
    ''' getPremium then fills the other box.
    ''' </summary>
    Private Sub cmbPremium_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremium.SelectedIndexChanged
        If cmbPremium.Text = "Enter Premium-Calculate Regular Income" Then
            txtSinglePremium.Enabled = True
            txtRegularIncome.Enabled = False
            txtRegularIncome.Text = 0

        Else
            txtSinglePremium.Enabled = False
            txtRegularIncome.Enabled = True
            txtSinglePremium.Text = 0
        End If
        getPremium()
    End Sub


    ''' <summary>
    ''' Present value of 1 a year for iTerm years at dblRefRate plus 1%, computed as (1 - (1 + i) ^
    ''' -n) / i and rounded to two decimals. For a rate of 0.086 over 10 years, i = 0.096 and 1.096
    ''' ^ -10 is about 0.3998, giving 6.25. An iTerm of 0 gives 0.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dInterestRate_EBI As Double
        Dim AN_Factor As Double

        dInterestRate_EBI = 0.01
        AN_Factor = Math.Round((1 - (1 + dblRefRate + dInterestRate_EBI) ^ (-iTerm)) / (dblRefRate + dInterestRate_EBI), 2)
        Return AN_Factor
    End Function

    ''' <summary>
    ''' For Future the policy term becomes the payout term plus 5, so a payout of 15 gives 20.
    ''' ProductChange repeats that and refreshes the age limits before repricing.
    ''' </summary>
    Private Sub cmbPayoutTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayoutTerm.SelectedIndexChanged
        If cmbPODProductType.SelectedItem.ToUpper = "FUTURE" Then
            txtPolicyTerm.Text = Convert.ToInt32(cmbPayoutTerm.SelectedItem) + 5
        End If
        ProductChange()
        getPremium()
    End Sub

    ''' <summary>
    ''' A new life cover option changes the age limits and the table key, so both are refreshed.
    ''' </summary>
    Private Sub cmbLifeCover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLifeCover.SelectedIndexChanged
        ProductChange()
        getPremium()
    End Sub

    ''' <summary>
    ''' Leaving the income box reprices with the entered amount.
    ''' </summary>
    Private Sub txtRegularIncome_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegularIncome.Validated
        getPremium()
    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so that a value can sit inside a quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function
End Class
