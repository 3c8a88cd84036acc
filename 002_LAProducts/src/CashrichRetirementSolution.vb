' Holds the life-assured section of one product's application form: it validates the section's
' inputs, filters keystrokes, and copies the entered values into inherited fields. Validate_LA
' checks the fields in a fixed order and stops at the first failure, showing a message captioned
' with StrProductName. SetLADetails runs its copy only while blnSetData is False, and then sets it
' so that later calls do nothing. Editing the application number updates
' strApplicationNumber_ForPQSReport and then calls ChangeInLASection. The delete button passes the
' work to objFrmProduct through a late-bound call.
Imports EBILibrary
Imports System.Math

Partial Public Class CashrichRetirementSolution
    Inherits LAProducts.Product

#Region "Variables Declaration Section"

    Private spouseAge As Integer
    ''' <summary>
    ''' Typed as Object, so calls such as SetControlsAfterDeleteButton are resolved at run time, and
    ''' a missing member fails only when that call is reached.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private ds As DataSet
    Private objParameterToRead As EBIParameters
    Private sarrdbsql(1) As String
    Private YieldForScene1 As Double
    Private intMinRiderEntryAge, intMaxRiderEntryAge, intRiderExitAge As Integer
    Private intMinRiderSA, intMaxRiderSA As Double

    Private iMinTerm, iMaxTerm As Integer
    Private iMinAge, iMaxAge As Integer
    Private iMaxMaturityAge, iMinMaturityAge As Integer
    Private iMinAnnualPremium As Integer
    Private Pay_mode As Integer
    Private BaseAnnual_Income As Double
    Private dMinSA, dMinAP As Double
    Private dMaxSA_PPC, dMinSA_PPC As Double
    Private dMaxSA_PPE, dMinSA_PPE As Double
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA, dMaxADBRSA As Double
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
    Private dInterestAmount As Double 'Interest Amount
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String

    ''' <summary>
    ''' Created when the control is constructed, so it exists before any method of this class runs.
    ''' </summary>
    Private objDB As New DBSQL
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Dim death_Benifit As Double

    Dim sName_IP As String, sProductCode As String, sProductType As String
    Dim sBirthDate_IP As String, sPremFreq_IP As String, sWaiver_IP As String
    Dim iIterations_IP As Integer
    Private strfname As String
    Private strLname As String
    Dim iAge_IP As Integer, iTerm_IP As Integer, iPPT_IP As Integer, iGender_IP As Integer
    Dim i As Integer
    Public str1 As String, str As String
    Dim dEstAccumB_Scen2 As Double
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP As Double, dInitialDeathBenefit_IP As Double
    Dim dPremiumAmount_IP As Double, dADBRAmount_IP As Double, dWopAmount_IP As Double
    Dim dSumAssuredAmt As Double, dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP As Double, dBalPercent_IP As Double, dProPercent_IP As Double, dPrePercent_IP As Double
    Dim dCIRSA_IP As Double
    Dim dTotalWithdrawls(1) As Double, dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double, dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double, dAnnualGuarantAdd As Double, dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double, dAnnualEstBonusAdd_Prev As Double, dAccumGuarantAdd_Prev As Double
    Dim dTotModalPremium As Double, dTotAnnualPremium As Double
    Dim dAnnualPremium As Double, dModalPremium As Double
    Dim ServiceTaxAnnual As Double, ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualWOPAmt As Double
    Private modalPremium As Double
    Dim EbiOutputER() As EBIOutputParameters
    Dim EbiOutputCA() As TraditionalOutputParameters
    Private productTerm As Integer = 20
    Dim bADBR_IP As Boolean, bABR_IP As Boolean, bWOP_IP As Boolean, bIBR_IP As Boolean
    Dim dADBRSA_IP As Double, dIBRSA_IP As Double, dABRSA_IP As Double, dWOPRSA_IP As Double, dPOWSA_IP As Double
    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Private oLG As Object

    Dim dIRREBI10_IP() As Double
    Dim dIRREBI6_IP() As Double
    Dim EbiInput As New EBIInputParameters

    Public bComplete As Boolean
    Dim sGender_IP As String

