' Holds the data entry panel for one insurance product built on LAProducts.Product. As fields, it
' keeps the product identity, eligibility and charge limits, fund names and the working state for
' benefit-illustration calculations. The shown methods cover the life-assured section.
' SetLADetails copies the entered values once into shared Common fields. Validate_LA checks the
' same inputs in a fixed order and stops at the first failure. Key-press, delete and
' application-number handlers pass work to Common.onlynumber, the owning form and
' ChangeInLASection. The constructor builds the controls through InitializeComponent, and Dispose
' releases the components container.
Imports System.Data.SqlClient
Imports System.Math
Imports System.String
Partial Public Class EliteWealthII
    Inherits LAProducts.Product

    Dim strProductCode As String = "UA3"
    ''' <summary>
    ''' StrProductName is the caption of every message box that Validate_LA shows.
    ''' </summary>
    Dim StrProductName As String = "Elite Wealth II"
    ''' <summary>
    ''' Field initializers run in declaration order, so this evaluates to "UA3FP1" only while
    ''' strProductCode stays declared above it.
    ''' </summary>
    Dim strSubName As String = strProductCode & "FP1"
    Dim afterLoad As Int16
    Dim saMult As Integer
    ''' <summary>
    ''' Because this is typed Object, calls made through it such as SetControlsAfterDeleteButton are
    ''' bound at run time. A wrong method name surfaces only when the call executes.
    ''' </summary>
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Private frmtopup_PINSUP As frmTopUpNew

    Dim intMaxAge As Int32
    Dim intMinAge As Int32
    Dim intMinAge5 As Int32
    Dim intMinTerm As Int32
    Dim intMaxTerm As Int32
    Dim intMaxTerm2 As Int32
    Dim intMinAgeAtMaturity As Int32
    Dim intMaxAgeAtMaturity As Int32
    Dim intMinAnnualPremium As Int32
    Dim intMaxAnnualPremium As Int32
    Dim intMinSA As Double
    Dim intMaxSA As Double
    Dim EL_PremiumAlocationCharge As Double
    Dim El_PolicyAdminChargeOnePay As Double
    Dim El_PolicyAdminChargeFivePay As Double
    Dim EL_ReturnGaranteeCharge As Double
    Dim EL_MonyMarketFundChages As Double
    Dim objDB As New DBSQL
    ''' <summary>
    ''' A VB bound is the upper index, so this array has two slots (0 and 1), strInsertDataSQL has
    ''' five and strDeleteExitingData has four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim sName_P As String
    Dim sProductCode As String


    Public str As String
    Public str1 As String

#Region "Calculate Div"
    Dim iIterations_PINSUP As Int16
    Dim iage_PINSUP As Int16
    Dim iGender_PINSUP As Int16
    Dim iTerm_PINSUP As Int16
    ''' <summary>
    ''' With no As clause this field is typed Object, unlike its Int16 neighbours, and Ebi_LG below
    ''' is the same.
    ''' </summary>
    Dim iTermStart_PINSUP
    Dim iTermEnd_PINSUP As Int16
    Dim sgender As String
    Dim dDeathBenefit_PINSUP As Double
    Dim dPremiumAmount_PINSUP As Double

    Dim dInitialDeathBenefit_PINSUP As Double
    Dim dInitialPremiumAmount_PINSUP As Double

    Dim Ebi_LG

    ''' <summary>
    ''' Declared without bounds, this array is Nothing until it is sized with ReDim, as are the
    ''' two-dimensional EBI arrays further down.
    ''' </summary>
    Dim dIRR() As Double
    Dim dYield(1) As Double
    Dim iAutomaticCoverC1_PINSUP As Int16
    Dim iAutomaticCoverC2_PINSUP As Int16
    Dim bPINifeTime_PINSUP As Boolean


    Dim dEBIof10_PINSUP(,) As Double
    Dim dIRREBI10_PINSUP(,) As Double
    Dim dIRREBI6_PINSUP(,) As Double
    Dim dTempEBI_PINSUP(,) As Double


    Dim dTotalAdditionCredits_PINSUP As Double
    Dim dTotalPremiumAndTopup_PINSUP As Double
    Dim dTotalChargesForSumm_PINSUP As Double
    Dim dIRRForEBI10_PINSUP As Double
    Dim dIRRForEBI6_PINSUP As Double

    Dim dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    ''' <summary>
    ''' This public array has two elements, indices 0 and 1.
    ''' </summary>
    Public dEstimatedFundValue_PINSUP(1) As Double

    Dim EbiInput As New TradInputParameter
    Dim Output() As EBIOutputParameters
#End Region

    'INsert the MultiplyingFactor
    Public dSumAssuredMultiple As Double = 0
    ''' <summary>
    ''' Starts at 0, and nothing in the shown code assigns it.
    ''' </summary>
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0
    Dim LoadComplete As Boolean

    'New Variables Defined For Fund Options:'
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

    Dim intMinRiderEntryAge As Double
    Dim intMaxRiderEntryAge As Double
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim intRiderExitAge As Double

    Dim components As System.ComponentModel.IContainer

    Friend WithEvents GPILN As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents btntopup As System.Windows.Forms.Button
    Friend WithEvents txtFRDRiderNSAGE As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderST As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSAPerc As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents cmbRider As System.Windows.Forms.ComboBox
    Friend WithEvents lblRider As System.Windows.Forms.Label
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents txtMaximiserV As System.Windows.Forms.TextBox
    Friend WithEvents chkIncomeRider As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccidentrider As System.Windows.Forms.CheckBox
    Friend WithEvents txtIncomeriderTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSArider As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxiV As System.Windows.Forms.Label
    Friend WithEvents lblFndAll As System.Windows.Forms.Label
    Public NotifyPropertyChange As UCPropertyChangeDelegate

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The property has no declared type, so it is Object. The setter converts the value into the
    ''' Boolean field, and a value that cannot convert raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Runs only while Common.blnSetData is not True, and sets it True at the end. Once a call has
    ''' copied the values, later calls leave Common untouched until the flag is cleared.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData <> True Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' IIf yields 0 for an empty TotalFPD, so an empty entry stores 0.0 and "2500" stores
            ' 2500.0. Text that is not numeric makes Double.Parse throw FormatException.
            Common.dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this panel's Name so the owning form can tell which product panel asked to be
        ' deleted.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every keystroke, so the report number tracks the text box before
        ' ChangeInLASection reacts to the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Starts as True, and each check is reached only if every earlier one passed. The user
    ''' therefore sees one message per call, for the first problem in this order. For example,
    ''' "1234567" fails the length rule before any PIN code check runs.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
    ''' One handler serves four text boxes. The key's character code goes to Common.onlynumber, and
    ''' its result becomes e.Handled, which, when True, stops the key from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim AscKey As Integer
        AscKey = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(AscKey)
    End Sub

    Sub New()
        ' The base constructor runs first, and InitializeComponent then creates the WithEvents
        ' controls before any of the handlers above can fire.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose (disposing True), while
        ' the base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
