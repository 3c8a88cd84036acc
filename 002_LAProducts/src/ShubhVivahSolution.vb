' A form control for a combined insurance product, built on the Product base class. It checks the
' life-assured application details a user enters and, once per session, copies those details into
' shared fields on Common. Validate_LA tests the entries one at a time and stops at the first
' failure. It may also round the modal premium up to the next thousand. The text boxes accept
' digits only, and the delete button hands control back to the hosting form. The class also holds
' numeric, string and StringBuilder fields that the methods here never read.
Imports LAProducts.TraditionalBL
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Text

Partial Public Class ShubhVivahSolution
    Inherits LAProducts.Product
    Dim bComplete As Boolean
    Dim intChildAge As Integer
    Dim ds As DataSet

    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EBIResponse As New Text.StringBuilder
    Private ComboInvesmentReturn As New Text.StringBuilder
    Private Illustration1 As New Text.StringBuilder
    Private Illustration2 As New Text.StringBuilder
    Private AnnutyGSIP As New Text.StringBuilder
    Private AnnutyPinsup As New Text.StringBuilder
    Private PremiumSummery As New Text.StringBuilder

    Private GSIP_term As Integer
    Private pdfFilePath As String

    Dim Prem_factor As Double
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Dim dWOPRTerm_SKP As Double
    Dim dEBIof10_SKP(,) As Double
    Dim dTempEBI_SKP(,) As Double
    Dim dIRR() As Double
    ''' <summary>
    ''' The upper bound 1 gives a two-element array, indices 0 and 1.
    ''' </summary>
    Dim dYield() As Double = New Double(1) {}
    Dim sName_SKP As String
    Private sProductCode As String
    Dim sustainabilityval As Double
    Dim iIterations_SKP, iAge_SKP, iTerm_SKP, iPPT_SKP, iTermStart_SKP, iTermEnd_SKP As Short
    Dim dBonus_SKP, dDeathBenefit_SKP, dInitialDeathBenefit_SKP, dPremiumAmount_SKP, dInitialPremiumAmount_SKP As Double
    Dim dMaxPercent_SKP, dBalPercent_SKP, dProPercent_SKP, dPrePercent_SKP, dMultPercent_SKP, dRichPercent_SKP, dFBalPercent_SKP As Double

    Dim bSKULifeTime_SKP As Boolean
    Dim bADBR_SKP, bMSAR_SKP, bCIR_SKP, bIBR_SKP, bWOP_SKP As Boolean
    Dim dADBRSA_SKP, dMSARSA_SKP, dCIRSA_SKP, dWOPSA_SKP, dPP_SKP, dIBR_SKP As Double
    Private EbiInput_SKP As New EBIInputParameters

    Private EbiInput As New TradInputParameter
    Public dSumAssured As Double = 0.0
    Dim SKP_SumAssured, PinSup_SumAssured, GSIP_SumAssured As Double
    Dim PinSup_Premium, GSIP_Premium, SKP_Premium As Double
    Dim iTerm, iPP_Term As Integer
    Dim intMaxAgeAtMaturity, intMaxChildAgeAtMaturity, intMinChildAgeAtMaturity, intChildAgeAtMaturity As Integer
    Dim intSpouseAge As Long
    Private Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Private Fund8_2 As String
    Private Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    Dim IncomeFundPer, MoneyMarketPer As Integer
    ''' <summary>
    ''' StrProductName is the caption on every message box that Validate_LA shows.
    ''' </summary>
    Private strProductCode As String = "AS"
    Private StrProductName As String = "Shubh Vivah Solution (15 Years)"
    Private ReadOnly strComboProductName1 As String = "Pinnacle Super"
    Private ReadOnly strComboProductName2 As String = "Guaranteed Savings Insurance Plan"
    Dim Output() As EBIOutputParameters


    ''' <summary>
    ''' Late-bound host form. btnDelete_Click calls SetControlsAfterDeleteButton on it at run time,
    ''' so it must be assigned before the delete button is clicked. If it is still Nothing, a
    ''' NullReferenceException is raised.
    ''' </summary>
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge, iPPT, iMinVestingAge, iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMinSpouseAge, iMaxSpouseAge As Integer
    Dim dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Dim dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    Dim intMinAP, intMinAP_10, intMinAP_15, intMinAP_20, intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array sizes are upper bounds, so these arrays hold two, five and four strings.
    ''' </summary>
    Dim strSQL(1), strInsertDataSQL(4), strDeleteExitingData(3) As String
    Dim sName_GSIP As String
    Dim iIterations_GSIP, iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP, iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP, dCharges, dSpart As Double
    Dim dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP, dGACalc_GSIP6 As Double
    Dim dGACalcPre_GSIP As Double
    Dim dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6 As Double
    Dim dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP As Double
    Dim dPaidUpValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double
    Dim dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double
    Dim dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP, dWOPR_GSIP As Double
    Dim dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP As Double
    Dim dGuaranteedSA_GSIP As Double

    Dim dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2, dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP, dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double
    Dim iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Integer
    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP(), dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10, dYield6 As Double
    Private strSalesChannel As String

    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Private EBIAnnualPremium As Double

    'Pinnacle Plan Super
    Private iTerm_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short

    ''' <summary>
    ''' With As New on a list of names, VB creates a separate StringBuilder for each name, so the
    ''' three builders never share contents.
    ''' </summary>
    Dim strResponse, strResponseIllustration, Fund_allocation As New Text.StringBuilder

    Dim WB_Max_Income As Double
    Dim WB_Min_Income As Double
    Dim WB_Max_Income_factor As Double
    Dim WB_Min_Income_factor As Double

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The Handles clauses below attach the event handlers to these WithEvents controls.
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
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbAtpFund As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbTransferMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtChildName As System.Windows.Forms.TextBox
    Friend WithEvents CmbChildGender As System.Windows.Forms.ComboBox
    Friend WithEvents CmbChildEntryAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChildMaturtyage As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBenefitOption As System.Windows.Forms.TextBox
    Friend WithEvents txtCostOfMarriage As System.Windows.Forms.TextBox
    Friend WithEvents txtPremiumAmount As System.Windows.Forms.TextBox
    Friend WithEvents chkCostOfMarriage As System.Windows.Forms.RadioButton
    Friend WithEvents chkPremiumAmount As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblCostAfterTerm As System.Windows.Forms.Label

    ''' <summary>
    ''' The property is typed Object but is stored in a Boolean field. A set therefore goes through
    ''' VB's implicit conversion, and a value that cannot become a Boolean raises
    ''' InvalidCastException.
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
    ''' Copies the application number, proof selections, MICR and PIN codes and the check-box states
    ''' into Common. It then sets Common.blnSetData, so later calls change nothing until that flag
    ''' is False again. A proof combo with nothing selected is stored as -1.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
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
    ''' Each ElseIf is tried in order, and only the first rule that fails shows its message and sets
    ''' the result to False. A form with several errors therefore reports them one per call. True is
    ''' returned only when every check passes, including a premium that is an exact multiple of
    ''' 1000.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim ans As Boolean
        Dim roundOff As Integer
        ans = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            ans = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            ans = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            ans = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            ans = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then

            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            ans = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            ans = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            ans = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            ans = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            ans = False
        ElseIf cmbLAPayModeFPD.SelectedIndex() = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            ans = False
        ElseIf (Double.Parse(txtPremiumAmount.Text) Mod 1000) > 0 Then

            ' Example: a premium of 12345 gives a remainder of 345, and the user is offered 12345
            ' - 345 + 1000 = 13000. The amount is always rounded up, never down.
            roundOff = CInt(Double.Parse(txtPremiumAmount.Text) Mod 1000)

            If roundOff > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPremiumAmount.Text) - roundOff + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    ' The Double result is converted implicitly to text. For example, 13000 is
                    ' written back as "13000".
                    txtPremiumAmount.Text = Double.Parse(txtPremiumAmount.Text) - roundOff + 1000
                Else
                    ' On Cancel the focus returns to the premium box so the user can type a new
                    ' amount.
                    txtPremiumAmount.Focus()
                End If
            End If

            ' The result stays False even after the user accepts the rounding. The caller must
            ' validate again, and the rounded amount then passes this check as a multiple of 1000.
            ans = False
        End If


        Return ans
    End Function

    ''' <summary>
    ''' Common.onlynumber's result for the character code becomes e.Handled, and True makes the text
    ''' box discard the keystroke.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim key As Int32
        key = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(key)
    End Sub

    ''' <summary>
    ''' The host form receives this control's Name so it can tell which product section the delete
    ''' applies to.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Runs on every edit, so the report application number always matches the box before
    ''' ChangeInLASection is called.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        Me.strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Handles the same four KeyPress events as txtLA_KeyPress, so both run for each key. Both
    ''' assign the same onlynumber result, so the outcome does not depend on which runs last.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim key As Int32
        key = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(key)
    End Sub

    ''' <summary>
    ''' InitializeComponent creates the WithEvents controls, so no handler can fire before it has
    ''' run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is disposed only when disposing is True, meaning Dispose was called
    ''' directly rather than from a finalizer. The base class is disposed in every case.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
