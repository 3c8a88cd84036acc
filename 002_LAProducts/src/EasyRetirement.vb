' Holds the application-entry logic and working state for one insurance product panel that plugs
' into the shared LAProducts.Product base: product identity, premium, rider, tax and illustration
' fields, plus the WinForms controls wired through WithEvents. Keys typed into the application
' number, MICR, pin code and collected first premium boxes pass through onlynumber, which decides
' whether each key is dropped. Edits to the application number are copied into the report field
' before ChangeInLASection runs. Validate_LA checks the LA entries in a fixed order and stops at
' the first failure. SetLADetails copies the current entries into generic variables only while
' blnSetData is False, and delete requests go by late binding to whatever object is stored in
' objFrmProduct.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Office.Interop

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class EasyRetirement
    Inherits LAProducts.Product

#Region "Global"

#Region "Form Level Variables"

    Private strProductCode As String = "U96"
    ''' <summary>
    ''' Used as the caption of every MessageBox raised by Validate_LA, so each validation message is
    ''' titled with this product name.
    ''' </summary>
    Private StrProductName As String = "Easy Retirement RP"
    Private strPrductsubname As String
    '' GetVariableRiders
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer

    ''' <summary>
    ''' Declared as Object, so calls made through it, such as the one in btnDelete_Click, are
    ''' late-bound and resolved only at run time. It stays Nothing until some caller assigns it.
    ''' </summary>
    Public objFrmProduct As Object

    'topUp Form
    Private frmtopup_EasyRet As frmTopUpEasyRet

    'Global WHole_Life
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Exposed as Object but stored in a Boolean, so a set converts the value implicitly. A value
    ''' that cannot be converted to Boolean throws InvalidCastException at assignment, and a get
    ''' returns the Boolean boxed as Object.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

#End Region

