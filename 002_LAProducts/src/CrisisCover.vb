' Holds the life-assured section of the Crisis Cover product, a partial class derived from Product
' and disposed as a UserControl. Its fields hold age, sum-assured and term limits, premium and tax
' results, and SQL text arrays. The user-facing path runs through key filtering on the numeric
' text boxes and the ordered checks in Validate_LA. SetLADetails then copies the entered values
' into shared fields once, guarded by blnSetData. Edits to the application number keep the report
' number current and trigger ChangeInLASection, and the delete button hands control back to the
' hosting form object.
Imports LAProducts.DBCar
Imports System.Collections.Generic
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LAProducts.CrisisCover

Partial Public Class CrisisCover
    Inherits Product

#Region " Declarations"

    'Product Code
    Private ReadOnly strProductCode As String = "T16"


    'Product Name For Message Box caption
    Private ReadOnly StrProductName As String = "Crisis Cover"

    ''' <summary>
    ''' Typed as Object, so the SetControlsAfterDeleteButton call below is late-bound and resolved
    ''' at run time; that compiles only with Option Strict off.
    ''' </summary>
    Public objFrmProduct As Object
    Private Blnshowdeletebutton As Boolean

    ''' <summary>
    ''' With no As clause the property is Object, so a value that cannot convert to Boolean fails at
    ''' run time when the setter assigns it.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return Blnshowdeletebutton
        End Get
        Set(ByVal Value)
            Blnshowdeletebutton = Value
        End Set
    End Property

    Dim objParameterToRead As EBIParameters

    'Rate Variables and UI Limits
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMinSA As Integer
    Dim iMaxSA As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMaxMaturityAge As Integer

    'Declare variables to read client data
    Dim LoadComplete As Boolean
    Dim iAge As Integer
    Dim iTerm As Integer

    'Output variables
    Dim dBasePremium As Double
    Dim dBase_PremAmt As Double
    Dim isdf As Double
    Dim dMortPrem As Double
    Dim dMortST As Double
    Dim dMortEC As Double
    Dim dMortTot As Double
    Dim dMorbPrem As Double
    Dim dMorbST As Double
    Dim dMorbEC As Double
    Dim dMorbTot As Double
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dTotalFirstPremium As Double
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Dim objDB As New DBSQL
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds two strings, indices 0 and 1.
    ''' </summary>
    Dim sarrdbsql(1) As String

    ''' <summary>
    ''' Five slots, indices 0 to 4; the delete array below has four, indices 0 to 3.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim dNSAPChargesMor As Double
    Dim dNSAPChargesMorb As Double

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPCriC As System.Windows.Forms.GroupBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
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
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIntrestAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtSTEduCessArear As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArear As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEduCess3 As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPremium3 As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess2 As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPremium2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess1 As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPremium1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNSAP2 As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' InitializeComponent must run first, since every WithEvents control above stays Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True); the base
        ' Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Copies the on-screen values only while blnSetData is False, so repeated calls are no-ops
    ''' until that flag is set back to False.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            ' The proof, height/weight and nominee flags come from helper calls rather than the
            ' check boxes directly.
            blnEBIProof = IsSignedBI()
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted()
            blnNominee = IsNomPropAppointee()
            ' IIf evaluates both branches and returns Object; an empty TotalFPD yields 0, which
            ' converts to "0" and parses to 0.0, while "2500" parses to 2500.0. Text that is not a
            ' valid number throws here.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            ' Set last, so if the parse above throws the flag stays False and the next call copies
            ' everything again.
            blnSetData = True
        End If
    End Sub
#End Region

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's Name to the late-bound call on the hosting form object.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#Region "Validations"
    ''' <summary>
    ''' The ElseIf chain stops at the first failing check, so the user sees one message per attempt.
    ''' The result is True only when every check passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnInputOK As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnInputOK = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnInputOK = False
        ElseIf (MicrCode.Trim <> "") And ((MicrCode.StartsWith("0")) Or (MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnInputOK = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnInputOK = False
        ElseIf (PinCode.StartsWith("0")) Or (PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnInputOK = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnInputOK = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnInputOK = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnInputOK = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnInputOK = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnInputOK = False
        End If
        Return blnInputOK
    End Function
#End Region

#Region "Get Application Number"
    ''' <summary>
    ''' One handler serves the application number, pin code, MICR code and collected premium boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim intkeychar As Integer
        ' Asc gives the character code of the pressed key.
        intkeychar = Asc(e.KeyChar)
        ' Setting Handled to True discards the keystroke, so the result of onlynumber decides
        ' which keys reach these four boxes.
        e.Handled = onlynumber(intkeychar)
    End Sub
#End Region   'To check that no special characters including space are entered in the  Application Number,PinCode & MICR Code fields

#Region "Auto Save implementation"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every text change and before the TabIndex test, so the report's application
        ' number follows the box even when ChangeInLASection is not called.
        strApplicationNumber_ForPQSReport = AppNo
        ' ChangeInLASection fires only when this control's TabIndex is 1.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region
End Class
