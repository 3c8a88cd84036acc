' Holds the state and the proposal-detail handling for a form derived from Product, whose message
' captions name an income solution built from two component plans. The fields keep premiums, sums
' assured, payouts, fund names and illustration output, and several are created as empty builders
' and tables when the form is created. The shown members check the entered proposal details,
' filter keystrokes in the numeric text boxes, and copy the details once into shared state on
' Common. Changes to the application number are pushed straight to a report field, and then
' ChangeInLASection runs.
Option Explicit On 

Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports System.Data.SqlClient
Imports System.Windows.Forms.ToolTip



Imports Microsoft.VisualBasic
Imports System.String

Partial Public Class TaxFreeIncomeSolution
    Inherits Product

#Region "private Declarations"
    ''' <summary>
    ''' These builders are created once per form instance. Text appended to them keeps building up
    ''' across uses unless it is cleared.
    ''' </summary>
    Private EBIResponse As New System.Text.StringBuilder
    Private ComboInvesmentReturn As New System.Text.StringBuilder
    Private Illustration1 As New System.Text.StringBuilder
    Private Illustration2 As New System.Text.StringBuilder
    Dim AnnutyGSIP As New System.Text.StringBuilder
    Dim AnnutyPinsup As New System.Text.StringBuilder
    Dim PremiumSummery As New System.Text.StringBuilder

    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim Sum_AnnualPremium As Double
    Dim Sum_IncomeAmount6 As Double
    Dim Sum_IncomeAmount10 As Double
    Dim GSIP_term As Integer
    Dim ds As DataSet
    ''' <summary>
    ''' Both tables start empty rather than Nothing, so code can read their rows and columns before
    ''' any data is loaded.
    ''' </summary>
    Dim dt_payout As DataTable = New DataTable
    Dim dt_ModalPremium As DataTable = New DataTable
    Dim pdfFilePath As String


#End Region

#Region "Calculation part"
    Private Prem_factor As Double
    Private Payout_total As Double
    Private FinalAmount As Double
    Dim EbiOutputGSIP As TraditionalOutputParameters()
    Dim EbiInput_PinSup As New TradInputParameter
    Dim EbiInput As New TradInputParameter
    Public dSumAssured As Double = 0
    Dim iTerm_WB As Int32
    Dim intMaxAgeAtMaturity As Int32
    Dim intSpouseAge As Int64
#End Region

#Region "FUND DETAILS AND DECLARATIONS"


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

    Private IncomeFundPer As Integer
    Private MoneyMarketPer As Integer
    ''' <summary>
    ''' Initialized to "AO" at construction. No shown member changes it.
    ''' </summary>
    Private strProductCode As String = "AO"

#End Region

#Region "Constants for Communicating EBI"
    ''' <summary>
    ''' StrProductName is the caption on every validation message box in Validate_LA. The two combo
    ''' names are fixed, read-only labels.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Systematic Income Solution"
    Private ReadOnly strComboProductName1 As String = "Pinnacle Super"
    Private ReadOnly strComboProductName2 As String = "Guaranteed Savings Insurance Plan"

#End Region
    Dim Output As EBIOutputParameters()
    ''' <summary>
    ''' Declared as Object, so calls on it are late-bound and resolved at run time. A missing member
    ''' or an unset reference fails only when the call is made.
    ''' </summary>
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters

    Private LoadComplete As Boolean

#Region "Variables Declarations"


    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double

    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer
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
    ''' This field has no As clause, so its type is Object, and any value stored in it is boxed.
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

    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 strings.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String


#End Region
#Region "variable and function for the illetration122"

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
    ''' <summary>
    ''' Fixed row count per illustration page. For example, 65 rows would need three pages, with 5
    ''' lines on the last page.
    ''' </summary>
    Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean

    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP(), dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP As Int32
    Dim iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Int32
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP As String
    Dim sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Int32
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    Private dYield10 As Double
    Private dYield6 As Double
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double


    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short


#End Region

#Region "EBI ONLY WM"
    Private strResponse As New System.Text.StringBuilder
    Dim strResponseIllustration As New System.Text.StringBuilder
    Dim Fund_allocation As New System.Text.StringBuilder
    Dim WB_Max_Income As Double
    Dim WB_Min_Income As Double
    Dim WB_Max_Income_factor As Double
    Dim WB_Min_Income_factor As Double
#End Region

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents cmbincomestartAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbincomeEndAge As System.Windows.Forms.ComboBox
    Friend WithEvents txtFinalAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtPayoutTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls exist before any handler or
    ''' property reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning a call from Dispose
        ' and not from finalization. The base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim AscCode As Integer
        ' Asc gives the character code of the pressed key. Whatever Common.onlynumber returns
        ' becomes e.Handled, and a True result stops the key from reaching the text box.
        AscCode = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(AscCode)

    End Sub
    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. The user sees one message
    ''' per call, and the result is False. If every check passes, the result stays True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim blnValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName) : blnValid = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName) : blnValid = False

        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName) : blnValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName) : blnValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName) : blnValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName) : blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName) : blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName) : blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName) : blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName) : blnValid = False
            blnValid = False
        End If
        Return blnValid
    End Function



    ''' <summary>
    ''' The value is typed Object but stored in a Boolean field. Since Option Strict is off, the
    ''' setter converts the value implicitly, and a value that cannot become Boolean throws at run
    ''' time.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this form's Name to the owning product form, which handles the controls after a
        ' delete. objFrmProduct must be assigned before the button is clicked.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    Public Sub SetLADetails()

        ' The copy happens only while Common.blnSetData is False. Later calls do nothing until
        ' that flag is reset, so edits made after the first copy are not carried over.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            ' Stores the selected indexes of the proof combos rather than their text. Any reader
            ' must map these indexes back against the same item order.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' Setting the flag last keeps every field above written together in a single pass.
            Common.blnSetData = True
        End If
    End Sub
    ''' <summary>
    ''' Key presses in the application-number box reach only this empty handler, so they are not
    ''' filtered. The other three boxes are also handled by txtLA_KeyPress.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every keystroke updates the report's application number right away, before any
        ' validation, so the report can hold an incomplete value.
        strApplicationNumber_ForPQSReport = AppNo
        ' Runs after the report field is updated, so ChangeInLASection already sees the new
        ' application number.
        ChangeInLASection()
    End Sub
End Class
