' Collects and checks the life-assured details for the U80 product on a form that inherits
' Product: application number, MICR code, PIN code, first premium deposit and three proof
' selections. Validate_LA checks these inputs in a fixed order and stops at the first failure.
' SetLADetails then copies them once into inherited fields, guarded by blnSetData. A shared
' KeyPress handler passes each keystroke in the four numeric text boxes to Common.onlynumber.
' Editing the application number pushes it into the report field and calls ChangeInLASection.
Imports VB = Microsoft.VisualBasic

Imports Microsoft.Win32


Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class LifestageWealthII
    Inherits Product

    ''' <summary>
    ''' Product code and display name are fixed per instance; StrProductName is the caption of every
    ''' validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U80"
    Private ReadOnly StrProductName As String = "LifeStage WealthII"
    Public objFrmProduct As Object
    Dim frmtopup_LSWII As frmTopUpNew
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim EbiInput As EBIInputParameters
    Dim LoadComplete As Boolean

    Dim intMaxAge As Integer
    Dim intMinAge As Integer
    Dim intMinMaturityAge As Integer
    Dim intMaxMaturityAge As Integer
    Dim intMinTerm As Integer
    Dim intMaxTerm As Integer
    Dim intMinRiderEntryAge As Integer
    Dim intMaxRiderEntryAge As Integer
    Dim intRiderExitAge As Integer
    ''' <summary>
    ''' Although prefixed int, these sum-assured and premium limits are Doubles, so fractional
    ''' amounts are held without rounding.
    ''' </summary>
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim intMinSA As Double
    Dim intMaxSA As Double
    Dim intMinAP As Double
    Dim intMaxAP As Double

    ''' <summary>
    ''' Typed Object but backed by a Boolean. Setting it relies on implicit conversion, so a value
    ''' that cannot convert to Boolean raises InvalidCastException at the assignment.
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
        ' The copy runs only while blnSetData is False. Once it is set True, later calls leave the
        ' stored values as they are, so edits made after the first call are not picked up here.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' Proof choices are kept as combo indexes, not text, so -1 is stored if nothing is
            ' selected; Validate_LA rejects -1 for all three.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' IIf evaluates both arguments and returns Object. An empty deposit gives 0, which
            ' converts to "0" and parses to 0.0, while "2500" parses to 2500.0. Text that
            ' Double.Parse cannot read raises FormatException here.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If

    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number is refreshed before ChangeInLASection runs, so
        ' that call already sees the new value.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Returns True unless a check fails. Checks run top to bottom and only the first failure is
    ''' shown, so a user with several errors sees them one at a time.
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
    ''' when that returns True, e.Handled discards the keystroke so it never reaches the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim iKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(iKeyAscii)
    End Sub
    Dim sName_LSWII As String
    Dim sProductCode As String
    Dim sustainabilityval As Double
    Dim iIterations_LSWII As Short
    Dim iAge_LSWII As Short
    Dim iTerm_LSWII As Short
    Dim iPPT_LSWII As Short
    Dim iTermStart_LSWII As Short
    Dim iTermEnd_LSWII As Short
    Dim dBonus_LSWII As Double
    Dim dDeathBenefit_LSWII As Double
    Dim dInitialDeathBenefit_LSWII As Double
    Dim dPremiumAmount_LSWII As Double
    Dim dInitialPremiumAmount_LSWII As Double
    Dim dMaxPercent_LSWII As Double
    Dim dBalPercent_LSWII As Double
    Dim dProPercent_LSWII As Double
    Dim dPrePercent_LSWII As Double
    Dim dMultPercent_LFTS As Double
    Dim dRichPercent_LFTS As Double
    Dim dFBalPercent_LFTS As Double
    Dim bSKULifeTime_LSWII As Boolean
    Dim bADBR_LSWII As Boolean
    Dim bMSAR_LSWII As Boolean
    Dim bCIR_LSWII As Boolean
    Dim bIBR_LSWII As Boolean
    Dim bWOP_LSWII As Boolean
    Dim dADBRSA_LSWII As Double
    Dim dMSARSA_LSWII As Double
    Dim dCIRSA_LSWII As Double
    Dim dPP_LSWII As Double
    Dim dIBR_LSWII As Double
    ''' <summary>
    ''' Declared without bounds, these arrays stay Nothing until they are sized with ReDim.
    ''' </summary>
    Dim dEBIof10_LSWII(,) As Double
    Dim dTempEBI_LSWII(,) As Double
    Dim dIRR() As Double
    ''' <summary>
    ''' VB array bounds are upper indexes, so dYield holds two elements (0 and 1).
    ''' </summary>
    Dim dYield(1) As Double
    Dim oParamForEBI_LSWII As Object
    Dim oLFT As Object
    Dim bComplete As Boolean

    Dim dIncomeMortality As Double
    Dim dGrowthMortality As Double
    Dim dBalancedMortality As Double
    Dim dPreserverMortality As Double

    Dim dPreIncomeMortality As Double
    Dim dPreGrowthMortality As Double
    Dim dPreBalancedMortality As Double
    Dim dPrePreserverMortality As Double

    Dim dPro_withoutMortality As Double
    Dim dPre_withoutMortality As Double
    Dim dbal_withoutMortality As Double
    Dim dmax_withoutMortality As Double
    Dim dProPre_withoutMortality As Double
    Dim dPrePre_withoutMortality As Double
    Dim dbalPre_withoutMortality As Double
    Dim dmaxPre_withoutMortality As Double

    ''' <summary>
    ''' Each form instance creates its own DBSQL object when it is constructed.
    ''' </summary>
    Dim objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' Sized by upper bound: sarrdbsql holds 2 strings, strInsertDataSQL 5 and strDeleteExitingData
    ''' 4.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim YeildFundAtEnd As Double

    Dim Fund1 As String
    Dim Fund2 As String
    Dim Fund3 As String
    Dim Fund4 As String
    Dim Fund5 As String
    Dim Fund6 As String
    Dim Fund7 As String




    Dim dAnnuityValue_LSWII As Double
    Dim dAnnuEBI10_LSWII As Double
    Dim dAnnuEBI6_LSWII As Double
    Dim YieldForScene1 As Double
    Dim YieldForScene2 As Double
    Dim iRepricingYears_LSWII As Integer

    Dim strSQL(1) As String

    Private sAnnuOpt1_LSWII As String

    Dim dblADBRCharge As Double = 0.9 'Rider 1 Col 20 PI Rates Sheet of BI10.xls
    Dim dblMinRiderADBRSA As Double
    Dim dblMaxRiderADBRSA As Double
    Dim dblMinRiderCIRSA As Double
    Dim dblMaxRiderCIRSA As Double
    ''' <summary>
    ''' Rider validity starts True, so riders count as valid until something sets this flag to
    ''' False.
    ''' </summary>
    Dim bValidRiders As Boolean = True
    Dim YieldForScene3 As Double

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run before any control is touched, because the WithEvents fields
    ''' below are Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose, not during finalization. The
        ' base class is always called afterwards.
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
    ''' Declaring controls WithEvents is what lets the Handles clauses above attach to
    ''' txtLAApplicationNo and the other numeric boxes.
    ''' </summary>
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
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
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents GPSKNULRP As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Despite its cmb prefix this control is a TextBox, so code reading it uses Text rather than a
    ''' selected index.
    ''' </summary>
    Friend WithEvents cmbPODTermOfIllustration As System.Windows.Forms.TextBox
    Friend WithEvents btnWithDrawal As System.Windows.Forms.Button

    ''' <summary>
    ''' The fund-split text boxes declared here sit alongside the fund percentage fields declared
    ''' earlier in the class.
    ''' </summary>
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
    Friend WithEvents btntopup As System.Windows.Forms.Button
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
#End Region

End Class
