' Holds the screen logic for one insurance product, the "AT" Premium Guarantee Retirement
' Solution, as a partial class built on LAProducts.Product. A large block of private fields
' carries premium, rider, benefit-illustration and report state for the calculations and reports
' this product produces. The constructor runs InitializeComponent, and the WithEvents controls
' declared at the end raise the text, key and click events handled here. Application-form values
' are checked by Validate_LA, which reports only the first problem it finds. SetLADetails copies
' the form values into inherited fields once per blnSetData cycle. Deletion is passed back to the
' hosting form through the late-bound objFrmProduct.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports LAProducts.Common
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Wordprocessing

Partial Public Class AssetBuilderSolution
    Inherits LAProducts.Product

#Region "Class Variables "

    ''' <summary>
    ''' Has no initializer, so it stays Nothing until some method assigns a DataSet to it.
    ''' </summary>
    Dim ds As DataSet
    Private iPremFrequency_YG As Int32
    Private sName_YG, sGender_YG As String
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private bIsLifeTime_YG As Boolean
    Private iAge As Int32
    Private iIterations_YG As Int32
    Private iage_YG, iGender_YG As Int32
    Private iTerm_YG As Int32
    Private iPPT_YG As Int32
    Private iTermStart_YG As Int32
    Private iTermEnd_YG As Int32
    Private iStaffDiscount_YG As Int32
    Private bADBR_YG As Boolean
    Private bCIR_YG As Boolean
    Private dFactor_YG As Double
    Private dFactorPre_YG As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_YG As Double
    Private dGACalc_YG As Double
    Private dGACalc_YG6 As Double
    Private dGACalcPre_YG As Double
    Private dAccumGA_YG As Double
    Private dAnnualGAEstimatedBonus_YG As Double
    Private dAnnualGAEstimatedBonus_YG6 As Double
    Private dAccumGAEstimatedBonus_YG As Double
    Private dAccumGAEstimatedBonus_YG6 As Double
    Private dEstimatedDeathBenefit_YG As Double
    Private dEstimatedDeathBenefit_YG6 As Double
    Private dEstimatedMaturityBenefit_YG As Double
    Private dEstimatedMaturityBenefit_YG6 As Double
    Private dSVFactor_YG As Double
    Private dPaidUpValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG6 As Double
    Private dEstimatedLoanAvailable_YG As Double
    Private dEstimatedLoanAvailable_YG6 As Double
    Private dGAFactor_YG As Double
    Private dLoanFactor_YG As Double
    Private dSpeSVFactor_YG As Double
    Private dADBRSA_YG As Double
    Private dCIRSA_YG As Double
    Private dABRSA_YG As Double
    Private dWOPR_YG As Double
    Private dBasePre_YG As Double
    Private dADBRPre_YG As Double
    Private dCIRPre_YG As Double
    Private dABRPre_YG As Double
    Private dAccumGAEstimatedBonusPre_YG As Double
    Private dGuaranteedSA_YG As Double
    Private dEstimatedAccumBonus_YG As Double
    Private dEstimatedAnnualAccumBonus_YG As Double
    Private dEstimatedTotalVestingAmt_YG1, dEstimatedTotalVestingAmt_YG2 As Double
    Private dAnnuity_YG1, dAnnuity_YG2 As Double
    Private dDeathBenefit_YG As Double
    Private dPremiumAmount_YG As Double
    Private dInitialDeathBenefit_YG As Double
    Private dInitialPremiumAmount_YG As Double

    ''' <summary>
    ''' StrProductName is also the caption of every message box raised by Validate_LA.
    ''' </summary>
    Private strProductCode As String = "AT"
    Private StrProductName As String = "Premium Guarantee Retirement Solution"
    Private strPrductsubname As String

    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer

    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array sizes are upper indexes, so sarrdbsql and strSQL hold two strings each,
    ''' strInsertDataSQL five and strDeleteExitingData four.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Private intMinRiderEntryAge As Int32
    Private intMaxRiderEntryAge As Int32
    Private intRiderExitAge As Int32
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double

    Private iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMaxMaturityAge, iMinMaturityAge, iMinAnnualPremium As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double

    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double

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
    ''' Declared without a type, so this field is an Object and any number stored in it is boxed.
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
    ''' Created along with each instance, so every product screen works through its own DBSQL
    ''' object.
    ''' </summary>
    Private objDB As New DBSQL
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    Dim death_Benifit As Double

    Private sName_IP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_IP As String
    Private sPremFreq_IP As String
    Private sWaiver_IP As String
    Private iIterations_IP As Int32
    Private strfname As String
    Private strLname As String
    Private iAge_IP As Int32
    Private iTerm_IP As Int32
    Private iPPT_IP As Int32
    Private iGender_IP As Int32
    Private i As Int32
    Public str1 As String
    Public str As String
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' The bounds (4, 1) make this a 5 by 2 table of Double, indexed 0 to 4 by 0 to 1.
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
    Private modalPremium As Double
    ''' <summary>
    ''' Starts at 20 for every new instance until some other code assigns it.
    ''' </summary>
    Private productTerm As Integer = 20
    Private bADBR_IP As Boolean
    Private bABR_IP As Boolean
    Private bWOP_IP As Boolean
    Private bIBR_IP As Boolean
    Private dADBRSA_IP As Double
    Private dIBRSA_IP As Double
    Private dABRSA_IP As Double
    Private dWOPRSA_IP As Double
    Private dPOWSA_IP As Double
    Private dEBIof10_IP(,) As String
    Private dEBIof6_IP(,) As String
    Private dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object
    Private dIRREBI10_IP() As Double
    Private dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Private sGender_IP As String
    Private EbiInput As EBIInputParameters
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double
    Private intPremiumFrequency As Double
    Private dblMode As Double
    Private gmb As Double
    Private childAge As Integer

    Private components As System.ComponentModel.IContainer

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True, which is the explicit Dispose
    ''' path rather than finalization. The base class is always called last so it can release its
    ''' own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The value is taken from AppNo rather than from the sender, and is stored for the report
        ' before ChangeInLASection runs on each keystroke-level change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress

        ' Whatever onlynumber returns becomes e.Handled, and a True value makes WinForms discard
        ' the key. The application number, MICR, pin code and collected premium boxes therefore
        ' keep only keys for which onlynumber returns False.
        Dim iKey As Int32 = Asc(e.KeyChar)
        e.Handled = onlynumber(iKey)

    End Sub


    Public Sub SetLADetails()
        ' The blnSetData guard makes this a one-shot copy: the first call snapshots the proofs,
        ' codes and checkboxes into the inherited fields. Later calls change nothing until
        ' blnSetData is set back to False.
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

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' objFrmProduct is typed Object, so this call is resolved at run time. If the assigned
        ' object has no SetControlsAfterDeleteButton taking a string, the call fails with a
        ' MissingMemberException instead of a compile error.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' The ElseIf chain stops at the first failing rule, so the user sees one message per
        ' attempt, in this order: application number, MICR, pin code, first premium, then the four
        ' combo boxes.
        Dim bValidated As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            bValidated = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            bValidated = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            bValidated = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            bValidated = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            bValidated = False

        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            bValidated = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            bValidated = False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            bValidated = False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            bValidated = False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            bValidated = False

        End If

        Return bValidated

    End Function

    ''' <summary>
    ''' Exposed as Object but stored in a Boolean field, so the setter relies on VB's implicit
    ''' conversion. True or False works, while a value that cannot convert to Boolean throws
    ''' InvalidCastException.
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
    ''' These controls are declared WithEvents so that the Handles clauses above, such as
    ''' btnDelete.Click and the KeyPress list, can attach to them.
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
End Class
