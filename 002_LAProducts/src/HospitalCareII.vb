' A product screen for the Hospital Care II plan, built as a partial control on top of Product. It
' keeps age, term, premium, tax and family-member values as fields, together with the controls of
' its LA section. Validate_LA checks the LA section entries in a fixed order and stops at the
' first failure with a message. SetLADetails then copies the same entries into inherited fields
' only once, guarded by blnSetData. Key and text handlers limit the LA text boxes to numeric keys
' and keep the report application number current. The delete button hands control back to the
' hosting form through objFrmProduct.
Imports LAProducts.Common
Imports Microsoft.VisualBasic.DateAndTime
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Microsoft.Office.Interop

Partial Public Class HospitalCareII
    Inherits Product
    Private ReadOnly strProductCode As String = "T22"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Private StrProductName As String = "Hospital Care II"

    ''' <summary>
    ''' Late-bound host form. btnDelete_Click calls SetControlsAfterDeleteButton on it, so it must
    ''' be assigned an object exposing that method before the delete button can be used, or the
    ''' click fails at run time.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinChildAge As Integer
    Private iMaxChildAge As Integer
    Private iMinApplicantAgeFamilyFloater As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinNoOfUnitsCoverage As Integer
    Private iMaxNoOfUnitsCoverage As Integer
    Private iMinPrem As Integer
    Private iBPSA As Integer
    Private iMinMonthlyPrem As Integer
    Private iMinHalfYearlyPrem As Integer
    Private dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dVolume_Discount As Double
    Private dModal_Adjust_Factor As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private dBasePremium As Double
    Private dADHBBasePremium As Double
    Private dBase_PremAmt As Double
    Private dblDiscountFactor As Double
    Private blnInstitutionalSales As Boolean
    Private LoadComplete As Boolean
    Private dFinalPremium As Double
    Private dFinalADHBPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    ''' <summary>
    ''' Each instance of this control creates its own DBSQL object.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array declarations give the upper bound, so these three arrays hold 2, 5 and 4 SQL
    ''' strings respectively.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private blnLoadDateFirstTime As Boolean
    Private dPrimaryLifeBasePremium As Double
    Private dSpouseBasePremium As Double
    Private dChildBasePremium As Double
    Private dADHBPrimaryPremium As Double
    Private dADHBChildPremium As Double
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
    Private dtSpouseDOB As Date
    Private dtChild1DOB As Date
    Private dtChild2DOB As Date
    Private dtChild3DOB As Date
    Private intSpouseAge As Integer
    Private intChild1Age As Integer
    Private intChild2Age As Integer
    Private intChild3Age As Integer
    Private bchkSpouse As Boolean
    Private bchkChild1 As Boolean
    Private bchkChild2 As Boolean
    Private bchkChild3 As Boolean
    Private strPlan As String
    Private strADHB As String
    Private dTotalModalPremium As Double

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
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents lblSpouse As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblPDDOB As System.Windows.Forms.Label
    Friend WithEvents chkSpouse As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSpouseGender As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtSpouseCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents lblPDGender As System.Windows.Forms.Label
    Friend WithEvents lblPDCurrentAge As System.Windows.Forms.Label
    Friend WithEvents cmbChild1Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild1Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild1Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild1CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents lblChild1 As System.Windows.Forms.Label
    Friend WithEvents chkChild1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbChild2Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild2Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild2Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild2CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbChild2Gender As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkChild2 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbChild3Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild3Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild3Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild3CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbChild3Gender As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkChild3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSelf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTaxEduCess As System.Windows.Forms.Label
    Friend WithEvents lblFinalPremium As System.Windows.Forms.Label
    Friend WithEvents lblTotalFirstPre As System.Windows.Forms.Label
    Friend WithEvents txtTotalFirstPre As System.Windows.Forms.TextBox
    Friend WithEvents txtST As System.Windows.Forms.TextBox
    Friend WithEvents txtFinalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPremiumCAlculation As System.Windows.Forms.Label
    Friend WithEvents txtSpouse As System.Windows.Forms.TextBox
    Friend WithEvents txtChild1 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild2 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSelf As System.Windows.Forms.TextBox
    Friend WithEvents cmbSelfGender As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtSelfCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents lblChild1Month As System.Windows.Forms.Label
    Friend WithEvents lblChild2Month As System.Windows.Forms.Label
    Friend WithEvents lblChild3Month As System.Windows.Forms.Label
    Friend WithEvents cmbChild1Gender As System.Windows.Forms.ComboBox
    Friend WithEvents GPMA As System.Windows.Forms.GroupBox
    Friend WithEvents txtNSAP As System.Windows.Forms.TextBox
    Friend WithEvents lblNSAP As System.Windows.Forms.Label
    Friend WithEvents lblADHB As System.Windows.Forms.Label
    Friend WithEvents lblPlan As System.Windows.Forms.Label
    Friend WithEvents lblTotalModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblTotalYearlyPremium As System.Windows.Forms.Label
    Friend WithEvents txtTotalModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalYearlyPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODADHBOption As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPlan As System.Windows.Forms.ComboBox
    Friend WithEvents txtADHBPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblADHBPremium As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPODInstitutionalSales As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Typed as Object so callers can pass any value. The setter converts it with CBool, so True,
    ''' False or a number works, and a value CBool cannot convert raises InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' Copies the LA section into the inherited fields only while blnSetData is False. After the
    ''' first call the flag is True, so later calls keep the first snapshot until something resets
    ''' blnSetData. The proof selections are stored as SelectedIndex values, which are -1 when
    ''' nothing is chosen. Validate_LA rejects -1 and an empty TotalFPD, so calling it first keeps
    ''' these fields meaningful.
    ''' </summary>
    Public Sub SetLADetails()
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
            ' An empty TotalFPD becomes 0 instead of reaching Double.Parse, which would throw on
            ' empty text. For example, "1250" gives 1250.0 and "" gives 0. Text that is not
            ' numeric still raises FormatException here.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))

            ' The flag is set only after every copy has succeeded. If the parse above throws, the
            ' flag stays False and the next call retries.
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Passes this control's Name so the host form knows which product control to reset.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    ''' <summary>
    ''' Each ElseIf is reached only when every earlier check has passed, so the user sees one
    ''' message at a time, for the first problem in this order. For example, an AppNo of "1234567"
    ''' (7 characters) passes the emptiness check and fails the length check, and nothing after that
    ''' is examined. Returns True only when no branch fires.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf (MicrCode.Trim <> "") And ((MicrCode.StartsWith("0")) Or (MicrCode.Length <> 9)) Then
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
        Return blnValid
    End Function

    ''' <summary>
    ''' One handler serves all four numeric LA text boxes. It passes the typed character's code to
    ''' onlynumber, and a True result marks the key as handled, so the character is not inserted.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every edit so the report application number always matches the text box.
        strApplicationNumber_ForPQSReport = AppNo
        ' ChangeInLASection is called only when this control's own TabIndex is 1.
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Builds the designer controls. This must run before any handler or property reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is True, the call came from Dispose rather than the finalizer, so the
        ' designer's component container is released as well. The base class is disposed in both
        ' cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