#Region "Class Level Variables"

    '' Defaults
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' A VB array declaration gives the upper bound, so (1) means two slots, indices 0 and 1.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double

    ' '' Rider details
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double

    '' Personal Details

    '' Product Details
    Private iMinTerm As Integer '' Policy Variables.
    Private iMaxTerm As Integer '' Policy Variables.
    Private iMinAge As Integer '' Policy Variables.
    Private iMaxAge As Integer
    '
    Private iMaxMaturityAge As Integer '' : iMaxMaturityAge = MaxAge.
    Private iMinMaturityAge As Integer '' : iMinMaturityAge = Insured(0).get_GetAttainedAge + iMinTerm.
    Private iMinAnnualPremium As Integer
    Private Pay_mode As Integer '' Mode of payment.
    Private BaseAnnual_Income As Double '' iAnnualize Modalpremium if Pay_mode=Monthly.
    Private dMinSA As Double
    Private dMinAP As Double
    'Base Product Management begin
    ' '' Sum Assured Details
    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    '
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double
    '
    ' '' Further Namings to be done.
    Private iAge As Integer '' age of the person.
    Private iTerm As Integer '' Term selected.
    '
    Private LoadComplete As Boolean

    '' ADBR Details
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    '
    ' '' Premiums
    Private dPureProtectPremium As Double = 0
    Private dADBRPremium As Double = 0
    Private dWOPRPremium As Double = 0
    Private dFinalPremium As Double = 0
    '
    ' '' Total Premiums
    ' OutputProposal.Premium details
    Private dServiceTax As Double = 0
    Private dServiceTaxVal As Double = 0
    Private dEduCessVal As Double = 0
    Private dEduCess As Double = 0
    Private dNSAPCharges As Double = 0
    '
    Private dTotalFirstPremium
    '
    ' '' Arrear Premium details
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    ' '' Report Header
    Private strrptHeader As String


    '' Class level data variables for EBI & QPE
    Private objDB As New DBSQL
    ''' <summary>
    ''' strSQL holds two statements (indices 0 to 1), strInsertDataSQL five (0 to 4) and
    ''' strDeleteExitingData four (0 to 3), because the number in brackets is the upper bound and
    ''' not the count.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private dStaffDiscount As Double
    Private death_Benifit As Double

    '' Class level variablesfor IllustratePR()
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
    ''' <summary>
    ''' Class-level rather than local, so any method that uses it as a counter shares its value with
    ''' every other method of the same instance.
    ''' </summary>
    Private i As Integer
    Public str1 As String
    Public str As String
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Bounds 4 and 1 give a 5 by 2 grid of 10 values, indexed (0..4, 0..1).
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
    ''' dTotalWithdrawls and dTotalTopups each have two slots, indices 0 and 1.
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


    '' Need to change, when we go for Griqs Format.
    Private dAnnualADBRAmt As Double
    Private dAnnualWOPAmt As Double
    Private bADBR_IP As Boolean
    Private bABR_IP As Boolean
    Private bWOP_IP As Boolean
    Private bIBR_IP As Boolean
    ' Need to change, when we go for Griqs Format.

    Private dADBRSA_IP As Double
    Private dIBRSA_IP As Double
    Private dABRSA_IP As Double
    Private dWOPRSA_IP As Double
    Private dPOWSA_IP As Double

    '' Class Levelv variables for Generate_EBI() and Generate_QPE
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    ''' <summary>
    ''' Typed Object, so the real type is known only at run time and every member access through
    ''' these fields is late-bound.
    ''' </summary>
    Public oParamForEBI_IP As Object
    Private oLG As Object

    ' '' Class Variables for BI Current Interest rate (6%) 
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double

    '' Class Level variables for Employee Discount
    Public bComplete As Boolean

    ' Class level variable for GetLGRates
    Private sGender_IP As String

    ' Class level struture object for EBI Defaults
    Private EbiInput As EBIInputParameters

    '' Class level data variages for illustratePR2()
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double

#End Region

#Region "Form Controls"

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them. Assigning a new control
    ''' to one of these fields detaches its handlers from the old control and attaches them to the
    ''' new one.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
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
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents cmbPremPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPTerm As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAnnuityOption As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents TxtBalancedFund As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSecureFund As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btntopup As System.Windows.Forms.Button

    ''' <summary>
    ''' Public delegate field that is Nothing until a caller assigns it. Invoking it while it is
    ''' Nothing throws NullReferenceException, so any invoker needs a Nothing check first.
    ''' </summary>
    Public NotifyPropertyChange As UCPropertyChangeDelegate

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Passes this control's Name as the only argument. Because objFrmProduct is Object, the call
    ''' binds at run time: it fails with NullReferenceException if the field is Nothing, and with
    ''' MissingMemberException if the object has no SetControlsAfterDeleteButton.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Checks run top to bottom, and the first failing one shows its message and returns False, so
    ''' at most one message appears per call. bResult is never changed, so passing every check
    ''' returns True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim bResult As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then ''MOdified on 30Oct2007
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then ''MOdified on 30Oct2007
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False

        End If
        Return bResult
    End Function

#End Region

#End Region
    ''' <summary>
    ''' Runs on every text change. The report field is updated first, so it already holds the new
    ''' number when ChangeInLASection runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler shared by the four numeric entry boxes. Setting e.Handled to True stops the key
    ''' from reaching the TextBox, so any key for which onlynumber returns True is dropped.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyChar As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyChar)
    End Sub

    ''' <summary>
    ''' Copies only while blnSetData is False, then sets it True. Later calls therefore keep the
    ''' first snapshot until the flag is cleared elsewhere.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            'Puts LA details into generic variables for comparision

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

#Region "Form Generated Code"

    ''' <summary>
    ''' Holds designer components. Dispose releases it only on an explicit dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Handles clauses take effect when their WithEvents fields are assigned, so the control
    ''' handlers in this class respond only after InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are released only when disposing is True, that is on an explicit Dispose call
    ''' rather than finalization. The base Dispose is always called afterwards with the same flag.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
