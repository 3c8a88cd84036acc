Partial Public Class CashrichWealthSolution
    Inherits LAProducts.Product

    Private spouseAge As Integer
    Private saMultiplier As Integer
    Private premiumFrequency As Integer = 1
    Private modalPremiumWBII As Double
    Private ds As System.Data.DataSet
    Private iPremFrequency_YG As Integer
    Private sName_YG As String
    Private sGender_YG As String
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private bIsLifeTime_YG As Boolean
    Private iAge As Integer
    Private iIterations_YG As Integer
    Private iage_YG As Integer
    Private iGender_YG As Integer
    Private iTerm_YG As Integer
    Private iPPT_YG As Integer
    Private iTermStart_YG As Integer
    Private iTermEnd_YG As Integer
    Private iStaffDiscount_YG As Integer
    Private bADBR_YG As Boolean
    Private bCIR_YG As Boolean
    Private dFactor_YG As Double
    Private dFactorPre_YG As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_YG As Double
    Private dGACalc_YG As Double
    Private dGACalc_YG6 As Double
    Private dGACalcPre_YG As Double
    Private dAccumGA_YG As Double
    Private dAnnualGAEstimatedBonus_YG As Double
    Private dAnnualGAEstimatedBonus_YG6 As Double
    Private dAccumGAEstimatedBonus_YG As Double
    Private dAccumGAEstimatedBonus_YG6 As Double
    Private dEstimatedDeathBenefit_YG As Double
    Private dEstimatedDeathBenefit_YG6 As Double
    Private dEstimatedMaturityBenefit_YG As Double
    Private dEstimatedMaturityBenefit_YG6 As Double
    Private dSVFactor_YG As Double
    Private dPaidUpValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG6 As Double
    Private dEstimatedLoanAvailable_YG As Double
    Private dEstimatedLoanAvailable_YG6 As Double
    Private dGAFactor_YG As Double
    Private dLoanFactor_YG As Double
    Private dSpeSVFactor_YG As Double
    Private dADBRSA_YG As Double
    Private dCIRSA_YG As Double
    Private dABRSA_YG As Double
    Private dWOPR_YG As Double
    Private dBasePre_YG As Double
    Private dADBRPre_YG As Double
    Private dCIRPre_YG As Double
    Private dABRPre_YG As Double
    Private dAccumGAEstimatedBonusPre_YG As Double
    Private dGuaranteedSA_YG As Double
    Private dEstimatedAccumBonus_YG As Double
    Private dEstimatedAnnualAccumBonus_YG As Double
    Private dEstimatedTotalVestingAmt_YG1 As Double
    Private dEstimatedTotalVestingAmt_YG2 As Double
    Private dAnnuity_YG1 As Double
    Private dAnnuity_YG2 As Double
    Private dDeathBenefit_YG As Double
    Private dPremiumAmount_YG As Double
    Private dInitialDeathBenefit_YG As Double
    Private dInitialPremiumAmount_YG As Double
    Private strProductCode As String = "AT"
    Private StrProductName As String = "Cash Rich Wealth Solution"
    Private strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinMaturityAge As Integer
    Private iMinAnnualPremiumCA As Integer
    Private iMinAnnualPremiumWB As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double
    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dPureProtectPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dServiceTaxVal As Double
    Private dEduCessVal As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String
    Private objDB As New DBSQL
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private death_Benifit As Double
    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String
    Private iIterations_IP As Integer
    Private strfname As String
    Private strLname As String
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer
    Private i As Integer
    Public str1 As String
    Public str As String
    Private dEstAccumB_Scen2 As Double
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double
    Private dDeathBenefit_IP As Double
    Private dInitialDeathBenefit_IP As Double
    Private dPremiumAmount_IP As Double
    Private dADBRAmount_IP As Double
    Private dWopAmount_IP As Double
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_IP As Double
    Private dMaxPercent_IP As Double
    Private dBalPercent_IP As Double
    Private dProPercent_IP As Double
    Private dPrePercent_IP As Double
    Private dCIRSA_IP As Double
    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_IP As Boolean
    Private dTotal_AccumGuarantAdd As Double
    Private dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit As Double
    Private dAccumGuarantAdd As Double
    Private dAnnualGuarantAdd As Double
    Private dAnnualEstBonusAdd As Double
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double
    Private dTotModalPremium As Double
    Private dTotAnnualPremium As Double
    Private dAnnualPremium As Double
    Private dModalPremium As Double
    Private ServiceTaxAnnual As Double
    Private ServiceTaxModal As Double
    Private dAnnualADBRAmt As Double
    Private dAnnualWOPAmt As Double
    Private EbiOutputER() As EBIOutputParameters
    Private EbiOutputCA() As TraditionalOutputParameters
    Private productTerm As Integer = 20
    Private bADBR_IP As Boolean
    Private bABR_IP As Boolean
    Private bWOP_IP As Boolean
    Private bIBR_IP As Boolean
    Private dADBRSA_IP As Double
    Private dIBRSA_IP As Double
    Private dABRSA_IP As Double
    Private dWOPRSA_IP As Double
    Private dPOWSA_IP As Double
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
    Private EbiInput As New EBIInputParameters
    Private EbiInput_WBII As New TradInputParameter
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double
    Private vestingAge As Double
    Private dblAssureBenefitFactor As Double
    Private netYield As Double
    Private modalPremiumCA As Double
    Private modalPremiumER As Double
    Private lumpSum As Double
    Private lumpSum8 As Double
    Private lumpSum4 As Double
    Private annuity8 As Double
    Private annuity4 As Double
    Private annuity8Amount As Double
    Private annuity4Amount As Double
    Private lumpSumPaidtoNominee8 As Double
    Private lumpSumPaidtoNominee4 As Double
    Private intPremiumFrequency As Double = 1
    Private dblMode As Double
    Private gmb As Double
    Private childAge As Integer

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label

    'Used In LA Section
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

    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblPremiumPaymentMode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPrmSplitOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents txtMaximiserV As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblCashBenefitMode As System.Windows.Forms.Label
    Friend WithEvents cmbCashbenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSaMult As System.Windows.Forms.ComboBox

    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = CStr(AppNo)
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(IsSignedBI)
            Common.strMICRCode = CStr(MicrCode)
            Common.strPINCode = CStr(PinCode)
            Common.blnHTWT = CBool(IsHtWtSubmitted)
            Common.blnNominee = CBool(IsNomPropAppointee)
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValid = False
        End If
        Return blnValid
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
