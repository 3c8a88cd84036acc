' Handles the LA section of a product user control. Validate_LA checks the application number,
' MICR code, PIN code, first premium deposit and four combo selections in a fixed order, and shows
' a message only for the first failure. SetLADetails copies the same inputs into shared Common
' fields, but only while Common.blnSetData is False. It then sets that flag, so repeat calls
' change nothing until the flag is cleared. Key presses on four text boxes go through
' Common.onlynumber, and delete clicks and application-number edits are forwarded to the hosting
' form or to ChangeInLASection.
#Region "Namespaces"
Imports itextsharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports System.DateTime
#End Region

Partial Public Class HealthSaver
    Inherits LAProducts.Product

#Region " Variables "
    Private ReadOnly strProductCode As String = "U56"
    Private StrProductName As String = "Health Saver"
    Dim EbiInput As EBIInputParameters

    ''' <summary>
    ''' Late-bound host form: btnDelete_Click calls SetControlsAfterDeleteButton on it, so it must
    ''' be assigned to an object exposing that method before the delete button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Private objDB As New DBSQL()
    ''' <summary>
    ''' VB array bounds are upper indexes, so these hold 2, 5 and 4 elements respectively.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private blnLoadDateFirstTime As Boolean

    Private dPrimaryLifeBasePremium As Double
    Private dSpouseBasePremium As Double
    Private dChildBasePremium As Double
    Private dNSAPCharges As Double
    Private iFPDFactor As Integer
    Private strSpouseSelected As String
    Private iChildCount As Integer
    Private strSpouseName As String
    Private strChild1Name As String
    Private strChild2Name As String
    Private strChild3Name As String
    Private strSpouseGender As String
    Private strChild1Gender As String
    Private strChild2Gender As String
    Private strChild3Gender As String
    Private dtSpouseDOB As DateTime
    Private dtChild1DOB As DateTime
    Private dtChild2DOB As DateTime
    Private dtChild3DOB As DateTime
    Private intSpouseAge As Integer
    Private intChild1Age As Integer
    Private intChild2Age As Integer
    Private intChild3Age As Integer
    Private bchkSpouse As Boolean
    Private bchkChild1 As Boolean
    Private bchkChild2 As Boolean
    Private bchkChild3 As Boolean


    ''' <summary>
    ''' Applicant age limits for this product, 25 and 55.
    ''' </summary>
    Private Const intMinApplicantAge As Integer = 25
    Private Const intMaxApplicantAge As Integer = 55
    Private intSustainableYears6 As Integer
    Private intSustainableYears10 As Integer

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Exposed as Object but stored as Boolean: the setter converts with CBool, so values like
    ''' "True" or 1 become True, and a value CBool cannot convert throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    Public Sub SetLADetails()
        ' One-shot copy: once blnSetData is True, later calls leave Common untouched even if the
        ' controls changed.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex

            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' IIf evaluates both branches and yields Object, so an empty TotalFPD gives 0 and
            ' "2500" gives 2500.0; other non-numeric text would make Double.Parse throw.
            Common.dblTotalFPD = Double.Parse(IIf(Equals(TotalFPD, String.Empty), 0, TotalFPD))

            ' Set only after every field is copied, so a thrown parse leaves the flag False and
            ' the copy can be retried.
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' Passes this control's Name so the host can tell which product's delete button was
        ' pressed.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub


#Region "Validation"
    Public Overrides Function Validate_LA() As Boolean
        Dim Success As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Success = False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Success = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Success = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Success = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Success = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Success = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Success = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Success = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Success = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Success = False
        End If
        Return Success
    End Function

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim iKeyValue As Integer
        ' The character code decides acceptance: when onlynumber returns True, Handled suppresses
        ' the key so it never reaches the text box.
        iKeyValue = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(iKeyValue)
    End Sub
#End Region

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        ' The report copy is refreshed on every edit, before the tab-index check.
        strApplicationNumber_ForPQSReport = AppNo
        ' The LA-section refresh runs only when this control's TabIndex is 1.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If

    End Sub

End Class
