' A user control for one insurance product that gathers life-assured details from its form
' controls, checks them, and copies them into fields shared through its base class Product.
' Validate_LA runs an ordered chain of checks and stops at the first failure with a message box.
' SetLADetails copies the control values only once, guarded by blnSetData, so it should run after
' validation has passed. Key filtering on four numeric text boxes and a change handler on the
' application number feed the same data.
#Region "Namespace Referred"
Imports LAProducts.CalculationFunctions
Imports LAProducts.FileCreation
#End Region
Partial Public Class AssuredSavingInsurancePlan
    Inherits Product

#Region "Class Level Variable(s)"
    ''' <summary>
    ''' Product code and display name; StrProductName is also the caption of every validation
    ''' message box below.
    ''' </summary>
    Private strProductCode As String = "E18"
    Private StrProductName As String = "Assured Saving Insurance Plan"
    Private minAnnualPremium As Double
    Private maxAnnualPremium As Double
    Private saMultFactor As Double
    Private iPremFrequency As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dblMode As Double
    Private guaranteedMaturityBenefit As Double
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private frmtopup_PINSUP As frmTopUpNew
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinAge5 As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private minModalPremium As Integer
    Private maxModalPremium As Integer
    Private intMinSA As Double
    Private intMaxSA As Double
    Private intMaxAgeAtEntry As Integer
    Private EL_PremiumAlocationCharge As Double
    Private El_PolicyAdminChargeOnePay As Double
    Private El_PolicyAdminChargeFivePay As Double
    Private EL_ReturnGaranteeCharge As Double
    Private EL_MonyMarketFundChages As Double
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 elements.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private sName_P As String
    Private sProductCode As String
    Public str As String
    Public str1 As String
    Private iIterations_PINSUP As Short
    Private iage_PINSUP As Short
    Private iGender_PINSUP As Short
    Private iTerm_PINSUP As Short
    Private iTermStart_PINSUP As Object
    Private iTermEnd_PINSUP As Short
    Private sgender As String
    Private dDeathBenefit_PINSUP As Double
    Private dPremiumAmount_PINSUP As Double
    Private dInitialDeathBenefit_PINSUP As Double
    Private dInitialPremiumAmount_PINSUP As Double
    Private Ebi_LG As Object
    Private dIRR() As Double
    ''' <summary>
    ''' Upper bound 1 gives two slots, as with dEstimatedFundValue_PINSUP below.
    ''' </summary>
    Private dYield(1) As Double
    Private iAutomaticCoverC1_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short
    Private bPINifeTime_PINSUP As Boolean
    Private dEBIof10_PINSUP(,) As Double
    Private dIRREBI10_PINSUP(,) As Double
    Private dIRREBI6_PINSUP(,) As Double
    Private dTempEBI_PINSUP(,) As Double
    Private dTotalAdditionCredits_PINSUP As Double
    Private dTotalPremiumAndTopup_PINSUP As Double
    Private dTotalChargesForSumm_PINSUP As Double
    Private dIRRForEBI10_PINSUP As Double
    Private dIRRForEBI6_PINSUP As Double
    Private dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    Public dEstimatedFundValue_PINSUP(1) As Double
    Private EbiInput As New EBIInputParameters
    Private Output() As EBIOutputParameters
    Public dSumAssuredMultiple As Double = 0
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0
    Private LoadComplete As Boolean
    Private Fund1 As String
    Private Fund2 As String
    Private Fund3 As String
    Private Fund4 As String
    Private Fund5 As String
    Private Fund6 As String
    Private Fund7 As String
    Private Fund8 As String
    Private Fund9 As String
    Private Fund10 As String
    Private Fund11 As String
    Private Fund12 As String
    Private Fund13 As String
    Private Fund1_2 As String
    Private Fund2_2 As String
    Private Fund3_2 As String
    Private Fund4_2 As String
    Private Fund5_2 As String
    Private Fund6_2 As String
    Private Fund7_2 As String
    Private Fund8_2 As String
    Private intMinRiderEntryAge As Double
    Private intMaxRiderEntryAge As Double
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intRiderExitAge As Double
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit Dispose, when disposing is True,
        ' not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class dispose runs in both cases, so the control's own resources are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

#Region "Property"
    'This property is used for the display of the delete button.
    Public Property ShowDeleteButton() As Object
        Get
            ' Returns the stored Boolean boxed as Object.
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            ' The property is typed Object, so CBool converts the value; input CBool cannot
            ' convert, such as non-numeric text, throws InvalidCastException.
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property
#End Region

#Region "Calculations : Setting LA Details"
    'Function to set LA Details
    Public Sub SetLADetails()
        ' The copy happens only on the first call; later calls keep the first values even if the
        ' form has changed, unless blnSetData is reset to False elsewhere.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is -1 when nothing is chosen and is copied as is; Validate_LA rejects
            ' -1 for these three lists.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex

            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' An empty TotalFPD becomes 0; otherwise the text is parsed, so "2500" gives 2500.0,
            ' while non-numeric text throws FormatException because Validate_LA only checks for
            ' emptiness.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

    'To Show the delete button if any child control Delete button else hide delete button for all child controls.
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is an Object, so this call is late bound and passes this control's Name to
        ' the host form at run time; a host without that method throws MissingMemberException.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number is refreshed before the LA section is told of
        ' the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    'To Perform all validation w.r.t. LA
    Public Overrides Function Validate_LA() As Boolean
        ' Starts True and is cleared by the first failing check; the ElseIf chain means only one
        ' message is shown per call, in the order written.
        Dim blnVal As Boolean = True
        'Application Form Number
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnVal = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnVal = False
        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnVal = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnVal = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnVal = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnVal = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnVal = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnVal = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnVal = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnVal = False
        End If
        Return blnVal
    End Function

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim intKeyAsci As Integer
        ' Asc gives the character code of the pressed key; setting Handled to True suppresses that
        ' key in whichever of the four boxes raised the event.
        intKeyAsci = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyAsci)
    End Sub
#End Region

End Class
