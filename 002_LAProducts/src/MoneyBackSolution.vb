' Provides the Money Back Solution product control, derived from Product, which holds the LA entry
' fields, premium and benefit working values, and the WinForms controls the screen is built from.
' Key presses in four text boxes go through a numeric filter, and each edit of the application
' number is copied for the PQS report before ChangeInLASection runs. Validate_LA checks the
' entries in a fixed order and stops at the first failure. SetLADetails then copies the values
' into shared fields once, guarded by blnSetData. The delete button hands control back to the host
' form object.
Option Explicit On

#Region " Namespaces "

#End Region

Partial Public Class MoneyBackSolution
    Inherits Product

#Region " Global Declaration of variables related to YG - Different names are used "
    Private ds As DataSet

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


    Private ppt As Integer
    Private iGender_YG As Integer
    Private iTerm_YG As Integer
    Private iPPT_YG As Integer
    Private iTermStart_YG As Integer ' Start Range of Terms for which yield has to be calculated
    Private iTermEnd_YG As Integer ' End Range of Terms for which yield has to be calculated
    Private iStaffDiscount_YG As Integer ' Staff Discount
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



#End Region

    ''' <summary>
    ''' StrProductName is the caption of every message box in Validate_LA, so changing it changes
    ''' all of those captions.
    ''' </summary>
    Private strProductCode As String = "AT"
    Private StrProductName As String = "Money Back Solution"
    Private strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    ''' <summary>
    ''' Typed Object, so calls on it such as SetControlsAfterDeleteButton are late bound and
    ''' resolved at run time, and the assigned object must expose that method or the call fails with
    ''' a MissingMemberException.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' The declared number is the upper bound, so this array has two slots, 0 and 1.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    ''' <summary>
    ''' Both limits are Double despite their prefix, so fractional amounts are kept.
    ''' </summary>
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinMaturityAge As Integer
    Private iMinAnnualPremium As Integer
    Private iPolicyMaturity As Integer
    Private iPolicyfrequency As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double
    ''' <summary>
    ''' One As clause covers every name in the list, so all four are Double.
    ''' </summary>
    Private dMaxSA_PPC, dMinSA_PPC, dMaxSA_PPE, dMinSA_PPE As Double
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA, dMaxADBRSA As Double
    ''' <summary>
    ''' The single As Double at the end types every name in this list.
    ''' </summary>
    Private dPureProtectPremium, dADBRPremium, dWOPRPremium, dFinalPremium, dServiceTax, dServiceTaxVal, dEduCessVal, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' Has no As clause, and with Option Strict not turned on it is an Object, so whatever is
    ''' assigned is stored boxed and used late bound.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount, dTotalPremiumWOXRT, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private strrptHeader As String

    ''' <summary>
    ''' Each instance of the control creates its own DBSQL object when it is constructed.
    ''' </summary>
    Private objDB As New DBSQL
    Private strSQL(1) As String
    ''' <summary>
    ''' Upper bounds again: strInsertDataSQL holds five strings and strDeleteExitingData four.
    ''' </summary>
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private death_Benifit As Double
    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String

    ' common variable for calculation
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
    ''' <summary>
    ''' A class-level counter that starts at 0 and keeps its value between calls of any member that
    ''' uses it.
    ''' </summary>
    Private i As Integer = 0
    Public str1 As String
    Public str As String

    Private dEstAccumB_Scen2 As Double

    ''' <summary>
    ''' A 5 by 2 array, with first index 0 to 4 and second index 0 to 1.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double


    Private dDeathBenefit_IP As Double ' Annual DB
    Private dInitialDeathBenefit_IP As Double ' Intial Death Benefit - Used in Change Seciton
    Private dPremiumAmount_IP As Double ' Annual Premium 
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
    ''' Two-element arrays, indices 0 and 1.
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

    Private dAnnualPremium As Double ' Annual Premium 
    Private dModalPremium As Double
    Private ServiceTaxAnnual As Double
    Private ServiceTaxModal As Double


    Private dAnnualADBRAmt As Double
    Private dAnnualWOPAmt As Double

    Private modalPremium As Double
    ''' <summary>
    ''' Starts at 20 and keeps that value until a member reassigns it.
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

