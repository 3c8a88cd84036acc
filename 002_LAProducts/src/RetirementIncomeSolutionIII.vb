' Provides the life-assured details screen for the Retirement Income Solution III product, built
' on LAProducts.Product, and declares the fields used for its premium, rider, benefit-projection
' and SQL work. The application number, PIN, MICR and first-premium text boxes and the proof combo
' boxes are the inputs. Key presses in those boxes are filtered one at a time, and edits to the
' application number are copied into strApplicationNumber_ForPQSReport. Validate_LA checks the
' entries in a fixed order and stops at the first failure. SetLADetails copies the same entries
' into the shared Common fields, but only while Common.blnSetData is False. Delete requests are
' passed to the object held in objFrmProduct.
Imports System.Data.OleDb
Imports System.io
Imports System.Drawing.Printing
Imports System.text
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class RetirementIncomeSolutionIII
    Inherits LAProducts.Product
    Dim immediateAnnuityAmount As Double
    Dim ds As DataSet


    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double

    Private iPremFrequency_YG As Integer
    Private sName_YG, sGender_YG As String
    Private bIsLifeTime_YG As Boolean
    Private iAge As Integer


    Private iIterations_YG, iage_YG, iGender_YG, iTerm_YG, iPPT_YG, iTermStart_YG, iTermEnd_YG, iStaffDiscount_YG As Integer
    Private bADBR_YG, bCIR_YG As Boolean
    Private dFactor_YG, dFactorPre_YG, dCharges, dSpart, dAnnualpre_YG As Double
    Private dGACalc_YG, dGACalc_YG6, dGACalcPre_YG, dAccumGA_YG, dAnnualGAEstimatedBonus_YG, dAnnualGAEstimatedBonus_YG6, dAccumGAEstimatedBonus_YG, dAccumGAEstimatedBonus_YG6, dEstimatedDeathBenefit_YG, dEstimatedDeathBenefit_YG6, dEstimatedMaturityBenefit_YG, dEstimatedMaturityBenefit_YG6, dSVFactor_YG As Double
    Private dPaidUpValueOfPolicy_YG, dSurrenderValueOfPolicy_YG, dSurrenderValueOfPolicy_YG6, dEstimatedLoanAvailable_YG, dEstimatedLoanAvailable_YG6, dGAFactor_YG, dLoanFactor_YG, dSpeSVFactor_YG As Double
    Private dADBRSA_YG, dCIRSA_YG, dABRSA_YG, dWOPR_YG, dBasePre_YG, dADBRPre_YG, dCIRPre_YG, dABRPre_YG As Double
    Private dAccumGAEstimatedBonusPre_YG, dGuaranteedSA_YG, dEstimatedAccumBonus_YG, dEstimatedAnnualAccumBonus_YG, dEstimatedTotalVestingAmt_YG1, dEstimatedTotalVestingAmt_YG2 As Double
    Private dAnnuity_YG1, dAnnuity_YG2, dDeathBenefit_YG, dPremiumAmount_YG, dInitialDeathBenefit_YG, dInitialPremiumAmount_YG As Double
    ''' <summary>
    ''' Product code and display name; StrProductName is also the caption of every message box shown
    ''' by Validate_LA.
    ''' </summary>
    Dim strProductCode As String = "AW01"
    Dim StrProductName As String = "Retirement Income Solution III"
    Dim strPrductsubname As String
    Dim iMinSpouseAge, iMaxSpouseAge As Integer
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim sarrdbsql(1) As String
    Dim YieldForScene1 As Double


    'Declare Min & Max values for Sum Insured & Terms
    Dim intMinRiderEntryAge As Integer
    Dim intMaxRiderEntryAge As Integer
    Dim intRiderExitAge As Integer
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double

    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim iMinAnnualPremium As Integer

    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Dim dMinSA As Double
    Dim dMinAP As Double

    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iTerm As Integer

    Dim LoadComplete As Boolean

    Dim dMinADBRSA, dMaxADBRSA, dPureProtectPremium, dADBRPremium, dWOPRPremium, dFinalPremium As Double
    Dim dServiceTax, dServiceTaxVal As Double
    Dim dEduCessVal, dEduCess, dNSAPCharges As Double
    ''' <summary>
    ''' Declared without an As clause, so it is typed Object and holds whatever value is assigned to
    ''' it.
    ''' </summary>
    Dim dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    Dim strrptHeader As String
    Dim objDB As New DBSQL
    ''' <summary>
    ''' The numbers are upper bounds, not lengths: strSQL has 2 slots (0 to 1), strInsertDataSQL 5
    ''' (0 to 4) and strDeleteExitingData 4 (0 to 3), the same rule as sarrdbsql above.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    'Sales Calculator Declaration

    Dim death_Benifit As Double
    'Input parameters & Validation
    Private sName_IP, sProductCode, sProductType, sBirthDate_IP, sPremFreq_IP, sWaiver_IP As String
    Private iIterations_IP As Integer
    Dim strfname As String
    Dim strLname As String
    Private iAge_IP As Integer
    Private iTerm_IP As Integer
    Private iPPT_IP As Integer
    Private iGender_IP As Integer
    Dim i As Integer
    Public str1 As String
    Public str As String
    ' Variables
    Private dEstAccumB_Scen2 As Double

    ''' <summary>
    ''' Bounds 4 and 1 give a 5 by 2 array, indexed 0 to 4 and 0 to 1.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double

    Private dDeathBenefit_IP, dInitialDeathBenefit_IP, dPremiumAmount_IP, dADBRAmount_IP, dWopAmount_IP, dSumAssuredAmt As Double
    Private dInitialPremiumAmount_IP, dMaxPercent_IP, dBalPercent_IP, dProPercent_IP, dPrePercent_IP, dCIRSA_IP As Double

    ''' <summary>
    ''' Each array gets two elements, indexes 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1), dTotalTopups(1) As Double

    Private bIsLifeTime_IP As Boolean
    Private dTotal_AccumGuarantAdd, dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit, dAccumGuarantAdd, dAnnualGuarantAdd, dAnnualEstBonusAdd, dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev, dAccumGuarantAdd_Prev, dTotModalPremium, dTotAnnualPremium, dAnnualPremium, dModalPremium, ServiceTaxAnnual, ServiceTaxModal As Double
    Private dAnnualADBRAmt, dAnnualWOPAmt As Double

    Private modalPremium As Double
    ' Variables

    Private productTerm As Integer = 20
    Private bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean
    Private dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP, dPOWSA_IP As Double

    ''' <summary>
    ''' dEBIof10_IP and dEBIof6_IP are two-dimensional String arrays, while dTempEBI_IP in the same
    ''' statement has its own As Double; none is sized here, so each stays Nothing until it is
    ''' dimensioned.
    ''' </summary>
    Private dEBIof10_IP(,), dEBIof6_IP(,) As String, dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean

    Private sGender_IP As String
    Private EbiInput As EBIInputParameters


