' Provides a product screen, derived from Product, that gathers and checks the LA section of an
' application for Retirement Income Solution IV. Keystrokes in the application number, MICR, PIN
' and collected first premium boxes are filtered through onlynumber. Each edit of the application
' number is copied to strApplicationNumber_ForPQSReport before ChangeInLASection runs. Validate_LA
' tests the entered values in a fixed order and stops at the first failure with a message box.
' SetLADetails copies those same values into the strApplicationNumber…blnNominee fields once,
' guarded by blnSetData. The delete button passes this control's name to objFrmProduct.
Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

#Region "Variable Declaration"
    Dim ds As DataSet
    ' Generally Applicable Variables
    Dim iPremFrequency_YG As Integer
    Dim sName_YG As String
    Dim sGender_YG As String
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim bIsLifeTime_YG As Boolean
    Dim iAge As Integer
    Dim iIterations_YG As Integer
    Dim iage_YG, iGender_YG, iTerm_YG, iPPT_YG, iTermStart_YG, iTermEnd_YG, iStaffDiscount_YG As Integer
    Dim bADBR_YG, bCIR_YG As Boolean
    Dim dFactor_YG, dFactorPre_YG, dCharges, dSpart As Double
    Dim dAnnualpre_YG, dGACalc_YG, dGACalc_YG6, dGACalcPre_YG, dAccumGA_YG As Double
    Dim dAnnualGAEstimatedBonus_YG, dAnnualGAEstimatedBonus_YG6 As Double ' 28/07/2010 
    Dim dAccumGAEstimatedBonus_YG, dAccumGAEstimatedBonus_YG6 As Double ' 09/09/2010 
    Dim dEstimatedDeathBenefit_YG, dEstimatedDeathBenefit_YG6, dEstimatedMaturityBenefit_YG, dEstimatedMaturityBenefit_YG6 As Double
    Dim dSVFactor_YG, dPaidUpValueOfPolicy_YG, dSurrenderValueOfPolicy_YG, dSurrenderValueOfPolicy_YG6 As Double
    Dim dEstimatedLoanAvailable_YG, dEstimatedLoanAvailable_YG6 As Double
    Dim dGAFactor_YG As Double
    Dim dLoanFactor_YG As Double
    Dim dSpeSVFactor_YG As Double
    Dim dADBRSA_YG, dCIRSA_YG, dABRSA_YG, dWOPR_YG As Double
    Dim dBasePre_YG, dADBRPre_YG, dCIRPre_YG, dABRPre_YG, dAccumGAEstimatedBonusPre_YG As Double
    Dim dGuaranteedSA_YG, dEstimatedAccumBonus_YG, dEstimatedAnnualAccumBonus_YG, dEstimatedTotalVestingAmt_YG1, dEstimatedTotalVestingAmt_YG2 As Double
    Dim dAnnuity_YG1, dAnnuity_YG2 As Double
    Dim dDeathBenefit_YG As Double
    Dim dPremiumAmount_YG As Double
#Region "Public variable Declarations"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'For Generate EBi (specific variable)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim dInitialDeathBenefit_YG As Double
    Dim dInitialPremiumAmount_YG As Double

    Dim strProductCode As String = "AT"
    ''' <summary>
    ''' StrProductName is the caption of every message box raised by Validate_LA, so changing it
    ''' changes the title the user sees on each validation error.
    ''' </summary>
    Dim StrProductName As String = "Retirement Income Solution IV"
    Dim strPrductsubname As String
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    ''' <summary>
    ''' Visual Basic array sizes give the upper index, not the count, so sarrdbsql(1) and strSQL(1)
    ''' each hold two strings, strInsertDataSQL(4) holds five and strDeleteExitingData(3) holds
    ''' four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    ''' <summary>
    ''' Declared as Object, so the SetControlsAfterDeleteButton call in btnDelete_Click is bound by
    ''' name at run time. If the object assigned here is Nothing or has no such member, the click
    ''' fails with a run-time exception rather than a compile error.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton; it starts as False until the property is set.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Dim YieldForScene1 As Double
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
    Private iMinAnnualPremium As Integer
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
    Private dMinADBRSA, dMaxADBRSA As Double
    Private dPureProtectPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dServiceTaxVal As Double
    Private dEduCessVal As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String

    'FOR dATABASE
    Private objDB As DBSQL = New DBSQL
    Private strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

