' Runs one insurance product panel on a product form: it prices a guaranteed-income policy, builds
' a year-by-year benefit illustration and saves applicant and product details to database tables
' and a DataSet. Nearly every input control's change event ends in getPremium, which looks up a
' rate and stores the annual and modal premiums, service tax and BaseAnnual_Income in class fields
' and textboxes. EBI_Generate reads those fields, so it calls getPremium again before filling the
' GIP table that CReport renders. getPremium does nothing until the Load handler sets
' LoadComplete, and it also needs LoadEXE to be True, so the order of steps in Load matters. Edits
' to the life-assured section pass through ChangeInLASection into shared Common fields, and the
' late-bound parent form (objFrmProduct) then pushes them to the other product panels.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Public Class GIncomePlan
    Inherits LAProducts.Product
    ''' <summary>
    ''' Starts as "I08" and is switched between "I08" and "I09" by
    ''' cmbLifeCover_SelectedIndexChanged; the current value goes into each GIP illustration row and
    ''' the product tables.
    ''' </summary>
    Dim strProductCode As String = "I08"
    Dim StrProductName As String = "Guaranteed Income Plan"
    ''' <summary>
    ''' Read only by WriteProductData, and only for the first product row (ProductID = 0).
    ''' </summary>
    Dim strPrductsubname As String
#Region "Proporty for Delete Button"
    ''' <summary>
    ''' Besides showing the delete button, False marks this panel as the base product: pay mode and
    ''' ECS city changes are then copied into the shared BaseProd fields and pushed to the parent
    ''' form.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Late-bound parent form; calls such as SetControlsAfterDeleteButton, UpdatePayMode,
    ''' ValidateBasicInput and UpdateLADataINALLPRODUCT resolve at run time, and Load reads its Tag,
    ''' so it must be set before the panel loads.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Typed as Object, so the setter converts the value to Boolean at run time; it must be set
    ''' before Load, which copies it into btnDelete.Visible.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
#End Region
#Region "SetLADetails"
    ''' <summary>
    ''' Copies the life-assured inputs into shared fields once; blnSetData stops repeat copies, and
    ''' ChangeInLASection sets it back to False before each call so every edit is copied again.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = Me.AppNo
            intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            blnEBIProof = Me.IsSignedBI
            strMICRCode = Me.MicrCode
            strPINCode = Me.PinCode
            blnHTWT = Me.IsHtWtSubmitted
            blnNominee = Me.IsNomPropAppointee
            blnSetData = True
        End If
    End Sub
#End Region

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this panel's Name so the parent can tell which product panel to remove.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#Region "Validate_LA"
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, showing one message; the result
    ''' stays True only when no branch fails.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            Validate_LA = False
        ElseIf Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            Validate_LA = False
        ElseIf (Me.MicrCode.Trim <> "") And (Me.MicrCode.StartsWith("0") Or (Me.MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            Validate_LA = False
        ElseIf Me.PinCode.StartsWith("0") Or (Me.PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf Me.TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            Validate_LA = False
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            Validate_LA = False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            Validate_LA = False
        End If
    End Function
    ''' <summary>
    ''' Keeps the report's application number in step with the textbox before the shared
    ''' life-assured data is refreshed.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = Me.AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' One handler serves four textboxes; setting e.Handled to onlynumber's result discards the
    ''' keystroke when that result is True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(iKeyAscii)
    End Sub
#End Region
#Region "Variable Declation"
    Dim dStaffDiscount, death_Benifit As Double
    Dim objDB As New DBSQL
    ''' <summary>
    ''' Only element 0 is filled before each call, but ExecuteNonSql receives the whole array.
    ''' </summary>
    Dim strSQL(1) As String
    ''' <summary>
    ''' InsertApplicantData fills slots 0 to 3 and leaves a slot as an empty string when the current
    ''' QPE/PQS path has no statement for it.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    ''' <summary>
    ''' Slots 0 to 2 carry the three PQS deletes run together for the first product.
    ''' </summary>
    Dim strDeleteExitingData(3) As String
    Dim sName_IP As String
    Dim sProductCode As String
    Dim sProductType As String
    Dim sBirthDate_IP As String
    Dim sPremFreq_IP As String
    Dim sWaiver_IP As String
    Dim iIterations_IP As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_IP As Integer
    Dim iTerm_IP As Integer
    Dim iPPT_IP As Integer
    Dim iGender_IP As Integer
    Dim i As Integer
    Public str1 As String
    Public str As String
    Dim dEstAccumB_Scen2 As Double
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP As Double
    Dim dInitialDeathBenefit_IP As Double
    Dim dPremiumAmount_IP As Double
    Dim dADBRAmount_IP As Double
    Dim dWopAmount_IP As Double
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP As Double
    Dim dBalPercent_IP As Double
    Dim dProPercent_IP As Double
    Dim dPrePercent_IP As Double
    Dim dCIRSA_IP As Double
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dTotModalPremium As Double
    Dim dTotAnnualPremium As Double
    ''' <summary>
    ''' dAnnualPremium and dModalPremium (with ServiceTaxAnnual/Modal and the totals below) are
    ''' written by getPremium and read later by EBI_Generate, so they hold the result of the last
    ''' getPremium call.
    ''' </summary>
    Dim dAnnualPremium As Double
    Dim dModalPremium As Double
    Dim ServiceTaxAnnual As Double
    Dim ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualWOPAmt As Double
    Dim bADBR_IP As Boolean
    Dim bABR_IP As Boolean
    Dim bWOP_IP As Boolean
    Dim bIBR_IP As Boolean
    Dim dADBRSA_IP As Double
    Dim dIBRSA_IP As Double
    Dim dABRSA_IP As Double
    Dim dWOPRSA_IP As Double
    Dim dPOWSA_IP As Double
    Dim dEBIof10_IP(30, 22) As String
    Dim dEBIof6_IP(30, 22) As String
    Dim dTempEBI_IP(30, 21) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP(2) As Double
    Dim dIRREBI6_IP(2) As Double
    Public bComplete As Boolean
    Dim sGender_IP As String
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
#End Region
    ''' <summary>
    ''' getPremium and PopulateUpfront return at once while this is False; Load keeps it False until
    ''' defaults are in place, so the change events raised while filling controls do no pricing.
    ''' </summary>
    Private LoadComplete As Boolean

    Dim strrptHeader As String

#Region "Variable Declation"
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim Pay_mode As Integer
    ''' <summary>
    ''' Set by getPremium to the sum assured times 0.085 when the first premium-term option is
    ''' selected, or times 0.067 otherwise; EBI_Generate uses it as the yearly income.
    ''' </summary>
    Dim BaseAnnual_Income As Double
    Dim dMinSA As Double
    Dim dMinAP As Double
    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iAge As Integer
    Dim iTerm As Integer

#Region "DBLMIN/INCREMENT Variable for ADBR,ABR,Power of Waiver"
    ''' <summary>
    ''' dMinADBRSA and dMaxADBRSA are declared without a type suffix issue; dTotalFirstPremium below
    ''' has no As clause and so is an Object.
    ''' </summary>
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
#End Region
#Region "Premium Variables"
    Dim dPureProtectPremium As Double
    Dim dADBRPremium As Double
    Dim dWOPRPremium As Double
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dServiceTaxVal As Double
    Dim dEduCessVal As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
#End Region

    ''' <summary>
    ''' Created when needed and set to Nothing afterwards by Load and CalcModalPremium; EBI_Generate
    ''' creates a new one for each policy year.
    ''' </summary>
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' One instance is reused, and each EBI_Generate call overwrites its fields.
    ''' </summary>
    Dim EbiInput As New TradInputParameter

