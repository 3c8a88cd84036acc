' Provides the Cashbak product form (code "A01"), built on Product, along with the fields for its
' limits, premium figures and illustration calculations, and the controls for the life-assured
' section. SetLADetails copies the life-assured entries into the shared Common state only once,
' while Common.blnSetData is False, and then sets that flag. Validate_LA checks those entries in a
' fixed order and stops at the first one that fails, showing it in a message box. Key handlers
' pass each typed character to Common.onlynumber, and the delete button hands control back to the
' owning form held in objFrmProduct.
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft.Office.Interop
Partial Public Class CashBak
    Inherits Product

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New runs first, then the field initializers below (such as the product code and tax
    ''' rates), then InitializeComponent, so every control exists before the constructor returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''Read Only Propeties
    Private strProductCode As String = "A01"
    ''' <summary>
    ''' Used as the caption of every validation message box, so changing it changes what the user
    ''' sees in Validate_LA.
    ''' </summary>
    Private StrProductName As String = "Cashbak"


    ''Read/write Properties
    Public objFrmProduct As Object
    ''' <summary>
    ''' Stored as a Boolean but exposed through the Object-typed ShowDeleteButton property.
    ''' </summary>
    Private blnShowDeleteButton As Boolean

    '' variables to save the EBI values
    Private objParameterToRead As EBIParameters
    Private iAge As Integer
    Private iTerm As Integer
    Private iPType As Integer


    ''Variables used to set the limits for all text fields

    Private i15MaxAge As Integer
    ''' <summary>
    ''' The limits come in min/max pairs for the 15 and 20 variants, while term, vesting age and
    ''' ceasing age have a single bound set each.
    ''' </summary>
    Private i15MinAge As Integer
    Private i20MaxAge As Integer
    Private i20MinAge As Integer
    Private i15MaxSA As Integer
    Private i15MinSA As Integer
    Private i20MaxSA As Integer
    Private i20MinSA As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iInterest_Rate As Double
    Private iCeasingAge As Integer
    Private dStaffDiscount15 As Double
    Private dStaffDiscount20 As Double

    ''for calcution of premium amount
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private LoadComplete As Boolean
    Private dBasePremium As Double
    Private dIncomeBenefit As Double
    Private dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dVolume_Discount As Double
    Private dModal_Adjust_Factor As Double
    Private dADBR_PremAmt As Double
    Private dABR_PremAmt As Double
    Private dCIBR_PremAmt As Double
    Private dBase_PremAmt As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dMinAP As Integer
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double

#End Region


#Region "var"
    ''' <summary>
    ''' Its SQL array upper bounds give 2, 5 and 4 slots, because VB array declarations give the
    ''' last index, not the count.
    ''' </summary>
    Dim objDB As New DBSQL
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    ''Variables needed for saving and loading the data
    ''Common variables
    Dim sName_CB As String
    Dim sProductCode As String
    Dim iIterations_CB As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_CB As Integer
    Dim iTerm_CB As Integer
    Dim iPPT_CB As Integer
    Dim iGender_CB As Integer

    ''Variables needed to calculate the values for CashBak
    Dim i As Integer
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Declared with upper bounds 4 and 1, which makes a 5-by-2 table.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dAccumGA_prv As Double
    Dim dDeathBenefit_CB As Double
    Dim dDeathBenefit_CB6 As Double
    Dim dInitialDeathBenefit_CB As Double
    Dim dPremiumAmount_CB As Double
    Dim dIBRAmount_CB As Double
    Dim dADBRAmount_CB As Double
    Dim dABRAmount_CB As Double
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_CB As Double
    Dim dMaxPercent_CB As Double
    Dim dBalPercent_CB As Double
    Dim dProPercent_CB As Double
    Dim dPrePercent_CB As Double
    Dim dCIRSA_CB As Double
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
    Dim bIsLifeTime_CB As Boolean
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAccumGuarantAdd6 As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualGuarantAdd6 As Double
    Dim dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dAnnualPremium As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualABRAmt As Double
    Dim dAnnualCIBRAmt As Double
    Dim bADBR_CB As Boolean
    Dim bABR_CB As Boolean
    Dim bWOP_CB As Boolean
    Dim bIBR_CB As Boolean
    Dim dADBRSA_CB As Double
    Dim dIBRSA_CB As Double
    Dim dABRSA_CB As Double
    Dim dWOPRSA_CB As Double
    Dim dPOWSA_CB As Double
    ''' <summary>
    ''' Left undimensioned here, so these arrays must be ReDim'd before any element is used.
    ''' </summary>
    Dim dEBIof10_CB(,) As Double
    Dim dTempEBI_CB(,) As Double
    Dim oParamForEBI_CB As Object
    Dim oCB As Object
    Dim dIRREBI10_CB() As Double
    Dim dIRREBI6_CB() As Double
    Public bComplete As Boolean

    ''Calculation Variable
    Dim sGender_CB As String
    Dim dTotalTopup As Double
    Dim dTotalFirstPremium As Double
    Dim dPremInst As Double
    Dim EBIAnnualPremium As Double
    Dim strSalesChannel As String
#End Region
    ''' <summary>
    ''' Equals the service tax rate plus cess charged on that tax: 0.03 + 0.03 × 0.03 = 0.0309,
    ''' which is the same as 0.03 × 1.03.
    ''' </summary>
    Dim dblServiceTaxRate As Double = 0.0309
    Dim dblSTRate As Double = 0.03
    Dim dblCessRate As Double = 0.03

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Releases the designer container only on an explicit dispose (disposing True), then always
    ''' lets the base form release its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageTerm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured4 As System.Windows.Forms.TextBox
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

    ''' <summary>
    ''' Get returns the stored Boolean boxed as Object, and Set converts any value with CBool, so a
    ''' value CBool cannot convert throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

    Public Sub SetLADetails()
        ' The flag makes this a one-time copy: later calls leave the Common values untouched for
        ' as long as blnSetData stays True.
        If Not Common.blnSetData Then
            Common.strApplicationNumber = CStr(AppNo)
            ' Stores the selected indexes, not the item text, so an unselected combo stores -1.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(IsSignedBI)
            Common.strMICRCode = CStr(MicrCode)
            Common.strPINCode = CStr(PinCode)
            Common.blnHTWT = CBool(IsHtWtSubmitted)
            Common.blnNominee = CBool(IsNomPropAppointee)
            ' Set last, so the guard only closes after every value has been copied.
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The call is late-bound because objFrmProduct is typed Object. The owner must expose
        ' SetControlsAfterDeleteButton at run time, and it receives this form's Name to identify
        ' which product is being removed.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every text change, keeping the report copy of the application number in step
        ' with each keystroke before the section change is signalled.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    ''' <summary>
    ''' Also handles txtLAApplicationNo.KeyPress, so that box's key events reach two handlers that
    ''' both set e.Handled from the same onlynumber result.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    ''' <summary>
    ''' Checks run top to bottom and only the first failure is reported. For example, an application
    ''' number of "1234567" (7 characters) stops here, and the MICR, PIN and proof checks are not
    ''' reached.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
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
        End If
        ' Returns True only when none of the branches above matched.
        Return blnValid
    End Function
End Class
