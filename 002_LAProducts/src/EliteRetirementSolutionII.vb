' Partial class derived from Product that keeps the working state for premium, rider, fund and
' illustration figures next to the Windows Forms controls for the life-assured section.
' Validate_LA checks the application details in a fixed order, stops at the first rule that fails,
' shows one message box and returns False. SetLADetails copies the same control values into shared
' fields on Common, without checking them, and does so only once while Common.blnSetData is set.
' The numeric text boxes share one KeyPress handler, and Common.onlynumber decides for each key
' whether it is accepted.
Partial Public Class EliteRetirementSolutionII
    Inherits Product

#Region "Variable Declaration"

    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim GSIP_term As Integer
    Dim pdfFilePath As String
    Dim Prem_factor As Double
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim intSpouseAge As Long
    Dim Fund1 As String
    Dim Fund2 As String
    Dim Fund3 As String
    Dim Fund4 As String
    Dim Fund5 As String
    Dim Fund6 As String
    Dim Fund7 As String
    Dim Fund8 As String
    Dim Fund9 As String
    Dim Fund10 As String
    Dim Fund11 As String
    Dim Fund12 As String
    Dim Fund13 As String
    Dim Fund8_2 As String
    Dim Fund1_2 As String
    Dim Fund2_2 As String
    Dim Fund3_2 As String
    Dim Fund4_2 As String
    Dim Fund5_2 As String
    Dim Fund6_2 As String
    Dim Fund7_2 As String
    Dim intPPT As Integer
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer


    Private Output() As EBIOutputParameters
    Public objFrmProduct As Object

    ''' <summary>
    ''' Backing value for ShowDeleteButton, which exposes it as Object and converts it on each set.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean

    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    '---Inputs---
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iPPT As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMinAnnuty As Integer
    Dim iMaxAge As Integer
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    ''' <summary>
    ''' Typed Object, unlike the Double totals around it, so it can hold any value and arithmetic on
    ''' it is resolved at run time.
    ''' </summary>
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumWOXRT_GSIP As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dSNPMaxSA As Double
    Dim dSNPMinSA As Double
    Dim PinSup_SumAssured As Double
    Dim GSIP_SumAssured As Double
    Dim PinSup_Premium As Double
    Dim GSIP_Premium As Double
    Dim intMinRiderEntryAge As Short
    Dim intMaxRiderEntryAge As Short
    Dim intMinAP As Double
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
    Dim dMinABRSA As Double
    Dim dMaxABRSA As Double
    Dim dMinCIRSA As Double
    Dim dMaxCIRSA As Double
    '---Database connection---
    '---Other variables---

    Dim sName_GSIP As String
    Dim sProductCode As String
    Dim iIterations_GSIP As Integer
    Dim iage_GSIP As Integer
    Dim iGender_GSIP As Integer
    Dim iTerm_GSIP As Integer
    Dim iPPT_GSIP As Integer
    Dim iTermStart_GSIP As Integer
    Dim iTermEnd_GSIP As Integer
    Dim iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP As Double
    Dim dFactorPre_GSIP As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP As Double
    Dim dGACalc_GSIP6 As Double
    Dim dGACalcPre_GSIP As Double
    Dim dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP6 As Double
    Dim dAccumGAEstimatedBonus_GSIP As Double
    Dim dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP As Double
    Dim dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP As Double
    Dim dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP As Double
    Dim dPaidUpValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP As Double
    Dim dEstimatedLoanAvailable_GSIP6 As Double
    Dim dGAFactor_GSIP As Double
    Dim dLoanFactor_GSIP As Double
    Dim dSpeSVFactor_GSIP As Double
    Dim dADBRSA_GSIP As Double
    Dim dCIRSA_GSIP As Double
    Dim dABRSA_GSIP As Double
    Dim dWOPR_GSIP As Double
    Dim dBasePre_GSIP As Double
    Dim dADBRPre_GSIP As Double
    Dim dCIRPre_GSIP As Double
    Dim dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP As Double
    Dim dGuaranteedSA_GSIP As Double
    Dim dEstimatedAccumBonus_GSIP As Double
    Dim dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1 As Double
    Dim dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1 As Double
    Dim dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double
    Dim iNoOfpages_GSIP As Integer
    Dim iLinesOnLastPage_GSIP As Integer
    Dim strName As String
    Const iRowsPerPage_GSIP As Integer = 30

    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean

    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Holds strings, while dEBIof10_GSIP holds Doubles, so its cells must be converted before they
    ''' are used in arithmetic.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP As Integer
    Dim iPensionMode_GSIP As Integer
    Dim iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP As String
    Dim sFreqPen_GSIP As String
    Dim sResAnnu_GSIP As String
    Dim sPensionPer_GSIP As String
    Dim sAnnuOpt2_GSIP As String

    Dim dTotalPremiumAndTopup_GSIP As Double
    Dim dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP As String
    Dim sPensionMode_GSIP As String
    Dim sRepricing_GSIP As String
    Dim sGender_GSIP As String
    ''' <summary>
    ''' Declared without As, so it is typed Object and members used on it are resolved at run time.
    ''' </summary>
    Public oParamForEBI_GSIP
    Dim oSnPR_GSIP As Object

    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short

