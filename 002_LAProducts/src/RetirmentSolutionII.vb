' Backs the data-entry control for the "Retirement Income Solution II" product, a partial class
' built on Product whose designer controls are declared at the end. Validate_LA walks the entered
' details through an ordered list of rules and reports only the first failure in a message box.
' SetLADetails copies the same details into shared fields of Common, once, guarded by
' Common.blnSetData. Key-press handlers restrict the numeric text boxes through Common.onlynumber.
' The Delete button passes this control's Name to the late-bound objFrmProduct, so the host must
' assign that field before the button is clicked.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class RetirmentSolutionII
    Inherits Product

    ''' <summary>
    ''' The product name below is used as the caption of every validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "E01"
    Private ReadOnly StrProductName As String = "Retirement Income Solution II"
    Public SUM_Assured As Double
    ''' <summary>
    ''' Typed Object, so SetControlsAfterDeleteButton is resolved only at run time; if this field is
    ''' Nothing when Delete is clicked, the call throws.
    ''' </summary>
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Dim LoadComplete As Boolean
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    ''' <summary>
    ''' Declared Object rather than Double like its neighbouring totals, so whatever is assigned
    ''' keeps its own runtime type.
    ''' </summary>
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double

#Region "##############################################################################################################"


#Region "EBI_Declaration"
    Dim sName_SnPR As String
    Dim sProductCode As String
    Dim iIterations_SnPR As Integer
    Dim iage_SnPR As Integer
    Dim iGender_SnPR As Integer
    Dim iTerm_SnPR As Integer
    Dim iTermStart_SnPR As Integer
    Dim iTermEnd_SnPR As Integer
    Dim iStaffDiscount_SnPR As Integer
    Dim dFactor_SnPR As Double
    Dim dFactorPre_SnPR As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_SnPR As Double
    Dim dGACalc_SnPR As Double
    Dim dGACalc_SnPR6 As Double
    Dim dGACalcPre_SnPR As Double
    Dim dAccumGA_SnPR As Double
    Dim dAnnualGAEstimatedBonus_SnPR As Double
    Dim dAnnualGAEstimatedBonus_SnPR6 As Double
    Dim dAccumGAEstimatedBonus_SnPR As Double
    Dim dAccumGAEstimatedBonus_SnPR6 As Double
    Dim dEstimatedDeathBenefit_SnPR As Double
    Dim dEstimatedDeathBenefit_SnPR6 As Double
    Dim dEstimatedMaturityBenefit_SnPR As Double
    Dim dEstimatedMaturityBenefit_SnPR6 As Double
    Dim dSVFactor_SnPR As Double
    Dim dPaidUpValueOfPolicy_SnPR As Double
    Dim dSurrenderValueOfPolicy_SnPR As Double
    Dim dSurrenderValueOfPolicy_SnPR6 As Double
    Dim dEstimatedLoanAvailable_SnPR As Double
    Dim dEstimatedLoanAvailable_SnPR6 As Double
    Dim dGAFactor_SnPR As Double
    Dim dLoanFactor_SnPR As Double
    Dim dSpeSVFactor_SnPR As Double
    Dim dNGSurrenderValue_CB As Double
    Dim dNGSurrenderValue_CB6 As Double
    Dim MaxSurrenderValue_CB As Double
    Dim MaxSurrenderValue_CB6 As Double
    Dim LoanAmount_CB As Double
    Dim LoanAmount_CB6 As Double
    Dim dADBRSA_SnPR As Double
    Dim dCIRSA_SnPR As Double
    Dim dABRSA_SnPR As Double
    Dim dWOPR_SnPR As Double
    Dim dBasePre_SnPR As Double
    Dim dADBRPre_SnPR As Double
    Dim dCIRPre_SnPR As Double
    Dim dABRPre_SnPR As Double
    Dim dAccumGAEstimatedBonusPre_SnPR As Double
    Dim dGuaranteedSA_SnPR As Double
    Dim dEstimatedAccumBonus_SnPR6 As Double
    Dim dEstimatedAccumBonus_SnPR10 As Double
    Dim dEstimatedAnnualAccumBonus_SnPR As Double

    Dim dEstimatedTotalVestingAmt_SnPR1 As Double
    Dim dEstimatedTotalVestingAmt_SnPR2 As Double
    Dim dAnnuity_SnPR1 As Double
    Dim dAnnuity_SnPR2 As Double


    Dim dDeathBenefit_SnPR As Double
    Dim dPremiumAmount_SnPR As Double
    Dim dInitialDeathBenefit_SnPR As Double
    Dim dInitialPremiumAmount_SnPR As Double

    Dim iNoOfpages_SnPR As Integer
    Dim iLinesOnLastPage_SnPR As Integer

    'EBI Variable declaration
    Dim strName As String
    Dim bWithDB_SnPR As Boolean
    Dim bADBR_SnPR As Boolean
    Dim bWOP_SnPR As Boolean
    Dim bCIR_SnPR As Boolean
    Dim bIsLifeTime_SnPR As Boolean

    ''' <summary>
    ''' Both EBI grids are two-dimensional and have no size until they are ReDim'd; the six-column
    ''' grid below is typed String, so its cells hold text.
    ''' </summary>
    Dim dEBIof10_SnPR(,) As Double
    Dim dEBIof6_SnPR(,) As String
    Dim dIRR10_SnPR() As Double
    Dim dIRR6_SnPR() As Double

    Dim dTempEBI_SnPR(,) As Double
    Dim dAnnuEBI10_SnPR As Double
    Dim dAnnuEBI6_SnPR As Double
    Dim iRepricingYears_SnPR As Integer
    Dim iPensionMode_SnPR As Integer
    Dim iPensionType_SnPR As Integer
    Dim iSpouseAge_SnPR As Integer
    Dim sAnnuOpt1_SnPR As String
    Dim sFreqPen_SnPR As String
    Dim sResAnnu_SnPR As String
    Dim sPensionPer_SnPR As String
    Dim sAnnuOpt2_SnPR As String

    Dim dTotalPremiumAndTopup_SnPR As Double
    Dim dTotalChargesForSumm_SnPR As Double

    ''' <summary>
    ''' In VB.NET the single As clause applies to every name in the list, so all four of these are
    ''' String.
    ''' </summary>
    Dim sPolicyType_SnPR, sPensionMode_SnPR, sRepricing_SnPR, sGender_SnPR As String
    ''' <summary>
    ''' With no As clause both fields are typed Object; the colon just puts two declarations on one
    ''' line, one Public and one private.
    ''' </summary>
    Public oParamForEBI_SnPR : Dim oSnPR_SnPR
    Dim iPremFrequency_SnPR As Integer

    Dim dGASurrenderValueOfPolicy_SnPR As Double
    Dim dAnnualPremium_SnPR As Double
