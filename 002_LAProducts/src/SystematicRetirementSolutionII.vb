' A Windows Forms product control for the retirement combo product, derived from Product, and one
' part of a partial class. The many fields hold premium, sum assured, fund and illustration state
' for the combo plans; the other parts of the class share them, and most are not touched here. The
' life-assured (LA) section works in three steps: SetLADetails copies control values into
' inherited fields once, Validate_LA stops at the first failing check, and the key-press handlers
' filter input in the numeric text boxes. Deletion is passed to the host form through
' objFrmProduct, and Dispose frees the designer container.
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class SystematicRetirementSolutionII
    Inherits Product

    'Declared for Illustration   
    Dim EBIResponse As System.Text.StringBuilder = New System.Text.StringBuilder

    Dim ComboInvesmentReturn As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim Illustration1 As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim Illustration2 As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim AnnutyGSIP As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim AnnutyPinsup As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim PremiumSummery As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim PurchasePrice6, PurchasePrice10, Annualincome6, AnnualIncome10 As Double
    Dim GSIP_term As Integer
    Dim pdfFilePath As String
    Dim Prem_factor As Double
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter
    ''' <summary>
    ''' Assigning Nothing to a Double gives 0.0, so dSumAssured starts at zero, not at an empty
    ''' value.
    ''' </summary>
    Public dSumAssured As Double = Nothing
    Dim ppt As Integer
    Dim intMinSa As Integer
    Dim iTerm_WB, intMaxAgeAtMaturity As Integer
    Dim intSpouseAge As Long
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Dim Fund8_2, Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    Dim IncomeFundPer, MoneyMarketPer As Integer
    ''' <summary>
    ''' Unlike the product names below, the product code is not ReadOnly, so any member of the class
    ''' can reassign it.
    ''' </summary>
    Private strProductCode As String = "BA"
    Private ReadOnly StrProductName As String = "Systematic Retirement Solution II"
    Private ReadOnly strComboProductName1 As String = "Pinnacle Super"
    Private ReadOnly strComboProductName2 As String = "Guaranteed Savings Insurance Plan"
    Private Output() As EBIOutputParameters
    ''' <summary>
    ''' Typed as Object, so calls on it such as SetControlsAfterDeleteButton are late-bound and
    ''' resolved only at run time.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble, dStaffDiscount As Double
    Dim iAge, iTerm, iPPT, iMinVestingAge, iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMinSpouseAge, iMaxSpouseAge As Integer
    Dim dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' Declared as Object rather than Double, so whatever is stored here keeps its run-time type
    ''' until it is converted where it is read.
    ''' </summary>
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Dim dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA As Double
    Dim PinSup_SumAssured, GSIP_SumAssured, PinSup_Premium, GSIP_Premium As Double
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    Dim intMinAP, intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices, so strSQL(1) holds two elements (0 and 1),
    ''' strInsertDataSQL(4) holds five and strDeleteExitingData(3) holds four.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_GSIP As String
    Dim sProductCode As String
    Dim iIterations_GSIP, iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP, iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP, dCharges, dSpart, dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP, dGACalc_GSIP6, dGACalcPre_GSIP, dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6, dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6, dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP, dPaidUpValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double
    Dim dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double
    Dim dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP, dWOPR_GSIP As Double
    Dim dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP, dGuaranteedSA_GSIP, dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2, dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP, dPremiumAmount_GSIP, dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double
    Dim iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' Fixed at 30 rows per page for the GSIP illustration; iNoOfpages_GSIP and
    ''' iLinesOnLastPage_GSIP are declared beside it.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean
    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' The 6% table is typed String, while the 10% table above it is Double, so values read from it
    ''' need converting before any arithmetic.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String
    ''' <summary>
    ''' Public and typed Object, so code outside this class can assign any parameter object here.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP, dAnnualPremium_GSIP As Double
    Dim dYield10, dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment, dTotFirstPrem, EBIAnnualPremium As Double
    Dim iTerm_PINSUP, iAutomaticCoverC2_PINSUP As Short
    Dim strResponse As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim strResponseIllustration As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim Fund_allocation As System.Text.StringBuilder = New System.Text.StringBuilder
    Dim WB_Max_Income, WB_Min_Income, WB_Max_Income_factor, WB_Min_Income_factor As Double

    ''' <summary>
    ''' The designer container; Dispose releases it only when disposing is True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach their handlers as soon as
    ''' InitializeComponent assigns these controls.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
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
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbPlannedAge As System.Windows.Forms.ComboBox
    Friend WithEvents RDModal As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAnnualincome As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbAtpFund As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbTransferMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPPT As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMinIncome As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMaxIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtAnnualIncome As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The property is typed Object but backed by a Boolean, so Set converts the value: True or
    ''' "True" work, while a string such as "abc" throws InvalidCastException.
    ''' </summary>
    Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = value
        End Set
    End Property

#Region "LA Details"
    ''' <summary>
    ''' Guarded by blnSetData, so only the first call copies the proof selections, codes and
    ''' checkbox-derived values into the inherited fields; later calls do nothing while the flag
    ''' stays True.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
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
    ''' <summary>
    ''' Each check shows a message box and returns False at once, so the user sees only the first
    ''' problem. blnValidationFlag is never changed, so True is returned only when every check
    ''' passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        'Holds True or False for Validation
        Dim blnValidationFlag As Boolean = True
        Dim RndOff As Integer

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        End If

        ' Or evaluates both sides, which is harmless here because the empty case has already
        ' returned. Lengths 6 through 15 inclusive pass.
        If AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        ' The MICR code is optional and is checked only when it is not blank after trimming; when
        ' given it must be exactly 9 characters, so "012345678" and "12345678" are both rejected.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If

        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        End If

        ' For example, "400001" passes, while "040001" (leading zero) and "40001" (five
        ' characters) fail.
        If (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        End If

        'Check Address/Photo Proof Proof is selected	
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        'Check Identity Proof is selected 	
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        'Check Income Proof Proof is selected	
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If
        'Check Payment Mode of FPD is selected    
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
        'Checks the Modal Premium is rounded off to hundred
        If Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            ' CInt rounds the remainder to the nearest integer, banker's rounding on ties. For a
            ' whole-number premium of 12345 the remainder is 45, and the offer becomes 12345 - 45
            ' + 100 = 12400, the next hundred up.
            RndOff = CInt(Double.Parse(txtPODModalPremium.Text) Mod 100)
            ' This check only matters for a fractional remainder that CInt rounds to 0, such as
            ' 0.4. In that case no prompt appears, but the method still returns False below.
            If RndOff > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - RndOff + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    ' The Double result is converted to text implicitly; after OK the box holds a
                    ' multiple of 100, so the next validation passes this check.
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - RndOff + 100
                Else
                    txtPODModalPremium.Focus()
                End If
            End If
            ' Returns False whether the user accepted or cancelled, so an accepted rounding still
            ' needs a second validation pass before the form is accepted.
            Return False
        End If
        Return blnValidationFlag
    End Function
#End Region

    'Accepting only Numbers
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        ' Asc gives the character code of the key; onlynumber's result becomes e.Handled, and a
        ' True value stops the key from reaching the text box.
        Dim errValue As Integer = VB.Asc(e.KeyChar)
        e.Handled = onlynumber(errValue)
    End Sub

    'Added on 18/10/2010 Deleting content from user control 
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Changes for radio button functionality in combo products.         
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every edit, so the report copy of the application number always matches the
        ' current text before ChangeInLASection is called.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Handles the same four text boxes as txtLA_KeyPress with the same body, so both run on each
    ''' key press and both set e.Handled from the same character, leaving the outcome unchanged.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim errValue As Integer = VB.Asc(e.KeyChar)
        e.Handled = onlynumber(errValue)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, since the WithEvents control fields are Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed components are released only on an explicit Dispose (disposing = True), while the
    ''' base class Dispose runs in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
