' A partial user control, derived from Product, that handles the life-assured entry section of the
' Cash Advantage product. It checks the application, MICR, PIN, premium-deposit and proof fields
' in a fixed order. It copies the accepted values into its own fields only once, and it allows
' only keys that pass onlynumber in its numeric boxes. Delete clicks are handed to the hosting
' form. The file also declares the premium, limit, SQL and illustration fields that make up the
' control's state.
Option Explicit On

Imports DBCom.EBIParameters
Imports System.Math
Imports Microsoft.office.interop.Outlook
Imports System.Resources


Partial Public Class CashAdvantage
    Inherits Product
#Region "Inherited Parameters & Properties"
    ''' <summary>
    ''' The product name declared next is also the caption of every message box that Validate_LA
    ''' shows.
    ''' </summary>
    Private ReadOnly strProductCode As String = "E10"
    'this is key to retrieve records of the product; if more than one product 
    'exists, the product code should be unique.
    Private ReadOnly StrProductName As String = "Cash Advantage"
    'This is again is as same that has been used for the product master record
    ' These two need to be same; This is how the records are identified

    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' The property is typed Object but stores a Boolean. The setter uses CType, so a value that
    ''' cannot convert, such as the string "abc", throws InvalidCastException. The getter returns
    ''' the stored Boolean boxed as Object.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CType(Value, Boolean)
        End Set
    End Property
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    'to keep a check on load event
    'The following premiums have been declared as double
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iPPT As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim gmb As Double
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim intPremiumFrequency As Short = 1
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dblMode As Double
    ''' <summary>
    ''' In VB.NET, one As clause types every name in the list, so both totals here are Double. The
    ''' same holds for the declarations that follow.
    ''' </summary>
    Dim dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA As Double
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    ''' <summary>
    ''' intMinAP is a Double despite its prefix, because it shares this line's As Double clause.
    ''' </summary>
    Dim intMinAP, dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so these arrays hold two, five and four strings, indexed
    ''' from 0.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Private EbiOutput As New TraditionalOutputParameters
#End Region
#Region " CodeBlock for Assigning Values New GSIP "
    Dim sName_GSIP As String
    Private sProductCode As String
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
    Private Const iRowsPerPage_GSIP As Integer = 30

    'Code Block for Assigning values for Cash Advantage Plan
    Dim strName As String
    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' These arrays have no size until assigned and are Nothing before that. The 6 table holds
    ''' String, while the 10 table holds Double.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP As Integer
    Dim iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Integer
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
    Public oParamForEBI_GSIP As Object
    Private oSnPR_GSIP As Object
    Dim iPremFrequency_Cash As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String

    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    'Declaring Variables for EBI3
    Dim EBIAnnualPremium As Double

#End Region

    ''' <summary>
    ''' This public field of Product's delegate type stays Nothing until something assigns it.
    ''' </summary>
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblcashBenefit As System.Windows.Forms.Label
    Friend WithEvents txtCashBenefit As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMaturityBenefit As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPolicyTerm As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPPT As System.Windows.Forms.TextBox
    Friend WithEvents cmbPPOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' This copies the application, proof, MICR, PIN and declaration values into fields at most
    ''' once. After blnSetData becomes True, later calls change nothing, even if the form is edited.
    ''' A proof combo with no selection is copied as -1. CBool throws if IsSignedBI, IsHtWtSubmitted
    ''' or IsNomPropAppointee cannot convert.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = CStr(AppNo)
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = CBool(IsSignedBI)
            strMICRCode = CStr(MicrCode)
            strPINCode = CStr(PinCode)
            blnHTWT = CBool(IsHtWtSubmitted)
            blnNominee = CBool(IsNomPropAppointee)
            blnSetData = True
        End If
    End Sub


    ''' <summary>
    ''' The checks run top to bottom, and the first failure shows its message and returns False. The
    ''' result is True only when every branch is skipped. For example, AppNo "1234567" has length 7,
    ''' so it fails the second check before MICR or PIN are examined.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True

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

        ElseIf Not cmbLAAddressProof.SelectedIndex <> -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf Not cmbLAIdentityProof.SelectedIndex <> -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf Not cmbLAIncomeProof.SelectedIndex <> -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf Not cmbLAPayModeFPD.SelectedIndex <> -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
    End Function
    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached with AddHandler. Its
    ''' body matches txtLAApplicationNo_KeyPress.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i As Integer = Asc(e.KeyChar)
        ' Setting Handled to True stops the key from reaching the box. The onlynumber result,
        ' based on the character code, decides whether that happens.
        e.Handled = onlynumber(i)
    End Sub

    ''' <summary>
    ''' objFrmProduct is typed Object, so this is a late-bound call. It throws at run time if the
    ''' field is Nothing or if the object has no SetControlsAfterDeleteButton member.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#Region "TXTLACHANGED"

    ''' <summary>
    ''' This runs on every text change, not just on leaving the box. The report copy is updated
    ''' before ChangeInLASection is called.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

#End Region
#Region "TXTLA___Key Press"
    ''' <summary>
    ''' One handler serves four boxes. The application number, collected premium, PIN and MICR
    ''' fields all get the same onlynumber filter.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim i As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(i)
    End Sub
#End Region
    ''' <summary>
    ''' Controls do not exist until InitializeComponent returns, so any setup that touches them must
    ''' come after that call.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose, when disposing is True. The base
        ' class is always disposed, whichever path is taken.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
