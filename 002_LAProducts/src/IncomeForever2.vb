' Backs one insurance product's entry form, "Income Forever Solution", built on the Product base
' class. It declares a large set of fields for limits, premiums, benefit-illustration results and
' report data, most of which are only declared here. The working code covers the life-assured
' section. Validate_LA checks the application inputs in a fixed order and stops at the first
' failure, and SetLADetails copies those inputs into shared fields once per blnSetData cycle.
' Keystroke filtering and the delete button route through onlynumber and the late-bound
' objFrmProduct.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms.Clipboard
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class IncomeForever2
    Inherits Product

    Dim spouseAge As Integer '' for spouse age calculation

    'Variables for Output parameters
    Dim strProductCode As String = "AT"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Dim StrProductName As String = "Income Forever Solution"
    Dim strPrductsubname As String
    Dim iMinSpouseAge, iMaxSpouseAge As Integer
    ''' <summary>
    ''' Declared as Object, so SetControlsAfterDeleteButton is resolved by late binding at run time,
    ''' and it must be assigned before btnDelete is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for the ShowDeleteButton property.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' An upper bound of 1 gives two slots, indexes 0 and 1.
    ''' </summary>
    Private sarrdbsql(1) As String
    Dim YieldForScene1 As Double
    Dim intMinRiderEntryAge As Integer
    Dim intMaxRiderEntryAge As Integer
    Dim intRiderExitAge As Integer
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim iMinAnnualPremium As Integer
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Dim dMinSA As Double
    Dim dMinAP As Double
    Dim dMaxSA_PPC As Double  'For PPC< 10 yrs
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iTerm As Integer
    Dim LoadComplete As Boolean
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double

    Dim dPureProtectPremium As Double
    Dim dADBRPremium As Double
    Dim dWOPRPremium As Double

    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dServiceTaxVal As Double
    Dim dEduCessVal As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    ''' <summary>
    ''' Has no As clause, and fields are not inferred, so its type is Object rather than Double.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double

    Dim strrptHeader As String
    ''' <summary>
    ''' A new DBSQL instance is created for each form instance.
    ''' </summary>
    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indexes 0 to 4. strDeleteExitingData below holds four.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    ' for PQR report Variables 

    Dim death_Benifit As Double
    '***************************************************************
    'LD Variables Added on 2/11/2006
    Dim ds As DataSet
    Dim sName_YG As String
    Dim sName_IP As String
    Dim sProductCode As String
    Dim sProductType As String
    Dim iAge As Integer
    Dim iIterations_YG As Integer
    Dim iage_YG As Integer
    Dim sBirthDate_IP As String
    Dim sGender_YG As String
    Dim iGender_YG As Integer
    Dim iTerm_YG As Integer
    Dim iPPT_YG As Integer
    Dim iTermStart_YG As Integer
    Dim iTermEnd_YG As Integer
    Dim iStaffDiscount_YG As Integer
    Dim sPremFreq_IP As String
    Dim iPremFrequency_YG As Integer
    Dim bADBR_YG As Boolean
    Dim bCIR_YG As Boolean
    Dim sWaiver_IP As String
    Dim dFactor_YG As Double
    Dim dFactorPre_YG As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double

    Dim dAnnualpre_YG As Double
    Dim bIsLifeTime_YG As Boolean
    Dim dGACalc_YG As Double
    Dim dGACalc_YG6 As Double
    Dim dGACalcPre_YG As Double
    Dim dAccumGA_YG As Double
    Dim dAnnualGAEstimatedBonus_YG As Double
    Dim dAnnualGAEstimatedBonus_YG6 As Double
    Dim dAccumGAEstimatedBonus_YG As Double
    Dim dAccumGAEstimatedBonus_YG6 As Double
    Dim dEstimatedDeathBenefit_YG As Double
    Dim dEstimatedDeathBenefit_YG6 As Double
    Dim dEstimatedMaturityBenefit_YG As Double
    Dim dEstimatedMaturityBenefit_YG6 As Double
    Dim dSVFactor_YG As Double
    Dim dPaidUpValueOfPolicy_YG As Double
    Dim dSurrenderValueOfPolicy_YG As Double
    Dim dSurrenderValueOfPolicy_YG6 As Double
    Dim dEstimatedLoanAvailable_YG As Double
    Dim dEstimatedLoanAvailable_YG6 As Double
    Dim dGAFactor_YG As Double
    Dim dLoanFactor_YG As Double
    Dim dSpeSVFactor_YG As Double
    Dim dADBRSA_YG As Double
    Dim dCIRSA_YG As Double
    Dim dABRSA_YG As Double
    Dim dWOPR_YG As Double
    Dim dBasePre_YG As Double
    Dim dADBRPre_YG As Double
    Dim dCIRPre_YG As Double
    Dim dABRPre_YG As Double
    Dim dAccumGAEstimatedBonusPre_YG As Double
    Dim dGuaranteedSA_YG As Double
    Dim dEstimatedAccumBonus_YG As Double
    Dim dEstimatedAnnualAccumBonus_YG As Double
    Dim dEstimatedTotalVestingAmt_YG1 As Double
    Dim dEstimatedTotalVestingAmt_YG2 As Double
    Dim dAnnuity_YG1 As Double
    Dim dAnnuity_YG2 As Double
    Dim dDeathBenefit_YG As Double
    Dim dPremiumAmount_YG As Double
    Dim dInitialDeathBenefit_YG As Double
    Dim dInitialPremiumAmount_YG As Double

    'Variables declared for Income Protector 
    Dim iIterations_IP As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_IP As Integer
    Dim iTerm_IP As Integer
    Dim iPPT_IP As Integer
    Dim iGender_IP As Integer
    Dim i As Integer
    Public str1 As String
    Public str As String

    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Bounds (4, 1) give a 5 by 2 array, 10 values in all.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP As Double
    Dim dInitialDeathBenefit_IP As Double
    Dim dPremiumAmount_IP As Double
    Dim dADBRAmount_IP As Double
    Dim dWopAmount_IP As Double
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP As Double
    Dim dBalPercent_IP As Double
    Dim dProPercent_IP As Double
    Dim dPrePercent_IP As Double
    Dim dCIRSA_IP As Double
    ''' <summary>
    ''' Two slots, indexes 0 and 1, as with dTotalTopups.
    ''' </summary>
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dTotModalPremium As Double
    Dim dTotAnnualPremium As Double
    Dim dAnnualPremium As Double
    Dim dModalPremium As Double
    Dim ServiceTaxAnnual As Double
    Dim ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualWOPAmt As Double

    Dim modalPremium As Double
    Dim EbiOutput_8() As TraditionalOutputParameters
    Dim EbiOutput_4() As TraditionalOutputParameters
    Dim EbiOutputCA() As TraditionalOutputParameters
    ''' <summary>
    ''' Starts at 20 for every new form.
    ''' </summary>
    Dim productTerm As Integer = 20
    Dim bADBR_IP As Boolean
    Dim bABR_IP As Boolean
    Dim bWOP_IP As Boolean
    Dim bIBR_IP As Boolean
    Dim dADBRSA_IP As Double
    Dim dIBRSA_IP As Double
    Dim dABRSA_IP As Double
    Dim dWOPRSA_IP As Double
    Dim dPOWSA_IP As Double
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP() As Double
    Dim dIRREBI6_IP() As Double
    Public bComplete As Boolean 'Check if complete calculations have been made
    Dim sGender_IP As String
    ''' <summary>
    ''' Created eagerly with the form instead of on first use.
    ''' </summary>
    Dim EbiInput As New EBIInputParameters
    Dim sName_LSWII As String

    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
    Dim vestingAge As Double
    Dim dblAssureBenefitFactor As Double
    Dim netYield As Double
    Dim modalPremiumCA As Double
    Dim modalPremiumER As Double
    Dim lumpSum As Double
    Dim lumpSum8 As Double
    Dim lumpSum4 As Double

    Dim annuity8 As Double
    Dim annuity4 As Double

    Dim annuity8Amount As Double
    Dim annuity4Amount As Double

    Dim lumpSumPaidtoNominee8 As Double
    Dim lumpSumPaidtoNominee4 As Double
    Dim intPremiumFrequency As Double
    Dim dblMode As Double
    Dim gmb As Double
    Dim childAge As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist before any of their
    ''' events, such as TextChanged, can fire.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only when Dispose is called explicitly. The finalizer path skips releasing the
        ' designer components and only runs the base cleanup.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so calling it on this form does nothing.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Hands the reset of controls to the owning form and passes this form's Name as the only
        ' argument.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Starts as True. Each failing check sets False, shows one message and exits, so the user
        ' sees only the first problem in this order: application number, MICR, PIN, first premium,
        ' the three proofs, then pay mode.
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        ' Accepts 8 to 15 characters inclusive. A 7-character number fails and a 15-character
        ' number passes. Or evaluates both sides, which is harmless here because AppNo is already
        ' known to be non-empty.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
            Exit Function
        End If

        ' MICR is optional, so a blank or all-space value skips the check. Otherwise it needs
        ' exactly 9 characters and no leading zero, so "012345678" is rejected. The length is
        ' measured on the untrimmed value.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        End If

        ' Unlike MICR, the PIN code is mandatory.
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
            Exit Function
        End If

        ' Needs exactly 6 characters and no leading zero, so "400001" passes and "040001" fails.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        ' Only checks that the field is empty or not. The amount itself is not checked here.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        ' SelectedIndex is -1 when nothing is selected, and the same test is repeated for the
        ' identity, income and pay-mode combos.
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
            Exit Function
        End If

    End Function

    Public Sub SetLADetails()
        ' Copies the inputs only while blnSetData is False and then sets it True. Later calls
        ' leave the stored values unchanged, even if the controls have since been edited, until
        ' the flag is cleared.
        If blnSetData = False Then

            strApplicationNumber = AppNo
            ' Stores the combo positions, not their text, so the meaning depends on the item order
            ' in each combo.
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

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Refreshes the report copy of the application number on every text change, before
        ' ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    '---------------------------------------------------------------
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress
        ' One handler serves the MICR, PIN, first-premium and application-number boxes.
        Dim intKeyAsciNumber As Integer
        ' Asc turns the typed character into its character code for onlynumber.
        intKeyAsciNumber = Asc(e.KeyChar)
        ' Setting Handled to True stops the character from reaching the text box, so onlynumber's
        ' result decides whether each keystroke is kept.
        e.Handled = onlynumber(intKeyAsciNumber)
    End Sub
    ''' <summary>
    ''' Typed as Object with an untyped setter. An assigned value is converted to Boolean when
    ''' stored, and a value that cannot convert raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ' Returns the Boolean boxed as Object.
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
End Class
