' This partial class is a Windows Forms product screen derived from Product that collects, checks
' and stores the life-assured entry details and keeps state for illustration and premium figures.
' SetLADetails copies the form's application, proof-selection and flag values into inherited
' fields once, guarded by blnSetData. Validate_LA checks the same inputs in a fixed order and
' stops at the first failure with a message box. Keystroke handlers pass each typed character
' through onlynumber, and edits to the application number update a report field and then call
' ChangeInLASection. The remaining fields are text buffers, tables, arrays and numeric
' accumulators for premium, benefit and output values.
Imports System
Imports System.Data.OleDb
Imports System.Data
Imports System.Text
Imports System.DBNull
Imports BI = BIConvert
Imports System.Data.SqlClient

Partial Public Class MultipleWealthBuilder
    Inherits Product

    ''' <summary>
    ''' Each StringBuilder is created empty with the form instance, so appended text accumulates for
    ''' the form's lifetime unless it is cleared.
    ''' </summary>
    Private EBIResponse As StringBuilder = New StringBuilder()
    Private ComboInvesmentReturn As StringBuilder = New StringBuilder()
    Private Illustration1 As StringBuilder = New StringBuilder()
    Private Illustration2 As StringBuilder = New StringBuilder()
    Private AnnutyGSIP As StringBuilder = New StringBuilder()
    Private AnnutyPinsup As StringBuilder = New StringBuilder()
    Private PremiumSummery As StringBuilder = New StringBuilder()
    ''' <summary>
    ''' These Double fields start at 0, as VB initialises numeric fields by default.
    ''' </summary>
    Dim PurchasePrice6, PurchasePrice10, Annualincome6, AnnualIncome10, Sum_AnnualPremium, Sum_IncomeAmount6, Sum_IncomeAmount10 As Double
    Dim GSIP_term As Integer
    Dim ds As DataSet
    ''' <summary>
    ''' Both DataTables are created empty with no columns when the form is constructed.
    ''' </summary>
    Dim dt_payout As DataTable = New DataTable
    Dim dt_ModalPremium As DataTable = New DataTable

    Dim pdfFilePath As String
    Dim Prem_factor, Payout_total, FinalAmount As Double
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Private EbiInput_PinSup As New EBIInputParameters
    Private EbiInput As New EBIInputParameters
    Public dSumAssured As Double = 0
    Dim iTerm_WB, intMaxAgeAtMaturity As Integer
    Dim intSpouseAge As Int64

    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13, Fund8_2, _
                                    Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    Dim IncomeFundPer, MoneyMarketPer As Integer
    ''' <summary>
    ''' The product code is a writable field, unlike the read-only product names that follow.
    ''' </summary>
    Dim strProductCode As String = "AO"
    ''' <summary>
    ''' This name is the caption of every validation message box in Validate_LA.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Systematic Income Solution"
    Private ReadOnly strComboProductName1 As String = "Pinnacle Super"
    Private ReadOnly strComboProductName2 As String = "Guaranteed Savings Insurance Plan"

    Private Output() As EBIOutputParameters
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' The property is typed Object, so Set converts Value to Boolean at run time; a value that
    ''' cannot convert raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    Private objParameterToRead As EBIParameters

    ''' <summary>
    ''' Copies the entry values into the inherited fields only on the first call after blnSetData is
    ''' False. A combo with no selection stores -1.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' The flag is set after all copies, so later calls keep the first snapshot until
            ' blnSetData is cleared elsewhere.
            blnSetData = True
        End If

    End Sub


    ''' <summary>
    ''' Because the checks form one ElseIf chain, only the first failing rule is shown, and the
    ''' result is True only when no rule matches.
    ''' </summary>
    Public Overloads Overrides Function Validate_LA() As Boolean

        Dim blnValid As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False

        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            ' Reached for lengths 1 to 5 or 16 and above. An empty number is caught by the branch
            ' before it. For example, "12345" (5 digits) shows this message and the function
            ' returns False.
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False

        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            ' MICR is optional, and a value that trims to blank skips this rule. Otherwise,
            ' "012345678" fails for its leading zero, and "12345678" fails for having 8
            ' characters.
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False

        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False

        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            ' For example, "400001" passes, while "040001" and "40001" are rejected.
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False

        ElseIf TotalFPD = "" Then
            ' Only emptiness is tested here, so the collected amount is not range-checked in this
            ' method.
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            ' SelectedIndex -1 means no proof type has been chosen in the combo.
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
            blnValid = False


        End If

        Return blnValid

    End Function

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        ' Asc gives the character code of the key. Whatever onlynumber returns becomes e.Handled,
        ' and True makes the text box discard the keystroke.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is typed Object, so this call is late-bound and resolved at run time. It
        ' passes this control's Name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number is refreshed on every keystroke, before
        ' ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress

    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls used by the handlers and
    ''' validation exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private LoadComplete As Boolean

