' Captures and checks the life-assured application details for a savings product: application
' number, MICR code, PIN code, first premium deposit, proof selections and payment mode.
' Validate_LA checks these inputs in a fixed order and stops at the first problem, showing one
' message box captioned with StrProductName. SetLADetails copies the form values into fields
' inherited from LAProducts.Product, once per instance, guarded by blnSetData. Key filters on the
' four numeric text boxes pass each key to onlynumber. Editing the application number pushes it
' into the report field before ChangeInLASection runs, and delete clicks are handed to the hosting
' product form.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Partial Public Class CrorepatiSolution
    Inherits LAProducts.Product
    Private ReadOnly strProductCode As String = "E01"
    ''' <summary>
    ''' Used as the caption of every validation message box below.
    ''' </summary>
    Private ReadOnly StrProductName As String = "SnP"
    Public SUM_Assured As Double
    ''' <summary>
    ''' Declared As Object, so calls on it are late-bound and resolved at run time; it must be
    ''' assigned before the delete button is clicked, or that call fails.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Private dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble, dStaffDiscount As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private intMinAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double
    ''' <summary>
    ''' Created by the field initializer, so each form instance gets its own DBSQL object before the
    ''' constructor body runs.
    ''' </summary>
    Private objDB As DBSQL = New DBSQL()
    ''' <summary>
    ''' VB array declarations give the upper bound, not the count: strSQL has 2 slots,
    ''' strInsertDataSQL 5 and strDeleteExitingData 4, indexed from 0.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private sName_SnPR As String
    Private sProductCode As String
    Private iIterations_SnPR As Integer
    Private iage_SnPR As Integer
    Private iGender_SnPR As Integer
    Private iTerm_SnPR As Integer
    Private iTermStart_SnPR As Integer
    Private iTermEnd_SnPR As Integer
    Private iStaffDiscount_SnPR As Integer
    Private dFactor_SnPR As Double
    Private dFactorPre_SnPR As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_SnPR As Double
    Private dGACalc_SnPR As Double
    Private dGACalc_SnPR6 As Double
    Private dGACalcPre_SnPR As Double
    Private dAccumGA_SnPR As Double
    Private dAnnualGAEstimatedBonus_SnPR As Double
    Private dAnnualGAEstimatedBonus_SnPR6 As Double
    Private dAccumGAEstimatedBonus_SnPR As Double
    Private dAccumGAEstimatedBonus_SnPR6 As Double
    Private dEstimatedDeathBenefit_SnPR As Double
    Private dEstimatedDeathBenefit_SnPR6 As Double
    Private dEstimatedMaturityBenefit_SnPR As Double
    Private dEstimatedMaturityBenefit_SnPR6 As Double
    Private dSVFactor_SnPR As Double
    Private dPaidUpValueOfPolicy_SnPR As Double
    Private dSurrenderValueOfPolicy_SnPR As Double
    Private dSurrenderValueOfPolicy_SnPR6 As Double
    Private dEstimatedLoanAvailable_SnPR As Double
    Private dEstimatedLoanAvailable_SnPR6 As Double
    Private dGAFactor_SnPR As Double
    Private dLoanFactor_SnPR As Double
    Private dSpeSVFactor_SnPR As Double
    Private dNGSurrenderValue_CB As Double
    Private dNGSurrenderValue_CB6 As Double
    Private MaxSurrenderValue_CB As Double
    Private MaxSurrenderValue_CB6 As Double
    Private LoanAmount_CB As Double
    Private LoanAmount_CB6 As Double
    Private dADBRSA_SnPR As Double
    Private dCIRSA_SnPR As Double
    Private dABRSA_SnPR As Double
    Private dWOPR_SnPR As Double
    Private dBasePre_SnPR As Double
    Private dADBRPre_SnPR As Double
    Private dCIRPre_SnPR As Double
    Private dABRPre_SnPR As Double
    Private dAccumGAEstimatedBonusPre_SnPR As Double
    Private dGuaranteedSA_SnPR As Double
    Private dEstimatedAccumBonus_SnPR6 As Double
    Private dEstimatedAccumBonus_SnPR10 As Double
    Private dEstimatedAnnualAccumBonus_SnPR As Double
    Private dEstimatedTotalVestingAmt_SnPR1 As Double
    Private dEstimatedTotalVestingAmt_SnPR2 As Double
    Private dAnnuity_SnPR1 As Double
    Private dAnnuity_SnPR2 As Double
    Private dDeathBenefit_SnPR As Double
    Private dPremiumAmount_SnPR As Double
    Private dInitialDeathBenefit_SnPR As Double
    Private dInitialPremiumAmount_SnPR As Double
    Private iNoOfpages_SnPR As Integer
    Private iLinesOnLastPage_SnPR As Integer
    ''' <summary>
    ''' Being Const, the value 30 is fixed and shared by every instance.
    ''' </summary>
    Private Const iRowsPerPage_SnPR As Integer = 30
    Private strName As String
    Private bWithDB_SnPR As Boolean
    Private bADBR_SnPR As Boolean
    Private bWOP_SnPR As Boolean
    Private bCIR_SnPR As Boolean
    Private bIsLifeTime_SnPR As Boolean
    Private dEBIof10_SnPR(,) As Double
    Private dEBIof6_SnPR(,) As String
    Private dIRR10_SnPR() As Double
    Private dIRR6_SnPR() As Double
    Private dTempEBI_SnPR(,) As Double
    Private dAnnuEBI10_SnPR As Double
    Private dAnnuEBI6_SnPR As Double
    Private iRepricingYears_SnPR As Integer
    Private iPensionMode_SnPR As Integer
    Private iPensionType_SnPR As Integer
    Private iSpouseAge_SnPR As Integer
    Private sAnnuOpt1_SnPR As String
    Private sFreqPen_SnPR As String
    Private sResAnnu_SnPR As String
    Private sPensionPer_SnPR As String
    Private sAnnuOpt2_SnPR As String
    Private dTotalPremiumAndTopup_SnPR As Double
    Private dTotalChargesForSumm_SnPR As Double
    Private sPolicyType_SnPR As String
    Private sPensionMode_SnPR As String
    Private sRepricing_SnPR As String
    Private sGender_SnPR As String
    Public oParamForEBI_SnPR As Object
    Private oSnPR_SnPR As Object
    Private iPremFrequency_SnPR As Integer
    Private dGASurrenderValueOfPolicy_SnPR As Double
    Private dAnnualPremium_SnPR As Double
    Private dYield10 As Double
    Private dYield6 As Double
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
    ''' <summary>
    ''' One EBIInputParameters object per form, created at construction.
    ''' </summary>
    Private EbiInput As EBIInputParameters = New EBIInputParameters()

    ''' <summary>
    ''' Exposed as Object but stored as Boolean, so the setter converts at run time; a value that
    ''' cannot convert to Boolean throws InvalidCastException, and the getter returns a boxed
    ''' Boolean.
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
    ''' Copies form values into inherited fields only while blnSetData is False, then sets it True.
    ''' Later calls keep the first captured values even if the form changes, until something clears
    ''' blnSetData. The proof fields store SelectedIndex, so an unselected combo is saved as -1;
    ''' calling Validate_LA first avoids that.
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
            blnSetData = True
        End If
    End Sub
    Public Overrides Function Validate_LA() As Boolean
        ' Starts True and each failing branch sets it False. Because the checks form one ElseIf
        ' chain, only the first failure is reported, and the user must correct it and retry to see
        ' the next one.
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False

        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            ' Lengths 6 through 15 pass. A 5-digit or 16-digit number lands here.
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False

        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            ' MICR is optional: a blank or all-space value skips this branch. Otherwise the
            ' untrimmed value must be exactly 9 characters and must not start with 0, so 012345678
            ' and 12345678 both fail.
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False

        ElseIf PinCode = "" Then
            ' PIN code is mandatory, unlike MICR, and is checked for presence before its format.
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False

        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            ' For example, 400001 passes, while 040001 or 40001 fails.
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False

        ElseIf TotalFPD = "" Then
            ' TotalFPD is only checked for being non-empty; its value is not parsed or
            ' range-checked here.
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            ' SelectedIndex -1 means no item is chosen. The address, identity and income proof
            ' combos and the payment mode combo are checked in that order.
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


    ''' <summary>
    ''' Converts the typed character to its code and lets onlynumber decide. A True result marks the
    ''' key handled, so the TextBox does not insert it.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)

        e.Handled = onlynumber(KeyAsc)

    End Sub
    ''' <summary>
    ''' Passes this control's Name to the hosting form, which decides how its controls change after
    ''' the delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Code Added for Delete Button
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#Region "Set Validate Data in Cache"

    ''' <summary>
    ''' Fires on every edit, including each keystroke, so the report field mirrors the current text
    ''' before ChangeInLASection reacts to the change.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress, so both handlers run for each key,
    ''' and each assigns e.Handled from onlynumber for the same key code.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)

        e.Handled = onlynumber(KeyAsc)

    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent builds the designer controls; it must run before any handler,
    ''' SetLADetails or Validate_LA reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The designer container is released only on an explicit Dispose call (disposing True), not
    ''' during finalization. The base Dispose runs in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses above attach to these controls; assigning a new control
    ''' to one of these fields moves the handlers to the new control.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button

End Class