#End Region

    Private sName_YG As String
    Private sGender_YG As String
    Private iPremFrequency_YG As Integer
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    Private bIsLifeTime_YG As Boolean
    Private iAge As Integer
    Private iIterations_YG As Integer
    Private iage_YG As Integer
    Private iGender_YG As Integer
    Private iTerm_YG As Integer
    Private iPPT_YG As Integer
    Private iTermStart_YG, iTermEnd_YG As Integer
    Private iStaffDiscount_YG As Integer

    Private bADBR_YG As Boolean
    Private bCIR_YG As Boolean
    Private dFactor_YG, dFactorPre_YG As Double

    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_YG As Double
    Private dGACalc_YG, dGACalc_YG6, dGACalcPre_YG As Double
    Private dAccumGA_YG As Double
    Private dAnnualGAEstimatedBonus_YG, dAnnualGAEstimatedBonus_YG6 As Double
    Private dAccumGAEstimatedBonus_YG, dAccumGAEstimatedBonus_YG6 As Double
    Private dEstimatedDeathBenefit_YG, dEstimatedDeathBenefit_YG6 As Double
    Private dEstimatedMaturityBenefit_YG, dEstimatedMaturityBenefit_YG6 As Double
    Private dSVFactor_YG As Double
    Private dPaidUpValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG, dSurrenderValueOfPolicy_YG6 As Double
    Private dEstimatedLoanAvailable_YG, dEstimatedLoanAvailable_YG6 As Double

    Private dGAFactor_YG, dLoanFactor_YG As Double
    Private dSpeSVFactor_YG As Double
    Private dADBRSA_YG As Double, dCIRSA_YG As Double, dABRSA_YG As Double
    Private dWOPR_YG As Double

    Private dBasePre_YG As Double
    Private dADBRPre_YG As Double
    Private dCIRPre_YG As Double
    Private dABRPre_YG As Double
    Private dAccumGAEstimatedBonusPre_YG As Double

    Private dGuaranteedSA_YG As Double
    Private dEstimatedAccumBonus_YG As Double
    Private dEstimatedAnnualAccumBonus_YG As Double
    Private dEstimatedTotalVestingAmt_YG1 As Double
    Private dEstimatedTotalVestingAmt_YG2 As Double


    Private dAnnuity_YG1 As Double
    Private dAnnuity_YG2 As Double

    Private dDeathBenefit_YG As Double
    Private dPremiumAmount_YG As Double
    Private dInitialDeathBenefit_YG As Double

    Private dInitialPremiumAmount_YG As Double
    ''' <summary>
    ''' StrProductName is the caption for every validation message box in Validate_LA.
    ''' </summary>
    Private strProductCode As String = "AT"
    Private StrProductName As String = "Cashrich Retirement Solution"
    Private strPrductsubname As String
    Private iMinSpouseAge, iMaxSpouseAge As Integer
    Private sName_LSWII As String
    Private dblAnnualPremium As Double
    Private dblSumAssured As Double
    Private vestingAge As Double
    Private dblAssureBenefitFactor As Double
    Private netYield As Double
    Private modalPremiumCA As Double
    Private modalPremiumER As Double
    Private lumpSum As Double
    Private lumpSum8 As Double
    Private lumpSum4 As Double
    Private annuity8 As Double
    Private annuity4 As Double
    Private annuity8Amount As Double
    Private annuity4Amount As Double
    Private lumpSumPaidtoNominee8 As Double
    Private lumpSumPaidtoNominee4 As Double
    Private intPremiumFrequency As Double
    Private dblMode As Double
    Private gmb As Double

    Private childAge As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach handlers to these controls.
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

    ''' <summary>
    ''' InitializeComponent builds the designer controls, so it must run before any event handler or
    ''' property touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose, not during finalization. The
        ' base Dispose still runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The property is exposed as Object but stored as Boolean. A value that CBool cannot convert
    ''' throws InvalidCastException. A non-zero number or the string "True" is stored as True.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

#Region "Validate_LA"
    '**************************************************************************************************
    'Purpose            : To validate data in Life Assured Section
    'Input Parameters   : None.
    'Return Values      : True if the data is valid
    '**************************************************************************************************
    Public Overrides Function Validate_LA() As Boolean

        ' The result starts as True and is set to False only by the first check that fails. If
        ' every branch is skipped, the function returns True.
        Validate_LA = True
        If AppNo = "" Then

            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
            Exit Function

        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
            Exit Function

        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function

        ElseIf PinCode = "" Then

            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
            Exit Function

        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
            Exit Function

        End If

    End Function
#End Region


    ''' <summary>
    ''' The report copy of the application number is updated before ChangeInLASection runs, so that
    ''' call already sees the new value.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric text boxes. The character code goes to onlynumber, and
    ''' setting Handled to True stops the character from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

#Region "Button Delete Click"
    ''' <summary>
    ''' This control's Name is passed so that the owning form can tell which product instance to
    ''' remove.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name) 'Deleting the product from the Page
    End Sub
#End Region

#Region "Set LA Details"
    ''' <summary>
    ''' The copy happens only while blnSetData is False. Setting blnSetData to True afterwards means
    ''' repeated calls keep the first captured values until blnSetData is set back to False.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' Combo selections are stored as indexes rather than text, so -1 is stored if nothing
            ' is selected. Validate_LA rejects that case.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee

            ' The flag is set only after every field has been copied, so a call that fails partway
            ' leaves the guard open.
            blnSetData = True
        End If

    End Sub
#End Region

End Class