#Region " Declarations "

    Private dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble, dStaffDiscount As Double
    Private iAge, iTerm, iPPT As Integer

    'Min and Max Age ,Term ,PPT for PPT
    Private iMinVestingAge, iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMinSpouseAge, iMaxSpouseAge As Integer
    Private dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Private dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT, dSNPMaxSA, dSNPMinSA As Double
    Dim PinSup_SumAssured, GSIP_SumAssured, PinSup_Premium, GSIP_Premium As Double
    Private intMinRiderEntryAge, intMaxRiderEntryAge As Short
    Dim intMinAP As Double
    Private dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
    Dim objDB As New DBSQL

#End Region

#Region "GSIP "

    ''' <summary>
    ''' VB array bounds are upper indices, so these arrays hold 2, 5 and 4 strings respectively.
    ''' </summary>
    Private strSQL(1), strInsertDataSQL(4), strDeleteExitingData(3) As String
#Region " SPName AND Product Code "
    Private sName_GSIP, sProductCode As String
#End Region

#Region " General "
    'Iterations_GSIPMax no of years for benefiit
    Private iIterations_GSIP, iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP As Integer
    Private iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer

    Private dFactor_GSIP, dFactorPre_GSIP, dCharges As Double
    Private dSpart As Double

    'Base
    Private dAnnualpre_GSIP, dGACalc_GSIP, dGACalc_GSIP6, dGACalcPre_GSIP, dAccumGA_GSIP, dAnnualGAEstimatedBonus_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP6, dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6, dEstimatedDeathBenefit_GSIP As Double
    Private dEstimatedDeathBenefit_GSIP6, dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double
    Private dSVFactor_GSIP, dPaidUpValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Private dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double


    Private dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double


    'Rider
    Private dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP, dWOPR_GSIP, dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
    Private dAccumGAEstimatedBonusPre_GSIP As Double

    Private dGuaranteedSA_GSIP, dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2 As Double
    Private dAnnuity_GSIP1, dAnnuity_GSIP2, dDeathBenefit_GSIP, dPremiumAmount_GSIP As Double
    Private dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double

    'Page numbers Rows Etc...
    Private iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' Fixed row count per page of the GSIP illustration.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String

    'EBI
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' These arrays are declared without sizes and stay Nothing until they are assigned or ReDim'd.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Declared as String, unlike its Double counterpart for the 10 case.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String    'For changing Period
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String

#End Region

    Public oParamForEBI_GSIP As Object
    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10, dYield6 As Double
    Dim strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
#End Region
    Private iTerm_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short
    Private strResponse As New System.Text.StringBuilder
    Private strResponseIllustration As New System.Text.StringBuilder
    Private Fund_allocation As New StringBuilder
    Private WB_Max_Income As Double
    Private WB_Min_Income As Double
    Private WB_Max_Income_factor As Double
    Private WB_Min_Income_factor As Double

    ''' <summary>
    ''' Designer components are released only when disposing is True, that is, on an explicit
    ''' Dispose call rather than finalisation. The base class is disposed in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents cmbincomestartAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbincomeEndAge As System.Windows.Forms.ComboBox
    Friend WithEvents txtFinalAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtPayoutTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

End Class
