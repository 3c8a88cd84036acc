' Holds the screen state for the product named "Young Genius" (code "AT"), a control derived from
' LAProducts.Product that declares its calculation fields, report strings and Windows Forms
' controls. Its members here cover the LA section. Validate_LA checks the application number, MICR
' code, pin code, collected first premium and four combo selections, stopping at the first failure
' with a message box. SetLADetails copies the same inputs into the strApplicationNumber and
' related fields, but only once, guarded by blnSetData. The four numeric text boxes filter key
' presses through onlynumber, and the delete button hands control to the hosting form object
' through late binding.
#Region "Imports"
Imports iTextSharp.text
Imports iTextSharp.text.pdf


#End Region

Partial Public Class YoungGenius
    Inherits LAProducts.Product
    Private ds As DataSet

    Dim iPremFrequency_YG As Integer ' Premium payment frequency  
    ' variables declared here This variable should not be exposed outside this Prodcut. Hence declared as Private
    Private sName_YG, sGender_YG As String
    Private dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble, dStaffDiscount As Double
    Dim bIsLifeTime_YG As Boolean
    Dim iAge As Integer
    Dim iIterations_YG, iage_YG, iGender_YG As Integer
    Dim iTerm_YG, iPPT_YG, iTermStart_YG, iTermEnd_YG, iStaffDiscount_YG As Integer
    Dim bADBR_YG, bCIR_YG As Boolean
    Private dFactor_YG, dFactorPre_YG As Double
    Private dCharges, dSpart As Double
    Private dAnnualpre_YG As Double

    Private dGACalc_YG, dGACalc_YG6, dGACalcPre_YG As Double
    Private dAccumGA_YG As Double
    Private dAnnualGAEstimatedBonus_YG, dAnnualGAEstimatedBonus_YG6 As Double
    Private dAccumGAEstimatedBonus_YG, dAccumGAEstimatedBonus_YG6 As Double
    Private dEstimatedDeathBenefit_YG, dEstimatedDeathBenefit_YG6 As Double
    Private dEstimatedMaturityBenefit_YG, dEstimatedMaturityBenefit_YG6 As Double
    Private dSVFactor_YG, dPaidUpValueOfPolicy_YG As Double
    Private dSurrenderValueOfPolicy_YG, dSurrenderValueOfPolicy_YG6 As Double
    Private dEstimatedLoanAvailable_YG, dEstimatedLoanAvailable_YG6 As Double
    Private dGAFactor_YG, dLoanFactor_YG, dSpeSVFactor_YG As Double 'Variables related to Factors.
    Private dADBRSA_YG, dCIRSA_YG, dABRSA_YG As Double '''''For Death benefit calculaion 
    Private dWOPR_YG As Double '''''For Death benefit calculaion 
    Private dBasePre_YG, dADBRPre_YG, dCIRPre_YG, dABRPre_YG, dAccumGAEstimatedBonusPre_YG As Double
    Private dGuaranteedSA_YG As Double
    Private dEstimatedAccumBonus_YG As Double
    Private dEstimatedAnnualAccumBonus_YG As Double
    Private dEstimatedTotalVestingAmt_YG1 As Double
    Private dEstimatedTotalVestingAmt_YG2 As Double
    Private dAnnuity_YG1 As Double
    Private dAnnuity_YG2 As Double
    Private dDeathBenefit_YG, dPremiumAmount_YG As Double
    Private dInitialDeathBenefit_YG, dInitialPremiumAmount_YG As Double
    ''' <summary>
    ''' Fixed values for this product; StrProductName is the caption of every message box raised by
    ''' Validate_LA.
    ''' </summary>
    Private strProductCode As String = "AT"
    Private StrProductName As String = "Young Genius"
    Private strPrductsubname As String
    Private iMinSpouseAge, iMaxSpouseAge As Integer
    ''' <summary>
    ''' Typed Object, so btnDelete_Click's call to SetControlsAfterDeleteButton is resolved at run
    ''' time. If this is still Nothing or lacks that member, the click throws instead of failing at
    ''' compile time.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing value for ShowDeleteButton; it is only stored and returned here.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' A VB array bound gives the upper index, so (1) creates two elements, 0 and 1.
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
    Private dMaxSA_PPC, dMinSA_PPC, dMaxSA_PPE, dMinSA_PPE As Double
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA, dMaxADBRSA As Double
    Private dPureProtectPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax, dServiceTaxVal, dEduCessVal, dEduCess As Double
    ''' <summary>
    ''' Each name before its own As clause takes that type, so dNSAPCharges is Double,
    ''' dTotalFirstPremium is Object and the last three are Double.
    ''' </summary>
    Private dNSAPCharges As Double, dTotalFirstPremium As Object, dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String
    ''' <summary>
    ''' Created once per control instance during construction, after MyBase.New and before
    ''' InitializeComponent runs.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' Upper bounds again: strSQL has 2 slots, strInsertDataSQL 5 and strDeleteExitingData 4.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim death_Benifit As Double

    'variable for FYPD
    Dim sName_IP, sProductCode, sProductType, sBirthDate_IP, sPremFreq_IP, sWaiver_IP As String
    ' Illustration age is used to calculate EBI
    Dim iIterations_IP As Integer, strfname, strLname As String, iAge_IP, iTerm_IP, iPPT_IP, iGender_IP As Integer

    Dim i As Integer
    Public str1, str As String
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Two-dimensional with bounds 4 and 1, giving 5 rows of 2 values, all starting at 0.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double


    Dim dAccumGA As Double
    Dim dDeathBenefit_IP, dInitialDeathBenefit_IP, dPremiumAmount_IP, dADBRAmount_IP, dWopAmount_IP As Double
    Dim dSumAssuredAmt, dInitialPremiumAmount_IP, dMaxPercent_IP, dBalPercent_IP, dProPercent_IP, dPrePercent_IP, dCIRSA_IP As Double
    ''' <summary>
    ''' Each array holds two Double values, indexes 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1), dTotalTopups(1) As Double
    Dim bIsLifeTime_IP As Boolean
    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dTotModalPremium As Double
    Dim dTotAnnualPremium As Double

    Dim dAnnualPremium As Double
    Dim dModalPremium As Double
    Dim ServiceTaxAnnual, ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualWOPAmt As Double


    ' Rider and Rider SA variables
    Dim bADBR_IP, bABR_IP, bWOP_IP, bIBR_IP As Boolean
    Dim dADBRSA_IP, dIBRSA_IP, dABRSA_IP, dWOPRSA_IP, dPOWSA_IP As Double
    ''' <summary>
    ''' Declared without bounds, so both stay Nothing until sized with ReDim or assigned; despite
    ''' the d prefix they hold String values.
    ''' </summary>
    Dim dEBIof10_IP(,), dEBIof6_IP(,) As String
    ' If there is any change in data type, it to be carried in InputParameters

    Dim dTempEBI_IP(,) As Double
    ''' <summary>
    ''' With no As clause this field and oLG are Object, so member access on them is late bound.
    ''' </summary>
    Public oParamForEBI_IP
    Dim oLG
    Dim dIRREBI10_IP() As Double
    Dim dIRREBI6_IP() As Double

    Public bComplete As Boolean

    Dim sGender_IP As String

    Dim EbiInput As EBIInputParameters

    '---for lifelong solution2 variables
    Dim sName_LSWII As String
    ''' <summary>
    ''' The single As Double covers every name in the list, including intPremiumFrequency.
    ''' </summary>
    Dim dblAnnualPremium, dblSumAssured, intPremiumFrequency, dblMode, iPremFrequency_Cash, gmb As Double
    Dim childAge As Integer
#Region "Form controls"

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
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
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPTerm As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents txtTerm As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblCashBenefitMode As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODChildAge As System.Windows.Forms.TextBox
    Friend WithEvents txtChildName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbPPOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbChildGender As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox

#End Region

    ''' <summary>
    ''' The property and its Value have no declared type, so both are Object. Assigning to the
    ''' Boolean field converts the value, which means "True" works but text that is not a Boolean
    ''' throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes a snapshot of the LA inputs the first time it runs. While blnSetData stays True, later
    ''' calls change nothing, even if the controls were edited.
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
        End If
    End Sub

    ''' <summary>
    ''' Passes this control's Name so the host knows which product control asked for the delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Call objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' A failing check sets only the local blnFlag and then uses Exit Function, so the function
    ''' returns its default of False. Checks run in the order shown, and the user sees just the
    ''' first problem.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnFlag As Boolean = True

        ' In VB string comparison Nothing equals "", so an unset AppNo also stops here and the
        ' length test below never sees Nothing.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        ' Or evaluates both sides, which is harmless here. Example: "1234567" (7 digits) and a
        ' 16-digit number fail, while any length from 8 to 15 passes.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        ' The MICR code is optional, so a blank or all-space value skips the check. Otherwise
        ' "012345678" fails for the leading zero, "12345678" fails at 8 characters and "123456789"
        ' passes. The length is tested on the untrimmed text.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        ' Example: "400001" passes, "040001" fails for the leading zero and "40001" fails for
        ' length.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        ' Only emptiness is tested here; the amount is not parsed or range-checked in this method.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", Me.StrProductName)
            blnFlag = False
            Exit Function
        End If

        ' SelectedIndex -1 means no item is chosen, which is the state this and the next three
        ' checks reject.
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", Me.StrProductName)
            blnFlag = False : Exit Function
        End If

        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", Me.StrProductName)
            blnFlag = False : Exit Function
        End If

        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", Me.StrProductName)
            blnFlag = False : Exit Function
        End If

        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", Me.StrProductName)
            blnFlag = False : Exit Function
        End If
        ' Reached only when every check above passed, so this returns True.
        Return (blnFlag)
    End Function

    ''' <summary>
    ''' Every keystroke that changes the text refreshes the report copy of the number and calls
    ''' ChangeInLASection.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves all four numeric boxes. Setting e.Handled to True suppresses the typed
    ''' character, so whatever onlynumber returns for the character code decides whether it appears.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Field initializers such as objDB run after MyBase.New. Every control field stays Nothing
    ''' until InitializeComponent creates it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing True), not during
        ' finalization; the base class is always called last.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Designer container for non-visual components; it can be Nothing, which is why Dispose checks
    ''' it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
