' Extends Product as a Windows form for one product. It declares the form's controls and a large
' set of premium, rider, tax and benefit-illustration fields, and it handles the LA section of the
' screen. Validate_LA checks that section in a fixed order and stops at the first failure.
' SetLADetails copies the same values into inherited fields once, guarded by blnSetData. Key
' presses in the LA text boxes pass through onlynumber, application-number edits refresh the
' report number, and deleting is handed to the late-bound host form in objFrmProduct.
Imports System.Drawing.Printing

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class ShubhLife
    Inherits Product


    Private strProductCode As String = "U100"
    ''' <summary>
    ''' Used as the caption of each validation message box that Validate_LA shows.
    ''' </summary>
    Private StrProductName As String = "Shubh Life"
    Private strPrductsubname As String
    ''' <summary>
    ''' Typed Object, so calls on it are late-bound and resolved only at run time. It must refer to
    ''' the host form before the delete button is clicked, because btnDelete_Click calls
    ''' SetControlsAfterDeleteButton on it.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' In VB, Dim x(1) gives two elements, indices 0 and 1. The same holds for the other fixed
    ''' arrays here: strInsertDataSQL(4) has five elements and strDeleteExitingData(3) has four.
    ''' </summary>
    Dim sarrdbsql(1) As String

    Dim YieldForScene1 As Double
    Dim intMinRiderEntryAge, intMaxRiderEntryAge, intRiderExitAge As Integer
    ''' <summary>
    ''' Despite the int prefix, both of these are Double.
    ''' </summary>
    Dim intMinRiderSA, intMaxRiderSA As Double
    Dim iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMaxMaturityAge, iMinMaturityAge, Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Dim dMinSA, dMinAP As Double
    Dim dMaxSA_PPC, dMinSA_PPC, dMaxSA_PPE, dMinSA_PPE As Double
    Dim iAge, iTerm As Integer
    Dim LoadComplete As Boolean
    Dim dMinADBRSA, dMaxADBRSA As Double
    Dim dPureProtectPremium, dADBRPremium, dWOPRPremium, dFinalPremium As Double
    Dim dServiceTax, dServiceTaxVal As Double
    Dim dEduCessVal, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' Declared without As, so it is typed Object and holds whatever is assigned, unlike the Double
    ''' fields around it.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Dim dTotalPremiumWOXRT, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim strrptHeader As String
    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim dStaffDiscount, death_Benifit As Double
    ''' <summary>
    ''' iMinAnnualPremium is Double despite its i prefix; only PremiumFrequencyFactor is Integer.
    ''' </summary>
    Dim iMinAnnualPremium As Double, PremiumFrequencyFactor As Integer
    Dim iRunOnce, iTryOnce As Integer

    Dim sName_IP, sProductCode, sProductType, sBirthDate_IP, sPremFreq_IP, sWaiver_IP As String
    Dim iIterations_IP As Integer
    Dim strfname, strLname As String
    Dim iAge_IP, iTerm_IP, iPPT_IP, iGender_IP As Integer
    Dim i As Integer


    '-------------------------------------------------Variable Declaration for IRR Calcultion  Start----------------------------------------
    Public str1, str As String
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Two bounds give a 5 by 2 array, indices 0 to 4 by 0 to 1.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double


    Dim dAccumGA, dDeathBenefit_IP, dInitialDeathBenefit_IP As Double
    Dim dPremiumAmount_IP, dADBRAmount_IP, dWopAmount_IP As Double, dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP, dBalPercent_IP As Double
    Dim dProPercent_IP, dPrePercent_IP, dCIRSA_IP As Double
    Dim dTotalWithdrawls(1), dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean

    Dim dTotal_AccumGuarantAdd, dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit, dAccumGuarantAdd, dAnnualGuarantAdd, dAnnualEstBonusAdd, dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev, dAccumGuarantAdd_Prev, dTotModalPremium, dTotAnnualPremium As Double
    Dim dAnnualPremium, dModalPremium, ServiceTaxAnnual As Double, ServiceTaxModal As Double
    Dim dAnnualADBRAmt, dAnnualWOPAmt As Double
    Dim bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean
    Dim dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP, dPOWSA_IP As Double
    ''' <summary>
    ''' Both arrays hold String despite the d prefix, and they have no bounds until assigned or
    ''' ReDim'd.
    ''' </summary>
    Dim dEBIof10_IP(,), dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    ''' <summary>
    ''' Like oLG below, this has no As clause, so it is Object and members used on it are
    ''' late-bound.
    ''' </summary>
    Public oParamForEBI_IP
    Dim oLG
    Dim dIRREBI10_IP(), dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Dim sGender_IP As String
    Dim EbiInput As EBIInputParameters
    Dim sName_LSWII As String

    Dim dblAnnualPremium, dblSumAssured As Double

    '-------------------------------------------------Variable Declaration for IRR Calcultion  End----------------------------------------


#Region " Windows Form Designer generated code "

    'Required for Windows Form Designer support
    '
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose (disposing True). During
        ' finalization, managed objects may already be collected, so only the base call runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbLifeCover As System.Windows.Forms.ComboBox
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSA As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPTerm As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbSumAssuredMultiple As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderNSAGE As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderST As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderPremium3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPremPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

#End Region


    ''' <summary>
    ''' Typed Object so any value can be assigned. The setter converts with CBool, so 1 or "True"
    ''' become True and 0 or "False" become False, while a value CBool cannot convert, such as
    ''' "abc", throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' Takes a one-time snapshot of the LA entries into inherited fields. Once blnSetData is True,
    ''' later calls do nothing, so edits made after the first call are not copied while the flag
    ''' stays True.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            strApplicationNumber = CStr(AppNo)
            ' Combo positions are stored as SelectedIndex, so -1 is saved when nothing is chosen;
            ' only Validate_LA rejects that state.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            ' The CBool conversions here throw if the source value is not convertible to Boolean.
            blnEBIProof = CBool(IsSignedBI)
            strMICRCode = CStr(MicrCode)
            strPINCode = CStr(PinCode)
            blnHTWT = CBool(IsHtWtSubmitted)
            blnNominee = CBool(IsNomPropAppointee)
            blnSetData = True
        End If
    End Sub


#Region "Button Delete clicking Event"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' Passes this form's Name as the only argument to the host's handler.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub
#End Region

#Region "Validate LA Section"

    ''' <summary>
    ''' Starts as True and is set to False by the first failing check in the chain. Because it is a
    ''' single If/ElseIf chain, only one message appears per call, and the user fixes one problem
    ''' per attempt.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False


        ElseIf ((MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9))) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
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
    ''' Runs on every change to the box, including each keystroke, so the report's application
    ''' number always follows the current text before ChangeInLASection is called.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()


    End Sub


    ''' <summary>
    ''' One handler is shared by four LA text boxes. Asc gives the key's character code, for example
    ''' 8 for Backspace, and the Boolean from onlynumber becomes e.Handled. True blocks the
    ''' character from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim CharNo As Integer
        CharNo = Asc(e.KeyChar)
        e.Handled = onlynumber(CharNo)

    End Sub
#End Region

End Class