#End Region

#Region "Generate EBI Variable Declarations"

    Dim death_Benifit As Double


    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String
    Private iIterations_IP As Integer
    Dim strfname As String
    Dim strLname As String
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer
    Dim i As Integer
    Public str1 As String
    Public str As String
    Dim dEstAccumB_Scen2 As Double

    ''' <summary>
    ''' Two-dimensional bounds work the same way: dTermBenefit1 has 5 rows (0 to 4) by 2 columns (0
    ''' to 1).
    ''' </summary>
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

    ''' <summary>
    ''' Two slots each (indexes 0 and 1) for withdrawal and top-up totals.
    ''' </summary>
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
    Private modalPremium As Double
    ''' <summary>
    ''' Starts at 20. Besides the two product strings and objDB, it is the only field here given an
    ''' initial value; the rest start at zero, False or Nothing.
    ''' </summary>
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


    ''' <summary>
    ''' Declared without bounds, so these arrays stay Nothing until something sizes or assigns them.
    ''' </summary>
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP(), dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
    Private EbiInput As EBIInputParameters

    ''Variables for LSWII
    Dim sName_LSWII As String
#End Region

#Region "For GPLG"
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
    Dim intPremiumFrequency As Double
    Dim dblMode As Double

    Dim gmb As Double

    Dim childAge As Integer
#End Region

#End Region

#Region "Properties"
    ''' <summary>
    ''' With no As clause the property is typed Object. A value that cannot convert to Boolean fails
    ''' when it is stored in blnShowDeleteButton, not when the caller passes it.
    ''' </summary>
    Public Property ShowDeleteButton
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
#End Region

#Region "LA Details"

    ''' <summary>
    ''' Copies the LA inputs into the shared fields the first time it runs, then sets blnSetData.
    ''' Later calls change nothing while the flag stays True, so the values captured on that first
    ''' call are kept.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' The proof fields store the list position, not the item text, and would hold -1 if
            ' nothing was chosen. Validate_LA rejects -1, so calling this after a successful
            ' validation stores real selections. cmbLAPayModeFPD is validated but not copied here.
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

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Only this control's Name is passed; what happens to the screen after deletion is decided
        ' by objFrmProduct.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    ''' <summary>
    ''' Returns its result by assigning to the function name. It starts True and an ElseIf chain
    ''' runs, so at most one message is shown and only the first failing check is reported. For
    ''' example, an application number of "1234567" stops at the length test even if the PIN is also
    ''' blank.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
        End If

    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Mirrors the current number into strApplicationNumber_ForPQSReport on every keystroke or
        ' paste before ChangeInLASection reacts to the edit. The copy therefore already holds the
        ' new value when that method runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric text boxes listed in its Handles clause.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim iAsc As Integer = Asc(e.KeyChar)
        ' Setting Handled to True makes the TextBox discard the typed character. Whatever
        ' onlynumber returns for the character code therefore decides whether the key is blocked.
        e.Handled = onlynumber(iAsc)
    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the controls declared below exist before any handler
    ''' or property touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit dispose (disposing True). The base
        ' class is disposed in both cases so its own cleanup still happens.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents is what lets the Handles clauses above attach
    ''' btnDelete_Click, the KeyPress filter and the TextChanged handler to them.
    ''' </summary>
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
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPremiumPaymentOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPolicyTerm As System.Windows.Forms.Label
    Friend WithEvents lblPlannedRetiredAge As System.Windows.Forms.Label
    Friend WithEvents lblSalesChannel As System.Windows.Forms.Label
    Friend WithEvents lblTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents lblSumAssuredMultiple As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents lblPremiumPaymentTerm As System.Windows.Forms.Label
    Friend WithEvents txtPlannedRetiredAge As System.Windows.Forms.TextBox
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPremiumPaymentTerm As System.Windows.Forms.ComboBox

End Class
