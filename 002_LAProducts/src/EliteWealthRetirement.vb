' Holds the state and screen controls of a retirement product form and implements its
' application-details step. SetLADetails copies the application entries into the shared Common
' module once, and Common.blnSetData guards it so later calls change nothing. Validate_LA checks
' the same entries in a fixed order, stops at the first failure and shows a single message box. A
' shared KeyPress handler filters many text boxes through Common.onlynumber, and the delete button
' passes control back to the owning product form through objFrmProduct.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Partial Public Class EliteWealthRetirement
    Inherits LAProducts.Product

#Region " Declarations "
    ''' <summary>
    ''' None of these StringBuilder buffers is created in these declarations, so each stays Nothing
    ''' until something assigns it.
    ''' </summary>
    Private EBIResponse As System.Text.StringBuilder
    Private ComboInvesmentReturn As System.Text.StringBuilder
    Private Illustration1 As System.Text.StringBuilder
    Private Illustration2 As System.Text.StringBuilder
    Private AnnutyGSIP As System.Text.StringBuilder
    Private AnnutyPinsup As System.Text.StringBuilder
    Private PremiumSummery As System.Text.StringBuilder
    Private PurchasePrice6 As Double
    Private PurchasePrice10 As Double
    Private Annualincome6 As Double
    Private AnnualIncome10 As Double
    Private GSIP_term As Integer
    Private pdfFilePath As String
    ''' <summary>
    ''' Public, so code outside the class can read and overwrite the sum assured directly.
    ''' </summary>
    Public dSumAssured As Double
    Private Prem_factor As Double

    'Class objects declarations
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Private EbiInput As EBIInputParameters

    Private intSpouseAge As Long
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

    Dim intPPT As Integer
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer




#Region "variable declaration"

    'Product Independent Variables/Constants
    Private strProductCode As String
    ''' <summary>
    ''' Used as the caption of every validation message box below; being ReadOnly, it can be
    ''' assigned only in its declaration or in a constructor.
    ''' </summary>
    Private ReadOnly StrProductName As String

    'Output Class object declarations
    Private Output() As EBIOutputParameters

    'Object Declaration to be passed to Product Form
    Public objFrmProduct As Object

    'Private variable for Show Delete Button Property
    Private blnShowDeleteButton As Boolean

    'Parameters Class Variables
    Private objParameterToRead As EBIParameters
    'following variable is used to know if the form loading is complete (prevents onload code from running
    'multiple times)
    Private LoadComplete As Boolean

#End Region

#End Region

#Region " Themes specific products variable and Constants."

    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMinAnnuty As Integer
    Private iMaxAge As Integer
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Declared without an As clause, so it is typed Object and any arithmetic on it is late-bound.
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

    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double

#End Region

#Region " GI Variables "


#Region "GI Variables"
    Private objDB As DBSQL

    Private strSQL() As String
    Private strInsertDataSQL() As String
    Private strDeleteExitingData() As String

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
    ''' A constant, so every instance uses the same 30 rows per page and the value cannot be changed
    ''' at run time.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30

    Private strName As String
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean

    Private dEBIof10_GSIP(,) As Double
    Private dEBIof6_GSIP(,) As String
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
    Private dTempEBI_GSIP(,) As Double
    Private dAnnuEBI10_GSIP As Double
    Private dAnnuEBI6_GSIP As Double
    Private iRepricingYears_GSIP As Integer

    Private iPensionMode_GSIP As Integer
    Private iPensionType_GSIP As Integer
    Private iSpouseAge_GSIP As Integer
    Private sAnnuOpt1_GSIP As String
    Private sFreqPen_GSIP As String
    Private sResAnnu_GSIP As String
    Private sPensionPer_GSIP As String
    Private sAnnuOpt2_GSIP As String
    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double

    Private sPolicyType_GSIP As String
    Private sPensionMode_GSIP As String
    Private sRepricing_GSIP As String
    Private sGender_GSIP As String
    ''' <summary>
    ''' Declared with no type, so it holds an Object; as a Public field, other code can replace it
    ''' at any time.
    ''' </summary>
    Public oParamForEBI_GSIP
    Private oSnPR_GSIP

    Private iPremFrequency_GSIP As Integer

    Private dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10 As Double
    Dim dYield6 As Double

#Region "GSIP Constants"

    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double

#End Region

#End Region

#End Region

#Region " THEMES PINSUP VARIABLE "

    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short

#End Region

#Region " EBI SP Variable"
    Dim strResponse As System.Text.StringBuilder
    Dim strResponseIllustration As System.Text.StringBuilder
    Dim Fund_allocation As System.Text.StringBuilder
#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses on txtLA_KeyPress and btnDelete_Click attach to
    ''' these controls; without it those handlers would never be wired.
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
    Friend WithEvents lblFRDRGFFund5 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund5 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRGFFund10 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
#End Region

#Region " Properties "

    ''' <summary>
    ''' Exposed as Object but stored as Boolean, so the getter returns a boxed Boolean. The setter
    ''' converts implicitly, and a value that cannot become a Boolean, such as the string "abc",
    ''' throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

#End Region

#Region " LA Details "

    ''' <summary>
    ''' Copies the application-level entries into Common, but only while Common.blnSetData is False,
    ''' so the first call wins.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = AppNo
            ' Stores the raw SelectedIndex, which is -1 when nothing is chosen. Validate_LA
            ' rejects -1, but this method does not check it, so calling it before validation can
            ' store -1.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' Raised only after every value is copied. Until something resets Common.blnSetData,
            ' later calls skip the block, so edits made afterwards do not reach Common.
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Tests the entries in a fixed order and shows one message for the first failure only,
    ''' returning False. A later field is examined only once every earlier check has passed.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        Dim intRemainder As Integer

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValid = False
        ElseIf Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            ' Worked case: 12345 Mod 100 = 45, so the prompt offers 12345 - 45 + 100 = 12400, the
            ' next multiple of 100 above. CInt rounds a fractional remainder to the nearest whole
            ' number.
            intRemainder = CInt(Double.Parse(txtPODModalPremium.Text) Mod 100)
            ' If the remainder rounds to 0 (for example, 0.3), no prompt appears, but the method
            ' still returns False.
            If intRemainder > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & (Double.Parse(txtPODModalPremium.Text) - intRemainder + 100) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' The Double result is assigned to Text through implicit conversion to String.
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - intRemainder + 100
                Else
                    ' On Cancel the text is left unchanged and focus moves to the premium box so
                    ' the user can edit it.
                    txtPODModalPremium.Focus()
                End If
            End If
            ' Set even when the user accepts the rounding, so the caller must validate again. On
            ' that pass, 12400 Mod 100 = 0, so this branch is skipped and the method returns True.
            blnValid = False
        End If

        Return blnValid
    End Function

    ''' <summary>
    ''' One handler serves every listed text box. Asc turns the typed character into its code, and
    ''' whatever Common.onlynumber returns for that code becomes e.Handled. A True result stops the
    ''' character from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDMaxV.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is typed Object, so this call is late-bound and resolved at run time. It
        ' must reference the owning product form before the click, or a NullReferenceException
        ' follows. Me.Name tells that form which product form is asking for the delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region

End Class