#End Region ' Variable Declation

#Region "Form Load"

    ''' <summary>
    ''' Load order matters: LoadComplete goes False first so the SelectedIndex and Text assignments
    ''' below raise events whose getPremium calls return early; pricing runs once at the end, and
    ''' saved values are loaded last in edit mode.
    ''' </summary>
    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        ' When another product panel has already stored shared life-assured data, this panel
        ' copies and locks it instead of asking for it again.
        If Common.blnSetData = True Then
            UpdateLASection()
        End If
        ' Each assignment raises SelectedIndexChanged; the cmbPPTerm handler does not check
        ' LoadComplete, so it fills txtPayout and txtPolicyTerm even during load.
        cmbIncomeMode.SelectedIndex = 0
        cmbLifeCover.SelectedIndex = 0
        cmbIncomeMode.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPPTerm.SelectedIndex = 0

        objParameterToRead = New EBIParameters

        dMinSA = 100000
        ' Raises txtSA.TextChanged, whose getPremium call returns early because LoadComplete is
        ' still False.
        txtSA.Text = 100000
        iMinAge = 0
        iMaxAge = 60
        txtLumSum.Text = 100

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(Me.cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        dMinAP = 6000

        ' Calling the handler directly sets ECS city visibility and, for the base product,
        ' BaseProdPaymentMode for the default pay mode.
        Me.cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        objParameterToRead = Nothing
        LoadComplete = True
        ' First real pricing: runs only if LoadEXE is also True.
        getPremium()
        ' In edit mode the saved product values are loaded after getPremium, so they overwrite the
        ' freshly computed premium textboxes.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the base product, when paid Monthly-ECS, records its ECS city for the other
        ' products to copy.
        If Not Me.blnShowDeleteButton And Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = Me.cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the base product notifies the parent, which can then call UpdateMode on the other
        ' panels.
        If Not Me.blnShowDeleteButton Then
            Me.objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Repopulates the pay-mode list and maps the old index through SetPayModeIndex so the choice
    ''' survives the refill; when the base product is Monthly-ECS, the ECS city is forced to the
    ''' base product's city and locked.
    ''' </summary>
    Public Sub UpdateMode()
        Dim shtTemp As Short
        shtTemp = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, Me.blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(shtTemp)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            Me.cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            Me.cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Left empty: the policy term is set by cmbPPTerm_SelectedIndexChanged instead.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub


    ''' <summary>
    ''' Callers ignore the return value; the results are the class fields and textboxes it sets.
    ''' Example: rate 60 per 1000 (an assumed value), sum assured 300000 (cover level 5.9),
    ''' Half-Yearly: (60−5.9)/1000×300000 = 16230, ×1.026 = 16651.98 annual; /2 = 8325.99 modal; tax
    ''' 8325.99×0.01545 ≈ 128.64; total ≈ 8454.63, shown as 8326, 8326, 129 and 8455.
    ''' </summary>
    Private Function getPremium() As Double
        Dim p_NetRatePer1K As Double
        Dim annuityRate As Double
        Dim dblPPT As Double
        Dim dblCoverLevel As Double
        Dim lifeCover As Integer

        Dim objEbiParams As New EBIParameters

        p_NetRatePer1K = 0
        annuityRate = 0
        dblPPT = 0

        Dim dblSumAssured As Double
        Dim strPaymentMode As String
        Dim dblModalPremium As Double
        Dim dblAnnualPremium As Double
        Dim dblServiceTax As Double

        dblPPT = 0
        dblSumAssured = 0
        strPaymentMode = ""
        dblModalPremium = 0
        dblAnnualPremium = 0
        dblServiceTax = 0

        If LoadComplete = True And LoadEXE = True Then
            If cmbLifeCover.Text.Length > 0 Then

                'Sum Assured Factor based on Age and Pmnt Trm

                If cmbLifeCover.SelectedIndex = 0 Then
                    iMinAge = 0
                    iMaxAge = 60
                    If cmbPPTerm.SelectedIndex = 0 Then
                        lifeCover = 1
                    Else
                        lifeCover = 2
                    End If

                Else
                    iMinAge = 18
                    iMaxAge = 45
                    If cmbPPTerm.SelectedIndex = 0 Then
                        lifeCover = 4
                    Else
                        lifeCover = 5
                    End If

                End If

                ' The rate per 1000 of sum assured comes from the GIP_PremiumRate table, keyed by
                ' lifeCover and the current Age.
                p_NetRatePer1K = objEbiParams.getValueLookUp("GIP_PremiumRate", lifeCover, Age)
                dblCoverLevel = 0

                dblSumAssured = Integer.Parse(txtSA.Text)
                ' Bands include the lower bound and exclude the upper one: 199999 gets 0, 200000
                ' gets 4.4, and 1000000 and above get 8; this value is subtracted from the rate.
                If dblSumAssured >= 0 And dblSumAssured < 200000 Then
                    dblCoverLevel = 0
                ElseIf dblSumAssured >= 200000 And dblSumAssured < 300000 Then
                    dblCoverLevel = 4.4
                ElseIf dblSumAssured >= 300000 And dblSumAssured < 500000 Then
                    dblCoverLevel = 5.9
                ElseIf dblSumAssured >= 500000 And dblSumAssured < 1000000 Then
                    dblCoverLevel = 7.1
                ElseIf dblSumAssured >= 1000000 Then
                    dblCoverLevel = 8
                End If

                ' Any mode other than Yearly or Half-Yearly, including Monthly-ECS, takes the
                ' monthly branch: a 4.7% loading and 12 instalments.
                If cmbPODPaymentMode.Text = "Yearly" Then
                    annuityRate = 0
                    dblPPT = 1
                ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                    annuityRate = 0.026
                    dblPPT = 2
                Else
                    annuityRate = 0.047
                    dblPPT = 12
                End If


                dAnnualPremium = (((p_NetRatePer1K - dblCoverLevel) / 1000) * dblSumAssured) * (1 + annuityRate)
                ServiceTaxAnnual = dAnnualPremium * 0.01545
                dTotAnnualPremium = dAnnualPremium + ServiceTaxAnnual

                ' The modal premium is the loaded annual premium divided by the number of
                ' instalments, and its tax is computed separately, so the rounded textboxes do not
                ' have to add up to the annual figures.
                dModalPremium = dAnnualPremium / (dblPPT)
                ServiceTaxModal = dModalPremium * 0.01545
                dTotModalPremium = dModalPremium + ServiceTaxModal

                txtModalPrem.Text = Math.Round(dModalPremium)
                txtPremInst.Text = Math.Round(dModalPremium)
                txtServiceTax.Text = Math.Round(ServiceTaxModal)
                txtTotFirstPrem.Text = Math.Round(dTotModalPremium)
                If cmbPPTerm.SelectedIndex = 0 Then
                    ' Example: 300000 gives 25500 a year on the first term option and 20100 on the
                    ' other.
                    BaseAnnual_Income = dblSumAssured * 0.085
                Else
                    BaseAnnual_Income = dblSumAssured * 0.067
                End If
                txtRegularIncome.Text = Math.Round(BaseAnnual_Income)

            End If

        End If
    End Function

    ''' <summary>
    ''' Not bound by Handles in this class, so it runs only if wired elsewhere; upfront values are
    ''' refreshed only after load.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete = True And LoadEXE = True Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        getPremium()
    End Sub

    ''' <summary>
    ''' Only caches the age; it does not re-price.
    ''' </summary>
    Public Overrides Sub DateOfBirthChange()
        iAge = Me.Age
    End Sub

    ''' <summary>
    ''' Checks the entry age against the iMinAge/iMaxAge that getPremium last set, then builds
    ''' premium totals from the class premium fields it has just reset to zero, leaving through the
    ''' Exit_Function label.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim iPayMode As Integer
        Dim dAnnualPremium As Double = 0
        Dim dBaseAnnualPremium As Double
        Dim dRiderADBRPremium As Double
        Dim dRiderWOPRPremium As Double
        Dim dModalPremiumEntry As Double
        Dim dTotalModalPremium As Double
        Dim iMinHalfYPremium As Integer
        Dim iMinMonthlyPremium As Integer

        dBaseAnnualPremium = 0
        dModalPremiumEntry = 0
        dTotalModalPremium = 0
        dRiderADBRPremium = 0
        dRiderWOPRPremium = 0

        dPureProtectPremium = 0
        dADBRPremium = 0
        dWOPRPremium = 0
        dFinalPremium = 0


        objParameterToRead = New EBIParameters

        iAge = Me.Age

        ' Minimum half-yearly and monthly premiums come from element 0 of the named parameter
        ' arrays.
        iMinHalfYPremium = objParameterToRead.getValueForSArray("PPC_MinHalfYearlyPremium", 0)
        iMinMonthlyPremium = objParameterToRead.getValueForSArray("PPC_MinMonthlyPremium", 0)

        '// Basic Validation of Age
        '// If validation fails, returns False


        If iAge < iMinAge Or iAge > iMaxAge Then
            If bShowMessage = True Then
                MessageBox.Show("The minimum age at entry is " + iMinAge.ToString + " Years and the maximum age of entry " + iMaxAge.ToString + " Years", strProductName)
                CalcModalPremium = False
                GoTo Exit_Function
            End If
        End If

        '// If Rider ADB Premium is LESS than 30% of Total Premium, keep it
        '// If Rider ADB Premium is GREATER than 30% of Total Premium, drop it
        If (dRiderWOPRPremium + dRiderADBRPremium) < (dAnnualPremium * 0.3) Then
            dRiderADBRPremium = dRiderADBRPremium

        Else
            dRiderADBRPremium = 0
        End If

        dADBRPremium = Math.Round(dRiderADBRPremium, 0)

        dFinalPremium = dADBRPremium + dWOPRPremium + dPureProtectPremium
        ' Tax is 10% of the premiums and cess 3% of that tax, each rounded: 10000 gives 1000 tax
        ' and 30 cess.
        dServiceTax = Math.Round((dPureProtectPremium) * 0.1 + (dADBRPremium + dWOPRPremium) * 0.1)
        dEduCess = Math.Round(0.03 * dServiceTax)

        dServiceTaxVal = Math.Round((dPureProtectPremium) * 0.1)
        dEduCessVal = Math.Round(0.03 * dServiceTaxVal)


        dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
        dTotalPremiumXRT = dFinalPremium + dServiceTax + dEduCess
        ' btnGenerateEBI_Click sets Combo to False, so the minimum-premium check applies to a
        ' stand-alone quote.
        If Combo = False Then
            ' Pay mode 2 is compared with the half-yearly minimum and 12 with the monthly minimum,
            ' using premium plus base tax and cess.
            If (iPayMode = 2 And Math.Round(dAnnualPremium + dServiceTaxVal + dEduCessVal) < iMinHalfYPremium) Or (iPayMode = 12 And Math.Round(dAnnualPremium + dServiceTaxVal + dEduCessVal) < iMinMonthlyPremium) Then
                If bShowMessage = True Then
                    If iPayMode = 2 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " + iMinHalfYPremium.ToString + " for half-yearly.Please ReEnter the Sum Assured.", strProductName)
                    ElseIf iPayMode = 12 Then
                        MessageBox.Show("The base premium has to be greater than Rs. " + iMinMonthlyPremium.ToString + " per month.Please ReEnter the Sum Assured.", strProductName)
                    End If
                End If
                CalcModalPremium = False
                GoTo Exit_Function
            End If
        End If
        objParameterToRead = Nothing


