' Declares a partial Windows Forms class for the "Lakhpati Solution" product that inherits
' LAProducts.Product. It holds age, term, sum-assured and rider limits, premium and tax figures,
' illustration tables, database query buffers and the form's controls. Validate_LA checks the
' applicant entries in a fixed order and reports only the first problem it finds. SetLADetails
' copies those same entries into shared fields on Common, but only once. The key-press and
' text-changed handlers restrict numeric boxes and pass each new application number to
' ChangeInLASection.
Imports Microsoft.VisualBasic
Imports System
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports System.Data.SqlClient


Partial Public Class GSIPLakhpati
    Inherits LAProducts.Product

    ''' <summary>
    ''' Product code and name are fixed per instance; StrProductName also serves as the caption of
    ''' every validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "AQ"
    Private ReadOnly StrProductName As String = "Lakhpati Solution"

    ''' <summary>
    ''' Held as Object, so calls on it are resolved at run time, and btnDelete_Click depends on it
    ''' being assigned before the button is pressed.
    ''' </summary>
    Public objFrmProduct As Object

#Region " Private Member Variables"
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean
#End Region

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

    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dSNPMaxSA As Double
    Dim dSNPMinSA As Double
    Dim intMinRiderEntryAge As Short
    Dim intMaxRiderEntryAge As Short
    Dim intMinAP As Double

    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double

    Dim dMinABRSA As Double
    Dim dMaxABRSA As Double

    Dim dMinCIRSA As Double
    Dim dMaxCIRSA As Double

    ''' <summary>
    ''' A DBSQL instance is created with the form, and each form owns its own one.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds give the upper index, so these buffers hold two, five and four SQL strings.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    'GSIP EBI Code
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

    ' for Vesting Benefit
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
    ''' Rows per illustration page is a constant 30, while the page count and the lines on the last
    ''' page are kept in fields.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean

    ''' <summary>
    ''' Two-dimensional tables for the illustration; the second is typed String even though its name
    ''' and its twin are Double.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String

    Dim dIRR10_GSIP() As Double

    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double

    Dim iRepricingYears_GSIP As Integer
    Dim iPensionMode_GSIP As Integer
    Dim iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Integer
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

    Public oParamForEBI_GSIP
    Dim oSnPR_GSIP As Object

    Dim iPremFrequency_GSIP As Integer

    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    Dim MaxFundValue As Double
    Dim MinFundValue As Double

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The standard dispose pattern: designer components are released only on an explicit dispose,
    ''' and then the base class always disposes.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Exposed as Object around a Boolean field. Reading returns the boxed flag, and writing
    ''' converts the value to Boolean at run time.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the application number, selected proof indexes, MICR, PIN and checkbox-style flags
    ''' into Common, then sets Common.blnSetData. Once that flag is True, later calls leave the
    ''' shared values untouched, so edits made afterwards are not copied.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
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
    ''' Each ElseIf runs only when every earlier check passed, so at most one message box appears
    ''' per call. The result is False exactly when a message was shown.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnIsValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnIsValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnIsValid = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnIsValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnIsValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnIsValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnIsValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnIsValid = False
        ElseIf Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            MessageBox.Show("Modal Premium should be multiple of 100", StrProductName)
            blnIsValid = False
        End If
        Return blnIsValid
    End Function

    ''' <summary>
    ''' Converts the typed character to its code and lets Common.onlynumber decide. When it returns
    ''' True, Handled is set and Windows Forms discards the keystroke, so these four boxes accept
    ''' only what that function allows.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this form's Name to the late-bound product form object.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Updates the report's application number before calling ChangeInLASection, so that call
    ''' already sees the new value.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress with the same test. Both assign the
    ''' same value to e.Handled, so the outcome does not depend on the order in which they run.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub
End Class
