' Defines the E01 product panel, a partial form class derived from Product, which gathers
' application details, checks them and passes them on. Validate_LA checks the entries in a fixed
' order and stops at the first failure, showing a message box captioned with StrProductName.
' SetLADetails then copies the current entries into stored fields, but only on its first run,
' because blnSetData guards it. Key presses in four numeric text boxes are filtered through
' onlynumber, and the delete button hands control to the owning form held in objFrmProduct. Each
' edit of the application number refreshes strApplicationNumber_ForPQSReport and then calls
' ChangeInLASection.
#Region "NameSpaces"
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region

Partial Public Class SaveNProtect
    Inherits Product
#Region "Variable Declarations"

    ReadOnly strProductCode As String = "E01"
    ''' <summary>
    ''' Every message box raised in Validate_LA uses this as its caption.
    ''' </summary>
    ReadOnly StrProductName As String = "SnP"
    ''' <summary>
    ''' Declared as Object, so the call in btnDelete_Click is late-bound and resolved by name at run
    ''' time. A missing or misnamed member only fails when the button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton. It starts as False until the setter runs.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so that the controls declared at the end of the class
    ''' exist before any handler or validation reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Typed Object on both sides, so callers may pass any value that CBool accepts. The getter
    ''' hands back the stored Boolean boxed as Object.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            ' CBool turns "True" or 1 into True and "False" or 0 into False. A value it cannot
            ' convert, such as "abc", raises InvalidCastException, and the field keeps its old
            ' value.
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

#Region "Setting LA Details"
    ''' <summary>
    ''' Copies the current form entries into the stored application fields that the rest of the
    ''' product code reads. The three proof choices are stored as combo indexes rather than text.
    ''' </summary>
    Public Sub SetLADetails()
        ' After the first successful copy, blnSetData is True, so later calls leave the stored
        ' values unchanged even if the form has been edited since.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is -1 when nothing is chosen. Validate_LA rejects -1 for all three
            ' proof combos, so running it first guarantees these indexes are 0 or more.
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

#Region "ValidateControls"
    ''' <summary>
    ''' Checks run in a fixed order: application number, MICR, PIN, first premium, then the four
    ''' combos. Only the first failing check shows its message and returns False, so the user fixes
    ''' one problem per attempt.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' This only sets a default result. Every path below leaves through an explicit Return.
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        End If

        ' The empty case is caught above, so the length check here only sees non-blank numbers.
        ' For example, a 7-digit number fails, numbers of 8 to 15 digits pass, and a 16-digit
        ' number fails.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        ' A blank or all-space MICR code is allowed because the Trim test skips it. A non-blank
        ' code must be exactly 9 characters and not begin with 0. For example, "012345678" fails
        ' on the leading zero and "12345678" fails on its length.
        If MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If

        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        End If

        ' Unlike the MICR check, there is no Trim here, so a PIN of a single space passes the
        ' blank test above and then fails here on length. For example, "400001" passes and
        ' "040001" fails.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        ' Only emptiness is tested here; the premium amount itself is not checked against any
        ' value.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        End If

        ' Each combo check treats -1 as "nothing selected". Any chosen entry, including the first
        ' at index 0, passes.
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If

        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Setting e.Handled to True stops the typed character from reaching the text box. Whatever
    ''' onlynumber returns for the character code therefore decides whether each key is kept in the
    ''' four numeric boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim asci As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(asci)
    End Sub
#End Region

#Region "Button Events"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this panel's Name so the owning form can tell which product panel asked to be
        ' removed.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region

#Region "Change Events"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every keystroke or paste, so the report copy always holds the latest application
        ' number before ChangeInLASection reacts to the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
#End Region

#Region "Key Press Events"
    ''' <summary>
    ''' Wired to the same four KeyPress events as txtLA_KeyPress, so both handlers run for each key.
    ''' Both set e.Handled from onlynumber for the same character, so they reach the same result.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim asci As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(asci)
    End Sub

#End Region

#Region "Save&Protect Constant Declarations"


    ''' <summary>
    ''' In a Dim list with a single As clause, every listed name gets that type, so all four premium
    ''' fields are Double.
    ''' </summary>
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double

    'EBI Projections
    Dim iAge, iTerm As Integer
    Dim iMinVestingAge, iMaxVestingAge As Integer

    'BFC Projections
    Dim iMinTerm, iMaxTerm, iMinAge, iMaxAge As Integer

    'FC Projections
    Dim dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double, dTotalFirstPremium As Object, dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    ''' <summary>
    ''' The four premium totals come in pairs, each figure held both with and without XRT.
    ''' </summary>
    Dim dTotalPremiumWOXRT, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA As Double
    ''' <summary>
    ''' Short holds -32768 to 32767, which is ample for entry ages.
    ''' </summary>
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Declared as Double despite its prefix, so it can hold fractional amounts.
    ''' </summary>
    Dim intMinAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
#End Region

