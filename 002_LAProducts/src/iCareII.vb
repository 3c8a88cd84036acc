' Holds the fields, the life-assured section logic and the form setup for one product form that
' inherits LAProducts.Product. Most declared fields are left at their defaults or their fixed
' starting values here. The application-number box updates a report field on each change and calls
' ChangeInLASection. Validate_LA checks the section's inputs in a fixed order and stops at the
' first failure. SetLADetails copies those inputs into shared fields once, guarded by blnSetData.
Option Explicit On 
Partial Public Class iCareII
    Inherits LAProducts.Product
    ''' <summary>
    ''' Handlers attached to this event must match the UCPropertyChangeDelegate signature.
    ''' </summary>
    Public Event NotifyPropertyChange As UCPropertyChangeDelegate

#Region "Declaration Section "

    Dim strProductCode As String = "T38"
    Dim StrProductName As String = "iCare II"
    Dim ebiOutputIcare As New TraditionalOutputParameters
    Dim validateCount As Integer = 0
    Dim popUpCount As Integer = 0
    Dim ppt As Integer, setModalPremium As Double
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim EbiInput As New EBIInputParameters
    Dim EbiTrad As New TradInputParameter

#Region "Defining Properties to From Product Dll for Agent iCARe"
    ''' <summary>
    ''' One Dim line declares all of these as Integer, so each starts at 0 until assigned.
    ''' </summary>
    Private iAge, iTerm, iPType, iMaxAge, iMinAge, iMinMaturityAge, iMaxMaturityAge, iMinLoanTenure, iMaxSA, iMinSA, iMinAnnualPremium, iMinTerm, iMaxTerm, iMinVestingAge, iMaxVestingAge As Integer
    Private iInterest_Rate As Double
    Private iCeasingAge As Integer
    Private dStaffDiscount15, dStaffDiscount20 As Double
    Private intMinRiderEntryAge, intMaxRiderEntryAge As Short
#End Region

#End Region
#Region "Property Declarations"
    Private LoadComplete As Boolean
    Private dBasePremium, dAnnualPremium, dIncomeBenefit, dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dVolume_Discount, dModal_Adjust_Factor As Double

    Private dADBR_PremAmt, dABR_PremAmt, dCIBR_PremAmt, dBase_PremAmt As Double
    ''' <summary>
    ''' Starts at 1 rather than 0, so multiplying by it leaves a first-premium amount unchanged
    ''' until it is changed.
    ''' </summary>
    Private totalFirstPremiumMultiplier As Integer = 1 'To store no. of times first premium amount is multiplied
    Private dFinalPremium, dServiceTax, dEduCess, dServiceTaxOnMP, dEduCessOnMP, dNSAPCharges, dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Private dMinAP As Integer
    Private dTotalPremiumWOXRT, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Private dMinADBRSA, dMaxADBRSA As Double

    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings (0 to 1), the insert array five
    ''' and the delete array four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_HP, sProductCode As String
    Dim iIterations_HP As Integer
    Dim strfname, strLname As String
    Private iAge_HP, iTerm_HP, iPPT_HP, iGender_HP As Integer
    Dim i As Integer
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Fixed 5 by 2 table, with indexes 0 to 4 and 0 to 1.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA, dAccumGA_prv, dDeathBenefit_HP, dDeathBenefit_HP6, dInitialDeathBenefit_HP, dPremiumAmount_HP, dIBRAmount_HP, dADBRAmount_HP, dABRAmount_HP, dSumAssuredAmt, dInitialPremiumAmount_HP As Double
    Private dMaxPercent_HP, dBalPercent_HP, dProPercent_HP, dPrePercent_HP, dCIRSA_HP As Double
    ''' <summary>
    ''' Each array has two slots, indexes 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1), dTotalTopups(1) As Double
    Private bIsLifeTime_HP As Boolean
    Private dTotal_AccumGuarantAdd, dTotal_EstAccumBonusAdd, dTermBenefit, dAccumGuarantAdd, dAccumGuarantAdd6, dAnnualGuarantAdd, dAnnualGuarantAdd6, dAnnualEstBonusAdd, dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double 'Added per SRS_LandH_REQ-307
    Private dAnnualADBRAmt, dAnnualABRAmt, dAnnualCIBRAmt As Double
    Private bADBR_HP, bABR_HP, bWOP_HP, bIBR_HP As Boolean
    Private dADBRSA_HP, dIBRSA_HP, dABRSA_HP, dWOPRSA_HP, dPOWSA_HP As Double 'Added dWOPRSa_HP 23-08-2009
    ''' <summary>
    ''' Declared without bounds, so this stays Nothing until an array is assigned to it.
    ''' </summary>
    Private dEBIof10_HP(,) As Double
    Private dTempEBI_HP(,) As Double 'Temporary holder of..EBI returned from GenerateEBI_HP
    Private oParamForEBI_HP As Object
    Private oCB As Object
    Private dIRREBI10_HP() As Double
    Private dIRREBI6_HP() As Double
    Public bComplete As Boolean
    Private sGender_HP As String
    Private dTotalTopup, dTotalFirstPremium, dPremInst, EBIAnnualPremium As Double
    Private strSalesChannel As String
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls' events.
    ''' </summary>
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents txtStEduCess As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private strIllustrateTerm As String
#End Region

#Region "Property Exposed Back To ProductDevelopment.vb"

    ''' <summary>
    ''' Typed as Object but backed by a Boolean. The setter converts with CBool, so "True" or 1
    ''' become True, and a value CBool cannot convert raises an exception.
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
    ''' Runs only while blnSetData is False and then sets it True, so later calls copy nothing until
    ''' blnSetData is reset. A combo box with no selection is stored as index -1.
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
            Exit Sub
        End If
    End Sub