#End Region

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets Handles clauses, such as the one on txtLA_KeyPress, attach handlers
    ''' to these controls.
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
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDRGFFund5 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund5 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRGFFund10 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox

#Region "Delete Button"

    ''' <summary>
    ''' A get returns the stored Boolean boxed as Object. A set goes through CType, so Nothing
    ''' becomes False, strings such as "True" convert, and a value that cannot convert throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CType(Value, Boolean)
        End Set
    End Property


#End Region

#Region "SetLADetails"
    ''' <summary>
    ''' Copies the application number, the indexes of the three proof combos, MICR, PIN and the
    ''' IsSignedBI, IsHtWtSubmitted and IsNomPropAppointee flags into Common. A combo with no
    ''' selection is stored as -1, and later calls do nothing while Common.blnSetData stays True.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' Set only after every copy, so a repeat call cannot overwrite the values captured the
            ' first time.
            Common.blnSetData = True
        End If
    End Sub
#End Region

#Region "Validate LA Details"
    ''' <summary>
    ''' The rules form a single ElseIf chain, so only the first failing rule is reported. bValid
    ''' starts True and is cleared by whichever branch fires.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim bValid As Boolean = True
        ' The empty check runs first, so the length test below only ever sees a non-empty
        ' application number.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            bValid = False
        ElseIf (AppNo.Length < 6 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            bValid = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            bValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            bValid = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            bValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            bValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            bValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            bValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            bValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            bValid = False
        ElseIf (Double.Parse(txtPODModalPremium.Text) Mod 100) > 0 Then
            ' The remainder is stored as an Integer. For example, 12345 Mod 100 gives 45.
            Dim dAmt As Integer = Double.Parse(txtPODModalPremium.Text) Mod 100
            If dAmt > 0 Then
                ' Rounds up to the next multiple of 100: 12345 - 45 + 100 = 12400, and that figure
                ' is shown to the user for confirmation before the box is changed.
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & _
                                ((Double.Parse(txtPODModalPremium.Text) - dAmt) + 100) & _
                                " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - dAmt + 100
                Else
                    ' On Cancel the text is left unchanged and focus moves to the premium box so
                    ' the user can edit it.
                    txtPODModalPremium.Focus()
                End If
            End If
            ' Stays False even when the user accepts the rounding, so the caller sees a failed
            ' validation and must validate again. The rounded value then passes this check because
            ' its remainder is 0.
            bValid = False
        End If
        Return bValid
    End Function
#End Region

#Region "LA numeric fields Key press"
    ''' <summary>
    ''' Asc gives the character code of the pressed key. Setting e.Handled to True stops the text
    ''' box from receiving that key, so Common.onlynumber alone decides which characters reach every
    ''' box in the Handles list.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDMaxV.KeyPress
        Dim aVal As Integer
        aVal = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(aVal)
    End Sub
#End Region

End Class