#Region "Save&Protect Object Declarations"
    ''' <summary>
    ''' A new DBSQL instance is created with each panel, so every panel holds its own database
    ''' helper.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two SQL strings, indexes 0 and 1.
    ''' </summary>
    Dim strSQL(1) As String
    ''' <summary>
    ''' Holds five insert statements, indexes 0 through 4.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    ''' <summary>
    ''' Holds four delete statements, indexes 0 through 3.
    ''' </summary>
    Dim strDeleteExitingData(3) As String
#End Region

#Region "EBI Projections Constant Declarations"
    'SnPR = Protector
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
    Dim dAnnualGAEstimatedBonus_SnPR, dAnnualGAEstimatedBonus_SnPR6 As Double
    Dim dAccumGAEstimatedBonus_SnPR, dAccumGAEstimatedBonus_SnPR6 As Double
    Dim dEstimatedDeathBenefit_SnPR, dEstimatedDeathBenefit_SnPR6 As Double
    Dim dEstimatedMaturityBenefit_SnPR, dEstimatedMaturityBenefit_SnPR6 As Double
    Dim dSVFactor_SnPR As Double
    Dim dPaidUpValueOfPolicy_SnPR As Double
    Dim dSurrenderValueOfPolicy_SnPR, dSurrenderValueOfPolicy_SnPR6 As Double
    Dim dEstimatedLoanAvailable_SnPR, dEstimatedLoanAvailable_SnPR6 As Double
    Dim dGAFactor_SnPR As Double
    Dim dLoanFactor_SnPR As Double
    Dim dSpeSVFactor_SnPR As Double
    Dim dNGSurrenderValue_CB, dNGSurrenderValue_CB6 As Double
    Dim MaxSurrenderValue_CB, MaxSurrenderValue_CB6 As Double
    Dim LoanAmount_CB, LoanAmount_CB6 As Double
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
    ''' <summary>
    ''' Fixed at 30 rows per page, which the page count and last-page line count fields are meant to
    ''' be measured against.
    ''' </summary>
    Const iRowsPerPage_SnPR As Integer = 30

    Dim strName As String  'contains Name of Insured
    Dim bWithDB_SnPR As Boolean ' specifies whether flyer has Death Benefit
    Dim bADBR_SnPR As Boolean
    Dim bWOP_SnPR As Boolean
    Dim bCIR_SnPR As Boolean
    Dim bIsLifeTime_SnPR As Boolean
    ''' <summary>
    ''' A two-dimensional array with no size yet; it must be ReDim'd before any element is written.
    ''' </summary>
    Dim dEBIof10_SnPR(,) As Double ' To store LA,Maturity,Survival of 10% Projected Values
    ''' <summary>
    ''' Unlike its 10% counterpart, this table is typed String, so numbers stored in it are held as
    ''' text and must be converted before any arithmetic.
    ''' </summary>
    Dim dEBIof6_SnPR(,) As String ' To store LA,Maturity,Survival of 6% Projected Values
    ''' <summary>
    ''' One-dimensional and unsized, like the 6% array below; both need ReDim before use.
    ''' </summary>
    Dim dIRR10_SnPR() As Double 'To store IRR, yield or ROP of 10% Projected Values
    Dim dIRR6_SnPR() As Double 'To store IRR, yield or ROP of 6% Projected Values
    Dim dTempEBI_SnPR(,) As Double
    Dim dAnnuEBI10_SnPR As Double
    Dim dAnnuEBI6_SnPR As Double
    Dim iRepricingYears_SnPR As Integer
    Dim iPensionMode_SnPR, iPensionType_SnPR As Integer
    Dim iSpouseAge_SnPR As Integer
    Dim sAnnuOpt1_SnPR As String
    Dim sFreqPen_SnPR As String
    Dim sResAnnu_SnPR As String
    Dim sPensionPer_SnPR As String
    Dim sAnnuOpt2_SnPR As String
    Dim dTotalPremiumAndTopup_SnPR As Double
    Dim dTotalChargesForSumm_SnPR As Double
    Dim sPolicyType_SnPR As String
    Dim sPensionMode_SnPR As String
    Dim sRepricing_SnPR As String
    Dim sGender_SnPR As String
    ''' <summary>
    ''' Typed Object, so member access on it is late-bound and checked only at run time.
    ''' </summary>
    Public oParamForEBI_SnPR As Object 'This is the parameter object to read the values from the database.


    ''' <summary>
    ''' Also typed Object, so calls through it are resolved by name when they execute.
    ''' </summary>
    Private oSnPR_SnPR As Object 'SnPR object

    Dim iPremFrequency_SnPR As Integer

    Dim dGASurrenderValueOfPolicy_SnPR As Double
    Dim dAnnualPremium_SnPR As Double

    Private dYield10 As Double
    Private dYield6 As Double

#End Region

#Region "Save&Protect Local Variables"
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
#End Region


#Region "EBI Variable Objects"

    ''' <summary>
    ''' Created with each panel, so EBI input values set on one panel do not leak into another.
    ''' </summary>
    Dim EbiInput As New EBIInputParameters

#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' When disposing is True, the call comes from Dispose(), and the designer's components
    ''' container is released along with its child components. When it is False, only the base class
    ''' cleanup runs.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container is only created when the designer adds components that need it, so it
            ' can be Nothing here.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Must run in both cases so that the base form releases its own window handle and
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDRiderCoverageTerm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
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
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCIR As System.Windows.Forms.TextBox
    Friend WithEvents txtABRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtADBRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtSnPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
#End Region

End Class
