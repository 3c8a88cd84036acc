' Defines a partial class that inherits Product and holds the form controls and working state for
' the "Loan Protect" product, along with the applicant section's input handling and checks. Key
' presses in the numeric applicant boxes are filtered through onlynumber. Editing the application
' number refreshes a report value and then calls ChangeInLASection. Validate_LA checks the
' applicant inputs in a fixed order and reports only the first problem it finds. SetLADetails
' copies the applicant inputs into fields once, guarded by blnSetData, so callers should validate
' before it runs.
Imports System.Data.OleDb
Imports LAProducts.clsEBIOutputs

Partial Public Class LoanProtect
    Inherits Product
#Region "Declarations"
    ''' <summary>
    ''' Declared as a public delegate field rather than an event, so it stays Nothing until a caller
    ''' assigns it.
    ''' </summary>
    Public NotifyPropertyChange As UCPropertyChangeDelegate
    ''' <summary>
    ''' Product code and display name are set per instance; StrProductName is the caption of every
    ''' validation message box below.
    ''' </summary>
    Private strProductCode As String = "T34"
    Private StrProductName As String = "Loan Protect"
    Private premium As Double
    ''' <summary>
    ''' Typed as Object, so the call made on it in btnDelete_Click is resolved at run time; it must
    ''' be assigned before Delete is clicked, or that call fails on Nothing.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Each LoanProtect instance creates its own input parameter objects, so state is not shared
    ''' between instances.
    ''' </summary>
    Private EbiInput As New EBIInputParameters
    Private EbiTrad As New TradInputParameter

    'Product Variables
    Private iAge, iTerm, iPType, iMaxAge, iMinAge, iMinMaturityAge, iMaxMaturityAge, iMinLoanTenure As Integer
    ''' <summary>
    ''' These limits are plain Integers, so any fractional value assigned to them is rounded.
    ''' </summary>
    Private iMaxSA, iMinSA, iMinTerm, iMaxTerm, iMinVestingAge, iMaxVestingAge As Integer
    Private iInterest_Rate As Double
    Private iCeasingAge As Integer
    Private dStaffDiscount15, dStaffDiscount20 As Double
    Private intMinRiderEntryAge, intMaxRiderEntryAge As Short
    Private LoadComplete As Boolean
    Private dBasePremium, dIncomeBenefit, dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dVolume_Discount, dModal_Adjust_Factor, dADBR_PremAmt, dABR_PremAmt, dCIBR_PremAmt As Double
    Private dBase_PremAmt, dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double

    ''' <summary>
    ''' Despite its prefix, this is an Integer and holds only whole amounts.
    ''' </summary>
    Private dMinAP As Integer
    Private dTotalPremiumWOXRT, dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private dMinADBRSA, dMaxADBRSA As Double

    ''' <summary>
    ''' Each instance opens its own DBSQL helper object.
    ''' </summary>
    Private objDB As New DBSQL

    ''' <summary>
    ''' VB array bounds are inclusive upper limits, so these arrays hold 2, 5 and 4 strings
    ''' respectively.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    'Application
    Private sName_HP, sProductCode As String
    Private iIterations_HP As Integer
    Private strfname, strLname As String
    'Declaring integer variables for age, term, PPT and gender.
    Private iAge_HP, iTerm_HP, iPPT_HP, iGender_HP As Integer
    'Type Counter and Accum GA
    Dim i As Integer

    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Sized 5 by 2 because both bounds are inclusive.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA, dAccumGA_prv As Double
    Private dDeathBenefit_HP, dDeathBenefit_HP6, dInitialDeathBenefit_HP As Double
    Private dPremiumAmount_HP As Double
    Private dIBRAmount_HP As Double
    Private dADBRAmount_HP As Double
    Private dABRAmount_HP As Double
    Private dSumAssuredAmt, dInitialPremiumAmount_HP As Double

    Private dMaxPercent_HP, dBalPercent_HP, dProPercent_HP, dPrePercent_HP As Double

    Private dCIRSA_HP As Double
    ''' <summary>
    ''' Each array holds two elements, indexes 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1), dTotalTopups(1) As Double
    Private bIsLifeTime_HP As Boolean
    'Total of Accum and Est Accum Bonus
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double

    Private dTermBenefit As Double
    'Declare a variable to store Accum Guaranteed
    Dim dAccumGuarantAdd As Double
    Dim dAccumGuarantAdd6 As Double

    'Declare a variable to store Annual Guaranteed.
    Private dAnnualGuarantAdd, dAnnualGuarantAdd6 As Double
    Private dAnnualEstBonusAdd, dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev, dAccumGuarantAdd_Prev As Double
    Private dAnnualPremium As Double
    Private dAnnualADBRAmt As Double
    Private dAnnualABRAmt As Double
    Private dAnnualCIBRAmt As Double
    Private bADBR_HP As Boolean
    Private bABR_HP As Boolean
    Private bWOP_HP As Boolean
    Private bIBR_HP As Boolean

    Private dADBRSA_HP As Double
    Private dIBRSA_HP As Double
    Private dABRSA_HP As Double

    Private dWOPRSA_HP As Double

    Private dPOWSA_HP As Double
    ''' <summary>
    ''' These arrays are declared without sizes and stay Nothing until they are dimensioned with
    ''' ReDim.
    ''' </summary>
    Private dEBIof10_HP(,) As Double
    Private dTempEBI_HP(,) As Double
    Private oParamForEBI_HP As Object
    Private oCB As Object
    Private dIRREBI10_HP(), dIRREBI6_HP() As Double
    Public bComplete As Boolean
    Private sGender_HP As String
    Private dTotalTopup, dTotalFirstPremium, dPremInst, EBIAnnualPremium As Double
    Private strSalesChannel As String
    Private strIllustrateTerm As String
    ''' <summary>
    ''' The public type is Object while the backing field is Boolean, so the setter relies on
    ''' implicit conversion; a value that cannot convert to Boolean throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Only fields declared WithEvents can be named in the Handles clauses of the event handlers
    ''' below.
    ''' </summary>
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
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
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAPExtra As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtOutstandLoanAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtLoanTenure As System.Windows.Forms.TextBox
    Friend WithEvents txtHPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents txtPPT As System.Windows.Forms.TextBox
    Friend WithEvents cmbDeathBenefit As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeathBenefit As System.Windows.Forms.Label
    Friend WithEvents lblLoantype As System.Windows.Forms.Label
    Friend WithEvents cmbLoantype As System.Windows.Forms.ComboBox
    Friend WithEvents txtPaymentMode As System.Windows.Forms.TextBox
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents cmbPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Runs its body only while blnSetData is False and then sets the flag, so the first call
    ''' captures the applicant inputs and later calls leave them unchanged. A combo box with no
    ''' selection is stored as index -1.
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
    ''' Hands this control's Name to the late-bound product form so the form can rearrange its
    ''' controls after a delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Stores the new application number for the report before calling ChangeInLASection, so that
    ''' call already sees the updated value.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Setting e.Handled to True stops the typed character from reaching the box, so the result of
    ''' onlynumber decides whether the key is accepted. The application number box is also listed in
    ''' txtLA_KeyPress, so both handlers run for its keys.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        Dim charPressed As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(charPressed)
    End Sub

    ''' <summary>
    ''' One handler applies the same key filter to the application number, PIN, MICR and
    ''' first-premium boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim charPressed As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(charPressed)
    End Sub

    ''' <summary>
    ''' The checks form a single If/ElseIf chain, so at most one message is shown per call, for the
    ''' first rule that fails. For example, an application number of "1234567" has length 7 and
    ''' fails the 8-to-15 length rule; the later PIN and proof checks are never reached.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim valLA As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            valLA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            valLA = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9))) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            valLA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            valLA = False
        ElseIf PinCode.StartsWith("0") Or (PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            valLA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            valLA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            valLA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            valLA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            valLA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            valLA = False
        End If
        ' Returns True only when none of the branches above matched.
        Return valLA
    End Function

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls exist before any handler or
    ''' property touches them.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False during finalization; managed
        ' components are released only in the first case, and the Nothing check covers a control
        ' that never added any components.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is always called last so it can release its own resources, on both the
        ' explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
