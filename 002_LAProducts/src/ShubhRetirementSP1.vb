' Holds the setup values, rating fields and entry controls of a product form built on
' LAProducts.Product, and handles its LA section of application details. Validate_LA checks the
' entries in a fixed order and stops at the first failure. SetLADetails then copies them once into
' the shared Common fields, guarded by Common.blnSetData. The numeric text boxes share one key
' filter, the delete button passes its click to the late-bound objFrmProduct, and edits to the
' application number feed the report number and ChangeInLASection.
#Region "Namespace"

Option Strict Off
Option Explicit On

Imports System.Windows.Forms

#End Region

Partial Public Class ShubhRetirementSP1
    Inherits LAProducts.Product

#Region "Variable"

    ''' <summary>
    ''' Besides identifying the product, StrProductName is the caption of every MessageBox raised by
    ''' Validate_LA.
    ''' </summary>
    Private strProductCode As String = "U95"
    Private StrProductName As String = "Shubh Retirement SP1"

    Private strPrductsubname As String

    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer

    ''' <summary>
    ''' Typed as Object, so under Option Strict Off its calls are bound at runtime. btnDelete_Click
    ''' needs it to be set first and to expose SetControlsAfterDeleteButton taking the form name, or
    ''' the click fails at runtime.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings, at indexes 0 and 1.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double

    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Private iMinAnnualPremium As Integer
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double

    ''' <summary>
    ''' In a VB.NET Dim list, the As clause applies to every name before it, so all four are Double.
    ''' </summary>
    Dim dMaxSA_PPC, dMinSA_PPC, dMaxSA_PPE, dMinSA_PPE As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA, dMaxADBRSA As Double
    Private dPureProtectPremium, dADBRPremium, dWOPRPremium, dFinalPremium, dServiceTax As Double
    Private dServiceTaxVal, dEduCessVal, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' Only dTotalFirstPremium is Object here; the three names after it take the later Double
    ''' clause.
    ''' </summary>
    Private dTotalFirstPremium As Object, dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Private dTotalPremiumWOXRT, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private strrptHeader As String

    ''' <summary>
    ''' Created with the form, so objDB exists before any method runs.
    ''' </summary>
    Private objDB As New DBSQL

    ''' <summary>
    ''' Upper-bound sizing again: two, five and four elements for these three arrays.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private dStaffDiscount As Double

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
    ''' <summary>
    ''' A 5-by-2 table, indexes 0 to 4 by 0 to 1.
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
    ''' Declared without bounds, these arrays stay Nothing until something assigns or ReDims them.
    ''' </summary>
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
    Private EbiInput As EBIInputParameters
    Dim sName_LSWII As String
    Dim dblAnnualPremium, dblSumAssured As Double

#End Region
#Region "Form Controls & Methods"
    ''' <summary>
    ''' Runs only while Common.blnSetData is False, then sets it True, so later calls change nothing
    ''' until that flag is cleared elsewhere. SelectedIndex is copied as is, so an unselected combo
    ''' stores -1. Calling Validate_LA first avoids that.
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
            Common.blnSetData = True
        End If
    End Sub
    ''' <summary>
    ''' The property is exposed as Object but backed by a Boolean. Setting it converts the value
    ''' implicitly, and a value that cannot become Boolean, such as the text "abc", raises
    ''' InvalidCastException.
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
    ''' Passes Me.Name so that objFrmProduct can tell which product form asked for the delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The checks run top to bottom, and the first one that fails shows its message and returns
    ''' False, so the user sees one problem at a time. If none fails, the result stays True from the
    ''' assignment to the function name. For example, an AppNo of "1234567" has length 7 and stops
    ''' at the second check.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False

        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False

        ElseIf MicrCode.Trim <> "" And _
         (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If

    End Function
    ''' <summary>
    ''' TextChanged fires on every edit, including each keystroke, so the report number always
    ''' matches the box and ChangeInLASection runs for each change.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' One handler serves all four numeric text boxes. Asc turns the typed character into its code,
    ''' and setting e.Handled to True drops the character. Common.onlynumber's result decides which
    ''' keys get through.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress

        Dim key As Integer
        key = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(key)

    End Sub

#End Region
#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent must run before any control is touched, because the WithEvents control
    ''' fields stay Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region
#Region "Dispose method"
    ''' <summary>
    ''' components is disposed only when disposing is True, that is, on an explicit Dispose rather
    ''' than from the finalizer. The base class then releases the rest of the form.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the Handles clauses above attach to these controls. If a field is assigned a
    ''' new control, the handlers move to that control.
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
    Friend WithEvents Label7 As System.Windows.Forms.Label

    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox

    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox

    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox

    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAnnuityOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label


End Class