#End Region

#Region "Common functions of Medical "

    ''' <summary>
    ''' The call is late-bound on objFrmProduct, resolved at run time against whatever object was
    ''' assigned, and passes this form's Name so that object knows which product to clear.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ''Call the sub that handles Delete for Particular Product
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        ' Asc gives the character code, and onlynumber's result goes to e.Handled, where True
        ' suppresses the key.
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        'If only Numbers
        e.Handled = onlynumber(KeyAsc)
    End Sub
    ''' <summary>
    ''' txtLAApplicationNo.KeyPress is also wired to the handler above, so both run for that box;
    ''' they compute the same value, so e.Handled ends the same either way.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        'If only Numbers
        e.Handled = onlynumber(KeyAsc)
    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Refreshed on every keystroke, so the report value always matches the box's current text
        ' before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo

        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Checks run in this order and stop at the first failure after one message. Exit Function
    ''' returns the function's implicit Boolean default, False, so only a full pass reaches the
    ''' final Return True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim ValidateFlag As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' Bounds are inclusive: 7 characters fails, while 8 and 15 both pass.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' An empty or blank code skips this check. Otherwise "012345678" fails for its leading
        ' zero, "12345678" fails on length and "123456789" passes.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' Empty PinCode is caught here first, so the format message below is shown only for
        ' non-empty input.
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' "560001" passes; "060001" and "56001" fail.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' Only emptiness is checked; the amount's value is not tested here.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        ' SelectedIndex is -1 when nothing is chosen, so each proof box needs an item selected.
        If cmbLAAddressProof.SelectedIndex() = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        If cmbLAIdentityProof.SelectedIndex() = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        If cmbLAIncomeProof.SelectedIndex() = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            ValidateFlag = False
            Exit Function
        End If


        ' Last check; reaching the Return below means every earlier test passed.
        If cmbLAPayModeFPD.SelectedIndex() = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            ValidateFlag = False
            Exit Function
        End If

        Return ValidateFlag
    End Function

#End Region

    ''' <summary>
    ''' InitializeComponent must run after the base constructor so the designer controls exist
    ''' before any handler or property touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer components are released only on explicit disposal (disposing True), and the base
    ''' class always disposes last.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmbCoverageOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeathBenefit As System.Windows.Forms.Label
    Friend WithEvents lblLoantype As System.Windows.Forms.Label
    Friend WithEvents cmbPremFreq As System.Windows.Forms.ComboBox
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents cmbPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