#Region "Accessor Procedures"

    '************************************************************************************************
    'Description:   Supplies value to various properties.  
    'Parameters:    vDataPassed
    '************************************************************************************************

    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal vDataPassed As Object)
            ' CBool converts any convertible value, so True, a nonzero number or the string "True"
            ' all set the flag; a value CBool cannot convert raises an InvalidCastException.
            blnShowDeleteButton = CBool(vDataPassed)
        End Set
    End Property

#End Region

    Private sName_LSWII As String


    Dim dblAnnualPremium, dblSumAssured, intPremiumFrequency, dblMode As Double
    Dim gmb As Double
    Dim childAge As Integer

    Public Sub SetLADetails()
        ' The blnSetData guard makes this a one-shot copy: after it is set to True at the end,
        ' later calls change nothing until the flag is cleared, so later edits on this screen are
        ' not pushed to Common by this method.
        If Not Common.blnSetData Then
            Common.strApplicationNumber = AppNo
            ' SelectedIndex is stored as it stands, so an unselected combo stores -1; Validate_LA
            ' rejects -1 for these combos, so calling this after a successful validation avoids
            ' storing it.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Because objFrmProduct is typed Object, SetControlsAfterDeleteButton is resolved at run
        ' time; the control's Name is the only information passed along.
        objFrmProduct.SetControlsAfterDeleteButton(Name)
    End Sub

    '*************************************************************************************
    'Function Name	:	Validate_LA()
    'INPUT PARAMETER	:	None
    'OUTPUT PARAMETER	:	None
    'ReturnType		:	Boolean
    '*************************************************************************************

    Public Overrides Function Validate_LA() As Boolean
        'Initialise the value
        Validate_LA = True
        'Check for the Application number
        If AppNo = "" Then
            'Display the Message
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            ' Each failed check shows one message and returns False at once, so only the first
            ' problem is reported; if every check passes, the True assigned to Validate_LA at the
            ' start is returned at End Function.
            Return False
        End If
        'Check for the validation
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            'Display the Message
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            ' Reached only for a non-empty AppNo. A 7-character number fails the first test and a
            ' 16-character number fails the second, while 8 to 15 characters pass.
            Return False
        End If
        'Check for the MICR Code length
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            'Display the Message
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            ' MICR is optional: a blank or all-space value skips the test. A filled value must
            ' have 9 characters and must not start with 0, so 123456789 passes, while 012345678
            ' and 12345678 fail; And and Or here do not short-circuit, so every part is evaluated.
            Return False
        End If
        'Check for the pincode
        If PinCode = "" Then
            'Display the message
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            'Display the message
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            ' Unlike MICR, the PIN is mandatory: 400001 passes, while 040001 or the 5-character
            ' 40001 reach this branch.
            Return False
        End If

        'Aditional changes related to addresss and identity proof
        '_____________________________________________________________________________________________________________
        If TotalFPD = "" Then
            ' TotalFPD is only checked for being empty, not for its amount; the combo checks below
            ' treat SelectedIndex -1 as no choice and run in the order address, identity, income,
            ' payment mode.
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If
        '_____________________________________________________________________________________________________________
    End Function

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Copies AppNo on every edit, before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        ' One handler serves the application number, first premium, PIN and MICR boxes. Asc gives
        ' the key's character code, and when onlynumber returns True, setting e.Handled discards
        ' the keystroke before it reaches the box.
        Dim KeyCode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyCode)
    End Sub

    Public Sub New()
        ' Base construction runs first, and then InitializeComponent creates the designer
        ' controls; the WithEvents fields stay Nothing until that call, so their Handles clauses
        ' take effect only after it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ' The control overrides the Dispose method to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, that is, on an explicit
        ' Dispose and not during finalization; the base Dispose runs in both cases.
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
    ''' WithEvents fields let the Handles clauses in this class attach to each control as soon as it
    ''' is assigned to the field.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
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

End Class
