' Defines the Elite Life II product panel, a Windows Forms partial class built on
' LAProducts.Product that gathers the life-assured application details. Four text boxes share one
' KeyPress filter that defers to onlynumber. Each edit of the application number is copied to the
' report field and passed to ChangeInLASection. Validate_LA applies its rules in a fixed order and
' stops at the first failure, and SetLADetails copies the form's values into inherited fields once
' per blnSetData cycle. The delete button passes the panel's Name to the late-bound host held in
' objFrmProduct.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared

Partial Public Class EliteLifeII
    Inherits LAProducts.Product

#Region " Declaration "
    Private strProductCode As String = "UA1"
    Private StrProductName As String = "Elite Life II"
    ''' <summary>
    ''' Instance field initializers run in declaration order, so strProductCode is already set here
    ''' and this yields "UA1FP1"; moving this line above strProductCode would leave it as just
    ''' "FP1".
    ''' </summary>
    Private strSubName As String = strProductCode & "FP1"
    Private afterLoad As Short
    Private saMult As Integer
    ''' <summary>
    ''' Typed as Object, so calls on it such as SetControlsAfterDeleteButton bind at run time, and a
    ''' host lacking that method raises MissingMemberException only when the button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array sizes give the upper bound, so this has 2 slots (0 to 1), strInsertDataSQL has 5
    ''' and strDeleteExitingData has 4.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_P As String
    Dim sProductCode As String
    ' PX111 starts
    Private frmtopup_PINSUP As frmTopUpNew
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinAge5 As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMaxTerm2 As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private intMinAnnualPremium As Integer
    Private intMaxAnnualPremium As Integer
    ''' <summary>
    ''' Unlike the integer age, term and premium limits above, the sum-assured bounds are Doubles.
    ''' </summary>
    Private intMinSA As Double
    Private intMaxSA As Double
    Private intMaxAgeAtEntry As Integer
    Private EL_PremiumAlocationCharge As Double
    Private El_PolicyAdminChargeOnePay As Double
    Private El_PolicyAdminChargeFivePay As Double
    Private EL_ReturnGaranteeCharge As Double
    Private EL_MonyMarketFundChages As Double
    Public str As String
    Public str1 As String
    Private iIterations_PINSUP As Short
    Private iage_PINSUP As Short
    Private iGender_PINSUP As Short
    Private iTerm_PINSUP As Short
    ''' <summary>
    ''' Declared without As, so this field and Ebi_LG are typed Object.
    ''' </summary>
    Private iTermStart_PINSUP
    Private iTermEnd_PINSUP As Short
    Private sgender As String
    Private dDeathBenefit_PINSUP As Double
    Private dPremiumAmount_PINSUP As Double
    Private dInitialDeathBenefit_PINSUP As Double
    Private dInitialPremiumAmount_PINSUP As Double
    Private Ebi_LG
    Private dIRR() As Double
    ''' <summary>
    ''' Two elements, indexes 0 and 1, as with dEstimatedFundValue_PINSUP below.
    ''' </summary>
    Private dYield(1) As Double
    Private iAutomaticCoverC1_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short
    Private bPINifeTime_PINSUP As Boolean
    Private dEBIof10_PINSUP(,) As Double
    Private dIRREBI10_PINSUP(,) As Double
    Private dIRREBI6_PINSUP(,) As Double
    Private dTempEBI_PINSUP(,) As Double
    Private dTotalAdditionCredits_PINSUP As Double
    Private dTotalPremiumAndTopup_PINSUP As Double
    Private dTotalChargesForSumm_PINSUP As Double
    Private dIRRForEBI10_PINSUP As Double
    Private dIRRForEBI6_PINSUP As Double
    Private dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    Public dEstimatedFundValue_PINSUP(1) As Double
    Private EbiInput As New TradInputParameter
    Private Output() As EBIOutputParameters
    ' PX111 ends

    Public dSumAssuredMultiple As Double = 0

    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0

    ''' <summary>
    ''' Exposed as Object, but the setter stores into a Boolean field, so the assigned value is
    ''' converted at run time and one that cannot become a Boolean throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    Public Sub SetLADetails()
        ' The copy happens only while blnSetData is False and then sets it True, so repeated calls
        ' keep the first snapshot until blnSetData is cleared again.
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
            ' IIf turns an empty TotalFPD into 0, which is parsed as 0.0; "1500" becomes 1500.0,
            ' and non-numeric text makes Double.Parse throw FormatException.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this panel's Name so the host can identify which product panel is being removed.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region

#Region " Form Load "
    Private LoadComplete As Boolean
#End Region

#Region " Fund Variables Starts "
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

    Dim Fund1_2 As String
    Dim Fund2_2 As String
    Dim Fund3_2 As String
    Dim Fund4_2 As String
    Dim Fund5_2 As String
    Dim Fund6_2 As String
    Dim Fund7_2 As String
    Dim Fund8_2 As String
#End Region

#Region " Rider Variables Starts "
    Private intMinRiderEntryAge As Double
    Private intMaxRiderEntryAge As Double
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intRiderExitAge As Double
#End Region

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim temp As Integer
        temp = Asc(e.KeyChar)
        ' Asc gives the character code, for example 53 for "5"; whatever onlynumber returns
        ' becomes Handled, and True makes the text box discard that keystroke.
        e.Handled = onlynumber(temp)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every change, so the report copy of the application number always tracks the box
        ' before ChangeInLASection is called.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()

    End Sub

#Region ""

    Public Overrides Function Validate_LA() As Boolean
        ' Starts True and each ElseIf can clear it, so only the first failing rule shows a message
        ' and the user fixes one field at a time.
        Validate_LA = True
        If (AppNo = "") Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False

        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then

            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf (PinCode = "") Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf (TotalFPD = "") Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbRider.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Rider ", StrProductName)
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

#End Region

    Sub New()
        ' The base Product constructor runs before InitializeComponent creates this panel's
        ' controls.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing True), never from
        ' the finalizer path, and the base class is always disposed afterwards.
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
    ''' WithEvents lets handlers such as txtLA_KeyPress attach through Handles clauses; cmbRider and
    ''' cmbLAPayModeFPD are also required selections in Validate_LA.
    ''' </summary>
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderNSAGE As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderST As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblFRDMaxV As System.Windows.Forms.Label
    Friend WithEvents txtFRDMaxV As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents cmbRider As System.Windows.Forms.ComboBox
    Friend WithEvents chkIncomeRider As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccidentrider As System.Windows.Forms.CheckBox
    Friend WithEvents txtIncomeriderTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSArider As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFundAllocation As System.Windows.Forms.Label

    ''' <summary>
    ''' Public delegate field that stays Nothing until a caller assigns a handler.
    ''' </summary>
    Public NotifyPropertyChange As UCPropertyChangeDelegate

End Class
