Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DocumentFormat.OpenXml.Bibliography
Partial Public Class SystematicRetirementSolutionI
    Inherits Product

#Region "Global Variable Declaration"
    ''' <summary>
    ''' These controls are declared here rather than with the other controls below. SetLADetails
    ''' copies their SelectedIndex values, and Validate_LA checks that each one has a selection.
    ''' </summary>
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Field initializers run before InitializeComponent in the constructor, so these builders are
    ''' never Nothing when a form instance is first used.
    ''' </summary>
    Private EBIResponse As StringBuilder = New StringBuilder()
    Private ComboInvesmentReturn As StringBuilder = New StringBuilder()
    Private Illustration1 As StringBuilder = New StringBuilder()
    Private Illustration2 As StringBuilder = New StringBuilder()
    Private AnnutyGSIP As StringBuilder = New StringBuilder()
    Private AnnutyPinsup As StringBuilder = New StringBuilder()
    Private PremiumSummery As StringBuilder = New StringBuilder()
    ''' <summary>
    ''' These doubles start at 0 and keep that value until a calculation assigns them.
    ''' </summary>
    Private PurchasePrice6 As Double
    Private PurchasePrice10 As Double
    Private Annualincome6 As Double
    Private AnnualIncome10 As Double
    Private GSIP_term As Integer
    Private pdfFilePath As String
    Private Prem_factor As Double
    ''' <summary>
    ''' At class level, Dim declares a private field. The array is Nothing until something assigns
    ''' it, so it cannot be indexed before then.
    ''' </summary>
    Dim EbiOutputGSIP As TraditionalOutputParameters()
    ''' <summary>
    ''' Two separate input objects are built for each form instance, so changes to one never show up
    ''' in the other.
    ''' </summary>
    Private EbiInput_PinSup As EBIInputParameters = New EBIInputParameters
    Private EbiInput As EBIInputParameters = New EBIInputParameters
    ''' <summary>
    ''' This public field starts at 0. Other code can read or overwrite it directly, without any
    ''' validation.
    ''' </summary>
    Public dSumAssured As Double = 0
    Private iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer
    Dim intSpouseAge As Int64
    ''' <summary>
    ''' Dim makes these fund fields private. They start as Nothing rather than an empty string, so
    ''' string methods cannot be called on them until they are assigned.
    ''' </summary>
    Dim Fund1 As String
    Dim Fund2 As String
    Dim Fund3 As String
    Dim Fund4 As String
    Dim Fund5 As String
    Dim Fund6 As String
    Dim Fund7 As String
    Dim Fund8 As String
    Dim Fund9 As String
    Dim Fund10 As String
    Dim Fund11 As String
    Dim Fund12 As String
    Dim Fund13 As String
    Dim Fund8_2 As String
    Dim Fund1_2 As String
    Dim Fund2_2 As String
    Dim Fund3_2 As String
    Dim Fund4_2 As String
    Dim Fund5_2 As String
    Dim Fund6_2 As String
    Dim Fund7_2 As String
    ''' <summary>
    ''' Both integers start at 0 until assigned.
    ''' </summary>
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer
#End Region
    ''' <summary>
    ''' Unlike the three names below, the product code is not ReadOnly, so code in this class can
    ''' reassign it after construction.
    ''' </summary>
    Private strProductCode As String = "U91"
    ''' <summary>
    ''' This name is the caption of every prompt that Validate_LA shows.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Systematic Retirement Solution"
    Private ReadOnly strComboProductName1 As String = "Pinnacle Super"
    Private ReadOnly strComboProductName2 As String = "Guaranteed Savings Insurance Plan"

#Region "Calling GUI and Other Projects"
    Private Output As EBIOutputParameters()
    ''' <summary>
    ''' This field is typed Object, so btnDelete_Click calls into it late-bound. It must be assigned
    ''' before the delete button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' This field backs ShowDeleteButton and is False until the property is set.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Any value given must convert with CBool. It is stored as Boolean and handed back boxed as
    ''' Object.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(value As Object)
            ' CBool maps numbers by zero. For example, 0 gives False, while 1 or -5 gives True.
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    Private objParameterToRead As EBIParameters

    ''' <summary>
    ''' This flag starts False for each new form instance.
    ''' </summary>
    Private LoadComplete As Boolean

    ''' <summary>
    ''' These premium doubles all start at 0.
    ''' </summary>
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double

    ''' <summary>
    ''' The age, term and min/max limit fields start at 0, so any range check that reads them before
    ''' they are set compares against zero.
    ''' </summary>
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
    ''' This field has no As clause, so its type is Object and it holds Nothing until assigned. Its
    ''' neighbours are Doubles that start at 0.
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
    Private intMaxAP As Double

    Private dMinADBRSA, dMaxADBRSA As Double
    Private dMinABRSA, dMaxABRSA As Double
    Private dMinCIRSA, dMaxCIRSA As Double

