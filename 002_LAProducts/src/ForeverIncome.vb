Imports LAProducts.modGeneral
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class ForeverIncome
    Inherits Product
    Private pdfFilePath As String
    Private ReadOnly strProductCode As String
    ''' <summary>
    ''' StrProductName is the title of every message box Validate_LA shows. Being ReadOnly, it can
    ''' be assigned only in its declaration or in a constructor of this class.
    ''' </summary>
    Private ReadOnly StrProductName As String
    ''' <summary>
    ''' Typed as Object, so any host form can be stored here and calls on it are bound at run time.
    ''' btnDelete_Click depends on it being set.
    ''' </summary>
    Public objFrmProduct As Object
#Region "Variable/Property Declaration"
    ''' <summary>
    ''' Backing store for ShowDeleteButton. It always holds a real Boolean because the setter
    ''' converts with CBool before storing.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean

    ''' <summary>
    ''' Premium amounts for the base plan and for the ADBR, ABR and CIR riders, each kept in its own
    ''' Double.
    ''' </summary>
    Private dSNPPremDouble As Double

    Private dADBRPremDouble As Double

    Private dABRPremDouble As Double

    Private dCIRPremDouble As Double

    Private dStaffDiscount As Double
    ''' <summary>
    ''' A single As clause gives every name in the list the same type, so all three are Integers.
    ''' </summary>
    Private iAge, iTerm, iPPT As Integer
    ''' <summary>
    ''' From here to the spouse-age pair, each line holds a lower and an upper bound for the same
    ''' quantity, kept side by side.
    ''' </summary>
    Private iMinVestingAge, iMaxVestingAge As Integer
    Private iMinTerm, iMaxTerm As Integer
    Private iMinAge, iMaxAge As Integer
    Private iMinSpouseAge, iMaxSpouseAge As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    ''ArrearAndInterest Variables
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Unlike the Double fields around it, this is an Object. Any arithmetic or comparison on it is
    ''' late-bound and needs a value that converts to a number at run time.
    ''' </summary>
    Private dTotalFirstPremium As Object
    Private dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    'Validations
    Private dSNPMaxSA, dSNPMinSA As Double

    ''' <summary>
    ''' Short limits these rider entry ages to -32768 through 32767, and assigning an Integer to
    ''' them is a narrowing conversion.
    ''' </summary>
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short

    ''' <summary>
    ''' Holds a Double, so a minimum annual premium with a fractional part is stored without
    ''' truncation.
    ''' </summary>
    Private intMinAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double

    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double

    ''' <summary>
    ''' The database helper starts as Nothing, and it must be assigned before any member is called
    ''' on it.
    ''' </summary>
    Private objDB As DBSQL
    ''' <summary>
    ''' These three String arrays are declared without bounds. Each is Nothing until a ReDim or an
    ''' assignment gives it elements, and reading Length before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private strSQL() As String
    Private strInsertDataSQL() As String
    Private strDeleteExitingData() As String

    ''' <summary>
    ''' Typed as Object, so any value CBool can convert is accepted. A value it cannot convert
    ''' throws on assignment.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ' Returns the stored Boolean boxed as Object, so a reader always gets True or False,
            ' whatever type of value was assigned.
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            ' CBool turns a number of 0 into False and any nonzero number, such as 1 or -1, into
            ' True.
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

