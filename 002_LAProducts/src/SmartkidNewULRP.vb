' Holds the form state, the data-entry rules and the key handling for the Smartkid New Unit Linked
' RP product, as one part of a Product subclass. Validate_LA checks the entered LA values in a
' fixed order and stops at the first failure. SetLADetails copies those values into shared fields
' once, guarded by blnSetData. Edits to the application number refresh
' strApplicationNumber_ForPQSReport and notify ChangeInLASection. Four LA text boxes share one
' KeyPress handler that filters keystrokes through Common.onlynumber.
Option Strict Off
Option Explicit On
Imports BrivaroLifeProducts.Common
Imports BrivaroLifeProducts.EBI
Partial Public Class SmartkidNewULRP
    Inherits Product


#Region " Variables declaration for Smartkid New ULRP_SKNULRP "
    'Product Codes: U41
    Private ReadOnly strProductCode As String = "U41"
    ''' <summary>
    ''' Used as the caption of every validation message box, so users see which product raised the
    ''' warning.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Smartkid New Unit Linked RP"
    ''' <summary>
    ''' Typed as Object, so any form or value can be stored here and members are resolved late under
    ''' Option Strict Off.
    ''' </summary>
    Public objFrmProduct As Object
    Private frmwithdrawal_SKNULRP As frmWirhDrawalNew
    Private frmtopup_SKNULRP As frmTopUpNew
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Declared only; no assignment appears here.
    ''' </summary>
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Declared only; no assignment appears here.
    ''' </summary>
    Private LoadComplete As Boolean

    Private intMaxAge, intMinAge, intVestingAge, intMinTerm, intMaxTerm As Integer
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    ''' <summary>
    ''' Despite the int prefix these four limits are Double, so sums assured and premiums keep
    ''' fractional amounts.
    ''' </summary>
    Private intMinRiderSA, intMaxRiderSA, intMinSA, intMinAP As Double
    Private intChildMinEntryAge, intChildMaxEntryAge, intChildMinExitAge, intChildMaxExitAge As Integer

    'For EBI
    Private sName_SKUL, sProductCode As String, sustainabilityval As Double
    Private iIterations_SKUL, iAge_SKUL, iTerm_SKUL, iPPT_SKUL, iTermStart_SKUL, iTermEnd_SKUL As Short
    Private iGender_SKUL As Short
    Private dBonus_SKUL, dDeathBenefit_SKUL, dInitialDeathBenefit_SKUL, dPremiumAmount_SKUL, dInitialPremiumAmount_SKUL As Double
    Private bSKULifeTime_SKUL, bADBR_SKUL, bMSAR_SKUL, bCIR_SKUL, bIBR_SKUL, bWOP_SKUL As Boolean
    Private dADBRSA_SKUL, dMSARSA_SKUL, dCIRSA_SKUL, dWOPSA_SKUL, dPP_SKUL, dIBR_SKUL, dWOPRTerm_SKUL As Double
    ''' <summary>
    ''' The two-dimensional arrays and dIRR are declared without bounds, so they stay Nothing until
    ''' an array is assigned to them.
    ''' </summary>
    Private dEBIof10_SKUL(,), dTempEBI_SKUL(,) As Double, dIRR() As Double, oParamForEBI_SKUL, oLFT As Object, bComplete As Boolean
    Private dIncomeMortality, dGrowthMortality, dBalancedMortality, dPreserverMortality As Double
    Private dPreIncomeMortality, dPreGrowthMortality, dPreBalancedMortality, dPrePreserverMortality As Double
    ''' <summary>
    ''' New Double(1) allocates two elements, indexes 0 and 1, so dYield can be indexed immediately.
    ''' </summary>
    Private dYield() As Double = New Double(1) {}, dPro_withoutMortality, dPre_withoutMortality, dbal_withoutMortality, dmax_withoutMortality As Double, dProPre_withoutMortality As Double, dPrePre_withoutMortality As Double, dbalPre_withoutMortality As Double, dmaxPre_withoutMortality As Double

    'DB declaration
    Private objDB As New DBSQL()
    ''' <summary>
    ''' Array bounds in VB are upper indexes, so this holds 2 strings, strInsertDataSQL holds 5 and
    ''' strDeleteExitingData holds 4.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
#End Region

    ''' <summary>
    ''' Disposed in Dispose only when it was actually created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whatever control is assigned to these
    ''' fields.
    ''' </summary>
    Friend WithEvents txtPODAgeofChildMaturity As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildMaturity As System.Windows.Forms.Label
    Friend WithEvents txtPODAgeofChildEntry As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildEntry As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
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
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents GPSKNULRP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPODTermOfIllustration As System.Windows.Forms.TextBox
    Friend WithEvents btnWithDrawal As System.Windows.Forms.Button
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
    Friend WithEvents btntopup As System.Windows.Forms.Button
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls exist before any handler or
    ''' validation touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization;
        ' the base cleanup runs in both cases.
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Exposed as Object, so callers may pass any value CBool can convert, such as True or the
    ''' string "True"; a value CBool cannot convert raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Runs its body only while blnSetData is False and then sets it True, so later calls leave the
    ''' copied values untouched until something resets the flag.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = CStr(AppNo)
            ' SelectedIndex is stored rather than the item text, so -1 is kept when nothing was
            ' chosen.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = CBool(IsSignedBI)
            strMICRCode = CStr(MicrCode)
            strPINCode = CStr(PinCode)
            blnHTWT = CBool(IsHtWtSubmitted)
            blnNominee = CBool(IsNomPropAppointee)
            ' An empty TotalFPD is replaced by 0 before parsing, giving 0.0; otherwise the text is
            ' parsed, so "25000" becomes 25000.0.
            dblTotalFPD = Double.Parse(CStr(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD)))
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Fires on every keystroke, so the report number always mirrors the current AppNo before
    ''' ChangeInLASection runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Starts as True and an ElseIf chain checks each rule in order, so only the first failing rule
    ''' shows a message and sets the result to False.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        'LA Details Validation Part

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf (MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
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
    ''' The four LA text boxes share this handler, so they all follow the same keystroke rule.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Setting e.Handled to True stops the character from reaching the box, so a True result
        ' from Common.onlynumber blocks the key.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
End Class
