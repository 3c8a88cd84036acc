' Implements the Save N Protect Mass product panel, a control derived from LAProducts.Product that
' collects life-assured details and holds working fields for illustration figures. The base class
' owns the shared inputs: application number, MICR code, PIN code, first premium and the proof
' combo boxes. Validate_LA checks those inputs in a fixed order and stops at the first failure.
' SetLADetails then copies them into inherited storage once. Key and text handlers keep the inputs
' numeric and keep the report copy of the application number current, and the delete button hands
' control back to the owning product form.
Partial Public Class SaveNProtectMass
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base constructor runs first so that inherited members exist before
        ' InitializeComponent builds and wires this control's own components.
        MyBase.New()

        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on an explicit dispose; a finalizer call with
        ' disposing False skips managed cleanup but still reaches the base class.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNPM As System.Windows.Forms.GroupBox
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODMonthlyPremium As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' The product code and display name are fixed per instance, and StrProductName also serves as
    ''' the caption of every validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "E00"
    Private ReadOnly StrProductName As String = "Save N Protect Mass"
    ''' <summary>
    ''' Typed as Object, so calls such as SetControlsAfterDeleteButton are resolved late, at run
    ''' time, against whatever form was assigned.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean


    Private objParameterToRead As EBIParameters


#Region "Private Variable"
    Private iPType As Integer
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private dStaffDiscount As Double
    Private iPremium_Frequency As Integer
    Private iInterest_Rate As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dSNPMMaxSA As Double
    Private dSNPMMinSA As Double
    Private LoadComplete As Boolean
#End Region

    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices: sarrdbsql holds two strings, strInsertDataSQL five and
    ''' strDeleteExitingData four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String


#Region "SNPM Implementation Start"
    ' Variable definition for database operations

    'Variables for database fields
    Private sName_SnPM As String
    Private sProductCode As String
    Private iIterations_SnPM As Integer
    Private iage_SnPM As Integer
    Private iGender_SnPM As Integer
    Private iTerm_SnPM As Integer
    Private iTermStart_SnPM As Integer
    Private iTermEnd_SnPM As Integer
    Private dFactor_SnPM As Double
    Private dFactorPre_SnPM As Double
    Private dCharges As Double
    Private dSpart As Double

    'variables for generated values

    Private dAnnualpre_SnPM As Double
    Private dGACalc_SnPM As Double
    Private dGACalcPre_SnPM As Double
    Private dAccumGA_SnPM As Double
    Private dAnnualGAEstimatedBonus_SnPM As Double
    Private dAccumGAEstimatedBonus_SnPM As Double
    Private dEstimatedDeathBenefit_SnPM As Double
    Private dEstimatedMaturityBenefit_SnPM As Double
    Private dSVFactor_SnPM As Double
    Private dPaidUpValueOfPolicy_SnPM As Double
    Private dSurrenderValueOfPolicy_SnPM As Double
    Private dEstimatedLoanAvailable_SnPM As Double
    Private dGAFactor_SnPM As Double
    Private dLoanFactor_SnPM As Double
    Private dSpeSVFactor_SnPM As Double
    Private dADBRSA_SnPM As Double
    Private dCIRSA_SnPM As Double
    Private dABRSA_SnPM As Double
    Private dWOPR_SnPM As Double
    Private dBasePre_SnPM As Double
    Private dADBRPre_SnPM As Double
    Private dCIRPre_SnPM As Double
    Private dABRPre_SnPM As Double
    Private iPageBreakScenario As Integer
    ''' <summary>
    ''' The bound 1 gives two page-break slots.
    ''' </summary>
    Private iPageBreakDisclaimer(1) As Integer
    Private dAccumGAEstimatedBonusPre_SnPM As Double
    Private dGuaranteedSA_SnPM As Double
    Private dEstimatedAccumBonus_SnPM As Double
    Private dEstimatedAnnualAccumBonus_SnPM As Double
    Private dEstimatedAccumBonus_SnPM1 As Double
    Private dEstimatedAccumBonus_SnPM2 As Double
    Private dEstimatedTotalVestingAmt_SnPM1 As Double
    Private dEstimatedTotalVestingAmt_SnPM2 As Double
    Private dAnnuity_SnPM1 As Double
    Private dAnnuity_SnPM2 As Double
    Private dDeathBenefit_SnPM As Double
    Private dPremiumAmount_SnPM As Double
    Private dInitialDeathBenefit_SnPM As Double
    Private dInitialPremiumAmount_SnPM As Double
    Private iNoOfpages_SnPM As Integer
    Private iLinesOnLastPage_SnPM As Integer
    ''' <summary>
    ''' Fixed page height in rows for the illustration layout.
    ''' </summary>
    Private Const iRowsPerPage_SnPM As Integer = 40
    Private strName As String

    'Variables used in Logic
    Private bWithDB_SnPM As Boolean
    Private bADBR_SnPM As Boolean
    Private bWOP_SnPM As Boolean
    Private bCIR_SnPM As Boolean
    Private bIsLifeTime_SnPM As Boolean
    ''' <summary>
    ''' Declared without dimensions, so each of these arrays holds no storage until it is ReDim'd
    ''' before use.
    ''' </summary>
    Private dEBIof10_SnPM(,) As Double
    Private dIRR10_SnPM() As Double
    Private dIRR6_SnPM() As Double
    Private dTempEBI_SnPM(,) As Double
    Private dAnnuEBI10_SnPM As Double
    Private dAnnuEBI6_SnPM As Double
    Private iRepricingYears_SnPM As Integer
    Private iPensionMode_SnPM As Integer
    Private iPensionType_SnPM As Integer
    Private iSpouseAge_SnPM As Integer
    Private sAnnuOpt1_SnPM As String
    Private sFreqPen_SnPM As String
    Private sResAnnu_SnPM As String
    Private sPensionPer_SnPM As String
    Private sAnnuOpt2_SnPM As String

    ' Varibles for Common Fields Section
    Private dTotalPremiumAndTopup_SnPM As Double
    Private dTotalChargesForSumm_SnPM As Double
    Private sPolicyType_SnPM As String
    Private sPensionMode_SnPM As String
    Private sRepricing_SnPM As String
    Private sGender_SnPM As String

    ''' <summary>
    ''' Declared without a type, so this is an Object and is bound late.
    ''' </summary>
    Dim oParamForEBI_SnPM
#End Region


    ''' <summary>
    ''' The property has no declared type, so it is Object; the setter converts the assigned value
    ''' to Boolean when storing it in blnShowDeleteButton.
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
        ' blnSetData makes the copy happen only while it is False; once set, repeated calls keep
        ' the first captured values even if the controls change.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is stored as is, so an unselected combo would be saved as -1;
            ' Validate_LA rejects that case before this point is normally reached.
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

    Public Overrides Function Validate_LA() As Boolean
        Dim blnValidate As Boolean = True
        ' Checks run top to bottom and only the first failing rule shows a message, so the user
        ' fixes one problem per attempt.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValidate = False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValidate = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValidate = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValidate = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValidate = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValidate = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValidate = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValidate = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValidate = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValidate = False
        End If
        Return blnValidate
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every edit refreshes the copy of the application number kept for the report, then lets
        ' the base class react to the change in the LA section.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric inputs; setting e.Handled to True makes Windows Forms
    ''' drop the keystroke, so the onlynumber result decides whether each character is accepted.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim AscChar As Integer
        AscChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AscChar)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The control passes its own Name so that the owning form can tell which product panel was
        ' deleted and adjust its controls.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

End Class
