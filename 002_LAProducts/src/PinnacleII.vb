' A product user control that collects a life-assured's application details for a derived product,
' validates them and copies them into inherited fields. Designer-built controls feed Validate_LA,
' which stops at the first failing rule and shows a message titled with the product name.
' SetLADetails copies the form values only once per blnSetData cycle. The delete button and
' application-number changes hand control to the owning form and to the change handler.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient

Partial Public Class PinnacleII
    Inherits LAProducts.Product
#Region " Private Variables "
    Private ReadOnly strProductCode As String = "U77"
    Private ReadOnly StrProductName As String = "Pinnacle II"

    Private LoadComplete As Boolean

    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer

    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double

    ''' <summary>
    ''' Typed as Object, so the delete handler calls it late-bound at run time, which Option Strict
    ''' Off allows; it must be assigned before Delete is clicked, or the call throws
    ''' NullReferenceException.
    ''' </summary>
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean

    ''''''''Variables related to EBI'''''''''''''''

    Private objParameterToRead As EBIParameters
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMaxAgeAtMaturity As Integer
    Private intMinAnnualPremium As Integer
    Private intMaxAnnualPremium As Integer
    'Variables related to DataBAse
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so these three arrays hold 2, 5 and 4 elements.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    'End

    Private sName_PINAII As String
    Private sProductCode As String
    Public str As String
    Public str1 As String
    Private iIterations_PINAII As Int16
    Private iage_PINAII As Int16
    Private iGender_PINAII As Int16
    Private iTerm_PINAII As Int16
    ''' <summary>
    ''' Declared with no type, so under Option Strict Off this is an Object, as Ebi_LG is.
    ''' </summary>
    Private iTermStart_PINAII
    Private iTermEnd_PINAII As Int16
    Private sgender As String
    Private dDeathBenefit_PINAII As Double

    Private dPremiumAmount_PINAII As Double
    Private dInitialDeathBenefit_PINAII As Double
    Private dInitialPremiumAmount_PINAII As Double
    Private Ebi_LG
    Private dIRR() As Double
    ''' <summary>
    ''' Upper bound 1 gives two slots, indexes 0 and 1, as with dEstimatedFundValue_PINAII.
    ''' </summary>
    Private dYield(1) As Double

    Private iAutomaticCoverC1_PINAII As Int16
    Private iAutomaticCoverC2_PINAII As Int16
    Private bPINifeTime_PINAII As Boolean


    Dim dEBIof10_PINAII(,) As Double
    Dim dIRREBI10_PINAII(,) As Double
    Dim dIRREBI6_PINAII(,) As Double
    Dim dTempEBI_PINAII(,) As Double
    Dim dTotalAdditionCredits_PINAII As Double
    Dim dTotalPremiumAndTopup_PINAII As Double
    Dim dTotalChargesForSumm_PINAII As Double
    Dim dIRRForEBI10_PINAII As Double
    Dim dIRRForEBI6_PINAII As Double
    Dim dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    Public dEstimatedFundValue_PINAII(1) As Double

    Private EbiInput As New EBIInputParameters
    Private Output() As EBIOutputParameters
    Public dSumAssuredMultiple As Double = 0


    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GPILN As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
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

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so it must run before any handler or
    ''' method touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; the base class is disposed
        ' in every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The property is untyped, so a value is converted to Boolean at run time on Set, and a value
    ''' that can't be converted throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    Public Sub SetLADetails()
        ' The copy runs only once until blnSetData is cleared; later edits on the form are not
        ' picked up in the meantime.
        If blnSetData = True Then Exit Sub
        strApplicationNumber = AppNo
        intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
        intIdentityProof = cmbLAIdentityProof.SelectedIndex
        intIncomeProof = cmbLAIncomeProof.SelectedIndex
        blnEBIProof = IsSignedBI
        strMICRCode = MicrCode
        strPINCode = PinCode
        blnHTWT = IsHtWtSubmitted
        blnNominee = IsNomPropAppointee
        ' A blank first-premium box becomes 0, and "1500" becomes 1500.0. IIf evaluates both
        ' branches, and non-numeric text makes Double.Parse throw FormatException.
        dblTotalFPD = Double.Parse(IIf(Equals(TotalFPD, String.Empty), 0, TotalFPD))
        blnSetData = True
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ''Here we used SetControlsAfterDeleteButton function.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The application number is mirrored for the report before the section-change routine
        ' runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Defaults to True, so reaching the end with no failed check passes validation.
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
    End Function

    ''' <summary>
    ''' One handler serves four text boxes: the key's character code goes to onlynumber, and a true
    ''' result marks the key handled, which stops that character from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = CBool(onlynumber(KeyAscii))
    End Sub
End Class