#End Region
#Region "EBI Variables"
    Private sName_GSIP As String
    Private sProductCode As String
    Private iIterations_GSIP As Integer
    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer
    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer
    Private iStaffDiscount_GSIP As Integer
    Private dFactor_GSIP As Double
    Private dFactorPre_GSIP As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_GSIP As Double
    Private dGACalc_GSIP As Double
    Private dGACalc_GSIP6 As Double
    Private dGACalcPre_GSIP As Double
    Private dAccumGA_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP6 As Double
    Private dAccumGAEstimatedBonus_GSIP As Double
    Private dAccumGAEstimatedBonus_GSIP6 As Double
    Private dEstimatedDeathBenefit_GSIP As Double
    Private dEstimatedDeathBenefit_GSIP6 As Double
    Private dEstimatedMaturityBenefit_GSIP As Double
    Private dEstimatedMaturityBenefit_GSIP6 As Double
    Private dSVFactor_GSIP As Double
    Private dPaidUpValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP6 As Double
    Private dEstimatedLoanAvailable_GSIP As Double
    Private dEstimatedLoanAvailable_GSIP6 As Double
    Private dGAFactor_GSIP As Double
    Private dLoanFactor_GSIP As Double
    Private dSpeSVFactor_GSIP As Double
    Private dADBRSA_GSIP As Double
    Private dCIRSA_GSIP As Double
    Private dABRSA_GSIP As Double
    Private dWOPR_GSIP As Double
    Private dBasePre_GSIP As Double
    Private dADBRPre_GSIP As Double
    Private dCIRPre_GSIP As Double
    Private dABRPre_GSIP As Double
    Private dAccumGAEstimatedBonusPre_GSIP As Double
    Private dGuaranteedSA_GSIP As Double
    Private dEstimatedAccumBonus_GSIP As Double
    Private dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1 As Double
    Private dEstimatedTotalVestingAmt_GSIP2 As Double
    Private dAnnuity_GSIP1 As Double
    Private dAnnuity_GSIP2 As Double
    Private dDeathBenefit_GSIP As Double
    Private dPremiumAmount_GSIP As Double

    Private dInitialDeathBenefit_GSIP As Double
    Private dInitialPremiumAmount_GSIP As Double

    Private iNoOfpages_GSIP As Integer
    Private iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' Being Const, this value is fixed at compile time and is implicitly Shared, so every instance
    ''' sees 30.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Private strName As String
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean

    ''' <summary>
    ''' Two-dimensional and unsized, so it stays Nothing until a ReDim sets both dimensions.
    ''' </summary>
    Private dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Its elements are Strings, not Doubles, so numbers kept here must be converted when stored
    ''' and when read back.
    ''' </summary>
    Private dEBIof6_GSIP(,) As String

    ''' <summary>
    ''' One-dimensional and unsized, so each of these is Nothing until it is given elements.
    ''' </summary>
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
    Private dTempEBI_GSIP(,) As Double
    Private dAnnuEBI10_GSIP As Double
    Private dAnnuEBI6_GSIP As Double

    Private iRepricingYears_GSIP As Integer
    Private iPensionMode_GSIP As Integer
    Private iPensionType_GSIP As Integer
    Private iSpouseAge_GSIP As Integer

    Private sAnnuOpt1_GSIP As String
    Private sFreqPen_GSIP As String
    Private sResAnnu_GSIP As String
    Private sPensionPer_GSIP As String
    Private sAnnuOpt2_GSIP As String

    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double
    Private sPolicyType_GSIP As String
    Private sPensionMode_GSIP As String
    Private sRepricing_GSIP As String
    Private sGender_GSIP As String
    ''' <summary>
    ''' Public and typed as Object, so other code can hand in any parameter object, and members
    ''' called on it bind at run time.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
#End Region
#Region "EBI Variables End"
    Private dYield10, dYield6 As Double
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
    Private intMinYearAP As Double
    Private intMinMonthAP As Double
    ''' <summary>
    ''' Both StringBuilder fields start as Nothing, so a new instance must be assigned before Append
    ''' or ToString is called.
    ''' </summary>
    Private strResponse As System.Text.StringBuilder
    Private strResponseIllustration As System.Text.StringBuilder
#End Region
#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class attach to these controls. Assigning a new
    ''' control to such a field moves the handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDRiderCoverageTerm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Validate_LA fails until this combo has a selection.
    ''' </summary>
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    ''' <summary>
    ''' Its KeyPress runs through both txtLA_KeyPress and txtLAApplicationNo_KeyPress, so a key
    ''' reaches it only when the last handler to run gets False from onlynumber.
    ''' </summary>
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox

    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' Validate_LA treats SelectedIndex -1 on this combo, and on the identity and address proof
    ''' combos below, as no choice made. SetLADetails stores the index itself, not the text.
    ''' </summary>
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
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArrear As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCIR As System.Windows.Forms.TextBox
    Friend WithEvents txtABRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtADBRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtSnPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSTCess As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtAnnuty As System.Windows.Forms.TextBox
    Friend WithEvents RDAnnuty As System.Windows.Forms.RadioButton
    Friend WithEvents RDModal As System.Windows.Forms.RadioButton
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Validate_LA parses this text with Double.Parse and may overwrite it with the amount rounded
    ''' up to the next hundred.
    ''' </summary>
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPPT As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents txtRetirementAge As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
#End Region
#Region " Form Load Code"
#End Region
#Region "Property/Function/Sub declarations"
#End Region
#Region "Low Level Forms code"
#End Region
#Region " FrmPremiumCalculator_Activated "
#End Region
#Region " FrmPremiumCalculator_Paint "
#End Region
#Region "Main Calculations"
#End Region
#Region "Validation"
    '
    '   Name            :   Validate_LA
    '   Parameters      :
    '   Returns         :   The validated information
    '   Description     :   Handles all validations used in any section of the Product
    '   Date Created    :   31 March 2009
    '
