' A Windows Forms partial class derived from LAProducts.Product that collects life-assured
' application details for one product: application number, MICR code, PIN code, proof selections
' and the collected first premium deposit. Validate_LA checks those inputs in a fixed order and
' stops at the first failure, and txtLA_KeyPress filters keystrokes in the four numeric boxes.
' SetLADetails copies the values into inherited fields once, guarded by blnSetData. Button and
' text events pass work to objFrmProduct and ChangeInLASection.
Imports System.Data.SqlClient
Imports System.Math
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports LAProducts.Common
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports tortaza
Partial Public Class WealthBuilderII1
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' StrProductName is also the caption of every message box shown by Validate_LA.
    ''' </summary>
    Private strProductCode As String = "ULA5"
    Private StrProductName As String = "Wealth Builder II"
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

#End Region


    ''' <summary>
    ''' Typed Object, but the setter stores into a Boolean field, so the value is converted at run
    ''' time and one that cannot become a Boolean raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies only while blnSetData is False; once it is set, later calls leave the stored values
    ''' unchanged until the flag is cleared.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is stored as is, so an unselected combo is kept as -1.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' An empty TotalFPD becomes 0, otherwise the text is parsed, e.g. "1500" gives 1500.0;
            ' text that is not numeric makes Double.Parse throw before blnSetData is set.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True

        End If

    End Sub
  
    Private objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' VB array bounds are upper bounds, so sarrdbsql has two slots, strInsertDataSQL five and
    ''' strDeleteExitingData four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_WB, sProductCode As String
    Public str As String
    Public str1 As String
    Private iIterations_WB As Int16
    Private iage_WB As Int16
    Private iGender_WB As Int16, iTerm_WB As Int16, iTermStart_WB As Object, iTermEnd_WB As Int16
    Private sgender As String
    Private dDeathBenefit_WB, dPremiumAmount_WB As Double, dInitialDeathBenefit_WB, dInitialPremiumAmount_WB As Double
    Private Ebi_LG
    ''' <summary>
    ''' dIRR has no bounds and stays Nothing until it is ReDim'd, while dYield has indices 0 and 1.
    ''' </summary>
    Dim dIRR(), dYield(1) As Double
    Dim iAutomaticCoverC1_WB, iAutomaticCoverC2_WB As Int16
    Private bPINifeTime_WB As Boolean
    ''' <summary>
    ''' These two-dimensional arrays are Nothing until they are sized with ReDim.
    ''' </summary>
    Dim dEBIof10_WB(,), dIRREBI10_WB(,), dIRREBI6_WB(,), dTempEBI_WB(,) As Double
    Dim dTotalAdditionCredits_WB, dTotalPremiumAndTopup_WB, dTotalChargesForSumm_WB, dIRRForEBI10_WB, dIRRForEBI6_WB As Double
    Dim dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10, dYield6 As Double
    Public dEstimatedFundValue_WB(1) As Double
    Dim EbiInput As New TradInputParameter
    Dim Output() As EBIOutputParameters
    Public dSumAssuredMultiple As Double = 0
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0
    Dim intMinAge, intMaxAge, intMinTerm, intMaxTerm, intMaxTerm2, intMinAgeAtMaturity, intMaxAgeAtMaturity, intMinAnnualPremium As Integer
    Dim intMinSumAssured, intMaxSumAssured As Double, intMinAnnualPremium0To7, intMaxAnnualPremium As Integer
    Dim intMaxSA As Double
    Dim saMult As Integer
    Dim objParameterToRead As EBIParameters
    Private frmtopup_WB As frmTopUpNew
    Dim LoadComplete As Boolean
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Dim Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2, Fund8_2 As String
    Dim intMinRiderEntryAge As Double
    Dim intMaxRiderEntryAge As Double
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim intRiderExitAge As Double

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so it must run before any handler touches
    ''' them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on explicit disposal, but the base class is disposed
        ' on both paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required for Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gpilnIncomeRider As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' This is a late-bound call on an Object field, so the member is resolved at run time from
        ' the form's Name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        ' The report copy of the application number is refreshed on every keystroke, before
        ' ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Starts as True and falls through when every check passes; each failing check shows one
    ''' message and returns False. For example, a seven-character AppNo fails the length check with
    ''' the second message.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
        ElseIf cmbRider.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Rider ", StrProductName)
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
    ''' One handler serves four text boxes. Setting Handled to onlynumber's result discards the
    ''' character whenever that result is True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyAscii)
    End Sub
End Class
