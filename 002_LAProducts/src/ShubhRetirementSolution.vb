' Holds one product screen's life-assured (LA) section: its key filtering, its validation and the
' copying of its entries into the shared Common module. It also declares the private fields used
' for premiums, riders, taxes, benefits and illustration tables, and the StrProductName text is
' the caption of every validation message. Only digits are meant to reach the LA text boxes
' through txtLA_KeyPress. Validate_LA then checks those boxes in a fixed order, and SetLADetails
' copies the values into Common once. The Delete button hands control to the late-bound owning
' form, so objFrmProduct must be assigned before that button is clicked.
Imports System.Math
Partial Public Class ShubhRetirementSolution
    Inherits Product 'Software to make changes for this Product with Scenario 1 and 2 

#Region "Declartions"

    '***************Current GSIP Declaration******************************************
    Private ds As DataSet
    Private iPremFrequency_GSIP As Integer
    Private sName_GSIP As String
    Private sGender_GSIP As String
    ''' <summary>
    ''' A single As clause types every name in the list, so all four premium fields are Double; the
    ''' same holds for the other comma lists in this region.
    ''' </summary>
    Private dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private bIsLifeTime_GSIP As Boolean
    Private iAge As Integer
    Private iIterations_GSIP As Integer

    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer

    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer
    Private iStaffDiscount_GSIP As Integer
    Private bADBR_GSIP, bCIR_GSIP As Boolean

    Private dFactor_GSIP, dFactorPre_GSIP As Double
    Private dCharges, dSpart As Double

    Private dAnnualpre_GSIP As Double
    Private dGACalc_GSIP, dGACalc_GSIP6, dGACalcPre_GSIP As Double
    Private dAccumGA_GSIP, dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6, _
            dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double
    Private dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6, dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6, dSVFactor_GSIP, _
            dPaidUpValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6, dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double
    Private dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double

    Private dADBRSA_GSIP As Double
    Private dCIRSA_GSIP As Double
    Private dABRSA_GSIP As Double
    Private dWOPR_GSIP As Double


    Private dBasePre_GSIP, dADBRPre_GSIP, _
            dCIRPre_GSIP, dABRPre_GSIP, dAccumGAEstimatedBonusPre_GSIP As Double
    Private dGuaranteedSA_GSIP As Double
    Private dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2, dAnnuity_GSIP1, dAnnuity_GSIP2 As Double

    '**************************************************************************************

    Private dDeathBenefit_GSIP As Double
    Private dPremiumAmount_GSIP As Double
    Private dInitialDeathBenefit_GSIP As Double
    Private dInitialPremiumAmount_GSIP As Double

    ''' <summary>
    ''' Private string fixed at construction; nothing shown changes it.
    ''' </summary>
    Private strProductCode As String = "AT"
    ''' <summary>
    ''' Passed as the caption of every MessageBox that Validate_LA raises, so changing it retitles
    ''' all LA validation prompts.
    ''' </summary>
    Private StrProductName As String = "Premium Guarantee Retirement Solution"
    Private strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    ''' <summary>
    ''' Declared As Object, so calls on it are late-bound and resolved at run time; if it is still
    ''' Nothing when a call is made, that call raises NullReferenceException.
    ''' </summary>
    Public objFrmProduct As Object 'Form
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper indexes, so sarrdbsql and strSQL below each hold two strings
    ''' (indexes 0 and 1).
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double

    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer

    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double

    Private iMinTerm, iMaxTerm As Integer
    Private iMinAge, iMaxAge As Integer
    Private iMaxMaturityAge, iMinMaturityAge As Integer
    Private iMinAnnualPremium As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA, dMinAP As Double

    Private dMaxSA_PPC, dMinSA_PPC As Double
    Private dMaxSA_PPE, dMinSA_PPE As Double
    Private iTerm As Integer


    Private LoadComplete As Boolean

    Private dMinADBRSA, dMaxADBRSA, dPureProtectPremium, dADBRPremium As Double
    Private dWOPRPremium, dFinalPremium As Double
    Private dServiceTax, dServiceTaxVal, dEduCessVal, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' It has no As clause, so its type comes from the project's defaults rather than Double like
    ''' its neighbours; under Option Strict Off that default is Object.
    ''' </summary>
    Private dTotalFirstPremium

    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double

    Private dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private strrptHeader As String
    ''' <summary>
    ''' New creates one DBSQL instance with each ShubhRetirementSolution instance, and that instance
    ''' stays for the form's lifetime.
    ''' </summary>
    Private objDB As New DBSQL
    Private strSQL(1) As String
    ''' <summary>
    ''' Holds five statements (indexes 0 to 4), and strDeleteExitingData below holds four (0 to 3).
    ''' </summary>
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String


#End Region

#Region "Calculations based on IP"
    Private death_Benifit As Double

    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String

    Private iIterations_IP As Integer
    Private strfname As String
    Private strLname As String
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer

    Private i As Integer
    Public str1 As String
    Public str As String

    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' A 5 by 2 table: the first index runs 0 to 4 and the second 0 to 1.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double

    Private dAccumGA As Double
    Private dDeathBenefit_IP, dInitialDeathBenefit_IP As Double
    Private dPremiumAmount_IP, dADBRAmount_IP, dWopAmount_IP, dSumAssuredAmt As Double
    Private dInitialPremiumAmount_IP As Double
    Private dMaxPercent_IP As Double
    Private dBalPercent_IP As Double
    Private dProPercent_IP As Double
    Private dPrePercent_IP As Double
    Private dCIRSA_IP As Double
    ''' <summary>
    ''' Each of these two arrays holds two Doubles, at indexes 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1), dTotalTopups(1) As Double


    Private bIsLifeTime_IP As Boolean
    Private dTotal_AccumGuarantAdd, dTotal_EstAccumBonusAdd, dTermBenefit As Double
    Private dAccumGuarantAdd, dAnnualGuarantAdd As Double
    Private dAnnualEstBonusAdd As Double
    Private dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double
    Private dTotModalPremium, dTotAnnualPremium, dAnnualPremium, dModalPremium, _
            ServiceTaxAnnual, ServiceTaxModal, dAnnualADBRAmt, dAnnualWOPAmt As Double

    Private bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean


    Private dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP As Double
    Private dPOWSA_IP As Double

    ''' <summary>
    ''' Declared without bounds, so these illustration tables stay Nothing until they are assigned
    ''' or ReDim'd. Indexing them earlier raises NullReferenceException.
    ''' </summary>
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double

    Public oParamForEBI_IP As Object
    Private oLG As Object

    Private dIRREBI10_IP(), dIRREBI6_IP() As Double
    Public bComplete As Boolean


    Private sGender_IP As String
    Private EbiInput As EBIInputParameters

#End Region

#Region "GSIP Variables Declarations"
    '*********************************************************
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double
    Private Growth8Annuity8, Growth8Annuity4, Growth4Annuity8, Growth4Annuity4 As Double

#End Region

    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPTerm As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents txtTerm As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRetirmentAge As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Exposed as Object but backed by a Boolean field, so reads return a boxed Boolean.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return Me.blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            ' The Object value is converted to Boolean on assignment. For example, True or "True"
            ' stores True, while a value with no Boolean conversion raises InvalidCastException.
            Me.blnShowDeleteButton = Value
        End Set
    End Property


    ''' <summary>
    ''' Copies the application number, the selected proof indexes, the MICR and PIN codes and the
    ''' checkbox states into Common. The combo values go in as SelectedIndex, where -1 means nothing
    ''' is selected.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then                  'To avoid initiation of LA module on AO module reload
            Common.strApplicationNumber = Me.AppNo
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            ' Setting the flag last means a failure partway through leaves it False, so the next
            ' call copies everything again.
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's Name so the owning form can tell which product screen asked to be
        ' deleted.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order inside one ElseIf chain, so only the first failing rule shows a
    ''' message. The function returns True only when no rule fails.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' Starts as True; each failing branch sets it to False, and a clean pass leaves it True.
        Validate_LA = True
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False

        ElseIf Me.MicrCode.Trim <> "" And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        End If
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = Me.AppNo 'add this line to get line is there in PQS Report
        ' Runs on every keystroke or paste into the application number box, after the report copy
        ' above is refreshed.
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric LA text boxes, so changing the rule here changes it for
    ''' every one of them.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Asc gives the key's character code. Setting e.Handled to True makes Windows Forms drop
        ' the character, so Common.onlynumber decides which keys are kept.
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

#Region " Initialization "

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the WithEvents controls that the
    ''' handlers and validation read.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose; a finalizer call (disposing
        ' False) skips them.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases, so the base Product class always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbInvesmentOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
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
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label

End Class