#End Region

#Region "---------------------------------------- MANIPULATED EBI -------------------------------------------"

    Dim dYield10 As Double
    Dim dYield6 As Double

#End Region

#End Region


#Region "EBI Calculation - Cash Back and Saversurance"

    Dim dSNPMaxSA As Double
    Dim dSNPMinSA As Double

    ''' <summary>
    ''' Int16 bounds limit the rider entry ages to the range -32768 to 32767.
    ''' </summary>
    Dim intMinRiderEntryAge As Int16
    Dim intMaxRiderEntryAge As Int16
    Dim intMinAP As Double

    'Rider SA
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
    Dim dMinABRSA As Double
    Dim dMaxABRSA As Double
    Dim dMinCIRSA As Double
    Dim dMaxCIRSA As Double

#End Region

#Region "Database Connection"

    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so strSQL(1) holds 2 statements, strInsertDataSQL(4)
    ''' holds 5 and strDeleteExitingData(3) holds 4.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4), strDeleteExitingData(3) As String

#End Region

#Region "Declaration of Rider SQL"

#End Region


    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    Dim EbiInput As New EBIInputParameters
#Region "User Defined Properties"


#End Region


    ''' <summary>
    '''Declarations for type EBIParameters object
    '''</summary>
    '''<remarks></remarks>
    Dim objParameterToRead As EBIParameters
