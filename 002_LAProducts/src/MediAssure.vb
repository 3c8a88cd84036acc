Imports System
Imports System.Windows.Forms

Imports LAConfig.ErrorHandler
Imports LAConfig.DBOperation
Imports LAConfig.InfoLog
Imports System.Configuration

Partial Public Class MediAssure
    Inherits Product

#Region "Data Members and Constructor Definition"
    ''' <summary>
    ''' ReadOnly, so the product code can be set only here or in a constructor.
    ''' </summary>
    Private ReadOnly strProductCode As String = "T19"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Dim StrProductName As String = "MediAssure"
    ''' <summary>
    ''' Declared As Object, so btnDelete_Click calls into it late bound. It must be assigned before
    ''' the delete button is clicked, because a late-bound call on Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton. It starts as False until the property is set.
    ''' </summary>
    Private blnShowDeleteButton As Boolean

    Dim objParameterToRead As EBIParameters
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinNoOfUnitsCoverage As Integer
    Private iMaxNoOfUnitsCoverage As Integer
    Private iMinPrem As Integer
    Private iBPSA As Integer
    Private iMinMonthlyPrem As Integer
    Private iMinHalfYearlyPrem As Integer

    ''' <summary>
    ''' Discount and factor values are Double, while the frequency is a whole-number Integer.
    ''' </summary>
    Private dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dVolume_Discount As Double
    Private dModal_Adjust_Factor As Double

    Dim iAge As Integer
    Dim iTerm As Integer

    Dim dBasePremium As Double
    Dim dBase_PremAmt As Double

    Dim dStaffDiscountRate As Double

    ''' <summary>
    ''' Boolean fields start as False until the code assigns them.
    ''' </summary>
    Dim LoadComplete As Boolean

    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    ''' <summary>
    ''' Unlike the other amounts this is Object, so any value can be stored and arithmetic on it
    ''' is late bound.
    ''' </summary>
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    ''' <summary>
    ''' Field initializers run before the body of Sub New, so objDB already exists when
    ''' InitializeComponent runs.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are inclusive upper indexes, so this holds 2 entries, strInsertDataSQL
    ''' holds 5 and strDeleteExitingData holds 4.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    ''' <summary>
    ''' String fields below start as Nothing, not as an empty string. DateTime fields start as
    ''' DateTime.MinValue, and Integer and Double fields start at zero.
    ''' </summary>
    Dim blnLoadDateFirstTime As Boolean
    Dim dPrimaryLifeBasePremium As Double
    Dim dSpouseBasePremium As Double
    Dim dChildBasePremium As Double
    Dim dNSAPCharges As Double
    Dim iFPDFactor As Integer
    Dim strSpouseSelected As String
    Dim iChildCount As Integer
    Dim strSpouseName As String
    Dim strChild1Name As String
    Dim strChild2Name As String
    Dim strChild3Name As String
    Dim strSpouseGender As String
    Dim strChild1Gender As String
    Dim strChild2Gender As String
    Dim strChild3Gender As String
    Dim dtSpouseDOB As DateTime
    Dim dtChild1DOB As DateTime
    Dim dtChild2DOB As DateTime
    Dim dtChild3DOB As DateTime
    Dim intSpouseAge As Integer
    Dim intChild1Age As Integer
    Dim intChild2Age As Integer
    Dim intChild3Age As Integer
    ''' <summary>
    ''' These flags start as False, so no spouse or child is selected until they are assigned.
    ''' </summary>
    Dim bchkSpouse As Boolean
    Dim bchkChild1 As Boolean
    Dim bchkChild2 As Boolean
    Dim bchkChild3 As Boolean
    Dim strSilveGold As String
    Dim strZone As String
    Dim dTotalModalPremium As Double

    ''' <summary>
    ''' The property has no declared type, so it is Object. The setter converts the value to
    ''' Boolean when it stores it.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            ' The Boolean is boxed as Object because the property has no declared type.
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            ' The Object is converted with Visual Basic rules. For example, "True" gives True, 0
            ' gives False and any other number gives True. A string such as "abc" throws an
            ' InvalidCastException.
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent creates the controls, so it must run before any handler or method
    ''' here reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Set Details"
    ''' <summary>
    ''' Copies the current LA values into fields shared with code outside this file. Run Validate_LA
    ''' first, so the combo indexes stored here are not -1 and TotalFPD is not empty.
    ''' </summary>
    Public Sub SetLADetails()
        ' Details are captured only while blnSetData is False, and the flag is then set. Later
        ' calls keep the first values until something clears the flag.
        If blnSetData = False Then
            strApplicationNumber = Me.AppNo
            ' SelectedIndex is -1 when no item is chosen. Validate_LA rejects that value for this
            ' combo and for the next two.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = Me.IsSignedBI
            ' The MICR code is stored as entered. Validate_LA accepts a blank one, so it may be
            ' empty here.
            strMICRCode = Me.MicrCode
            strPINCode = Me.PinCode
            blnHTWT = Me.IsHtWtSubmitted
            blnNominee = Me.IsNomPropAppointee
            ' An empty TotalFPD is stored as 0 rather than passed to Double.Parse as an empty
            ' string. For example, "" gives 0 and "2500" gives 2500.0. IIf evaluates both
            ' branches before choosing one.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(Me.TotalFPD, String.Empty), 0, Me.TotalFPD))
            ' Setting the flag here is what makes a second call skip every assignment above.
            blnSetData = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Overrides the base check. The messages use StrProductName as their caption, so the user can
    ''' see which product failed.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' This defaults to True, so the function returns True only when every check below
        ' passes. The checks run in order, and only the first failure is reported before
        ' returning False.
        Validate_LA = True
        ' A Visual Basic = comparison with "" also treats Nothing as empty, so a missing AppNo is
        ' reported here and never reaches the Length checks.
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", Me.StrProductName)
            Return False
        ElseIf Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", Me.StrProductName)
            Return False
        ElseIf (Me.MicrCode.Trim() <> "") And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", Me.StrProductName)
            Return False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", Me.StrProductName)
            Return False
        ElseIf Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", Me.StrProductName)
            Return False
        ElseIf Me.TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", Me.StrProductName)
            Return False
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", Me.StrProductName)
            Return False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", Me.StrProductName)
            Return False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", Me.StrProductName)
            Return False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", Me.StrProductName)
            Return False
        End If

    End Function

#Region "Control Setting"

    ''' <summary>
    ''' The four boxes share one filter, so a change here affects all of them.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        ' Asc gives the character code of the typed key, which onlynumber receives. For example,
        ' "5" gives 53 and Backspace gives 8.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Setting Handled to True stops the key from reaching the text box. This one handler
        ' covers the application number, MICR, PIN and first premium boxes.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' TextChanged also fires when the Text property is set from code, so setting it from code also
    ''' refreshes the report copy.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number is refreshed on every edit, whatever the
        ' TabIndex.
        strApplicationNumber_ForPQSReport = Me.AppNo
        ' ChangeInLASection runs only when this control's TabIndex is 1.
        If Me.TabIndex = 1 Then
            ' Me is the product control itself, so the test reads the TabIndex of the product
            ' control within its parent, not the TabIndex of the text box.
            ChangeInLASection()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Hands the removal to the owning form rather than disposing this control itself.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is declared As Object, so this call is late bound and resolved at run
        ' time. Me.Name tells the owning form which product control to remove.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            ' components stays Nothing when the designer created no non-visual components, so this
            ' test avoids calling Dispose on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base class always gets to release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the Handles clauses above attach to these controls. Renaming a field here
    ''' breaks the Handles clauses that name it.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents cmbPODNoOfUnits As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    ''' <summary>
    ''' Shares the numeric KeyPress filter. Its text feeds TotalFPD, which Validate_LA requires and
    ''' SetLADetails parses.
    ''' </summary>
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Clicking it calls back into objFrmProduct through btnDelete_Click.
    ''' </summary>
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' This combo's SelectedIndex is checked in Validate_LA and stored by SetLADetails.
    ''' </summary>
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    ''' <summary>
    ''' Uses the shared KeyPress filter. Validate_LA lets it stay empty but checks its length and
    ''' first digit when it has text.
    ''' </summary>
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Uses the shared KeyPress filter. Validate_LA requires exactly 6 characters with no leading
    ''' "0".
    ''' </summary>
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its SelectedIndex must not be -1 when Validate_LA runs.
    ''' </summary>
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its SelectedIndex must not be -1 when Validate_LA runs. SetLADetails stores the index.
    ''' </summary>
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Has two handlers: the numeric KeyPress filter and the TextChanged handler that copies the
    ''' application number for the report.
    ''' </summary>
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
    ''' Validate_LA requires a selection here as its last check.
    ''' </summary>
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents lblSelectedOption As System.Windows.Forms.Label
    Friend WithEvents cboSilverGold As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectedZone As System.Windows.Forms.Label
    Friend WithEvents cboZone As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpouse As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblPDDOB As System.Windows.Forms.Label
    ''' <summary>
    ''' This check box and the three child check boxes below pair with the fields bchkSpouse through
    ''' bchkChild3.
    ''' </summary>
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
    Friend WithEvents lblTotalModalPre As System.Windows.Forms.Label
    Friend WithEvents lblTotalFirstPre As System.Windows.Forms.Label
    Friend WithEvents txtTotalFirstPre As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalModalPre As System.Windows.Forms.TextBox
    Friend WithEvents txtST As System.Windows.Forms.TextBox
    Friend WithEvents txtFinalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPremiumCAlculation As System.Windows.Forms.Label
    Friend WithEvents txtSpouse As System.Windows.Forms.TextBox
    Friend WithEvents txtChild1 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild2 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild3 As System.Windows.Forms.TextBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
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
    ''' <summary>
    ''' Its child controls are assigned in InitializeComponent, not in this file.
    ''' </summary>
    Friend WithEvents GPMA As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalYealrlyPrem As System.Windows.Forms.Label
    Friend WithEvents txtTotalYearly As System.Windows.Forms.TextBox
    Friend WithEvents chkMAServicing As System.Windows.Forms.CheckBox
    Friend WithEvents lblDOIP As System.Windows.Forms.Label
    Friend WithEvents cmbDOIDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDOIMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDOIPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is the last designer-created control field. All of these fields are set in
    ''' InitializeComponent, so they are Nothing before Sub New calls it.
    ''' </summary>
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

End Class
