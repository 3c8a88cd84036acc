' Partial Windows Forms class for one insurance product, built on Product, that gathers the LA
' section's entries, checks them and passes them on. SetLADetails copies the application number,
' the proof selections and the checkbox states into fields of the base class once, guarded by the
' blnSetData flag. Validate_LA checks the same inputs in a fixed order and stops at the first
' failure, showing a message box captioned with the product name. The event handlers send delete
' requests to the owning form, record the application number for the PQS report and filter
' keystrokes. The designer region creates the controls these members read.
Imports Microsoft.Office.Interop.Outlook
Imports System.io
Imports System.Data.Common
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class GuaranteedWealthProtector1
    Inherits Product
#Region "Variable Declararions"
    ''' <summary>
    ''' Fixed product code for this form, kept as a literal next to the display name.
    ''' </summary>
    Dim strProductCode As String = "U100"
    ''' <summary>
    ''' Used as the caption of every message box raised by Validate_LA, so changing it renames all
    ''' of those dialogs.
    ''' </summary>
    Dim StrProductName As String = "Guaranteed Wealth Protector"
    Dim strPrductsubname As String
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper indices, so (1) gives two slots, 0 and 1; strSQL below is sized
    ''' the same way.
    ''' </summary>
    Dim sarrdbsql(1) As String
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
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Dim dMinSA As Double
    Dim dMinAP As Double
    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    ''Formfor Complete or not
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
    ''' Declared with no As clause, so it is typed Object and any arithmetic on it is late-bound.
    ''' </summary>
    Dim dTotalFirstPremium
    'Added on 9/08/07
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    'End of addtion
    'Added these two variables for storing withservice tax and without service tax premium amounts
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    'Added total first premium with and without XRT
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double

    'variable declaration for Report Header
    Dim strrptHeader As String

    'variable declaration for Instance to be created for DBSQL.vb
    Dim objDB As New DBSQL

    'variable declaration for SQL
    Dim strSQL(1) As String

    'Variable Declaration to insert data in to the table
    Dim strInsertDataSQL(4) As String

    'variable declararion for the deletion of already existing data in the table tblProductvalues
    Dim strDeleteExitingData(3) As String

    'Added on 5/09/07 for Staff Discount
    Dim dStaffDiscount As Double
    Dim death_Benifit As Double

    'EBI Variables
    Dim iMinAnnualPremium As Double
    Dim PremiumFrequencyFactor As Integer
    Dim iRunOnce As Integer
    Dim iTryOnce As Integer

    ' variables declaration for Input Parameters of Report Scenario 2
    Dim sName_IP As String

    Dim sProductCode As String
    Dim sProductType As String
    Dim sBirthDate_IP As String
    Dim sPremFreq_IP As String
    Dim sWaiver_IP As String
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

    ' Variable declaration for the Report Scenario
    Dim dEstAccumB_Scen2 As Double

    ''' <summary>
    ''' Two-dimensional with bounds (4, 1), so it holds 5 × 2 = 10 Doubles, indexed (0..4, 0..1).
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
    Dim bADBR_IP As Boolean
    Dim bABR_IP As Boolean
    Dim bWOP_IP As Boolean
    Dim bIBR_IP As Boolean
    Dim dADBRSA_IP As Double
    Dim dIBRSA_IP As Double
    Dim dABRSA_IP As Double
    Dim dWOPRSA_IP As Double
    Dim dPOWSA_IP As Double
    ''' <summary>
    ''' Rank-two arrays declared without bounds stay Nothing until they are ReDim'd or assigned, so
    ''' indexing them first throws.
    ''' </summary>
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    ''' <summary>
    ''' Declared with no type, so it is an Object and member access on it is resolved at run time;
    ''' oLG below is the same.
    ''' </summary>
    Public oParamForEBI_IP
    Dim oLG
    Dim dIRREBI10_IP() As Double
    Dim dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Dim sGender_IP As String

    'Variable Declaration for EBI Inputs
    Dim EbiInput As EBIInputParameters

    'Variables added for PQS Form Genetation
    Dim sName_LSWII As String
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
#End Region

    ''' <summary>
    ''' Exposed as Object but stored in a Boolean, so the setter converts the assigned value to
    ''' Boolean and throws InvalidCastException for a value it cannot convert, for example a
    ''' non-boolean string.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    'Setting LA Details in LA Form
    '-----------------------------------------------------------------------
    Public Sub SetLADetails()
        ' After a successful copy the flag is True, so repeat calls return at once and keep the
        ' first captured values until something clears blnSetData.
        If blnSetData = True Then
            Exit Sub
        End If

        strApplicationNumber = AppNo
        ' SelectedIndex is stored as a position, with -1 meaning no selection; Validate_LA rejects
        ' -1 for all three of these combos.
        intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
        intIdentityProof = cmbLAIdentityProof.SelectedIndex
        intIncomeProof = cmbLAIncomeProof.SelectedIndex
        blnEBIProof = IsSignedBI
        strMICRCode = MicrCode
        strPINCode = PinCode
        blnHTWT = IsHtWtSubmitted
        blnNominee = IsNomPropAppointee
        ' The flag is set only after every assignment, so if one of the property reads above
        ' throws, the flag stays False and the next call tries the whole copy again.
        blnSetData = True
    End Sub
    '------------------------------------------------

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' objFrmProduct is typed Object, so this call is late-bound. The object must expose
        ' SetControlsAfterDeleteButton at run time, or the call fails with a missing-member error.
        ' The form's Name tells the owner which product form raised the delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Every failure path leaves through Exit Function without assigning the function's own
        ' return value, which defaults to False. Failures therefore return False whatever valLA
        ' holds.
        Dim valLA As Boolean = True
        ' The checks run in this order and only the first failing one is reported. The user fixes
        ' one problem per attempt, starting with the application number.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            valLA = False
            Exit Function
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            valLA = False
            Exit Function
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            valLA = False
            Exit Function
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            valLA = False
            Exit Function
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            valLA = False
            Exit Function
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            valLA = False
            Exit Function
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            valLA = False
            Exit Function
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            valLA = False
            Exit Function
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            valLA = False
            Exit Function
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            valLA = False
            Exit Function
        End If
        ' Reached only when no branch above fired, so valLA is still True.
        Return (valLA)
    End Function
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The application number is copied for the PQS report before ChangeInLASection runs, so
        ' that report sees the latest text.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAsc As Integer
        ' Asc gives the character code of the typed key. Setting Handled to True makes the TextBox
        ' discard the character, so whatever onlynumber returns for this code decides whether the
        ' key is accepted.
        KeyAsc = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAsc)
    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates every control declared below. Code that reads those controls,
    ''' such as Validate_LA and SetLADetails, works only after this constructor has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, not finalization. Only then are the
        ' designer components released, and the base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-created control fields. WithEvents lets their events be bound with Handles clauses;
    ''' they stay Nothing until InitializeComponent runs.
    ''' </summary>
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents txtAssuredBenefit As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPremiumPaymentOption As System.Windows.Forms.TextBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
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
    Friend WithEvents cmbSumAssuredMultiple As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLifeCover As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPPTerm As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbPremPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    ''' <summary>
    ''' These three proof combos supply the SelectedIndex values that SetLADetails stores and that
    ''' Validate_LA requires to be other than -1.
    ''' </summary>
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    ''' <summary>
    ''' Validate_LA checks this combo for a selection, but SetLADetails does not copy its index.
    ''' </summary>
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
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
    ''' <summary>
    ''' ErrorProvider can mark a control with an error icon and tooltip; the validation shown here
    ''' reports through message boxes instead.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtSA As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

#End Region

End Class
