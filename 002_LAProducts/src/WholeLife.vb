' Windows form class for the Whole Life product, built on Product. It holds the product's fixed
' code and name, premium, rider and illustration working fields, and the designer controls. It
' also handles the Life Assured section. SetLADetails copies the section's inputs into inherited
' fields once. Validate_LA checks the same inputs in a fixed order and stops at the first failure
' with a message box. Four key handlers let only digits through, and the delete button hands
' control to the late-bound objFrmProduct. Option Strict Off is what allows the late-bound calls
' and the untyped property.
#Region " Option Statements "

Option Strict Off
Option Explicit On

#End Region

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb

Partial Public Class WholeLife
    Inherits Product

#Region "DECLARE VARIABLES, PROPERTIES AND OBJECTS"

    'Objects of other class
    Private strSalesChannel As String
    ''' <summary>
    ''' Fixed for every instance. Only StrProductName is used in the code here, as the caption of
    ''' each validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "E04"
    Private ReadOnly StrProductName As String = "Whole Life"
    ''' <summary>
    ''' Declared As Object, so calls such as SetControlsAfterDeleteButton are resolved at run time.
    ''' This depends on Option Strict Off. The caller must assign it before the delete button is
    ''' clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing store for ShowDeleteButton.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    'to read all the values required to calculation
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean

    'Variables not calculating based on change in frequency
    Private dWLPremDouble As Double
    ''' <summary>
    ''' Rider premiums kept at this level are paired with the _Freq fields further down, so both
    ''' sets of figures exist side by side.
    ''' </summary>
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dIBRPremDouble As Double
    Private dCIRPremDouble As Double
    ''' <summary>
    ''' Held as a Double, while the corresponding field in the SnPR set, iStaffDiscount_SnPR, is an
    ''' Int32.
    ''' </summary>
    Private dStaffDiscount As Double

    'Calculation variables
    Private iAge, iTerm As Integer
    Private iMinVestingAge, iMaxVestingAge As Integer
    Private iMinTerm, iMaxTerm, iMinAge, iMaxAge As Integer

    'Output variables

    Private dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double, dTotalFirstPremium As Object
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double

    ''' <summary>
    ''' Per-frequency counterparts of the rider premiums above. Keeping them separate lets a
    ''' frequency change be recalculated without overwriting the first set.
    ''' </summary>
    Private dADBRPremDouble_Freq As Double
    Private dABRPremDouble_Freq As Double
    Private dIBRPremDouble_Freq As Double
    Private dCIRPremDouble_Freq As Double

    ''' <summary>
    ''' As with the annual line above, four Doubles and one Object, dTotalFirstPremium_Freq.
    ''' </summary>
    Private dFinalPremium_Freq, dServiceTax_Freq, dEduCess_Freq, dNSAPCharges_Freq As Double, dTotalFirstPremium_Freq As Object
    Private dPremiumArrear_Freq, dSTEduCessArrear_Freq, dInterestAmount_Freq As Double

    'To set variables in case of frequecy calculation
    Private dWLPremDouble_Freq As Double
    ''' <summary>
    ''' The WOXRT and XRT totals come in pairs for both the frequency set and the plain set below,
    ''' so any new total should be added to both sets.
    ''' </summary>
    Private dTotalPremiumWOXRT_Freq As Double
    Private dTotalPremiumXRT_Freq As Double
    Private dTotalFirstPremWOXRT_Freq As Double
    Private dTotalFirstPremXRT_Freq As Double

    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    ''' <summary>
    ''' Minimum and maximum limits for sum assured, rider entry ages and rider sums assured. Each
    ''' limit is a separate field so every rule can be checked on its own.
    ''' </summary>
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Private intMinADBRRiderEntryAge As Int16
    Private intMaxADBRRiderEntryAge As Int16
    Private intMinCIBRRiderEntryAge As Int16
    Private intMaxCIBRRiderEntryAge As Int16
    Private intMinIBRRiderEntryAge As Int16
    Private intMaxIBRRiderEntryAge As Int16
    ''' <summary>
    ''' Despite the int prefix this is a Double, so fractional amounts are kept.
    ''' </summary>
    Private intMinAP As Double
    Private dMinADBRSA As Double
    Private dMaxIBRSA As Double
    Private dMinIBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double

    ''' <summary>
    ''' Created by its field initializer, which Visual Basic runs right after MyBase.New and before
    ''' the rest of the constructor body.
    ''' </summary>
    Private objDB As New DBSQL

    ''' <summary>
    ''' Visual Basic array bounds are upper indexes, so these arrays hold 2, 5 and 4 strings
    ''' (indexes 0 through 1, 0 through 4 and 0 through 3).
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    ''' <summary>
    ''' Both sName_SnPR and sProductCode are String. This one product-code field is writable, unlike
    ''' the read-only strProductCode above.
    ''' </summary>
    Dim sName_SnPR, sProductCode As String
    Dim iIterations_SnPR As Int32
    Dim iage_SnPR As Int32
    Dim iGender_SnPR, iTerm_SnPR As Int32
    Dim iTermStart_SnPR, iTermEnd_SnPR As Integer
    Dim iStaffDiscount_SnPR As Int32
    Dim dFactor_SnPR As Double
    Dim dFactorPre_SnPR As Double
    Dim dCharges As Double
    Dim dSpart As Double
    ''' <summary>
    ''' Fields ending in 6 are kept next to the plain ones, so each estimated figure is held in two
    ''' parallel variants.
    ''' </summary>
    Dim dAnnualpre_SnPR, dGACalc_SnPR, dGACalc_SnPR6 As Double
    Dim dGACalcPre_SnPR, dAccumGA_SnPR As Double
    Dim dAnnualGAEstimatedBonus_SnPR, dAnnualGAEstimatedBonus_SnPR6 As Double
    Dim dAccumGAEstimatedBonus_SnPR, dAccumGAEstimatedBonus_SnPR6 As Double
    Dim dEstimatedDeathBenefit_SnPR As Double
    Dim dEstimatedDeathBenefit_SnPR6 As Double
    Dim dEstimatedMaturityBenefit_SnPR As Double
    Dim dEstimatedMaturityBenefit_SnPR6 As Double
    Dim dSVFactor_SnPR As Double
    Dim dPaidUpValueOfPolicy_SnPR, dSurrenderValueOfPolicy_SnPR, dSurrenderValueOfPolicy_SnPR6 As Double
    Dim dEstimatedLoanAvailable_SnPR, dEstimatedLoanAvailable_SnPR6 As Double
    Dim dGAFactor_SnPR, dLoanFactor_SnPR, dSpeSVFactor_SnPR As Double
    Dim intModalDiscount As Integer

    Dim dADBRSA_SnPR, dCIRSA_SnPR, dABRSA_SnPR As Double
    Dim dWOPR_SnPR As Double
    Dim dBasePre_SnPR, dADBRPre_SnPR, dCIRPre_SnPR, dABRPre_SnPR As Double
    Dim dAccumGAEstimatedBonusPre_SnPR As Double

    Dim dGuaranteedSA_SnPR, dEstimatedAccumBonus_SnPR, dEstimatedAnnualAccumBonus_SnPR As Double
    ''' <summary>
    ''' Every name on this line is Double because the single As clause covers them all.
    ''' </summary>
    Dim dEstimatedTotalVestingAmt_SnPR1, dEstimatedTotalVestingAmt_SnPR2, dAnnuity_SnPR1, dAnnuity_SnPR2, dDeathBenefit_SnPR, dPremiumAmount_SnPR, dInitialDeathBenefit_SnPR, dInitialPremiumAmount_SnPR As Double
    Dim iNoOfpages_SnPR, iLinesOnLastPage_SnPR As Integer
    ''' <summary>
    ''' A Const field, so it is shared by all instances and fixed at compile time.
    ''' </summary>
    Const iRowsPerPage_SnPR As Integer = 30
    Dim strName As String
    Dim bWithDB_SnPR, bADBR_SnPR, bWOP_SnPR, bCIR_SnPR, bIsLifeTime_SnPR As Boolean

    'TO CALCULATE EBI
    'FOR 10 YEARS
    Dim dEBIof10_SnPR(,) As Double
    'FOR 6 YEARS
    Dim dEBIof6_SnPR(,) As String
    ''' <summary>
    ''' Both IRR arrays are one-dimensional Double arrays with no size, and stay Nothing until given
    ''' bounds.
    ''' </summary>
    Dim dIRR10_SnPR(), dIRR6_SnPR() As Double

    Dim dTempEBI_SnPR(,) As Double
    Dim dAnnuEBI10_SnPR, dAnnuEBI6_SnPR As Double
    Dim iRepricingYears_SnPR, iPensionMode_SnPR, iPensionType_SnPR, iSpouseAge_SnPR As Int32
    Dim sAnnuOpt1_SnPR, sFreqPen_SnPR, sResAnnu_SnPR, sPensionPer_SnPR, sAnnuOpt2_SnPR As String
    Dim dTotalPremiumAndTopup_SnPR As Double
    Dim dTotalChargesForSumm_SnPR As Double
    Dim sPolicyType_SnPR, sPensionMode_SnPR, sRepricing_SnPR, sGender_SnPR As String
    ''' <summary>
    ''' Public and typed Object, so any object can be assigned from outside the form, and members
    ''' are reached by late binding.
    ''' </summary>
    Public oParamForEBI_SnPR As Object
    Dim oSnPR_SnPR As Object
