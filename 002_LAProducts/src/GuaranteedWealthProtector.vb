' Part of a Windows Forms user control, derived from LAProducts.Product, that holds the Guaranteed
' Wealth Protector product's codes, entry and sum-assured limits, premium, tax and benefit
' figures, and its designer controls. SetLADetails copies the LA-section inputs into the shared
' Common fields once, guarded by Common.blnSetData, so that other sub-forms can read them.
' Validate_LA checks those same inputs in a fixed order and stops at the first failure with a
' message box. The event handlers pass a delete request to the host form object and keep the
' report application number in step with AppNo. Option Strict Off permits the late-bound call on
' objFrmProduct and the Object-to-Boolean conversion in ShowDeleteButton.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data.SqlClient
Imports System.Math

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Runtime.InteropServices


Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class GuaranteedWealthProtector
    Inherits LAProducts.Product
    Dim strProductCode As String = "U98"
    ''' <summary>
    ''' Used as the caption of every validation message box in Validate_LA.
    ''' </summary>
    Dim StrProductName As String = "Guaranteed Wealth Protector"
    Dim strPrductsubname As String = "U98"

    ''' <summary>
    ''' Declared as Object, so calls such as SetControlsAfterDeleteButton are resolved at run time.
    ''' A host that lacks the member fails only when the call runs.
    ''' </summary>
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters

    Private ppt As Integer
    Dim setModalPremium As Double

    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings (indexes 0 and 1).
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim YieldForScene1 As Double

    ''' <summary>
    ''' All three names on this line are Integer, because the trailing As clause applies to each of
    ''' them.
    ''' </summary>
    Dim intMinRiderEntryAge, intMaxRiderEntryAge, intRiderExitAge As Integer
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    ''' <summary>
    ''' Both dMinSA and dMinAP are Double.
    ''' </summary>
    Dim dMinSA, dMinAP As Double
    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iAge As Integer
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
    ''' With no As clause and Option Strict Off, this field is typed Object.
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
    ''' A new DBSQL instance is created for each instance of this control, when the control is
    ''' constructed.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' Two SQL slots (0 to 1). The arrays below hold five (0 to 4) and four (0 to 3) slots.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim dStaffDiscount As Double
    Dim death_Benifit As Double

    Dim iMinAnnualPremium As Double
    Dim PremiumFrequencyFactor As Integer

    Dim iRunOnce As Integer
    Dim iTryOnce As Integer

    '-----Data Members Of Input Parameters -------
    Dim sName_IP As String
    Dim sProductCode, sProductType As String
    Dim sBirthDate_IP As String
    Dim sPremFreq_IP As String
    Dim sWaiver_IP As String
    Dim iIterations_IP As Integer
    '----End Of Data Members Of Input Parameters -------


    Dim strfname As String
    Dim strLname As String
    '----Footer Declaration ------
    Dim iAge_IP, iTerm_IP, iPPT_IP, iGender_IP As Integer
    Dim i As Integer
    Public str1, str As String

    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' A 5 by 2 table, indexed 0 to 4 by 0 to 1.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double


    ''' <summary>
    ''' Every variable on this line has its own As Double clause, except bIsLifeTime_IP on the next
    ''' line.
    ''' </summary>
    Dim dAccumGA As Double, dDeathBenefit_IP As Double, dInitialDeathBenefit_IP As Double, dPremiumAmount_IP As Double, dADBRAmount_IP As Double, dWopAmount_IP As Double, dSumAssuredAmt As Double, dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP, dBalPercent_IP, dProPercent_IP, dPrePercent_IP, dCIRSA_IP As Double
    Dim dTotalWithdrawls(1) As Double, dTotalTopups(1) As Double, bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double, dTotal_EstAccumBonusAdd As Double
    '-----From FetchingTheResultsfromTable(ByValoParameters As Object)--------
    Dim dTermBenefit As Double, dAccumGuarantAdd As Double, dAnnualGuarantAdd As Double, dAnnualEstBonusAdd As Double, dAnnualGuarantAdd_Prev As Double, dAnnualEstBonusAdd_Prev As Double, dAccumGuarantAdd_Prev As Double, dTotModalPremium As Double, dTotAnnualPremium As Double, dAnnualPremium As Double, dModalPremium As Double, ServiceTaxAnnual As Double, ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double, dAnnualWOPAmt As Double, bADBR_IP As Boolean, bABR_IP As Boolean, bWOP_IP As Boolean, bIBR_IP As Boolean
    '-----End of FetchingTheResultsfromTable(ByValoParameters As Object)-------

    Dim dADBRSA_IP As Double, dIBRSA_IP As Double, dABRSA_IP As Double, dWOPRSA_IP As Double, dPOWSA_IP As Double

    '---This is for placing the EBI values ------
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP() As Double, dIRREBI6_IP() As Double
    '--- End of  the EBI values ------

    Public bComplete As Boolean
    Dim sGender_IP As String
    Dim EbiInput As EBIInputParameters

    Dim sName_LSWII As String
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double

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
    Friend WithEvents txtAssuredBenefit As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

    ''' <summary>
    ''' A public delegate field. Callers can invoke it only after something assigns it, otherwise it
    ''' is Nothing.
    ''' </summary>
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate


#Region "Constructor"

    ''' <summary>
    ''' MyBase.New runs the Product base setup first. InitializeComponent must then run before any
    ''' control field below is used, since it is what creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose (disposing True). The base Dispose
        ' is called in both cases so the base control can release its own resources.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Typed as Object rather than Boolean. Reads return the stored Boolean, and writes convert the
    ''' value at run time.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            ' Implicit conversion to Boolean under Option Strict Off. A value such as "True" or 1
            ' converts, while a value that cannot convert throws InvalidCastException here.
            blnShowDeleteButton = value
        End Set
    End Property

    ''' <summary>
    ''' Runs only while Common.blnSetData is False. After one copy the flag is set to True, so later
    ''' calls change nothing in Common as long as the flag stays True.
    ''' </summary>
    Public Sub SetLADetails()
        'If the Application No. is changed in Quote, LA or POD Tab
        'then Application No. in other 2 tabs are changed... 
        'If the Application No. is changed in a different sub-forms of the same product then 
        'Application No. should be changed in the other sub-fomrs

        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            ' The raw SelectedIndex values are stored, so an empty selection is copied as -1.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee

            ' Set only after all fields are copied, so one call publishes the whole set of LA
            ' values together.
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Hands the request to the host form and passes this control's Name so the host can tell which
    ''' sub-form asked.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The function result starts as True and is returned unchanged only if no check fails. Each
    ''' check shows its own message and returns False, so only the first problem, in this order, is
    ''' reported.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True

        If (AppNo = "") Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf (PinCode = "") Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf (TotalFPD = "") Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf (cmbLAAddressProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf (cmbLAIdentityProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf (cmbLAIncomeProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf (cmbLAPayModeFPD.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The report number is updated before ChangeInLASection runs, so that routine sees the new
        ' application number.
        strApplicationNumber_ForPQSReport = AppNo
        Me.ChangeInLASection()
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The key is turned into its character code, and onlynumber's Boolean result becomes
        ' e.Handled. A True result suppresses the keystroke in the text box.
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyAscii)
    End Sub
End Class
