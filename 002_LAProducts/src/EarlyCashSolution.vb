Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Outlook
Imports DocumentFormat.OpenXml.Math
Imports DocumentFormat.OpenXml.Wordprocessing

Partial Public Class EarlyCashSolution
    Inherits Product
#Region " Common Variables "
    ''' <summary>
    ''' Holds the input and validation logic for one product section of a policy application, and
    ''' declares many fields for premium, rider, bonus and benefit figures. The user types the
    ''' application number, PIN, MICR code and first premium deposit, and picks proofs from combo
    ''' boxes. Validate_LA checks these in a fixed order, and SetLADetails copies them once into the
    ''' shared Common record, guarded by Common.blnSetData. Keystrokes in the numeric boxes are
    ''' filtered through onlynumber, and each application-number edit is mirrored to
    ''' strApplicationNumber_ForPQSReport before ChangeInLASection runs. The delete button hands the
    ''' section's Name to the owning form through the late-bound objFrmProduct.
    ''' </summary>
    Dim ds As DataSet
    Dim iPremFrequency_YG As Integer
    Dim sName_YG As String
    Dim sGender_YG As String
    ''' <summary>
    ''' One As clause after a list of names gives every name that type, so all four are Double; the
    ''' same holds for the lists of Integer and Double fields below.
    ''' </summary>
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim bIsLifeTime_YG As Boolean
    Dim iAge As Integer
    Dim iIterations_YG, iage_YG, iGender_YG, iTerm_YG, iPPT_YG, iTermStart_YG, iTermEnd_YG As Integer
    Dim iStaffDiscount_YG As Integer
    Dim bADBR_YG, bCIR_YG As Boolean
    Dim dFactor_YG, dFactorPre_YG, dCharges, dSpart, dAnnualpre_YG, dGACalc_YG, dGACalc_YG6, dGACalcPre_YG As Double
    Dim dAccumGA_YG, dAnnualGAEstimatedBonus_YG, dAnnualGAEstimatedBonus_YG6 As Double
    Dim dAccumGAEstimatedBonus_YG, dAccumGAEstimatedBonus_YG6, dEstimatedDeathBenefit_YG, dEstimatedDeathBenefit_YG6 As Double
    Dim dEstimatedMaturityBenefit_YG, dEstimatedMaturityBenefit_YG6, dSVFactor_YG, dPaidUpValueOfPolicy_YG As Double
    Dim dSurrenderValueOfPolicy_YG, dSurrenderValueOfPolicy_YG6, dEstimatedLoanAvailable_YG As Double
    Dim dEstimatedLoanAvailable_YG6, dGAFactor_YG, dLoanFactor_YG, dSpeSVFactor_YG, dADBRSA_YG, dCIRSA_YG, dABRSA_YG As Double
    Dim dWOPR_YG, dBasePre_YG, dADBRPre_YG, dCIRPre_YG, dABRPre_YG, dAccumGAEstimatedBonusPre_YG, dGuaranteedSA_YG As Double
    Dim dEstimatedAccumBonus_YG, dEstimatedAnnualAccumBonus_YG, dEstimatedTotalVestingAmt_YG1 As Double
    Dim dEstimatedTotalVestingAmt_YG2, dAnnuity_YG1, dAnnuity_YG2, dDeathBenefit_YG, dPremiumAmount_YG As Double
    Dim dInitialDeathBenefit_YG, dInitialPremiumAmount_YG As Double
    Dim strProductCode As String = "AV"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Dim StrProductName As String = "Early Cash Solution"
    Dim strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    ''' <summary>
    ''' A call through this field resolves at run time, so a member the object lacks raises
    ''' MissingMemberException, and a call while the field is Nothing raises NullReferenceException.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean   'To check whether DeleteButton State

    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings, indexes 0 and 1.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim YieldForScene1 As Double
    ''' <summary>
    ''' Typed as Object, so the value is converted to Boolean when assigned. A value that cannot be
    ''' converted raises InvalidCastException.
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
    ''' InitializeComponent creates the controls, so the WithEvents control fields stay Nothing
    ''' until it has run, and their Handles clauses bind only once they are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes designer components only on an explicit Dispose, then lets the base class release
    ''' the rest.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Copies the section's entries into the shared application record once. Once Common.blnSetData
    ''' is True, later calls change nothing until other code sets the flag back to False.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            ' SelectedIndex is stored as-is, so -1 means no proof has been chosen.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' The flag is set only after every value is copied, so if a read above throws, the
            ' flag stays False and the next call copies everything again.
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' objFrmProduct is Object, so this call is bound at run time. Passing Me.Name lets the owning
    ''' form know which product section to remove.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and only the first failure is shown. The result is True only
    ''' when every check passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' Starts True, and each failing branch sets it to False, so the result is False exactly
        ' when one message has been shown.
        Dim flagReturn As Boolean = True
        ' In Visual Basic a String that is Nothing compares equal to "", so an unset application
        ' number also fails here.
        If (AppNo = "") Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            flagReturn = False
        ElseIf (AppNo.Length < 8 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            flagReturn = False
        ElseIf ((MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            flagReturn = False
        ElseIf (PinCode = "") Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            flagReturn = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            flagReturn = False
        ElseIf (TotalFPD = "") Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            flagReturn = False
        ElseIf (Me.cmbLAAddressProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            flagReturn = False
        ElseIf (Me.cmbLAIdentityProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            flagReturn = False
        ElseIf (Me.cmbLAIncomeProof.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            flagReturn = False
        ElseIf (Me.cmbLAPayModeFPD.SelectedIndex = -1) Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            flagReturn = False
        End If
        Return flagReturn
    End Function

    ''' <summary>
    ''' Keeps the report's application number in step with every edit before the section's change
    ''' handling runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric text boxes. Setting e.Handled to True discards the
    ''' keystroke, so any key for which onlynumber returns True never reaches the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress
        Dim keycode As Integer
        keycode = Asc(e.KeyChar)
        e.Handled = onlynumber(keycode)
    End Sub

#Region " EBI Implementation "
    Public str1 As String
    Public str As String

#End Region

#End Region

#Region " EBI Implementation Limits "
    Dim intMinRiderEntryAge, intMaxRiderEntryAge, intRiderExitAge As Integer
    ''' <summary>
    ''' Declared Double, so both limits can hold fractional amounts.
    ''' </summary>
    Dim intMinRiderSA, intMaxRiderSA As Double
    Private iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMaxMaturityAge, iMinMaturityAge, iMinAnnualPremium, Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA As Double
    Private dMinAP As Double
    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iTerm As Integer
    Dim LoadComplete As Boolean


#End Region

#Region " Add  A Child Benefit ABR  "
    Dim dMinADBRSA, dMaxADBRSA As Double
    Dim dPureProtectPremium As Double
    Dim dADBRPremium As Double
    Dim dWOPRPremium As Double
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dServiceTaxVal As Double
    Dim dEduCessVal As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    ''' <summary>
    ''' With no As clause, this field is typed Object, so it accepts any value, and arithmetic on it
    ''' is resolved at run time.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim strrptHeader As String

    ''' <summary>
    ''' A field initializer, so a new DBSQL is created for each instance before the constructor body
    ''' runs.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' Holds two statements, indexes 0 and 1.
    ''' </summary>
    Dim strSQL(1) As String
    ''' <summary>
    ''' Holds five statements, indexes 0 to 4.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    ''' <summary>
    ''' Holds four statements, indexes 0 to 3.
    ''' </summary>
    Dim strDeleteExitingData(3) As String
    Dim death_Benifit As Double
    Dim sName_IP As String
    Dim sProductCode As String
    Dim sProductType As String
    Dim sBirthDate_IP As String
    Dim sPremFreq_IP As String
    Dim sWaiver_IP As String
    Dim iIterations_IP As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_IP As Integer
    Dim iTerm_IP As Integer
    Dim iPPT_IP As Integer
    Dim iGender_IP As Integer
    Dim i As Integer
#End Region

#Region " Code To call all procedures for Yield Generation "
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' A 5 by 2 array, with indexes 0 to 4 and 0 to 1.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP, dInitialDeathBenefit_IP, dPremiumAmount_IP As Double
    Dim dADBRAmount_IP, dWopAmount_IP, dSumAssuredAmt, dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP, dBalPercent_IP, dProPercent_IP, dPrePercent_IP, dCIRSA_IP As Double
    ''' <summary>
    ''' Each array holds two values, indexes 0 and 1.
    ''' </summary>
    Dim dTotalWithdrawls(1), dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd, dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit, dAccumGuarantAdd, dAnnualGuarantAdd, dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev, dAnnualEstBonusAdd_Prev, dAccumGuarantAdd_Prev As Double
    Dim dTotModalPremium, dTotAnnualPremium, dAnnualPremium, dModalPremium As Double
    Dim ServiceTaxAnnual, ServiceTaxModal As Double
    Dim dAnnualADBRAmt, dAnnualWOPAmt, modalPremium As Double
    Dim productTerm As Integer = 20
    Dim bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean
    Dim dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP, dPOWSA_IP As Double
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until they are assigned or
    ''' sized with ReDim, and indexing them first raises NullReferenceException.
    ''' </summary>
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP(), dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Dim sGender_IP As String

    Private EbiInput As EBIInputParameters
    Dim sName_LSWII As String
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
    ''' <summary>
    ''' Declared Double, so it can hold fractional values.
    ''' </summary>
    Dim intPremiumFrequency As Double
    Dim dblMode As Double
    Dim gmb As Double
    Dim childAge As Integer
#End Region

    ''' <summary>
    ''' Dispose releases this container only when it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' With WithEvents, each Handles clause binds its handler to whichever control the field holds,
    ''' so assigning a new control to the field moves the handler to it.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' btnDelete_Click handles this button's Click, so pressing it asks the owning form to remove
    ''' this section.
    ''' </summary>
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Two handlers run for this box, the shared numeric KeyPress filter and TextChanged, which
    ''' updates the report's application number.
    ''' </summary>
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblCashBenefitMode As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbCashStartYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblCashStartYear As System.Windows.Forms.Label
    Friend WithEvents txtTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
