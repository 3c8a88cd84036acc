' Defines a Windows Forms user control, derived from LAProducts.Product, for a single-premium
' retirement product. It declares fields for product limits, premium and tax figures, rider flags
' and sums assured, and EBI result arrays, alongside the life-assured (LA) entry section. In the
' LA section, Validate_LA checks the entered values in a fixed order and stops at the first
' failure. SetLADetails copies the entries into stored fields only once, guarded by blnSetData.
' Key-press and text-change handlers keep the numeric boxes digit-only and report edits, and the
' delete button is passed on to the owning form object.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Collections.Generic


''' <summary>
''' Easy Retirement SP Product Structure
''' </summary>
''' <remarks></remarks>
Partial Public Class EasyRetirementSP
    Inherits LAProducts.Product


    ' variables used over various procedures in this project
    Private strProductCode As String = "U97"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows, so changing it renames all
    ''' of those dialogs.
    ''' </summary>
    Private StrProductName As String = "Easy Retirement SP"
    Private strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    ''' <summary>
    ''' Typed as Object, so the call in btnDelete_Click is late bound and
    ''' SetControlsAfterDeleteButton is looked up only when the button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    Private frmtopup_EasyRet As frmTopUpEasyRet
    ''' <summary>
    ''' Backing store for ShowDeleteButton.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds give the upper index, so this holds two strings, at 0 and 1.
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
    'Added for Minimum Annual Premium Validation
    Private dMinSA As Double
    Private dMinAP As Double
    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double

    'added on 21-FEb-2009
    Private iAge As Integer
    Private iTerm As Integer
    Private LoadComplete As Boolean
    ' Added for ADBR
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
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String
    Private objDB As New DBSQL
    Private strSQL(1) As String
    'for introducing new field named APE
    Private strInsertDataSQL(4) As String
    ''' <summary>
    ''' Four delete statements, at indices 0 to 3.
    ''' </summary>
    Private strDeleteExitingData(3) As String
    Private dStaffDiscount As Double

    ' Easy Retirement SP implementation
    Private death_Benifit As Double
    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String
    Private iIterations_IP As Integer
    Private strfname As String '"  First Name ( name of life assured)     "
    Private strLname As String '        "  Last Name ( Name of Life Assured)   "
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer
    Private i As Integer
    Public str1 As String
    Public str As String
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' A 5 by 2 table, with indices 0 to 4 by 0 to 1.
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
    Private bIsLifeTime_IP As Boolean
    Private dTotal_AccumGuarantAdd As Double
    Private dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit As Double
    Private dAccumGuarantAdd As Double
    Private dAnnualGuarantAdd As Double
    Private dAnnualEstBonusAdd As Double
    'Variables for the implementation of Rider Life Sathi
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double


    Private dTotModalPremium As Double
    Private dTotAnnualPremium As Double
    Private dAnnualPremium As Double
    Private dModalPremium As Double

    Private ServiceTaxAnnual As Double
    Private ServiceTaxModal As Double

    'Added for ADBR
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
    ''' The EBI arrays in this group are declared without bounds and must be sized with ReDim before
    ''' any element is written.
    ''' </summary>
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
    Dim EbiInput As EBIInputParameters
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double

    Public NotifyPropertyChange As UCPropertyChangeDelegate

    ''' <summary>
    ''' Declared without a type, so it is Object; any value assigned is converted to Boolean when
    ''' stored.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
            ' enables this variable to allow visibility of Delete Button on LA section
            ' when defined by Function LoadLASection(Optional ByVal blnFlag As Boolean = False)
            ' from the wrapper class
        End Set
    End Property

    Public Sub SetLADetails()
        ' Copies the section's entries only on the first call. While blnSetData stays True, later
        ' calls leave the stored values unchanged even if the form has been edited.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is -1 when nothing is chosen. Validate_LA rejects that for all three
            ' proofs, so an index stored after a passed validation is 0 or more.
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


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        '  looks for a Function in form class of wrapper
        '  to set corresponding button on LA section clicked
        '  in the corresponding tabPage in case of multiple LAs
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The ElseIf chain means only the first failing check shows a message. The order is
    ''' application number, MICR, pin code, first premium deposit, the three proofs, then FPD pay
    ''' mode. Returns True only when no branch was taken.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnFieldValidationOK As Boolean = True
        With Me

            If AppNo = "" Then
                MessageBox.Show("Please Enter the Application Number", StrProductName)
                blnFieldValidationOK = False

            ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
                MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
                blnFieldValidationOK = False

            ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
                MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
                blnFieldValidationOK = False
            ElseIf PinCode = "" Then
                MessageBox.Show("Please Enter the PinCode", StrProductName)
                blnFieldValidationOK = False
            ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
                MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
                blnFieldValidationOK = False
            ElseIf TotalFPD = "" Then
                MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
                blnFieldValidationOK = False
            ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
                blnFieldValidationOK = False
            ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Identity Proof ", StrProductName)
                blnFieldValidationOK = False
            ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Income Proof ", StrProductName)
                blnFieldValidationOK = False
            ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
                blnFieldValidationOK = False
            End If
        End With
        Return blnFieldValidationOK
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report copy of the application number in step with every edit before the
        ' section is told of the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        ' Setting e.Handled to True discards the typed character. The result of onlynumber for the
        ' character's code therefore decides whether the key reaches the box.
        e.Handled = onlynumber(intKeyAscii)
    End Sub

    Public Sub New()
        ' The base constructor runs first, then InitializeComponent creates the controls that the
        ' Handles clauses and validation rely on.
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit Dispose, not from finalization.
        ' The base class is disposed in both cases.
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
    ''' The controls in this group are declared WithEvents so that the Handles clauses above can
    ''' attach their event handlers.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox

End Class
