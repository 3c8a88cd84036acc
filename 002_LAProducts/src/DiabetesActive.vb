' A Windows Forms page, inheriting Product, for entering and checking the life assured's
' application details. Validate_LA checks the fields in a fixed order and stops at the first
' failure. SetLADetails copies the current values into shared fields once, guarded by blnSetData.
' Keystrokes in the numeric text boxes are filtered through onlynumber. The delete button hands
' the form's name to the object held in objFrmProduct.
Partial Public Class DiabetesActive
    Inherits Product
#Region " Windows Form Designer generated code "

#Region " Local Variables "

    Private ReadOnly strProductCode As String = "T17"
    ''' <summary>
    ''' Used as the caption of every validation message box raised by Validate_LA.
    ''' </summary>
    Private ReadOnly strProductName As String = "Diabetes Care Active"

    Private strFirstName As String    'this variables can be used to pass to the sub classes for currentcontrol based validation.

    Private strLastName As String     'this variables can be used to pass to the sub classes for currentcontrol based validation.

    Private dtDOB As Date             'DOB of the LA

    Private intAge As Integer         'Age of LA For Insurance Purpose.

    Private strGender As String

    Private strAgeProof As String

    Private strMaritalStatus As String

    Private blnIsStaff As Boolean     'Can be used for Premium Calculation

    '***************************************
    Public objFrmProduct As Object  'Used To pass current object to Root.vb
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Typed as Object, but the setter converts with CType, so a value that cannot convert to
    ''' Boolean throws InvalidCastException. A string such as "True" converts, and Nothing becomes
    ''' False.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CType(Value, Boolean)
        End Set
    End Property
    Private objParameterToRead As EBIParameters 'Used to read previously selected parameters(Insured Table)

#End Region

#Region " User Defined Sub "

    ''' <summary>
    ''' Takes a one-time snapshot of the entered details into shared fields. Once blnSetData is
    ''' True, later calls do nothing until something else resets the flag, so edits made after the
    ''' first call are not copied.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' The selected indexes are stored, not the item text, so -1 here means nothing was
            ' chosen.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' An empty TotalFPD yields 0 and so 0.0, while "2500" yields 2500.0. IIf evaluates
            ' both branches and returns Object, so the value reaches Double.Parse through implicit
            ' conversion. Non-numeric text throws FormatException.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

#End Region

#Region " Delete Button "

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is declared as Object, so this call is resolved late-bound at run time and
        ' fails there if the object has no such method.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region

#Region " Variable Declarations"
    Dim iMaxAge As Integer
    Dim iMinAge As Integer
    Dim intMinSA As Integer
    Dim intMaxSA As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMaxMaturity As Integer
    Dim iTerm As Integer
    Dim iAge As Integer
    Dim dBasePremium1 As Double
    Dim dBasePremium2 As Double
    Dim dBasePremium3 As Double
    Dim dBasePremium4 As Double
    Dim dRidePremium1 As Double
    Dim dRidePremium2 As Double
    Dim dRidePremium3 As Double
    Dim dRidePremium4 As Double
    Dim dModal_Discount As Double
    Dim iPremium_Frequency As Integer
    Dim dBase_PremAmt As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    Dim LoadComplete As Boolean
    Dim dVolume_Discount As Double
    Dim dRiderPremium As Double
    Dim dDeathRiderPremium As Double
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dEBINSAPCharges As Double
    Dim dEBITotalFirstPrem As Double
    Dim iFPDFactor As Int32
    Dim strHeader As String

    Dim dReducedPrem1 As Double
    Dim dReducedPrem2 As Double
    Dim dReducedPrem3 As Double
    Dim dReducedPrem4 As Double

    Dim dHigherPrem As Double

    Dim Discountleval1 As Double
    Dim Discountleval2 As Double
    Dim HigherPremiumLevel1 As Double
    Dim HigherPremiumLevel2 As Double
    Dim dModal_Adjust_Factor As Double
    Dim currentterm As Double
    Dim finalVal As Double

#Region " New Code For Access Through SQL "
    ''' <summary>
    ''' VB array sizes give the upper bound, so these arrays hold 2, 5 and 4 elements.
    ''' </summary>
    Private objDB As New DBSQL
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
#End Region
#End Region

#Region "Validate_LA - Abstract Method of Product.vb"
    ''' <summary>
    ''' Returns True only if every check passes. Each failure shows one message and exits at once,
    ''' so the user sees only the first problem, in the order written.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            Validate_LA = False
            Exit Function
        End If
        ' Length must be 8 to 15 characters, so "1234567" (7) is rejected and "12345678" is
        ' accepted. Or evaluates both sides, which is harmless here because AppNo is already known
        ' to be non-empty.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            Validate_LA = False
            Exit Function
        End If
        ' MICR is optional. A blank or all-space value skips the check; otherwise it must be
        ' exactly 9 characters and not start with "0", so "012345678" fails and "123456789"
        ' passes.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            Validate_LA = False
            Exit Function
        End If
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            Validate_LA = False
            Exit Function
        End If

        ' Runs only after the empty check above. "560001" passes; "056000" and "56001" fail.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            Validate_LA = False
            Exit Function
        End If
        ' Only emptiness is checked here. The numeric conversion happens later, in SetLADetails.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            Validate_LA = False
            Exit Function
        End If

        ' SelectedIndex is -1 when no item is chosen in the combo box.
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            Validate_LA = False
            Exit Function
        End If

        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            Validate_LA = False
            Exit Function
        End If
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            Validate_LA = False
            Exit Function
        End If

        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            Validate_LA = False
            Exit Function
        End If


    End Function
#End Region

#Region "KeyPress event For LA"

    ''' <summary>
    ''' Shared by four text boxes. Asc gives the key's character code, and the onlynumber result is
    ''' assigned to e.Handled, where True stops the character from being entered.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim c As Integer
        c = Asc(e.KeyChar)
        e.Handled = onlynumber(c)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every change, so the report field always mirrors the current application number.
        strApplicationNumber_ForPQSReport = AppNo
        ' ChangeInLASection is called only when this form's TabIndex is 1.
        If Me.TabIndex = 1 Then ChangeInLASection()
    End Sub

#End Region


#Region " Constructors and Destructors "
    '<summary>
    '   Constructor
    '</summary>
    '<remarks></remarks>
    Public Sub New()
        ' MyBase.New must be the first statement. InitializeComponent then creates the controls
        ' that the Handles clauses and Validate_LA rely on.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    '<summary>
    '   Dispose pattern implementation
    '</summary>
    '<remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when called through Dispose rather than from finalization, and only
        ' then are the designer components released. The base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '<summary>
    ' Required by the Windows Form Designer
    '</summary>
    '<remarks></remarks>
    Private components As System.ComponentModel.IContainer
#End Region

#Region " Methods "
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses in this class attach to these controls' events.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODSumAssured As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents GPDC As System.Windows.Forms.GroupBox
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtDBRPremReducIncrease3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDBRPremReducIncrease2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDBRPremReducIncrease1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeathBenefitRider4 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeathBenefitRider3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeathBenefitRider2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDeathBenefitRider1 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtBasePrem4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNonStandardAgeProof As System.Windows.Forms.TextBox
    Friend WithEvents txtDiabetesEnhancedBenifitRiderPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtSTandEduCess As System.Windows.Forms.TextBox

#End Region

#End Region
End Class
