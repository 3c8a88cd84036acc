' A product form derived from Product that holds premium, rider, tax, bonus and illustration state
' in private fields, and handles the life-assured section of an application. Validate_LA checks
' the entered application details in a fixed order and stops at the first failure. SetLADetails
' copies the current proof selections and entered details into the shared Common fields once,
' guarded by Common.blnSetData. The numeric text boxes filter keystrokes through
' Common.onlynumber. The delete button hands control back to the object stored in objFrmProduct,
' which the creator must assign before the button is used.
Partial Public Class SmartKidRegularPremium
    Inherits Product

    ''' <summary>
    ''' VB array bounds are inclusive upper limits, so this allocates 6 rows by 4 columns (indices
    ''' 0..5 and 0..3).
    ''' </summary>
    Dim dTermBenefit1(5, 3) As Double

    Dim dTermBenefit As Double

    Dim dAccumGuarantAdd As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualEstBonusAdd As Double
    ''' <summary>
    ''' Upper bound 2 gives three elements, indices 0 to 2; the two arrays below have the same size.
    ''' </summary>
    Dim dAccumulated_Guaranteed_Addition(2) As Double

    Dim dEstimated_Accumulated_Bonus_Non_guaranteed(2) As Double
    Dim dEstimated_Total_Maturity_Benefit(2) As Double
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double

    Private EST6 As Double
    Private EST10 As Double
    Private sName_SKRP As String
    Private sProductCode As String
    Private iPageNo As Integer
    Private iIterations_SKRP As Integer
    Private strfname As String
    Private strLname As String
    Dim iAge_SKRP As Integer
    Private iChildAgeAtEntry_SKRP As Integer
    Private iTerm_SKRP As Integer
    Private iPPT_SKRP As Integer
    Private iTermStart_SKRP As Integer
    Private iTermEnd_SKRP As Integer
    Private iGender_SKRP As Integer
    Dim iminterm As Integer
    Private iMinAP As Integer

    Private iBenefitIllustration_SKRP As Integer
    Private dTotalPayable_SKRP As Double
    Private dDeathBenefit_SKRP As Double
    Private dInitialDeathBenefit_SKRP As Double
    Private dPremiumAmount_SKRP As Double
    Private dIBRAmount_SKRP As Double
    Private dADBRAmount_SKRP As Double
    Private dABRAmount_SKRP As Double
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_SKRP As Double
    Private dMaxPercent_SKRP As Double
    Private dBalPercent_SKRP As Double
    Private dProPercent_SKRP As Double
    Private dPrePercent_SKRP As Double
    Private dEduCess_SKRP As Double
    Private dServiceTax_SKRP As Double
    ''' <summary>
    ''' Upper bound 1 gives two elements, indices 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_SKRP As Boolean
    Private dTotal_AccumGuarantAdd As Double

    Private dTotal_EstAccumBonusAdd As Double
    Private dTotal_EstAccumBonusAdd6 As Double


    Private bADBR_SKRP As Boolean
    Private bABR_SKRP As Boolean
    Private bWOP_SKRP As Boolean
    Private bIBR_SKRP As Boolean
    Private bTaxable_SKRP As Boolean
    Private dADBRSA_SKRP As Double
    Private dIBRSA_SKRP As Double
    Private dABRSA_SKRP As Double
    Private dWOPRSA_SKRP As Double
    Private dPOWSA_SKRP As Double
    Private dEBIof10_SKRP(,) As Double
    Private dTempEBI_SKRP(,) As Double
    Public oParamForEBI_SKRP As Object
    Private oSKRP As Object
    Private dIRREBI10_SKRP() As Double
    Private dIRREBI6_SKRP() As Double
    Private dIRRForEBI10_SKRP As Double
    Private dIRRForEBI6_SKRP As Double
    Public bComplete As Boolean
    Private sGender_SKRP As String
    ''' <summary>
    ''' Passes this form's Name so the owning object can tell which product form asked for deletion.
    ''' The call is late-bound on objFrmProduct, so if that field was never assigned it throws a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    ' Constants representing Product Code and Product Name
    Private ReadOnly strProductCode As String = "A03"
    ''' <summary>
    ''' Used as the caption of every validation message box in Validate_LA.
    ''' </summary>
    Private ReadOnly StrProductName As String = "SmartKid RP"

    ' Variable to hold the reference for the class from which this class has been instantiated 
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    ''' <summary>
    ''' Declared without a type, so the property is Object; the setter converts the value to Boolean
    ''' implicitly and throws if the value cannot be converted.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    'Variables primarily meant for Processing Code

    Dim objParameterToRead As EBIParameters

    Dim iMaxAge, iMinAge, iChildAgeEntry, iChildAgeMat As Integer
    Dim iRiderTerm, iTerm, iAge As Integer
    Dim dBasePremium As Double, dIncomeBenefit As Double

    ' Rate at which the bonus is compounded on
    Dim iInterest_Rate As Double   'Rate at which the bonus is compounded on

    ' Premium Frequency, Modal Discount and Volume Discount
    Dim iPremium_Frequency As Integer, iModal_Discount As Double, iVolume_Discount As Integer
    Dim dModal_Adjust_Factor As Double

    Dim LoadComplete As Boolean
    Dim intMinRiderEntryAge As Int16 ' Minimum entry age of riders
    Dim intMaxRiderEntryAge As Int16 ' Maximum entry age of riders
    Dim dMinADBRSA, dMaxADBRSA As Double
    Dim dMinABRSA, dMaxABRSA As Double

    'Placed for Premium Details
    Dim dPremiumAmount As Double
    Dim dAdbrAmount As Double
    Dim dAbrAmount As Double
    Dim dIbrAmount As Double
    Dim dStaffDiscount, dFinalPremium, dServiceTax, dEduCess As Double
    Dim dNSAPCharges As Double
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount, dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    ''' <summary>
    ''' Each form instance creates its own DBSQL object when it is constructed.
    ''' </summary>
    Private objDB As New DBSQL
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String


    ' Summary Variables
    Private dYield10, dYield6, dTotFirstPremium, dPremiumInstallment As Double
    Private EBIAnnualPremium As Double
    Private strSalesChannel As String

    Private components As System.ComponentModel.IContainer

        Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
        Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
        Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
        Friend WithEvents lblInfo As System.Windows.Forms.Label
        Friend WithEvents GPSKRP As System.Windows.Forms.GroupBox
        Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
        Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
        Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label

    ''' <summary>
    ''' InitializeComponent must run before any event handler, because the handlers read controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is released only on an explicit Dispose (disposing True), not
    ''' during finalization; the base class is disposed in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Once Common.blnSetData is True, later calls leave the Common fields unchanged, so the first
    ''' call fixes the values. A combo box with no selection is copied as -1.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = CStr(AppNo)
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(IsSignedBI)
            Common.strMICRCode = CStr(MicrCode)
            Common.strPINCode = CStr(PinCode)
            Common.blnHTWT = CBool(IsHtWtSubmitted)
            Common.blnNominee = CBool(IsNomPropAppointee)
            ' Set after all the assignments, so the flag marks a completed copy.
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Each check is an ElseIf, so only the first failing rule shows a message and the function
    ''' returns False; it returns True only when every check passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
    ''' It has no Handles clause, so it runs only if it is attached with AddHandler. Its logic is
    ''' the same as txtLAApplicationNo_KeyPress.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' TextChanged fires on every edit, so the report's application number follows each
        ' keystroke before the section change is signalled.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves four text boxes. Asc gives the character code, control keys included.
    ''' Setting e.Handled to True discards the keystroke, so the result of Common.onlynumber decides
    ''' which characters reach the box.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    End Class