#End Region
#Region "GLOBAL VARIABLES FOR GSIP "
    ''' <summary>
    ''' Each form instance creates its own database helper object.
    ''' </summary>
    Private objDB As New DBSQL

    ''' <summary>
    ''' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 strings. All three are
    ''' String arrays.
    ''' </summary>
    Private strSQL(1), strInsertDataSQL(4), strDeleteExitingData(3) As String

    ''' <summary>
    ''' The _GSIP fields below belong to the Guaranteed Savings Insurance Plan side of the
    ''' combination. Every Double among them starts at 0, and every String starts as Nothing.
    ''' </summary>
    Private sName_GSIP As String
    Private sProductCode As String

    Private iIterations_GSIP As Integer
    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer
    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer

    Private iStaffDiscount_GSIP As Integer
    Private dFactor_GSIP As Double
    Private dFactorPre_GSIP As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_GSIP As Double
    Private dGACalc_GSIP As Double
    Private dGACalc_GSIP6 As Double
    Private dGACalcPre_GSIP As Double
    Private dAccumGA_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP6 As Double
    Private dAccumGAEstimatedBonus_GSIP As Double
    Private dAccumGAEstimatedBonus_GSIP6 As Double
    Private dEstimatedDeathBenefit_GSIP As Double
    Private dEstimatedDeathBenefit_GSIP6 As Double
    Private dEstimatedMaturityBenefit_GSIP As Double
    Private dEstimatedMaturityBenefit_GSIP6 As Double
    Private dSVFactor_GSIP As Double
    Private dPaidUpValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP6 As Double
    Private dEstimatedLoanAvailable_GSIP As Double
    Private dEstimatedLoanAvailable_GSIP6 As Double
    Private dGAFactor_GSIP As Double
    Private dLoanFactor_GSIP As Double
    Private dSpeSVFactor_GSIP As Double
    Private dADBRSA_GSIP As Double
    Private dCIRSA_GSIP As Double
    Private dABRSA_GSIP As Double
    Private dWOPR_GSIP As Double
    Private dBasePre_GSIP As Double
    Private dADBRPre_GSIP As Double
    Private dCIRPre_GSIP As Double
    Private dABRPre_GSIP As Double
    Private dAccumGAEstimatedBonusPre_GSIP As Double
    Private dGuaranteedSA_GSIP As Double
    Private dEstimatedAccumBonus_GSIP As Double
    Private dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1 As Double
    Private dEstimatedTotalVestingAmt_GSIP2 As Double
    Private dAnnuity_GSIP1 As Double
    Private dAnnuity_GSIP2 As Double
    Private dDeathBenefit_GSIP As Double
    Private dPremiumAmount_GSIP As Double
    Private dInitialDeathBenefit_GSIP As Double
    Private dInitialPremiumAmount_GSIP As Double

    Private iNoOfpages_GSIP As Integer
    Private iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' The GSIP illustration is paged at this fixed number of rows. The page count and the lines on
    ''' the last page are derived from it.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30

    Private strName As String
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' The first array holds Doubles, but dEBIof6_GSIP is declared as a String array. Values read
    ''' from it need converting before any arithmetic.
    ''' </summary>
    Private dEBIof10_GSIP(,) As Double
    Private dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' These arrays are Nothing until they are sized with ReDim or assigned.
    ''' </summary>
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
    Private dTempEBI_GSIP(,) As Double
    Private dAnnuEBI10_GSIP As Double
    Private dAnnuEBI6_GSIP As Double

    Private iRepricingYears_GSIP As Integer
    Private iPensionMode_GSIP As Integer
    Private iPensionType_GSIP As Integer
    Private iSpouseAge_GSIP As Integer
    ''' <summary>
    ''' A single As String at the end of this list types all three variables as String.
    ''' </summary>
    Private sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP As String
    Private sPensionPer_GSIP As String
    Private sAnnuOpt2_GSIP As String
    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double
    Private sPolicyType_GSIP As String
    Private sPensionMode_GSIP As String
    Private sRepricing_GSIP As String
    Private sGender_GSIP As String

#End Region
    ''' <summary>
    ''' This field is public and has no As clause, so it is an Object that is Nothing until
    ''' something assigns it.
    ''' </summary>
    Public oParamForEBI_GSIP
    ''' <summary>
    ''' Because this field is typed Object, member calls on it are bound at run time.
    ''' </summary>
    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer

    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
    Private dYield10 As Double
    Private dYield6 As Double

    Private strSalesChannel As String

    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
#Region "PINSUP Properties"
    Private iTerm_PINSUP As Int16
    Private iAutomaticCoverC2_PINSUP As Int16

    ''' <summary>
    ''' Both builders are created with the instance, like the builders at the top of the class.
    ''' </summary>
    Private strResponse As StringBuilder = New StringBuilder
    Private strResponseIllustration As StringBuilder = New StringBuilder