Exit_Function:
    End Function

    ''' <summary>
    ''' Returns True for any textbox.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        ValidateSA = True
    End Function

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub SumAssured_Changed()

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' Only Monthly-ECS shows the ECS city picker, defaulting to the first city when none is
        ' selected.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Me.lblPODECSCity.Visible = True
            Me.cmbPODECSCity.Visible = True
            If Me.cmbPODECSCity.SelectedIndex = -1 Then
                Me.cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            Me.lblPODECSCity.Visible = False
            Me.cmbPODECSCity.Visible = False
        End If

        ' The base product publishes its pay mode so the other panels can match it in UpdateMode.
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        getPremium()

    End Sub

    ''' <summary>
    ''' Stops at the first failing check with a message and returns False. A True result from the
    ''' parent's ValidateBasicInput is treated as a failure here.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If Me.objFrmProduct.ValidateBasicInput = True Then
            ValidateInputData = False
            Exit Function
        End If

        ' The empty checks come before the branches that run Double.Parse on the same text.
        If txtSA.Text = "" Then
            MessageBox.Show("Please Enter Sum Assuresd ", strProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            ValidateInputData = False
            Exit Function

        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", strProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            ValidateInputData = False
            Exit Function
        ElseIf txtLumSum.Text = "" Then
            MessageBox.Show("Please Enter Lump Sum percentage", strProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            ValidateInputData = False
            Exit Function

        ElseIf Double.Parse(txtSA.Text) > 5000000 And cmbLifeCover.Text = "B" Then
            MessageBox.Show("Maximum Sum Assured for Life Cover B is Rs. 50,00,000 ", strProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            ValidateInputData = False
            Exit Function

        ElseIf (Age < 0) And (cmbLifeCover.Text = "A") Then
            MessageBox.Show("Minimum Age for Life Cover A is 0 ", strProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        ElseIf (Age > 60) And (cmbLifeCover.Text = "A") Then
            MessageBox.Show("Maximum Age for Life Cover A is 60", strProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function

        ElseIf (Age < 18) And (cmbLifeCover.Text = "B") Then
            MessageBox.Show("Minimum Age for Life Cover B is 18", strProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        ElseIf (Age > 45) And (cmbLifeCover.Text = "B") Then
            MessageBox.Show("Maximum Age for Life Cover B is 45", strProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        ElseIf Double.Parse(txtSA.Text) < 100000 Then
            MessageBox.Show("Sum Assured Should be greater than or equal to Rs. 1,00,000", strProductName, MessageBoxButtons.OK)
            txtSA.Focus()
            txtSA.Text = 100000
            ValidateInputData = False
            Exit Function
        ElseIf Double.Parse(txtLumSum.Text) > 100 Or Double.Parse(txtLumSum.Text) < 0 Then
            MessageBox.Show("Lump Sum percentage must be between 0 to 100", strProductName, MessageBoxButtons.OK)
            txtLumSum.Focus()
            ValidateInputData = False
            Exit Function
        ElseIf ((Double.Parse(Me.txtSA.Text) Mod 1000) > 0) Then
            MessageBox.Show("Sum Assured must be in multiple of 1000", strProductName)
            Me.txtSA.Focus()
            Exit Function
        Else
            ValidateInputData = True
        End If
    End Function

    Private Sub EDRiders()

    End Sub

#Region "txtBox Control"
    ''' <summary>
    ''' Bound to txtModalPrem.Validated, not to the sum assured box; the upfront refresh and pricing
    ''' run only after load.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPrem.Validated
        SumAssured_Changed()
        PopulateUpfront()
        getPremium()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPrem.KeyPress, txtRegularIncome.KeyPress
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(iKeyAscii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPrem.TextChanged
        ' Empty text becomes "0", which raises TextChanged once more with non-empty text, so the
        ' assignment does not repeat.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

#End Region

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Flow: validate, let ShowPopUp divert to the combo pop-up, otherwise fill the GIP table
        ' with EBI_Generate and render it with CReport("GIP").
        Combo = False
        If ValidateInputData() = False Then
            Exit Sub
        End If
        If ShowPopUp() = True Then
            Me.objFrmProduct.ComboShowPopUpFocus()
        Else
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("GIP")
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Passes the product name, the total first premium as an integer (CInt rounds the text) and
    ''' the income mode to the combo list.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, CInt(txtTotFirstPrem.Text), cmbIncomeMode.Text, CInt(txtTotFirstPrem.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtTotFirstPrem.Text), cmbIncomeMode.Text, CInt(txtTotFirstPrem.Text))
        End If
    End Sub
#Region "EBI"
    ''' <summary>
    ''' Builds one TraditionalOutputParameters per policy year, then replaces the contents of the
    ''' GIP table with one row per year. It needs getPremium's dAnnualPremium and BaseAnnual_Income,
    ''' and txtPolicyTerm, txtPayout, cmbPPTerm and txtLumSum must hold integers.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim STD As TraditionalOutputParameters()
        Dim intPremiumTerm As Integer = 0
        Dim intMaxPremiumTerm As Integer = 0
        Dim intPolicyTerm As Integer = 0

        Dim dblEstRegularAddition6 As Double
        Dim dblEstRegularAddition8 As Double
        Dim dblEstRegularAddition10 As Double
        Dim dblAddsEstBonuses6 As Double
        Dim dblAddsEstBonuses8 As Double
        Dim dblAddsEstBonuses10 As Double
        Dim dblEstRegularAddition6perANN As Double
        Dim dblEstRegularAddition8perANN As Double
        Dim dblTotAddsEstBonuses6 As Double
        Dim dblTotAddsEstBonuses8 As Double
        Dim dblEstMaturityPayoutDuring6 As Double
        Dim dblEstMaturityPayoutDuring8 As Double
        Dim dblEstMaturityPayoutDuring6Lumpsum As Double
        Dim dblEstMaturityPayoutDuring8Lumpsum As Double
        Dim dblEstMaturityPayout10 As Double
        Dim dblEstMaturityPayout6 As Double
        Dim dblEstMaturityPayout8 As Double
        Dim dblTotalEstMaturityPayout6 As Double
        Dim dblTotalEstMaturityPayout8 As Double
        Dim dblAnnuityFactor6 As Double
        Dim dblAnnuityFactor8 As Double
        Dim dblANNInterestRate6 As Double
        Dim dblANNInterestRate8 As Double
        Dim dblANNInterestRate10 As Double
        Dim dblNGSVPayable6RegularAdditions As Double
        Dim dblNGSVPayable8RegularAdditions As Double
        Dim dblNGSVPayable10RegularAdditions As Double
        Dim dblTotalNGSVPayable6 As Double
        Dim dblTotalNGSVPayable8 As Double
        Dim dblTempNGSV6 As Double
        Dim dblTempNGSV8 As Double
        Dim dblPayoutPeriod As Double
        Dim dblAnnuityFactor10 As Double

        intPolicyTerm = 0
        intPolicyTerm = Integer.Parse(txtPolicyTerm.Text)
        ' ReDim with the term gives term+1 elements (indices 0 to term); the loop fills indices 0
        ' to term−1.
        ReDim STD(intPolicyTerm) 'Basic Trad Output Parameters


        dblEstRegularAddition6 = 0
        dblEstMaturityPayoutDuring6 = 0

        ' Starting values only; the loop replaces dblANNInterestRate6 and 8 with table values each
        ' year.
        dblANNInterestRate6 = 0.086
        dblANNInterestRate8 = 0.086
        dblANNInterestRate10 = 0.088

        ' getPremium runs here so the illustration uses the current inputs and not stale fields.
        InsertProdToCombo()
        getPremium()

        EbiInput.Age = CInt(Me.Age)

        EbiInput.AnnualPremium = dAnnualPremium
        dblNGSVPayable6RegularAdditions = 0
        dblNGSVPayable8RegularAdditions = 0
        dblNGSVPayable10RegularAdditions = 0

        Dim intPPT As Integer = 0
        Dim intPCT As Integer = 0 'Premium ceasing term
        Dim dblRemaningPremiums As Double = 0

        Dim intV1 As Double = 0
        Dim intV2 As Double = 0
        Dim dblRemaningPremiums1 As Double = 0
        Dim dblRemaningPremiums2 As Double = 0
        Dim dblRemaningPremiums3 As Double = 0
        Dim dblRemaningPremiums4 As Double = 0

        Dim intPTO As Integer = 0
        Dim dblAddsEstBonus1 As Double = 0
        Dim dblAddsEstBonus2 As Double = 0
        Dim NAI As Double = 0
        Dim NAI1 As Double = 0
        Dim GANAI As Double = 0
        Dim GANAI1 As Double = 0
        Dim dblAnnuityFactor As Double = 0
        Dim dblAnnuityFactor1 As Double = 0
        Dim dblVestingAge As Double = 0
        EbiInput.PayoutTerm = Integer.Parse(txtPayout.Text)
        ' Annuity-due factor at 12% over the payout term: 1 + (1 − 1.12^−(n−1))/0.12. For n = 15:
        ' 1.12^−14 ≈ 0.2046, (1 − 0.2046)/0.12 ≈ 6.628, so about 7.628; at 8% the same n gives
        ' about 9.244.
        dblAnnuityFactor6 = ((1 - (1.12 ^ (-1 * (Integer.Parse(EbiInput.PayoutTerm) - 1)))) / (0.12000000000000001)) + 1
        dblAnnuityFactor8 = (((1 - (1.08) ^ (-1 * (Integer.Parse(EbiInput.PayoutTerm) - 1))) / (0.08)) + 1)
        ' Keeps two decimals by cutting the text after the decimal point instead of rounding, so
        ' 9.2442 becomes 9.24 and 7.628 becomes 7.62.
        dblAnnuityFactor8 = Double.Parse(dblAnnuityFactor8.ToString.Substring(0, dblAnnuityFactor8.ToString.IndexOf(".") + 3))
        dblAnnuityFactor6 = Double.Parse(dblAnnuityFactor6.ToString.Substring(0, dblAnnuityFactor6.ToString.IndexOf(".") + 3))
        EbiInput.DeathBenefit = Double.Parse(txtSA.Text)


        EbiInput.PremiumPaymentTerm = Integer.Parse(cmbPPTerm.Text)
        EbiInput.Term = Integer.Parse(txtPolicyTerm.Text)
        EbiInput.LifeCoverOption = cmbLifeCover.Text
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        ' This local dTotalPremiumWOXRT hides the class field of the same name, so the running
        ' total of premiums starts at 0 for each call.
        Dim dTotalPremiumWOXRT As Double
        Dim dblTotalPremiumReduced As Double
        Dim PremiumReduced As Double
        For i = 1 To EbiInput.Term
            STD(i - 1) = New TraditionalOutputParameters
            STD(i - 1).Year = i
            STD(i - 1).Age = EbiInput.Age + (i - 1)

            'Annual premium
            If i <= EbiInput.PremiumPaymentTerm Then
                STD(i - 1).AnnualPremium = dAnnualPremium
                dTotalPremiumWOXRT += dAnnualPremium
            Else
                STD(i - 1).AnnualPremium = 0
            End If

            'death Benefit
            STD(i - 1).DeathBenefit = Double.Parse(txtSA.Text)


            'Est regular Addition 6
            If i > EbiInput.PremiumPaymentTerm Then
                STD(i - 1).EstRegularAdditions6 = Double.Parse(BaseAnnual_Income)
            Else
                STD(i - 1).EstRegularAdditions6 = 0.0
            End If

            'Additions estd bonuses1
            If cmbPPTerm.SelectedIndex = 0 Then
                dblAddsEstBonuses6 = 0.019
                dblAddsEstBonuses8 = 0.105
            Else
                dblAddsEstBonuses6 = 0.02
                dblAddsEstBonuses8 = 0.11

            End If

            ' Example: income 25500 gives bonuses of 484.5 and 2677.5 a year; after a term of 7,
            ' AdditionsEstimatedBonuses1 = 484.5×6 = 2907 and AdditionsEstimatedBonuses2 = 16065.
            dblAddsEstBonus1 = Double.Parse(BaseAnnual_Income) * dblAddsEstBonuses6
            dblAddsEstBonus2 = Double.Parse(BaseAnnual_Income) * dblAddsEstBonuses8
            If i > EbiInput.PremiumPaymentTerm Then
                STD(i - 1).AdditionsEstimatedBonuses1 = dblAddsEstBonus1 * (EbiInput.PremiumPaymentTerm - 1)
            Else
                STD(i - 1).AdditionsEstimatedBonuses1 = 0.0
            End If

            'Additions estd bonuses2
            If i > EbiInput.PremiumPaymentTerm Then
                STD(i - 1).AdditionsEstimatedBonuses2 = dblAddsEstBonus2 * (EbiInput.PremiumPaymentTerm - 1)
            Else
                STD(i - 1).AdditionsEstimatedBonuses2 = 0.0
            End If

            ' Splits each post-term payout between an annuity part, (income + bonus) × (1 − lump%)
            ' × factor, and a lump-sum part, lump% × (income + bonus). Example: lump 40%, bonus
            ' 2907, income 25500, factor 9.24 gives 28407×0.6×9.24 ≈ 157488. These values are
            ' overwritten every year, so the last year's values are the ones saved.
            If i > EbiInput.PremiumPaymentTerm Then
                PremiumReduced = (((STD(i - 1).AdditionsEstimatedBonuses1) + Double.Parse(BaseAnnual_Income)) * (1 - (Integer.Parse(txtLumSum.Text) / 100))) * dblAnnuityFactor8
                dblRemaningPremiums1 = (((STD(i - 1).AdditionsEstimatedBonuses2) + Double.Parse(BaseAnnual_Income)) * (1 - (Integer.Parse(txtLumSum.Text) / 100))) * dblAnnuityFactor6
                dblRemaningPremiums3 = (Integer.Parse(txtLumSum.Text) / 100) * ((STD(i - 1).AdditionsEstimatedBonuses1) + Double.Parse(BaseAnnual_Income))
                dblRemaningPremiums4 = (Integer.Parse(txtLumSum.Text) / 100) * ((STD(i - 1).AdditionsEstimatedBonuses2) + Double.Parse(BaseAnnual_Income))
            Else
                PremiumReduced = 0
                dblRemaningPremiums1 = 0
                dblRemaningPremiums3 = 0
                dblRemaningPremiums4 = 0
            End If

            ' Guaranteed additions per year are the regular income plus the accumulated bonus, 0
            ' during the premium term.
            STD(i - 1).GASurrenderValue1 = (STD(i - 1).EstRegularAdditions6) + (STD(i - 1).AdditionsEstimatedBonuses1)

            STD(i - 1).GASurrenderValue2 = (STD(i - 1).EstRegularAdditions6) + STD(i - 1).AdditionsEstimatedBonuses2

            If i > EbiInput.PremiumPaymentTerm Then
                ' Total paid out so far: (income + bonus) × years since the premium term ended, so
                ' year 10 with a term of 7 counts 3 payouts.
                intV1 = ((Double.Parse(BaseAnnual_Income) + STD(i - 1).AdditionsEstimatedBonuses1) * (i - EbiInput.PremiumPaymentTerm))
                intV2 = ((Double.Parse(BaseAnnual_Income) + STD(i - 1).AdditionsEstimatedBonuses2) * (i - EbiInput.PremiumPaymentTerm))
            Else
                intV1 = 0
                intV2 = 0

            End If

            ' Guaranteed surrender value is 35% of premiums paid, excluding the first year's,
            ' minus payouts so far, floored at 0. Example: premium 16652 for 7 years gives (116564
            ' − 16652)×0.35 ≈ 34969; in year 8 a payout of 41565 brings it to 0. The first uses
            ' the payouts built on AdditionsEstimatedBonuses2 and the second those built on
            ' AdditionsEstimatedBonuses1.
            STD(i - 1).GuaranteedSurrenderValue1 = Math.Max(0.35 * (dTotalPremiumWOXRT - STD(0).AnnualPremium) - intV2, 0)
            STD(i - 1).GuaranteedSurrenderValue2 = Math.Max(0.35 * (dTotalPremiumWOXRT - STD(0).AnnualPremium) - intV1, 0)

            ' Setting the yearly bonus step to 0 after the premium term stops NAI and NAI1 from
            ' growing.
            If i > EbiInput.PremiumPaymentTerm Then
                dblAddsEstBonus1 = 0.0
                dblAddsEstBonus2 = 0.0
            End If

            ' NAI1 and NAI start at the base income in year 1 and then carry forward through
            ' GANAI1 and GANAI, adding one bonus step a year: 25500, 25984.5, ... up to 28407 by
            ' year 7 at 484.5 a step.
            If i = 1 Then
                NAI1 = Double.Parse(BaseAnnual_Income)
                NAI = Double.Parse(BaseAnnual_Income)
            Else
                NAI1 = GANAI1 + dblAddsEstBonus1
                NAI = GANAI + dblAddsEstBonus2
            End If
            GANAI1 = NAI1
            GANAI = NAI
            ' Scaled by min(i, term)/term, so year 3 of a 7-year term uses 3/7 of NAI1 and every
            ' year from 7 on uses all of it.
            dblAnnuityFactor = NAI1 * Math.Min(i, EbiInput.PremiumPaymentTerm) / EbiInput.PremiumPaymentTerm
            dblAnnuityFactor1 = NAI * Math.Min(i, EbiInput.PremiumPaymentTerm) / EbiInput.PremiumPaymentTerm

            objParameterToRead = New EBIParameters
            ' Per-year factors come from row i+1, columns 11 and 19, of the NGSV table chosen by
            ' the premium-term option.
            If cmbPPTerm.SelectedIndex = 0 Then
                dblANNInterestRate8 = objParameterToRead.getValueForDArray("GIP_NGSV_7Pay", i + 1, 11)
                dblANNInterestRate6 = objParameterToRead.getValueForDArray("GIP_NGSV_7Pay", i + 1, 19)
            Else
                dblANNInterestRate8 = objParameterToRead.getValueForDArray("GIP_NGSV_10Pay", i + 1, 11)
                dblANNInterestRate6 = objParameterToRead.getValueForDArray("GIP_NGSV_10Pay", i + 1, 19)

            End If
            dblTotalNGSVPayable6 = dblAnnuityFactor * dblANNInterestRate8
            dblTotalNGSVPayable8 = dblAnnuityFactor1 * dblANNInterestRate6
            ' Year 1 always shows 0 non-guaranteed surrender value; later years show the scaled
            ' income times the table factor.
            If i = 1 Then
                STD(i - 1).NonGuaranteedSurrenderValue1 = 0
                STD(i - 1).NonGuaranteedSurrenderValue2 = 0
            Else
                STD(i - 1).NonGuaranteedSurrenderValue1 = dblTotalNGSVPayable6

                STD(i - 1).NonGuaranteedSurrenderValue2 = dblTotalNGSVPayable8

            End If
        Next i

        ' After rounding to four places, the string cut below drops the fraction, so 157488.48
        ' becomes 157488; text without a decimal point is kept as is.
        PremiumReduced = Math.Round(PremiumReduced, 4)
        dblRemaningPremiums1 = Math.Round(dblRemaningPremiums1, 4)
        dblRemaningPremiums3 = Math.Round(dblRemaningPremiums3, 4)
        dblRemaningPremiums4 = Math.Round(dblRemaningPremiums4, 4)

        If PremiumReduced.ToString.IndexOf(".") > 0 Then
            PremiumReduced = Double.Parse(PremiumReduced.ToString.Substring(0, PremiumReduced.ToString.IndexOf(".")))
        End If

        If dblRemaningPremiums1.ToString.IndexOf(".") > 0 Then
            dblRemaningPremiums1 = Double.Parse(dblRemaningPremiums1.ToString.Substring(0, dblRemaningPremiums1.ToString.IndexOf(".")))
        End If

        If dblRemaningPremiums3.ToString.IndexOf(".") > 0 Then
            dblRemaningPremiums3 = Double.Parse(dblRemaningPremiums3.ToString.Substring(0, dblRemaningPremiums3.ToString.IndexOf(".")))
        End If

        If dblRemaningPremiums4.ToString.IndexOf(".") > 0 Then
            dblRemaningPremiums4 = Double.Parse(dblRemaningPremiums4.ToString.Substring(0, dblRemaningPremiums4.ToString.IndexOf(".")))
        End If
        ' The GIP table holds one illustration at a time, so earlier rows are deleted before the
        ' new years are inserted.
        strSQL(0) = "Delete * from GIP"
        objDB.ExecuteNonSql(strSQL)


        For i = 1 To EbiInput.Term
            strSQL(0) = "Insert into GIP "
            ' Values are positional and must follow the GIP column order; each is written as a
            ' quoted literal, and only the name and gender pass through SqlText.
            strSQL(0) = strSQL(0) & " values(" & i & ",'" & SqlText(FirstName) & " " & SqlText(LastName) & "','" & EbiInput.Age & "','" & Convert.ToDateTime(DateOfBirth).ToString("dd-MMM-yyyy") & "','" & EbiInput.Term & "','" & SqlText(Gender) & "',"

            strSQL(0) = strSQL(0) & "'" & EbiInput.LifeCoverOption & "','" & EbiInput.DeathBenefit & "','" & BaseAnnual_Income & "','" & cmbIncomeMode.Text & "',"

            strSQL(0) = strSQL(0) & "'" & EbiInput.PayoutTerm & "','" & ServiceTaxModal & "','" & ServiceTaxAnnual & "',"


            strSQL(0) = strSQL(0) & "'" & strProductCode & "','" & StrProductName & "','" & STD(i - 1).Age & "','" & STD(i - 1).AnnualPremium & "','" & dTotAnnualPremium & "',"


            strSQL(0) = strSQL(0) & "'" & EbiInput.DeathBenefit & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.PremiumPaymentFrequencyDesc & "','" & txtModalPrem.Text & "','" & STD(i - 1).EstRegularAdditions6 & "','" & STD(i - 1).AdditionsEstimatedBonuses1 & "','" & STD(i - 1).AdditionsEstimatedBonuses2 & "',"

            strSQL(0) = strSQL(0) & "'" & STD(i - 1).GASurrenderValue1 & "','" & STD(i - 1).GASurrenderValue2 & "','" & STD(i - 1).NonGuaranteedSurrenderValue1 & "','" & STD(i - 1).NonGuaranteedSurrenderValue2 & "','" & STD(i - 1).GuaranteedSurrenderValue1 & "','" & STD(i - 1).GuaranteedSurrenderValue2 & "','" & PremiumReduced & "','" & dblRemaningPremiums1 & "','" & dblRemaningPremiums3 & "','" & dblRemaningPremiums4 & "','" & Integer.Parse(txtLumSum.Text) & "')"

            objDB.ExecuteNonSql(strSQL)

        Next i

    End Sub

#End Region


#Region "Data Read Write"

    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, storing Boolean flags as the
    ''' strings "true"/"false" and proofs marked "Not Submitted" as "false"; AcceptChanges then
    ''' marks the applicant edits as unchanged.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = Me.AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = Me.AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Me.Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = Me.IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = Me.FindProofCode(Me.IncomeProof).ToString
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(Me.AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = Me.AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = Me.FindProofCode(Me.AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(Me.IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = Me.IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = Me.FindProofCode(Me.IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(Me.IsSignedBI = True, "true", "false")

        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = Me.MicrCode

        dt.Tables("applicant").Rows(0).Item("pinCode") = Me.PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(Me.IsHtWtSubmitted = True, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(Me.IsNomPropAppointee = True, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Me.Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = Me.FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = Me.LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = Me.DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Me.Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Me.Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = Me.MaritalStatus
        dt.Tables("applicant").AcceptChanges()
    End Sub


    ''' <summary>
    ''' ProductID 0 overwrites the first existing products row; any other ID appends a new row with
    ''' that products_Id and Application_Id 0. Every premium column here is filled from the rounded
    ''' premium textboxes, and productFPD picks the XRT or WOXRT total depending on the age-proof
    ''' type.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = Me.strProductCode
            dt.Tables("products").Rows(0).Item("productName") = Me.StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = Me.strPrductsubname
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Me.death_Benifit
            dt.Tables("products").Rows(0).Item("basePremium") = ExcelRound(Me.txtPremInst.Text)
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = Me.PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = Me.TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("payOutTerm") = Me.txtPayout.Text
            dt.Tables("products").Rows(0).Item("productTerm") = Me.txtPolicyTerm.Text
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = ExcelRound(Me.txtTotFirstPrem.Text)
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, ExcelRound(Me.dTotalFirstPremXRT), ExcelRound(Me.dTotalFirstPremWOXRT))
        Else
            Dim productRow As DataRow
            productRow = dt.Tables("products").NewRow
            productRow.Item("Application_Id") = 0
            productRow.Item("products_Id") = ProductID
            productRow.Item("productCode") = Me.strProductCode
            productRow.Item("productName") = Me.StrProductName
            productRow.Item("productSubName") = Me.StrProductName
            productRow.Item("basePlanSumAssured") = Me.death_Benifit
            productRow.Item("basePremium") = ExcelRound(Me.txtPremInst.Text)
            productRow.Item("totalPremiumWOXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            productRow.Item("totalPremiumXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            productRow.Item("modeOfPaymentFPD") = Me.PayModeFPD
            productRow.Item("totalFirstPremiumWOXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            productRow.Item("totalFirstPremiumXRT") = ExcelRound(Me.txtTotFirstPrem.Text)
            productRow.Item("collectedProductFPD") = Me.TotalFPD
            productRow.Item("comboSeqNo") = ComboSeqNo
            productRow.Item("payOutTerm") = Me.txtPayout.Text
            productRow.Item("productTerm") = Me.txtPolicyTerm.Text

            productRow.Item("productVestingAge") = ""
            productRow.Item("modalPremium") = ExcelRound(Me.txtTotFirstPrem.Text)
            productRow.Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, ExcelRound(Me.dTotalFirstPremXRT), ExcelRound(Me.dTotalFirstPremWOXRT))
            dt.Tables("products").Rows.Add(productRow)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Loads the saved product details for one application number; if several rows match, each
    ''' overwrites the controls in turn and the last one wins. The Finally block closes the reader,
    ''' disposes the command and closes the connection even when reading fails.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim myConn As New System.Data.OleDb.OleDbConnection
        Dim myComm As New System.Data.OleDb.OleDbCommand
        myConn.ConnectionString = ConnectionString
        myConn.Open()
        Dim myReader As OleDbDataReader = Nothing
        Try
        myComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' The ? placeholder is filled by position; a Nothing number is sent as an empty string.
        myComm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))

        myComm.Connection = myConn
        myReader = myComm.ExecuteReader
        Do While myReader.Read
            ' CHILDAGEATMATURITY holds the payout term and CHILDAGEATENTRY the regular income, the
            ' same column reuse InsertApplicantData writes.
            txtPayout.Text = CStr(myReader("CHILDAGEATMATURITY"))
            Me.cmbIncomeMode.SelectedIndex = Common.GetComboText(myReader("T_BENEFITILLUSTRATION").ToString, Me.cmbIncomeMode)
            Me.txtPolicyTerm.Text = myReader("PRODUCTTERM")
            Me.txtModalPrem.Text = myReader("MODALPREMIUM")
            Me.txtRegularIncome.Text = myReader("CHILDAGEATENTRY")
            Me.txtPremInst.Text = myReader("T_PREMIUM_INSTALLMENT")
            Me.txtTotFirstPrem.Text = myReader("TOTAL_FIRST_PREMIUM")
            ' The shown service tax is the stored tax plus the stored cess.
            Me.txtServiceTax.Text = myReader("SERVICETAX") + myReader("EDUCESS")
            Me.AppNo = myReader("APPLICATION_FORM_NO")
            Me.cmbLAAddressProof.SelectedIndex = Common.GetComboText(myReader("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            Me.cmbLAIdentityProof.SelectedIndex = Common.GetComboText(myReader("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            Me.cmbLAIncomeProof.SelectedIndex = Common.GetComboText(myReader("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)
            Me.MicrCode = myReader("MICR_CODE")
            Me.PinCode = myReader("PIN_CODE")
            Me.TotalFPD = myReader("COLLECTEDPRODUCTFPD")
            Me.cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(myReader("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            Me.IsSignedBI = IIf(myReader("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(myReader("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(myReader("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            myComm.Dispose()
            myConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds up to four statements in strInsertDataSQL (customer insert, product insert, customer
    ''' decision update, product decision update) and runs them in one ExecuteNonSql call, then
    ''' inserts this product's rule decisions and a total-first-premium row for PQS. Decisions come
    ''' from dsQPE for QPE or from the XML file at strFilePath for PQS.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        If QPEorPQS = "PQS" Then

            ' Only the first product of an application clears earlier PQS rows, so later products
            ' add to the same application.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(Me.AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(Me.AppNo) & "'"
                'Delete the BRE details of this proposer only.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & Me.AppNo.Length & ")='" & SqlText(Me.AppNo) & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Me.Staff = True Then
                ' QPE rows use the fixed form number 1 (and application number "APP1") instead of
                ' the entered one.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & SqlText(Me.FirstName) & "','" & SqlText(Me.LastName) & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Me.Gender) & "'," & Me.Age & ",'" & SqlText(Me.AgeProof) & "','" & SqlText(Me.MaritalStatus) & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & SqlText(Me.FirstName) & "','" & SqlText(Me.LastName) & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Me.Gender) & "'," & Me.Age & ",'" & SqlText(Me.AgeProof) & "','" & SqlText(Me.MaritalStatus) & "','No')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Me.Staff = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & SqlText(Me.AppNo) & "','" & Date.Today & "','" & SqlText(Me.FirstName) & "','" & SqlText(Me.LastName) & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Me.Gender) & "'," & Me.Age & ",'" & SqlText(Me.AgeProof) & "','" & SqlText(Me.MaritalStatus) & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & SqlText(Me.AppNo) & "','" & Date.Today & "','" & SqlText(Me.FirstName) & "','" & SqlText(Me.LastName) & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Me.Gender) & "'," & Me.Age & ",'" & SqlText(Me.AgeProof) & "','" & SqlText(Me.MaritalStatus) & "','No')"
                End If
            Else
                ' Later products do not insert the customer row again; the empty slot is still
                ' passed in the batch.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then

            ' Columns are reused: CHILDAGEATENTRY gets the regular income, CHILDAGEATMATURITY the
            ' payout term, T_COVERAGETERM the premium term and T_COVERAGETILLAGE age plus policy
            ' term. SERVICETAX is 1.5% of the modal premium and EDUCESS 3% of that: 8326 gives
            ' 124.89 and about 3.75.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,ECSCITY_UI,MODEOFPAYMENT,PRODUCTTYPE,T_BENEFITILLUSTRATION,CHILDAGEATENTRY,CHILDAGEATMATURITY,T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE,SALESCHANNEL,RGFTerm) values('" & 1 & "','" & cmbPODECSCity.Text & "','" & cmbPODPaymentMode.Text & "','" & cmbLifeCover.Text & "','" & cmbIncomeMode.Text & "'," & txtRegularIncome.Text & "," & Double.Parse(txtPayout.Text) & "," & Double.Parse(txtSA.Text) & "," & cmbPPTerm.Text & "," & Convert.ToInt64(Me.Age) + Convert.ToInt64(txtPolicyTerm.Text) & "," & Double.Parse(txtPremInst.Text) & "," & Double.Parse(txtPremInst.Text) & "," & Double.Parse((Double.Parse(txtModalPrem.Text) * 0.015)) & "," & Double.Parse((Double.Parse(txtModalPrem.Text) * 0.015 * 0.03)) & "," & ProdSeq & ",'APP" & 1 & "','" & Me.strProductCode & "','" & StrProductName & "'," & txtPolicyTerm.Text & "," & txtModalPrem.Text & "," & txtTotFirstPrem.Text & "," & Double.Parse(txtSA.Text) & ",'" & "No" & "',0"


        ElseIf QPEorPQS = "PQS" Then

            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,ECSCITY_UI,MODEOFPAYMENT,PRODUCTTYPE,T_BENEFITILLUSTRATION,CHILDAGEATENTRY,CHILDAGEATMATURITY,T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT, SERVICETAX,EDUCESS,PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL,RGFTerm) values(1,'" & SqlText(Me.AppNo) & "','" & cmbPODECSCity.Text & "','" & cmbPODPaymentMode.Text & "','" & cmbLifeCover.Text & "','" & cmbIncomeMode.Text & "'," & txtRegularIncome.Text & "," & Double.Parse(txtPayout.Text) & "," & Double.Parse(txtSA.Text) & "," & cmbPPTerm.Text & "," & Convert.ToInt64(Me.Age) + Convert.ToInt64(txtPolicyTerm.Text) & "," & Double.Parse(txtPremInst.Text) & "," & Double.Parse(txtPremInst.Text) & "," & Double.Parse((Double.Parse(txtModalPrem.Text) * 0.015)) & "," & Double.Parse((Double.Parse(txtModalPrem.Text) * 0.015 * 0.03)) & "," & ProdSeq & ",'" & SqlText(Me.AppNo) & "','" & Me.strProductCode & "','" & StrProductName & "'," & txtPolicyTerm.Text & "," & txtModalPrem.Text & "," & txtTotFirstPrem.Text & "," & Double.Parse(txtSA.Text) & ",'" & "No" & "',0"
        End If


        ' The appended values must follow the column list: five 'False' values for the
        ' annuity-option columns, the cover option into FREQUENCYOFPENSION, 0 into SPOUSE_AGE,
        ' then the PQS-only proof columns, and ' ' and 0 for SALESCHANNEL and RGFTerm.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & False & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & False & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & False & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & False & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & False & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbLifeCover.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        If QPEorPQS = "PQS" Then

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee = True, ",'Submitted'", ",'Not Submitted'")
            ' Written without quotes, so TotalFPD must be numeric text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "'"

        End If
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",' '"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        Dim IntJ As Integer
        Dim DSMDIXMLRead As DataSet
        DSMDIXMLRead = New DataSet

        ' PQS reads the decision XML with DTD processing prohibited and no resolver, so the file
        ' is read without fetching outside entities.
        If QPEorPQS = "QPE" Then
            DSMDIXMLRead = dsQPE
        Else
            Dim temp As System.Data.XmlReadMode
            Dim xmlSettings As New System.Xml.XmlReaderSettings
            xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            xmlSettings.XmlResolver = Nothing
            Using xmlRead As System.Xml.XmlReader = System.Xml.XmlReader.Create(strFilePath, xmlSettings)
                temp = DSMDIXMLRead.ReadXml(xmlRead)
            End Using
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision is taken from row 0 of finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(DSMDIXMLRead.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & SqlText(DSMDIXMLRead.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlText(DSMDIXMLRead.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & SqlText(DSMDIXMLRead.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(Me.AppNo) & "'"

        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' ProdSeq starts at 1 and the decision rows at 0, so product 1 reads row 0; the BRE
            ' application number also replaces APPLICATION_NUMBER for this product.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & SqlText(DSMDIXMLRead.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & SqlText(DSMDIXMLRead.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlText(DSMDIXMLRead.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & SqlText(DSMDIXMLRead.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlText(DSMDIXMLRead.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(Me.AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strBREDetails(1) As String

        For IntJ = 0 To DSMDIXMLRead.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                ' Only rule rows whose products_Id equals ProdSeq−1 are inserted; for other rows
                ' an empty statement is still passed to ExecuteNonSql.
                If DSMDIXMLRead.Tables("ruleDecisions").Rows(IntJ)("products_Id") = ProdSeq - 1 Then
                    strBREDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(DSMDIXMLRead.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlText(DSMDIXMLRead.Tables("ruleDecisions").Rows(IntJ)("ruleName")) & "','" & SqlText(DSMDIXMLRead.Tables("ruleDecisions").Rows(IntJ)("decision")) & "','" & SqlText(DSMDIXMLRead.Tables("ruleDecisions").Rows(IntJ)("comment")) & "','" & SqlText(DSMDIXMLRead.Tables("ruleDecisions").Rows(IntJ)("requirement")) & "')"

                Else
                    strBREDetails(0) = ""
                End If

                objDB.ExecuteNonSql(strBREDetails)
            End If
        Next

        Dim TotalFPD(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds a summary BRE row with decision "ACCEPTED", the label 'Total First Premium' and
            ' this product's FPD in the requirement column.
            TotalFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(DSMDIXMLRead.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPT" & "ED','Total First Premium','" & SqlText(DSMDIXMLRead.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"

            objDB.ExecuteNonSql(TotalFPD)
        End If
        ' Runs for QPE as well, so dsQPE must also carry a products row at ProdSeq−1.
        Me.SetSummaryFPD(DSMDIXMLRead.Tables("products").Rows(ProdSeq - 1)("productFPD"), Me.AppNo)
        DSMDIXMLRead.Dispose()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal ("it's" becomes
    ''' "it''s"); Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Resetting blnSetData first forces SetLADetails to copy again, and only then is the parent
    ''' asked to spread the new values to every product panel.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared life-assured values into this panel and disables those controls so the
    ''' section is edited in one place. Setting SelectedIndex raises the change handlers, which send
    ''' the same values back through ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = Common.strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False
        Me.cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False
        Me.cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False
        Me.cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = Common.blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False
        Me.MicrCode = Common.strMICRCode
        Me.txtLAMICRCode.Enabled = False
        Me.PinCode = Common.strPINCode
        Me.txtLAPinCode.Enabled = False
        Me.IsHtWtSubmitted = Common.blnHTWT
        Me.chkLAHtWt.Enabled = False
        Me.IsNomPropAppointee = Common.blnNominee
        Me.chkLANomProposerAppointee.Enabled = False

    End Sub

#End Region
#Region "Upfront"
    ''' <summary>
    ''' Prices, validates, allocates upfront values and prices again, in that order; after load
    ''' only, and ValidateInputData's result is not checked here.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete = True And LoadEXE = True Then
            getPremium()
            ValidateInputData()
            AllocateUpfrontValues()
            getPremium()
        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function
#End Region

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iAge = Me.Age

        PopulateUpfront()
    End Sub


#Region "Traditional Annuity Factor at NSAP Rate using PayOut Term"
    ''' <summary>
    ''' Present value of an annuity paid in arrears at the reference rate plus 1%, rounded to two
    ''' places: rate 0.07 over 10 years gives (1 − 1.08^−10)/0.08 ≈ 6.71.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblRefDiff As Double = 0.01
        GetNGSVAnnuityFactor = Math.Round((1 - (1 + dblRefRate + dblRefDiff) ^ (-1 * iTerm)) / (dblRefRate + dblRefDiff), 2)
    End Function
#End Region
    ''' <summary>
    ''' Re-prices first, then picks the product code: the first cover option is I08 and any other is
    ''' I09.
    ''' </summary>
    Private Sub cmbLifeCover_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLifeCover.SelectedIndexChanged
        getPremium()
        If cmbLifeCover.SelectedIndex = 0 Then
            strProductCode = "I08"
            lblInfo.Text = "OBTERO Guaranteed Income Plan (I08)"
        Else
            strProductCode = "I09"
            lblInfo.Text = "OBTERO Guaranteed Income Plan (I09)"
        End If
    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegularIncome.Validated
        getPremium()
    End Sub

    Private Sub txtLumSum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLumSum.TextChanged
        getPremium()
    End Sub

#End Region

    Private Sub cmbPPTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPTerm.SelectedIndexChanged
        ' The payout period is 15 years for the first premium-term option and 20 otherwise, and
        ' the policy term is payout plus the term in the combo text: "10" with the second option
        ' gives 30.
        If cmbPPTerm.Text <> "" Then
            If cmbPPTerm.SelectedIndex = 0 Then
                txtPayout.Text = 15
            Else
                txtPayout.Text = 20
            End If
            txtPolicyTerm.Text = Integer.Parse(txtPayout.Text) + Integer.Parse(cmbPPTerm.Text)

            getPremium()
        End If
    End Sub

    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSA.TextChanged
        ' Every keystroke in the sum assured re-prices after load.
        getPremium()
    End Sub

    Private Sub txtSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSA.KeyPress
        ' Same numeric-key filter as the other numeric textboxes.
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(iKeyAscii)
    End Sub

    Private Sub txtLumSum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLumSum.KeyPress
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(iKeyAscii)
    End Sub

End Class
