' Holds the state and the life-assured section logic for a retirement product screen built on
' Product. The fields carry premium, rider, vesting-age and GSIP illustration figures, and the
' WithEvents controls let the handlers below bind with Handles clauses. SetLADetails copies the
' section's control values into the shared fields once, guarded by blnSetData. Validate_LA checks
' the section's entries in a fixed order and stops at the first failure. Key presses in four text
' boxes are filtered through onlynumber, and each application-number edit is pushed to
' strApplicationNumber_ForPQSReport before ChangeInLASection runs.
Imports System.Text

Partial Public Class RetirementBenefit
    Inherits Product

    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim GSIP_term As Integer
    Private pdfFilePath As String
    ''' <summary>
    ''' Per-row traditional output records for the GSIP illustration, kept apart from Output, which
    ''' holds EBIOutputParameters rows.
    ''' </summary>
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Private intSpouseAge As Long

    Private Fund1 As String
    Private Fund2 As String
    Private Fund3 As String
    Private Fund4 As String
    Private Fund5 As String
    Private Fund6 As String
    Private Fund7 As String
    Private Fund8 As String
    Private Fund9 As String
    Private Fund10 As String
    Private Fund11 As String
    Private Fund12 As String
    Private Fund13 As String
    Private Fund8_2 As String
    Private Fund1_2 As String
    Private Fund2_2 As String
    Private Fund3_2 As String
    Private Fund4_2 As String
    Private Fund5_2 As String
    Private Fund6_2 As String
    Private Fund7_2 As String

    Private Output() As EBIOutputParameters

    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean


    ''' <summary>
    ''' Premium amounts for the base plan and each rider, kept as separate fields.
    ''' </summary>
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer
    ''' <summary>
    ''' Bounds used when checking entry age, vesting age, term and spouse age for this product.
    ''' </summary>
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Declared without an As clause, so its type is Object, unlike the Double totals around it.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumWOXRT_GSIP As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Private PinSup_SumAssured As Double
    Private GSIP_SumAssured As Double
    Private PinSup_Premium As Double
    Private GSIP_Premium As Double
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private intMinAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double

    Private dMinABRSA As Double
    Private dMaxABRSA As Double


    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double

    ''' <summary>
    ''' Inputs and per-year working values for the GSIP benefit illustration; fields ending in 6
    ''' hold the figures for the 6 rate, alongside the unsuffixed or 10 figures.
    ''' </summary>
    Dim sName_GSIP As String
    Private sProductCode As String
    Private iIterations_GSIP As Integer
    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer
    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer
    Private iStaffDiscount_GSIP As Integer
    Private dFactor_GSIP As Double
    Private dFactorPre_GSIP As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_GSIP As Double
    Private dGACalc_GSIP As Double
    Private dGACalc_GSIP6 As Double
    Private dGACalcPre_GSIP As Double
    Private dAccumGA_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP6 As Double
    Private dAccumGAEstimatedBonus_GSIP As Double
    Private dAccumGAEstimatedBonus_GSIP6 As Double
    Private dEstimatedDeathBenefit_GSIP As Double
    Private dEstimatedDeathBenefit_GSIP6 As Double
    Private dEstimatedMaturityBenefit_GSIP As Double
    Private dEstimatedMaturityBenefit_GSIP6 As Double
    Private dSVFactor_GSIP As Double
    Private dPaidUpValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP6 As Double
    Private dEstimatedLoanAvailable_GSIP As Double
    Private dEstimatedLoanAvailable_GSIP6 As Double
    Private dGAFactor_GSIP As Double
    Private dLoanFactor_GSIP As Double
    Private dSpeSVFactor_GSIP As Double
    Private dADBRSA_GSIP As Double
    Private dCIRSA_GSIP As Double
    Private dABRSA_GSIP As Double
    Private dWOPR_GSIP As Double
    Private dBasePre_GSIP As Double
    Private dADBRPre_GSIP As Double
    Private dCIRPre_GSIP As Double
    Private dABRPre_GSIP As Double
    Private dAccumGAEstimatedBonusPre_GSIP As Double
    Private dGuaranteedSA_GSIP As Double
    Private dEstimatedAccumBonus_GSIP As Double
    Private dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1 As Double
    Private dEstimatedTotalVestingAmt_GSIP2 As Double
    Private dAnnuity_GSIP1 As Double
    Private dAnnuity_GSIP2 As Double
    Private dDeathBenefit_GSIP As Double
    Private dPremiumAmount_GSIP As Double
    Private dInitialDeathBenefit_GSIP As Double
    Private dInitialPremiumAmount_GSIP As Double
    Private iNoOfpages_GSIP As Integer
    Private iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' Fixed page length for the GSIP illustration; the page count and the number of lines on the
    ''' last page are derived from it.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' Illustration tables for the 10 and 6 projections; the 10 table is Double and the 6 table is
    ''' String, so code filling them must convert accordingly.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
    Private dTempEBI_GSIP(,) As Double
    Private dAnnuEBI10_GSIP As Double
    Private dAnnuEBI6_GSIP As Double
    Private iRepricingYears_GSIP As Integer
    Private iPensionMode_GSIP As Integer
    Private iPensionType_GSIP As Integer
    Private iSpouseAge_GSIP As Integer
    Private sAnnuOpt1_GSIP As String
    Private sFreqPen_GSIP As String
    Private sResAnnu_GSIP As String
    Private sPensionPer_GSIP As String
    Private sAnnuOpt2_GSIP As String
    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double
    Private sPolicyType_GSIP As String
    Private sPensionMode_GSIP As String
    Private sRepricing_GSIP As String
    Private sGender_GSIP As String
    ''' <summary>
    ''' Public and declared without a type, so it holds any object and its members are bound late.
    ''' </summary>
    Public oParamForEBI_GSIP

    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
    Private dYield10 As Double
    Private dYield6 As Double
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
    Private iTerm_PINSUP As Int16
    Private iAutomaticCoverC2_PINSUP As Int16

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses further down can attach to these controls.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPPT As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPinacaleTerm As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbPortfolio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRiskType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Typed Object but backed by a Boolean field, so whatever is assigned is converted to Boolean
    ''' at that point, and reads always return a boxed Boolean.
    ''' </summary>
    Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs only while blnSetData is False and sets it to True at the end, so later calls leave the
    ''' stored values unchanged until that flag is cleared. The proof fields take raw SelectedIndex
    ''' values, so -1 is stored if nothing is selected.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' The checks run top to bottom, and only the first failing one shows a message, so the user
    ''' sees one problem per call. The function starts as True and is set to False by any failing
    ''' branch.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        ElseIf Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            ' For example, 1250 Mod 100 gives 50, so the offered value is 1250 - 50 + 100 = 1300,
            ' the next multiple of 100 above it.
            Dim intReminder As Integer = Double.Parse(txtPODModalPremium.Text) Mod 100
            If intReminder > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & _
                Double.Parse(txtPODModalPremium.Text) - intReminder + 100 & _
                " Click OK to accept or Cancel to modify.", StrProductName, _
                MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' Writes the rounded figure back so that the next validation call sees a
                    ' multiple of 100 and passes this check.
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - intReminder + 100
                Else
                    ' On Cancel the text is left as entered and focus returns to the premium box
                    ' for editing.
                    txtPODModalPremium.Focus()
                End If
                ' Returns False whether the user accepts or cancels, so the caller must validate
                ' again before going on.
                Validate_LA = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Setting e.Handled to True stops the control from accepting the typed character. Asc supplies
    ''' the character code that onlynumber tests.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim Chars As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Chars)
    End Sub

    ''' <summary>
    ''' objFrmProduct is typed Object, so this call is resolved at run time. It passes this
    ''' control's Name to identify which product section is being removed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Name)
    End Sub

    ''' <summary>
    ''' Runs on every text change, including each keystroke, so the report copy of the application
    ''' number always matches the box before ChangeInLASection is called.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo()
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress, so both run for each keystroke and
    ''' each sets e.Handled from onlynumber for the same character.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim Chars As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Chars)
    End Sub


End Class