#End Region

    ''' <summary>
    ''' This builder is also created with the instance, so it can be appended to without a Nothing
    ''' check.
    ''' </summary>
    Private Fund_allocation As StringBuilder = New StringBuilder
    ''' <summary>
    ''' The income bounds and their factors are Doubles that start at 0 until assigned.
    ''' </summary>
    Private WB_Max_Income As Double
    Private WB_Min_Income As Double
    Private WB_Max_Income_factor As Double
    Private WB_Min_Income_factor As Double

    ''' <summary>
    ''' This is the container that Dispose releases. It stays Nothing unless it is assigned, which
    ''' is why Dispose tests it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses further down attach the key-press, text-changed
    ''' and click handlers to these controls.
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
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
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

    ''' <summary>
    ''' InitializeComponent creates the controls that the Handles clauses and the validation code
    ''' rely on, so it must run before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The component container is released only on an explicit Dispose. During finalization,
    ''' disposing is False, and the base class is still always called.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The guard skips disposal when no container was ever created.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Copies the on-screen proposal values into the shared fields only while blnSetData is False.
    ''' The flag is then set True, so later calls keep the first copy unless blnSetData is cleared.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            ' These assignments happen only inside the guard, so any edits made after the first
            ' call never reach these fields.
            strApplicationNumber = AppNo
            ' SelectedIndex is stored, not the item text, so the saved proofs depend on each list
            ' keeping its item order.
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

#Region "Validate Data"
    'Validatation of LA Payment Details
    Public Overrides Function Validate_LA() As Boolean

        ' Holds the remainder left after dividing the modal premium by 100. It is used to build
        ' both the rounded amount in the prompt and the value written back.
        Dim intROPO As Integer
        ' The result starts True, and each failing check below sets it to False. Because the
        ' checks form one ElseIf chain, only the first failing check shows a message.
        Dim blnReturnValue As Boolean = True

        ' In VB string comparison, Nothing equals "", so an unset application number is treated as
        ' blank here.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnReturnValue = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnReturnValue = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnReturnValue = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnReturnValue = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnReturnValue = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnReturnValue = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnReturnValue = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnReturnValue = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnReturnValue = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnReturnValue = False
        ElseIf Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            ' CInt rounds the remainder half to even. For example, 12,345.7 Mod 100 = 45.7 gives
            ' 46, and 12,400.5 Mod 100 = 0.5 gives 0, so no prompt appears but the result below is
            ' still False.
            intROPO = CInt(Double.Parse(txtPODModalPremium.Text) Mod 100)
            If intROPO > 0 Then
                ' Rounding always goes up to the next hundred. For example, 12,345 Mod 100 = 45,
                ' so the offer is 12,345 - 45 + 100 = 12,400, never 12,300.
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - intROPO + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' The Double result is assigned straight to Text, which depends on implicit
                    ' conversion to a string.
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - intROPO + 100
                Else
                    txtPODModalPremium.Focus()
                End If
            End If
            ' This stays False even after OK, so the rounded premium is shown to the user and must
            ' be submitted again before it passes. After Cancel, focus returns to the premium box
            ' so it can be edited.
            blnReturnValue = False
        End If

        ' There is a single exit point, so every branch above reports its outcome through this one
        ' value.
        Return blnReturnValue
    End Function
#End Region



#Region "LA Input Keypress Events"
    ''' <summary>
    ''' When onlynumber returns True, setting Handled drops the key before it reaches the box. The
    ''' same rule covers the premium, MICR, PIN and application number boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        ' Asc gives the character code of the pressed key. For example, "5" gives 53 and Backspace
        ' gives 8, and onlynumber decides from this code.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is typed Object, so this call is bound at run time. The form passed in
        ' must expose SetControlsAfterDeleteButton, and Me.Name tells it which product screen to
        ' remove.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    Private Sub txtLAApplicationNo_TextChanged(sender As Object, e As EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number is updated on every keystroke, before
        ' ChangeInLASection runs, so it always matches the box.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Do not allow spaces while entering Application Form No. in Proposal Details
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        ' This handler is wired to the same four boxes as txtLA_KeyPress, so both run on each key
        ' press and both assign Handled from the same call.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Both handlers compute the same value from the same key, so Handled ends up the same
        ' whichever one runs last.
        e.Handled = onlynumber(KeyAscii)
    End Sub
#End Region

End Class
