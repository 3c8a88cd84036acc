' A product user control for "i Protect" that holds the fields used for premium, tax and
' benefit-illustration work, and runs the life-assured (LA) section. It copies the LA section's
' values into shared fields once, restricts several LA text boxes to digit input, and validates
' the section before it is accepted. Validation checks the fields in a fixed order and stops at
' the first failure, showing one message box captioned with the product name. Delete requests are
' passed to the hosting form held in objFrmProduct, and each application-number edit records the
' number for the PQS report and signals a change in the LA section.
Partial Public Class iProtect
    Inherits Product

    Private strProductCode As String = "T26"
    ''' <summary>
    ''' Used as the caption of every validation message box in Validate_LA.
    ''' </summary>
    Dim StrProductName As String = "i Protect"

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The designer-declared controls below exist only after InitializeComponent runs, so code that
    ''' touches them must come after this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing True), not during
        ' finalization, while the base class is disposed in both cases.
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
    ''' WithEvents lets these controls be wired to handlers through Handles clauses, as the LA
    ''' handlers further down are.
    ''' </summary>
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents txtStEduCess As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbTobbacoUsage As System.Windows.Forms.ComboBox

#End Region

#Region "Variable Declaration"

    Dim ebiOutputiProtect As New TraditionalOutputParameters
    Dim validateCount As Integer = 0
    Dim popUpCount As Integer = 0

    Dim ppt As Integer 'PPT
    Dim setModalPremium As Double
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Dim EbiInput As New EBIInputParameters
    Dim EbiTrad As New TradInputParameter

    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iPType As Integer
    Dim iMaxAge As Integer, iMinAge As Integer
    Dim iMinMaturityAge As Integer, iMaxMaturityAge As Integer, iMinLoanTenure As Integer
    Dim isStaff As String
    Dim TobbacoStatus As String
    Dim iMaxSA As Integer, iMinSA As Integer
    Dim iMinAnnualPremium As Integer
    Dim iMinTerm As Integer, iMaxTerm As Integer
    Dim iMinVestingAge As Integer, iMaxVestingAge As Integer
    Dim iInterest_Rate As Double, iCeasingAge As Integer

    Dim dStaffDiscount15 As Double, dStaffDiscount20 As Double
    Dim intMinRiderEntryAge As Int16
    Dim intMaxRiderEntryAge As Int16
    Dim LoadComplete As Boolean

    'Base Premium, Tax, Extra variables Declarations
    Dim dBasePremium, dAnnualPremium, dIncomeBenefit, dModal_Discount As Double
    Dim iPremium_Frequency As Integer
    Dim dVolume_Discount As Double, dModal_Adjust_Factor As Double
    Dim dADBR_PremAmt, dABR_PremAmt, dCIBR_PremAmt As Double
    Dim dBase_PremAmt As Double
    Dim totalFirstPremiumMultiplier As Integer = 1
    Dim dFinalPremium, dServiceTax As Double
    Dim dEduCess As Double, dServiceTaxOnMP As Double, dEduCessOnMP As Double
    Dim dNSAPCharges As Double, dPremiumArrear As Double
    Dim dSTEduCessArrear As Double, dInterestAmount As Double
    Dim dMinAP As Integer
    Dim dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dMinADBRSA As Double, dMaxADBRSA As Double

    'Database connection related
    Dim objDB As New DBSQL
    ''' <summary>
    ''' A VB array bound is its upper index, so this holds 2 strings, strInsertDataSQL holds 5 and
    ''' strDeleteExitingData holds 4.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    'Variable Declarations for EBI Code
    Dim sName_HP As String, sProductCode As String, iIterations_HP As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_HP As Integer, iTerm_HP As Integer, iPPT_HP As Integer, iGender_HP As Integer
    Dim i As Integer

    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Bounds (4, 1) give a 5 by 2 table, indexes 0 to 4 by 0 to 1.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double, dAccumGA_prv As Double
    Dim dDeathBenefit_HP As Double, dDeathBenefit_HP6 As Double
    Dim dInitialDeathBenefit_HP As Double
    Dim dPremiumAmount_HP, dIBRAmount_HP, dADBRAmount_HP, dABRAmount_HP, dSumAssuredAmt, dInitialPremiumAmount_HP As Double
    Dim dMaxPercent_HP, dBalPercent_HP, dProPercent_HP, dPrePercent_HP As Double
    Dim dCIRSA_HP As Double
    ''' <summary>
    ''' New Double(1) {} creates two elements, at indexes 0 and 1, both starting at 0.
    ''' </summary>
    Dim dTotalWithdrawls() As Double = New Double(1) {}
    Dim dTotalTopups() As Double = New Double(1) {}

    Dim bIsLifeTime_HP As Boolean

    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double, dTermBenefit As Double, dAccumGuarantAdd As Double
    Dim dAccumGuarantAdd6 As Double
    Dim dAnnualGuarantAdd As Double, dAnnualGuarantAdd6 As Double, dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double, dAnnualEstBonusAdd_Prev As Double, dAccumGuarantAdd_Prev As Double
    Dim dAnnualADBRAmt As Double, dAnnualABRAmt As Double, dAnnualCIBRAmt As Double
    Dim bADBR_HP, bABR_HP, bWOP_HP, bIBR_HP As Boolean
    Dim dADBRSA_HP, dIBRSA_HP, dABRSA_HP, dWOPRSA_HP, dPOWSA_HP As Double
    ''' <summary>
    ''' Declared without bounds, so these arrays are Nothing until they are assigned or ReDim'd.
    ''' </summary>
    Dim dEBIof10_HP(,) As Double, dTempEBI_HP(,) As Double, oParamForEBI_HP, oCB As Object
    Dim dIRREBI10_HP(), dIRREBI6_HP() As Double

    Public bComplete As Boolean
    Dim sGender_HP As String
    Dim dTotalTopup, dTotalFirstPremium, dPremInst As Double
    Dim EBIAnnualPremium As Double
    Dim strSalesChannel As String
    Dim strIllustrateTerm As String

    ''' <summary>
    ''' Stays Nothing until a caller assigns a delegate to it.
    ''' </summary>
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate

#End Region

#Region " Validate_LA  "

    ''' <summary>
    ''' Typed Object but backed by a Boolean, so a set value is converted implicitly, and a value
    ''' that cannot convert to Boolean raises an InvalidCastException.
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
    ''' Copies the LA inputs only on the first call, because blnSetData is set True at the end and
    ''' later calls do nothing until it is reset elsewhere; a combo with no selection is stored as
    ''' -1.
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
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' objFrmProduct is typed Object, so this call is late-bound and resolved at run time; passing
    ''' Me.Name tells the form which product control to reset, and a Nothing form raises a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Resets the Product Illustration
        Me.objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Runs on every keystroke that changes the text, so the report field always holds the current
    ''' number before the LA section is flagged as changed.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' txtLAApplicationNo.KeyPress is also handled by txtLA_KeyPress, so both handlers run and set
    ''' e.Handled from the same onlynumber result.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Asc gives the typed character's code, and when onlynumber returns True, e.Handled discards
    ''' the key before it reaches the text box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Starts True and is set False only by the first failing branch, so the user sees one message
    ''' per call and later fields are not checked. For example, an AppNo of "1234567" (7 characters)
    ''' passes the empty check, then fails the length check.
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
#End Region

End Class