#Region "User Defined Properties"

    ''' <summary>
    ''' Exposed as Object, but the setter stores it through CBool: "True" or any non-zero number
    ''' becomes True, 0 becomes False, and a value such as "abc" throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' SetLADetails : This Subroutine is used for Setting the data
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
#End Region

    ''' <summary>
    ''' InitializeComponent must run first because the handlers, Validate_LA and SetLADetails all
    ''' read the designer controls it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "B-163A Design"


    ''' <summary>
    ''' The copy happens only while Common.blnSetData is False. The flag is set to True at the end,
    ''' so later calls leave Common untouched while it stays True.
    ''' </summary>
    Public Sub SetLADetails()

        If Common.blnSetData = False Then

            Common.strApplicationNumber = CStr(Me.AppNo)
            ' Combo indexes are stored as they are; -1 means nothing is selected, which
            ' Validate_LA rejects.
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(Me.IsSignedBI)
            Common.strMICRCode = CStr(Me.MicrCode)
            Common.strPINCode = CStr(Me.PinCode)
            Common.blnHTWT = CBool(Me.IsHtWtSubmitted)
            Common.blnNominee = CBool(Me.IsNomPropAppointee)
            Common.blnSetData = True


        End If

    End Sub

    ''' <summary>
    ''' The ElseIf chain stops at the first broken rule, so a form with several errors shows one
    ''' message per attempt, and the return value is False whenever any message was shown.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim bIsValid As Boolean

        bIsValid = True

        ' VB string equality treats Nothing as equal to "", so an unset AppNo also fails here.
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", Me.StrProductName)
            bIsValid = False

        ElseIf Me.AppNo.Length < 6 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", Me.StrProductName)
            bIsValid = False

        ElseIf Me.MicrCode.Trim <> "" And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", Me.StrProductName)
            bIsValid = False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", Me.StrProductName)
            bIsValid = False
        ElseIf Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", Me.StrProductName)
            bIsValid = False
        ElseIf Me.TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", Me.StrProductName)
            bIsValid = False
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", Me.StrProductName)
            bIsValid = False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", Me.StrProductName)
            bIsValid = False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", Me.StrProductName)
            bIsValid = False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", Me.StrProductName)
            bIsValid = False

        End If

        Return bIsValid

    End Function

    ''' <summary>
    ''' Setting e.Handled to True suppresses the typed character, so Common.onlynumber decides from
    ''' the character code which keys reach these four numeric text boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer = CType(Asc(e.KeyChar), Integer)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' Passing Me.Name lets the host work out which product control asked to be deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub

    ''' <summary>
    ''' Each keystroke in the application number keeps strApplicationNumber_ForPQSReport in step
    ''' with AppNo before ChangeInLASection is called.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        'Added for handling application number change
        strApplicationNumber_ForPQSReport = CStr(Me.AppNo)
        ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Wired to the same four KeyPress events as txtLA_KeyPress, with the same Common.onlynumber
    ''' test, so both handlers set e.Handled from the same check.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer = CType(Asc(e.KeyChar), Integer)

        e.Handled = Common.onlynumber(KeyAscii)


    End Sub


#End Region

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization;
        ' the base class then releases its own resources.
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
    ''' Controls are declared WithEvents so that the Handles clauses above can bind to their events.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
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
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents txtAnnuty As System.Windows.Forms.TextBox
    Friend WithEvents RDAnnuty As System.Windows.Forms.RadioButton
    Friend WithEvents RDModal As System.Windows.Forms.RadioButton
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbPlannedAge As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

End Class