#Region " Other  "
#End Region
#Region " LA Section  "
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the user sees one message per
    ''' attempt. The result is True only when every branch is skipped.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' Starts True, and each failing branch sets it to False.
        Dim blnValidatedInput As Boolean = True

        'Application no validation

        If (AppNo = "") Then
            ' The ElseIf chain runs a check only when every earlier one has passed, and each
            ' message box uses StrProductName as its title.
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValidatedInput = False
        ElseIf (AppNo.Length < 6 Or AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnValidatedInput = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValidatedInput = False
        ElseIf (PinCode = "") Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValidatedInput = False
        ElseIf ((PinCode.StartsWith("0") Or PinCode.Length <> 6)) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValidatedInput = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValidatedInput = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValidatedInput = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValidatedInput = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValidatedInput = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValidatedInput = False
        ElseIf Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            Dim mode As Integer
            ' CInt turns the remainder into a whole amount. For 1250 it is 50, and 1250 - 50 + 100
            ' gives the 1300 that is offered and, on OK, written back.
            mode = CInt(Double.Parse(txtPODModalPremium.Text) Mod 100)
            If mode > 0 Then
                ' The offered amount and the value written back on OK use the same formula, so the
                ' user accepts exactly what is shown.
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - mode + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtPODModalPremium.Text = CStr(Double.Parse(txtPODModalPremium.Text) - mode + 100)
                Else
                    ' On Cancel the text is left unchanged and focus returns to the box for manual
                    ' editing.
                    txtPODModalPremium.Focus()
                End If
            End If
            ' This stays False even after OK, so the caller gets no success on this pass. The next
            ' call sees an exact hundred and skips this branch.
            blnValidatedInput = False
        End If

        ' True here means no branch fired, including the rounding branch, so the modal premium
        ' text was an exact multiple of 100.
        Return blnValidatedInput
    End Function
#End Region
#End Region

    ''' <summary>
    ''' Setting Handled to True drops the key before it reaches the text box. The returned flag from
    ''' onlynumber therefore decides which characters these four boxes accept.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, _
    txtLACollectedFirstPremium.KeyPress
        Dim intTemp As Integer
        ' Asc takes the character code of the typed key, which is what onlynumber receives.
        intTemp = Asc(e.KeyChar)
        e.Handled = onlynumber(intTemp)
    End Sub

#Region "Events"

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles btnDelete.Click
        ' objFrmProduct is an Object, so this call is bound at run time. It must be set before the
        ' button is clicked, and the target must have SetControlsAfterDeleteButton taking the
        ' section name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' TextChanged fires for text set by code as well as for typing, so both updates below also
    ''' follow programmatic changes.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' This runs on every edit, so the report copy of the application number always matches the
        ' box.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ' This is called after the report number is updated, so it sees the new value.
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' This handles the same four KeyPress events as txtLA_KeyPress, with the same onlynumber
    ''' result applied.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, _
    txtLACollectedFirstPremium.KeyPress
        Dim intTemp As Integer
        intTemp = Asc(e.KeyChar)
        ' Each handler sets Handled from onlynumber for the same character code, so the value left
        ' on e is the one from whichever handler runs last.
        e.Handled = onlynumber(intTemp)
    End Sub

#End Region

    ''' <summary>
    ''' Copies this section's applicant details into shared state once. After Common.blnSetData is
    ''' True, later calls return at once without overwriting it.
    ''' </summary>
    Public Sub SetLADetails()
        ' The flag lives in Common, so other code must set it back to False before edited details
        ' can be copied again.
        If Common.blnSetData Then Exit Sub

        ' Proof fields store combo indexes rather than text, so they stay meaningful only while
        ' the list order stays the same.
        Common.strApplicationNumber = CStr(AppNo)
        Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
        Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
        Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
        ' The checkbox-backed values are converted with CBool, so each must convert cleanly to
        ' Boolean.
        Common.blnEBIProof = CBool(IsSignedBI)
        ' An empty MICR code is copied as it stands, and nothing in this method checks it.
        Common.strMICRCode = CStr(MicrCode)
        Common.strPINCode = CStr(PinCode)
        Common.blnHTWT = CBool(IsHtWtSubmitted)
        Common.blnNominee = CBool(IsNomPropAppointee)
        ' The flag is set last. If any earlier assignment throws, it stays False and the next call
        ' copies everything again.
        Common.blnSetData = True
    End Sub
End Class
