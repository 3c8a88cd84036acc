' Defines a product form for the iCare II product, built on LAProducts.Product, that gathers and
' checks the LA section of an application. Designer fields hold the controls, and a long list of
' private fields holds limits, premium figures and illustration values. SetLADetails copies the LA
' entries into the shared Common state once and then sets Common.blnSetData so that later calls
' skip the copy. The key handlers keep the numeric boxes free of other characters. Validate_LA is
' the gate that reports the first missing or malformed LA entry.
Imports System.Windows.Forms
Imports LAProducts.Common

Partial Public Class iCareIIAttachment
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The product code and display name; StrProductName is the caption of every validation message
    ''' box below.
    ''' </summary>
    Dim strProductCode As String = "T38"
    Dim StrProductName As String = "iCare II"
    ''' <summary>
    ''' Both counters start at zero each time a form is built.
    ''' </summary>
    Dim validateCount As Integer = 0
    Dim popUpCount As Integer = 0
    Dim ppt As Integer
    Dim setModalPremium As Double


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a disposing call releases the designer components; the base class is told in either
        ' case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents txtStEduCess As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCombinedPrem As System.Windows.Forms.TextBox
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents cmbCoverageOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeathBenefit As System.Windows.Forms.Label
    Friend WithEvents lblLoantype As System.Windows.Forms.Label
    Friend WithEvents cmbPremFreq As System.Windows.Forms.ComboBox
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents cmbPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Typed as Object, so calls on it such as SetControlsAfterDeleteButton are late-bound and
    ''' resolved only at run time.
    ''' </summary>
    Public objFrmProduct As Object
#Region "Common Parameters"

    Dim blnShowDeleteButton As Boolean
    ''' <summary>
    ''' The getter returns a Boolean boxed as Object, and the setter converts whatever it is given
    ''' to Boolean, so a value that cannot convert fails at assignment.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
#End Region
    Private objParameterToRead As EBIParameters
    Private EbiInput As New EBIInputParameters()
    Private EbiTrad As New TradInputParameter()
    Private iAge As Integer
    Private iTerm As Integer
    Private iPType As Integer
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMinMaturityAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinLoanTenure As Integer
    Private iMaxSA As Integer
    Private iMinSA As Integer
    Private iMinAnnualPremium As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iInterest_Rate As Double
    Private iCeasingAge As Integer
    Private dStaffDiscount15 As Double
    Private dStaffDiscount20 As Double
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private LoadComplete As Boolean
#Region "Output Declarations"
    Dim dBasePremium As Double
    Dim dAnnualPremium As Double
    Dim dIncomeBenefit As Double
    Dim dModal_Discount As Double
    Dim iPremium_Frequency As Integer
    Dim dVolume_Discount As Double
    Dim dModal_Adjust_Factor As Double
    Dim dADBR_PremAmt As Double
    Dim dABR_PremAmt As Double
    Dim dCIBR_PremAmt As Double
    Dim dBase_PremAmt As Double
    ''' <summary>
    ''' Starts at 1, so it leaves a product unchanged until other code sets a different multiplier.
    ''' </summary>
    Dim totalFirstPremiumMultiplier As Integer = 1
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dServiceTaxOnMP As Double
    Dim dEduCessOnMP As Double
    Dim dNSAPCharges As Double
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dMinAP As Integer
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
    Private objDB As DBSQL = New DBSQL()
    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 2 strings; the two arrays below hold 5 and
    ''' 4.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private sName_HP As String
    Private sProductCode As String
    Private iIterations_HP As Integer
    Private strfname As String
    Private strLname As String
    Private iAge_HP As Integer
    Private iTerm_HP As Integer
    Private iPPT_HP As Integer
    Private iGender_HP As Integer
    Private i As Integer
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Declared as (4, 1), which gives 5 rows by 2 columns.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double
    Private dAccumGA_prv As Double
    Private dDeathBenefit_HP As Double
    Private dDeathBenefit_HP6 As Double
    Private dInitialDeathBenefit_HP As Double
    Private dPremiumAmount_HP As Double
    Private dIBRAmount_HP As Double
    Private dADBRAmount_HP As Double
    Private dABRAmount_HP As Double
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_HP As Double
    Private dMaxPercent_HP As Double
    Private dBalPercent_HP As Double
    Private dProPercent_HP As Double
    Private dPrePercent_HP As Double
    Private dCIRSA_HP As Double
    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_HP As Boolean
    Private dTotal_AccumGuarantAdd As Double
    Private dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit As Double
    Private dAccumGuarantAdd As Double
    Private dAccumGuarantAdd6 As Double
    Private dAnnualGuarantAdd As Double
    Private dAnnualGuarantAdd6 As Double
    Private dAnnualEstBonusAdd As Double
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double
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
    Private dEBIof10_HP(,) As Double
    Private dTempEBI_HP(,) As Double
    Private oParamForEBI_HP As Object
    Private oCB As Object
    Private dIRREBI10_HP() As Double
    Private dIRREBI6_HP() As Double
    Public bComplete As Boolean
    Private sGender_HP As String
    Private dTotalTopup As Double
    Private dTotalFirstPremium As Double
    Private dPremInst As Double
    Dim EBIAnnualPremium As Double
    Private strSalesChannel As String

#End Region


    ''' <summary>
    ''' Runs the copy only while blnSetData is False and sets Common.blnSetData to True afterwards,
    ''' so the first call fixes the shared values. An empty proof combo is stored as index -1.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            Common.blnSetData = True
        End If

    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this form's Name so the owning form can tell which product panel is being
        ' removed. objFrmProduct must be set before the button is clicked.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Dim strIllustrateTerm As String
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Repeats on every text change, so the report number always matches the current
        ' application number before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        ' Asc gives the character code of the key pressed. Setting e.Handled to True makes the
        ' TextBox discard that key.
        Dim KeyAscii As Integer = Microsoft.VisualBasic.Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' txtLAApplicationNo is also listed here, so for that box both this handler and the one above
    ''' run on each key press with the same test.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Microsoft.VisualBasic.Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' Tests the entries in a fixed order and stops at the first failure, so the user sees only one
    ''' message per attempt. The result stays True only when every branch is passed.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValidatedLA As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", Me.StrProductName)
            blnValidatedLA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", Me.StrProductName)
            blnValidatedLA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", Me.StrProductName)
            blnValidatedLA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", Me.StrProductName)
            blnValidatedLA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", Me.StrProductName)
            blnValidatedLA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", Me.StrProductName)
            blnValidatedLA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", Me.StrProductName)
            blnValidatedLA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", Me.StrProductName)
            blnValidatedLA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", Me.StrProductName)
            blnValidatedLA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", Me.StrProductName)
            blnValidatedLA = False
        End If
        ' Assigning to the function name sets the value the function returns.
        Validate_LA = blnValidatedLA
    End Function


End Class
