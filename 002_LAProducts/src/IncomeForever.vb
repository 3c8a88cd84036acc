' Holds the state and the life-assured form section of one product screen, which is a partial
' class built on LAProducts.Product. A long set of fields keeps premium, rider, benefit and EBI
' values for calculation. SetLADetails copies the life-assured controls into shared fields once,
' guarded by blnSetData. Validate_LA checks those inputs in a fixed order and stops at the first
' failure. The remaining handlers filter key presses in the numeric boxes, report application
' number edits, and pass the delete request to the hosting form through objFrmProduct.
Imports System.Data
Imports System.Data.DataSet
Imports System.Data.SqlClient
Partial Public Class IncomeForever
Inherits LAProducts.Product
#Region " Data Members Of Class IncomeProtector"

    Private spouseAge As Integer
    Dim ds As DataSet
    Dim iPremFrequency_YG As Integer
    Dim sName_YG As String
    Dim sGender_YG As String
    ''' <summary>
    ''' [Double] is the bracket-escaped keyword, so these fields are plain Double values, the same
    ''' type as the unbracketed declarations around them.
    ''' </summary>
    Dim dSNPPremDouble As [Double]
    Dim dADBRPremDouble As [Double]
    Dim dABRPremDouble As [Double]
    Dim dCIRPremDouble As [Double]
    Dim dStaffDiscount As Double
    Dim bIsLifeTime_YG As Boolean
    Dim iAge As Integer
    Dim iIterations_YG As Integer
    Dim iage_YG As Integer
    Dim iGender_YG As Integer
    Dim iTerm_YG As Integer
    Dim iPPT_YG As Integer
    Dim iTermStart_YG As Integer
    Dim iTermEnd_YG As Integer
    Dim iStaffDiscount_YG As Integer
    Dim bADBR_YG As Boolean
    Dim bCIR_YG As Boolean
    Dim dFactor_YG As Double
    Dim dFactorPre_YG As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_YG As Double
    Dim dblTotalbenefitreceivable As Double
    Dim dGACalc_YG As Double
    Dim dGACalc_YG6 As Double
    Dim dGACalcPre_YG As Double
    Dim dAccumGA_YG As Double
    Dim dAnnualGAEstimatedBonus_YG As Double
    Dim dAnnualGAEstimatedBonus_YG6 As Double
    Dim dAccumGAEstimatedBonus_YG As Double
    Dim dAccumGAEstimatedBonus_YG6 As Double
    Dim dEstimatedDeathBenefit_YG As Double
    Dim dEstimatedDeathBenefit_YG6 As Double
    Dim dEstimatedMaturityBenefit_YG As Double
    Dim dEstimatedMaturityBenefit_YG6 As Double
    Dim dSVFactor_YG As Double
    Dim dPaidUpValueOfPolicy_YG As Double
    Dim dSurrenderValueOfPolicy_YG As Double
    Dim dSurrenderValueOfPolicy_YG6 As Double
    Dim dEstimatedLoanAvailable_YG As Double
    Dim dEstimatedLoanAvailable_YG6 As Double
    Dim dGAFactor_YG As Double
    Dim dLoanFactor_YG As Double
    Dim dSpeSVFactor_YG As Double
    Dim dADBRSA_YG As Double
    Dim dCIRSA_YG As Double
    Dim dABRSA_YG As Double
    Dim dWOPR_YG As Double
    Dim dBasePre_YG As Double
    Dim dADBRPre_YG As Double
    Dim dCIRPre_YG As Double
    Dim dABRPre_YG As Double
    Dim dAccumGAEstimatedBonusPre_YG As Double
    Dim dGuaranteedSA_YG As Double
    Dim dEstimatedAccumBonus_YG As Double
    Dim dEstimatedAnnualAccumBonus_YG As Double
    Dim dEstimatedTotalVestingAmt_YG1 As Double
    Dim dEstimatedTotalVestingAmt_YG2 As Double

    Dim dAnnuity_YG1 As Double
    Dim dAnnuity_YG2 As Double
    Dim dDeathBenefit_YG As Double
    Dim dPremiumAmount_YG As Double
    Dim dInitialDeathBenefit_YG As Double
    Dim dInitialPremiumAmount_YG As Double
    ''' <summary>
    ''' Both defaults are set when the instance is created. VB names are case-insensitive, so the
    ''' strProductName captions in Validate_LA use this field and show "Income Forever Solution".
    ''' </summary>
    Dim strProductCode As String = "AT"
    Dim StrProductName As String = "Income Forever Solution"
    Dim strPrductsubname As String
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    ''' <summary>
    ''' Declared As Object, so calls such as SetControlsAfterDeleteButton are bound at run time. A
    ''' host without that member fails only when the call runs, not at compile time.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper limits, so this array and strSQL each have two elements,
    ''' strInsertDataSQL has five and strDeleteExitingData has four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Dim intMinRiderEntryAge As Integer
    Dim intMaxRiderEntryAge As Integer
    Dim intRiderExitAge As Integer
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim iMinAnnualPremium As Integer
    Dim iMinModalPremium As Integer
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As [Double]
    Dim dMinSA As [Double]
    Dim dMinAP As [Double]
    Dim dMaxSA_PPC As [Double]
    Dim dMinSA_PPC As [Double]
    Dim dMaxSA_PPE As [Double]
    Dim dMinSA_PPE As [Double]
    Dim iTerm As Integer
    Dim LoadComplete As Boolean
    Dim dMinADBRSA As [Double]
    Dim dMaxADBRSA As [Double]
    Dim dPureProtectPremium As [Double]
    Dim dADBRPremium As [Double]
    Dim dWOPRPremium As [Double]
    Dim dFinalPremium As [Double]
    Dim dServiceTax As [Double]
    Dim dServiceTaxVal As Double
    Dim dEduCessVal As Double
    Dim dEduCess As [Double]
    Dim dNSAPCharges As Double
    ''' <summary>
    ''' No As clause is given, so the type defaults to Object and takes the type of whatever value
    ''' is assigned to it.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear As [Double]
    Dim dSTEduCessArrear As [Double]
    Dim dInterestAmount As [Double]
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim strrptHeader As String
    ''' <summary>
    ''' A new instance is created with every form instance, before the constructor body runs.
    ''' </summary>
    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim death_Benifit As Double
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
    ''' <summary>
    ''' One As clause covers both names, so str1 and str are both String.
    ''' </summary>
    Public str1, str As String
    Dim dEstAccumB_Scen2 As [Double]
    ''' <summary>
    ''' Bounds (4, 1) give a 5 by 2 array. dTotalWithdrawls and dTotalTopups below each give two
    ''' elements.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As [Double]
    Dim dAccumGA As [Double]
    Dim dDeathBenefit_IP As [Double]
    Dim dInitialDeathBenefit_IP As [Double]
    Dim dPremiumAmount_IP As [Double] 'Annual Premium Amount
    Dim dADBRAmount_IP As [Double]
    Dim dWopAmount_IP As [Double]
    Dim dSumAssuredAmt As [Double]
    Dim dInitialPremiumAmount_IP As [Double]
    Dim dMaxPercent_IP As [Double]
    Dim dBalPercent_IP As [Double]
    Dim dProPercent_IP As [Double]
    Dim dPrePercent_IP As [Double]
    Dim dCIRSA_IP As [Double]
    Dim dTotalWithdrawls(1) As [Double]
    Dim dTotalTopups(1) As [Double]
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As [Double]
    Dim dTotal_EstAccumBonusAdd As [Double]
    Dim dTermBenefit As [Double]
    Dim dAccumGuarantAdd As [Double]
    Dim dAnnualGuarantAdd As [Double]
    Dim dAnnualEstBonusAdd As [Double]
    Dim dAnnualGuarantAdd_Prev As [Double]
    Dim dAnnualEstBonusAdd_Prev As [Double]
    Dim dAccumGuarantAdd_Prev As [Double]
    Dim dTotModalPremium As [Double]
    Dim dTotAnnualPremium As [Double]
    Dim dAnnualPremium As [Double]
    Dim dModalPremium As [Double]
    Dim ServiceTaxAnnual As Double
    Dim ServiceTaxModal As Double
    Dim dAnnualADBRAmt As [Double]
    Dim dAnnualWOPAmt As [Double]

    Dim modalPremium As [Double]
    Dim EbiOutput_8() As TraditionalOutputParameters
    Dim EbiOutput_4() As TraditionalOutputParameters
    Dim EbiOutputCA() As TraditionalOutputParameters
    ''' <summary>
    ''' The field starts at 20 on every new instance until code assigns another value.
    ''' </summary>
    Dim productTerm As Integer = 20
    Dim bADBR_IP As Boolean
    Dim bABR_IP As Boolean
    Dim bWOP_IP As Boolean
    Dim bIBR_IP As Boolean
    Dim dADBRSA_IP As [Double]
    Dim dIBRSA_IP As [Double]
    Dim dABRSA_IP As [Double]
    Dim dWOPRSA_IP As [Double]
    Dim dPOWSA_IP As [Double]
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As [Double]

    Public oParamForEBI_IP As Object

    Dim oLG As Object
    Dim dIRREBI10_IP() As [Double]
    Dim dIRREBI6_IP() As [Double]
    Public bComplete As Boolean
    Dim sGender_IP As String
    ''' <summary>
    ''' Created eagerly, so EbiInput is never Nothing after construction unless it is reassigned.
    ''' </summary>
    Dim EbiInput As New EBIInputParameters
    Dim sName_LSWII As String
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
    Dim vestingAge As Double
    Dim dblAssureBenefitFactor As Double
    Dim netYield As Double
    Dim modalPremiumCA As Double
    Dim modalPremiumER As Double
    Dim lumpSum As Double
    Dim lumpSum8 As Double
    Dim lumpSum4 As Double
    Dim annuity8 As Double
    Dim annuity4 As Double
    Dim annuity8Amount As Double
    Dim annuity4Amount As Double
    Dim lumpSumPaidtoNominee8 As Double
    Dim lumpSumPaidtoNominee4 As Double
    Dim intPremiumFrequency As [Double]
    Dim dblMode As [Double]
    Dim gmb As [Double]
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach handlers to these controls.
    ''' </summary>
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Private childAge As Integer

    'This call is required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTerm As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtInvestmentDuration As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' The property is typed Object but stored in a Boolean. A setter value such as "True" is
    ''' converted at run time, and a value that cannot convert throws InvalidCastException. The
    ''' getter returns the stored Boolean boxed as Object.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' This runs only while blnSetData is False, so the first call copies the values and later
    ''' calls do nothing until blnSetData is set back to False. An unselected combo box is copied as
    ''' index -1.
    ''' </summary>
    Sub SetLADetails()
        If Not blnSetData Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            ' The Boolean fields below take the checkbox-backed values at the moment of the first
            ' call. They are not updated by later edits.
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            blnSetData = True
        End If
    End Sub