#End Region

    Private iPremFrequency_WL As Integer
    ''' <summary>
    ''' Instantiated once per form by its initializer, together with objDB.
    ''' </summary>
    Dim EbiInput As New EBIInputParameters
    Private Prem_freq As Integer

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base constructor runs first, then the field initializers (objDB, EbiInput), and then
    ''' InitializeComponent creates the controls. Controls therefore do not exist while initializers
    ''' run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose, not during
        ' finalization. The base Dispose is called in both cases.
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
    ''' WithEvents is what lets the Handles clauses below attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents txtSnPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArrear As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP As System.Windows.Forms.TextBox
    Friend WithEvents txtCIR As System.Windows.Forms.TextBox
    Friend WithEvents txtABRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtADBRRider As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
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
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageTerm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
#End Region

#Region " Properties , Sub and Function Generated By Code Wizard "

    ''' <summary>
    ''' No As clause, so the property is Object. Assigning to the Boolean field converts the value:
    ''' "True" becomes True, and a value that cannot convert throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton()
        'Purpose : To show & hide the Delete button, based on where
        '          from this screen is being called
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = value
        End Set
    End Property

    ''' <summary>
    ''' One-shot copy of the LA section into the inherited fields. After it sets blnSetData, later
    ''' calls leave the stored values unchanged for as long as the flag stays True. A combo with
    ''' nothing selected is stored as -1.
    ''' </summary>
    Public Sub SetLADetails()

        'If the value is false, the assign the value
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
#End Region

    ''' <summary>
    ''' The first statement sets the result to True. Each failing check returns False immediately,
    ''' so only the first problem is reported. Reaching the end of the function means every check
    ''' passed.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        'Purpose: To Validate the LA Details inputs
        '   Input    : Nil
        '   Output    : true or false

        'Show a messagebox to the user if any format control is not checked

        Validate_LA = True

        'Application Form Number

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return (False)
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        'To Check MICRCode should be 9 digits and Should not start with 0


        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If

        'Pin Code
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return (False)
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        'Collected First Premium Deposit
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return (False)
        End If

        'Address/photo Proof 
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        'identity Proof 
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If

        'Mode of Payment FPD
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If


    End Function

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, _
    txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        'Purpose : Only numeric values can be entered.
        Dim Keycode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Keycode)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this form's Name so the parent form can tell which product screen asked for the
        ' delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Fires on every edit, including text set from code. The report number is refreshed before
    ''' ChangeInLASection runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        'To Load the Application Number for PQS Report
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress, so both run on each key. Both
    ''' assign the same onlynumber result, so their order does not change the outcome.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, _
txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        'Purpose : Only numeric values can be entered.
        Dim Keycode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Keycode)
    End Sub

End Class