#Region " EBI Variables "
    ''' <summary>
    ''' Both two-dimensional arrays stay Nothing until a member allocates them, so indexing them
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Private dEBIof10_IP As String(,) ' EBI's for 10 prem pymt
    Private dEBIof6_IP As String(,)  ' EBI's for 6 prem pymt
    Private dTempEBI_IP As Double(,)
    ''' <summary>
    ''' oParamForEBI_IP and oLG have no As clause, so both are Object and every member access on
    ''' them is late bound.
    ''' </summary>
    Public oParamForEBI_IP
    Private oLG

    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean ' To find the calculation is completed for particular parms or not. 

#End Region

    Private sGender_IP As String


#Region "State of LA Death Benefit"

    Private EbiInput As EBIInputParameters
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double
    Private intPremiumFrequency As Double
    ''' <summary>
    ''' Double despite its prefix, so a frequency read from here is not limited to whole numbers.
    ''' </summary>
    Private dblMode As Double
#End Region


    Private gmb As Double
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach their handlers automatically when a
    ''' control is assigned to the field.
    ''' </summary>
    Friend WithEvents cmbPPOption As System.Windows.Forms.ComboBox
    Friend WithEvents cmbIncomeYears As System.Windows.Forms.ComboBox
    Friend WithEvents lblIncomeYears As System.Windows.Forms.Label

    Friend WithEvents cmbIncomeMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblIncomeMode As System.Windows.Forms.Label
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private declarations above.
    ''' </summary>
    Dim childAge As Integer


#Region " Speed Benefit "

    ''' <summary>
    ''' Typed Object, so callers can pass any value the setter can convert to Boolean.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return Me.blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            ' CBool turns "True" or any non-zero number into True and 0 into False, and throws
            ' InvalidCastException for a value it cannot convert, such as "yes".
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property
#End Region


#Region " LA Details "


    ''' <summary>
    ''' Copies the validated LA entries into shared fields for later use, and is meant to run after
    ''' Validate_LA has passed.
    ''' </summary>
    Public Sub SetLADetails()
        ' The copy happens only once: later calls do nothing until blnSetData is set back to
        ' False, so edits made after the first call are not picked up.
        If blnSetData = False Then

            strApplicationNumber = CStr(AppNo)
            ' Each proof is stored as the combo box index rather than its text, so the index order
            ' of these lists must stay in step with whatever reads these fields.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = CBool(IsSignedBI)
            strMICRCode = CStr(MicrCode)
            strPINCode = CStr(PinCode)
            blnHTWT = CBool(IsHtWtSubmitted)
            blnNominee = CBool(IsNomPropAppointee)
            ' Set last, so the guard closes only after every field has been copied.
            blnSetData = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Passes this control's Name so the host form can tell which product control asked to be
    ''' deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


#Region " Validate_LA "
    ''' <summary>
    ''' Checks the entries one at a time in a fixed order, shows a message for the first check that
    ''' fails and returns False, so only one problem is reported per call.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' The function result starts as True, and that is what is returned when no branch fires.
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False

            ' Validations for ECS
        ElseIf (MicrCode.Trim <> "") And ((MicrCode.StartsWith("0")) Or (MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf (PinCode.StartsWith("0") Or (PinCode.Length <> 6)) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False

        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If

    End Function

#End Region

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Each keystroke's text is copied for the PQS report before ChangeInLASection runs, so the
        ' report always sees the current number.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub


#Region " KeyPress "

    ''' <summary>
    ''' One handler serves all four text boxes. Setting e.Handled to True suppresses the key, so
    ''' each key onlynumber flags never reaches the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        ' Asc gives the character code of the key, which is what onlynumber takes.
        Dim ikeyChar As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(ikeyChar)
    End Sub
#End Region

    Public Sub New()
        ' The base Product constructor runs first, then InitializeComponent creates the controls,
        ' so the handlers wired through Handles have their controls before any event can fire.
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when called with disposing True, but the base Dispose
        ' always runs so the base class can release its own resources.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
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
    Friend WithEvents lblIncomeStart As System.Windows.Forms.Label
    Friend WithEvents lblSalesChannel As System.Windows.Forms.Label
    Friend WithEvents lblTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblSumAssuredMultiple As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents lblPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents cmbIncomeStartYear As System.Windows.Forms.ComboBox
    Friend WithEvents txtPremiumPaymentTerm As System.Windows.Forms.TextBox
End Class
