' The class is a product form for one retirement product, built on Product, that gathers and
' checks the application details of its LA section. Keystrokes in the four numeric boxes pass
' through Common.onlynumber. Validate_LA then checks the application number, MICR, PIN, first
' premium deposit and four combo boxes in a fixed order. SetLADetails copies the accepted values
' into shared Common fields, and does so only while Common.blnSetData is False. The delete button
' hands control to the late-bound objFrmProduct.
#Region "Options and Imports"

Option Explicit On 
Imports System.Data.SqlClient
#End Region

Partial Public Class ShubhRetirement
    Inherits Product

#Region "Variables"

    ''' <summary>
    ''' Code and display name of the product; StrProductName is the caption of every message box
    ''' raised by Validate_LA.
    ''' </summary>
    Private strProductCode As String = "U94"
    Private StrProductName As String = "Shubh Retirement"
    Private strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    Private blnMarriadCheck As Boolean = False
    ''' <summary>
    ''' Declared As Object, so SetControlsAfterDeleteButton in btnDelete_Click is resolved at run
    ''' time; it must be assigned before the delete button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper indexes, so this array holds two elements (0 and 1); strSQL below
    ''' also has two, strInsertDataSQL five and strDeleteExitingData four.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double

    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinMaturityAge As Integer
    Private iMinAnnualPremium As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double
    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dPureProtectPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dServiceTaxVal As Double
    Private dEduCessVal As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' With no As clause this field is typed Object, as are oParamForEBI_IP and oLG below.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String
    ''' <summary>
    ''' Each form instance creates its own DBSQL object when the form is constructed.
    ''' </summary>
    Private objDB As DBSQL = New DBSQL
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private dStaffDiscount As Double

    'EBI
    Private death_Benifit As Double
    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String
    Private iIterations_IP As Integer
    Private strfname As String
    Private strLname As String
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer
    Private i As Integer
    Public str1 As String
    Public str As String
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Two-dimensional array of 5 by 2 elements (indexes 0..4 and 0..1).
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double

    Private dDeathBenefit_IP As Double
    Private dInitialDeathBenefit_IP As Double
    Private dPremiumAmount_IP As Double
    Private dADBRAmount_IP As Double
    Private dWopAmount_IP As Double
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_IP As Double
    Private dMaxPercent_IP As Double
    Private dBalPercent_IP As Double
    Private dProPercent_IP As Double
    Private dPrePercent_IP As Double
    Private dCIRSA_IP As Double
    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_IP As Boolean        'Boolean value to check whether to calculate Life Time or Either Of Life Guaranteed Value.

    Private dTotal_AccumGuarantAdd As Double
    Private dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit As Double
    Private dAccumGuarantAdd As Double
    Private dAnnualGuarantAdd As Double
    Private dAnnualEstBonusAdd As Double
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double
    Private dTotModalPremium As Double
    Private dTotAnnualPremium As Double
    Private dAnnualPremium As Double
    Private dModalPremium As Double
    Private ServiceTaxAnnual As Double
    Private ServiceTaxModal As Double
    Private dAnnualADBRAmt As Double
    Private dAnnualWOPAmt As Double
    Private bADBR_IP As Boolean
    Private bABR_IP As Boolean
    Private bWOP_IP As Boolean
    Private bIBR_IP As Boolean
    Private dADBRSA_IP As Double
    Private dIBRSA_IP As Double
    Private dABRSA_IP As Double
    Private dWOPRSA_IP As Double
    Private dPOWSA_IP As Double
    ''' <summary>
    ''' Declared without bounds, so these arrays stay Nothing until they are assigned.
    ''' </summary>
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP
    Private oLG
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String

    Private EbiInput As EBIInputParameters

    Private sName_LSWII As String

    Private dblAnnualPremium As Double
    Private dblSumAssured As Double


    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in this class can attach their event
    ''' procedures.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbInvesmentOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox

#End Region

    ''' <summary>
    ''' With no As clause the property is typed Object; the setter converts the value to Boolean, so
    ''' a value that cannot be converted raises an exception when it is assigned.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            '************************************************
            'Type			:Property
            'Name			:ShowDeleteButton
            'Description	:Read or Write the delete button visibility status
            'Arguments		:NA
            'Return Type	:Object
            '************************************************
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value)
            '************************************************
            'Type			:Property
            'Name			:ShowDeleteButton
            'Description	:Read or Write the delete button visibility status
            'Arguments		:Object
            'Return Type	:NA
            '************************************************
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' The copy runs only while Common.blnSetData is False and sets the flag at the end, so
    ''' repeated calls do nothing until that flag is cleared again.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then

            Common.strApplicationNumber = AppNo
            ' SelectedIndex is copied as is, so -1 reaches Common when a combo box has no
            ' selection.
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            'to rectify the bug of never ending loop in validate_LA of common
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted

            Common.blnNominee = IsNomPropAppointee
            ' The flag is set only after every value has been copied.
            Common.blnSetData = True


        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub
    ''' <summary>
    ''' The result starts True, and each failed check shows one message and returns False. Because
    ''' the checks run in order, only the first problem is reported; for example, a seven-character
    ''' AppNo stops at the length check before the PIN is looked at.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' On every edit, the report copy of the application number is refreshed before
    ''' ChangeInLASection runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves four text boxes. Setting e.Handled to True discards the key, so whatever
    ''' Common.onlynumber returns for the character's code decides whether it is typed.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim iKeyAscii As Integer
        iKeyAscii = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(iKeyAscii)

    End Sub

    ''' <summary>
    ''' InitializeComponent creates the controls, so it must run before any handler or validation
    ''' touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose (disposing True); the
        ' base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