#End Region

#Region "Events of The Base Policy Group Box"
    ''' <summary>
    ''' Me.Name is passed so the host form can tell which product section asked to be removed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region

#Region "Code for Validations"
    ''' <summary>
    ''' The checks run top to bottom, and only the first failing one shows a message and sets the
    ''' result to False. For example, an AppNo of "1234567" passes the empty check, fails the length
    ''' check, and no later field is examined.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim bValidLADetails As Boolean
        bValidLADetails = True
        ' In VB, = compares Nothing and "" as equal, so an unset AppNo also hits this branch.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            bValidLADetails = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            bValidLADetails = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            bValidLADetails = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            bValidLADetails = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            bValidLADetails = False
        ElseIf (TotalFPD = "") Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            bValidLADetails = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            bValidLADetails = False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            bValidLADetails = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            bValidLADetails = False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            bValidLADetails = False

        End If
        ' True is returned only when none of the branches above matched.
        Return bValidLADetails
    End Function
    ''' <summary>
    ''' This fires on every character change, so the report copy and ChangeInLASection follow each
    ''' keystroke, not only the final value.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric text boxes. Asc gives the character code, and setting
    ''' e.Handled to True drops the key, so the return of onlynumber decides whether each character
    ''' is kept.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress
        Dim bytAscVal As Integer
        bytAscVal = Asc(e.KeyChar)
        e.Handled = onlynumber(bytAscVal)
    End Sub
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The base constructor runs first, so base-class state exists before InitializeComponent
    ''' builds the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region " Code For Disposing Form "
    ''' <summary>
    ''' Designer components are released only when disposing is True, which is the explicit Dispose
    ''' path. The base Dispose runs in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The check guards against a form where no designer components were ever created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
    ''' <summary>
    ''' The override is empty, so a call to PopulateTerm through a Product reference has no effect
    ''' for this product.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub

End Class
