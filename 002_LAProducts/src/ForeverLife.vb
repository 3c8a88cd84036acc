#Region "Imports Directives"
#End Region

Partial Public Class ForeverLife
    Inherits Product

#Region "Variable Declaration"


#Region "ForeverLifeDeclaration"


#Region "DECLARATION FOR FOREVER LIFE"




#End Region
    ''' <summary>
    ''' Used as the caption on every validation message box in this panel.
    ''' </summary>
    Private ReadOnly strProductCode As String = "D04"
    Private ReadOnly StrProductName As String = "Forever Life RP"
    Private bFlag As Boolean
    ''' <summary>
    ''' Must be assigned before btnDelete is clicked, because the delete handler calls through
    ''' it.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private iAge As Integer 'holds the age of the Life to be Assured.
    Private iTerm As Integer 'holds the term selected by the user.
    Private iRiderTerm As Integer 'holds the term selected by the user for the rider.
    Private iPType As Integer 'holds the premium type (with exclusions or without) selected by the user.
    Private iMaxAge As Integer 'holds the Maximum Age for purchasing the Policy.
    Private iMinAge As Integer 'holds the Minimum Age for purchasing the Policy.
    Private iMinTerm As Integer 'The Minimum Term for any combination age and premium term
    Private iMaxTerm As Integer 'The Maximum Term for any combination age and premium term
    Private iMinVestingAge As Integer 'The Minimum Vesting Age for any combination age and premium term
    Private iMaxVestingAge As Integer 'The Maximun Vesting Age for any combination age and premium term
    Private intMinAP As Double 'holds the Minimum Annual Premium 
    Private intMinSA As Double 'holds the Minimum Sum Assured
    Private iInterest_Rate As Double 'holds the Interest Rate
    ''' <summary>
    ''' Indicates whether the panel has finished loading.
    ''' </summary>
    Private LoadComplete As Boolean 'checks the form completely loaded or not.
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dPremiumAmount As Double
    Private dStaffDiscount As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium As Double
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

#End Region

    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds give the upper index, so strSQL(1) holds 2 elements, indices 0 and 1.
    ''' </summary>
    Private strSQL(1) As String
    ''' <summary>
    ''' Holds 5 elements, indices 0 to 4.
    ''' </summary>
    Private strInsertDataSQL(4) As String
    ''' <summary>
    ''' Holds 4 elements, indices 0 to 3.
    ''' </summary>
    Private strDeleteExitingData(3) As String
    Private ModalAdjustmentFactor As Double
    Private dPremInst As Double
    Private EBIAnnualPremium As Double
    Private strSalesChannel As String
#Region "Variable Declaration For FEL"

    Private sName_FEL As String               'Holds the name.
    Private iage_FEL As Integer                  'Holds age.
    Private iGender_FEL As Integer               'Holds Gender.
    Private iTerm_FEL As Integer                 'Holds term.
    Private dFactor_FEL As Double                'To Calculate the Factor.
    Private dFactorPre_FEL As Double             'Holds factor for premium.
    Private dAnnualpre_FEL As Double             'Holds annual premium.
    Private dAnnualpremiumFEL As Double            'Holds the annualpremium.
    Private dGACalc_FEL As Double                'hold the calculation gauranteed addition
    Private dGACalc_FEL6 As Double                'hold the calculation gauranteed addition
    Private dGACalcPre_FEL As Double             'Holds the calculation for premium.
    Private dAccumGA_FEL As Double               'To Calculate the accumulated Gauranteed Addition
    Private dAnnualGAEstimatedBonus_FEL As Double 'holds The Estimated Bonus
    Private dAnnualGAEstimatedBonus_FEL6 As Double 'holds The Estimated Bonus
    Private dAccumGAEstimatedBonus_FEL As Double  'holds the Accumulated Bonus
    Private dAccumGAEstimatedBonus_FEL6 As Double  'holds the Accumulated Bonus
    Private dEstimatedDeathBenefit_FEL As Double
    Private dEstimatedDeathBenefit_FEL6 As Double
    Private dEstimatedMaturityBenefit_FEL As Double 'holds Estimated MaturityBenefit
    Private dSVFactor_FEL As Double              'holds Surrender value factor
    Private dPaidUpValueOfPolicy_FEL As Double   'holds paid up value
    Private dSurrenderValueOfPolicy_FEL As Double
    Private dSurrenderValueOfPolicy_FEL6 As Double
    Private dEstimatedLoanAvailable_FEL As Double
    Private dGAFactor_FEL As Double              'holds Gauranteed Factor
    Private dLoanFactor_FEL As Double            'holds Loan Factor
    Private dSpeSVFactor_FEL As Double           'holds Special Surender Factor
    Private dNGSurrenderValue_CB As Double
    Private dNGSurrenderValue_CB6 As Double
    Private MaxSurrenderValue_CB As Double
    Private MaxSurrenderValue_CB6 As Double
    Private LoanAmount_CB As Double
    Private LoanAmount_CB6 As Double
    Private dADBRSA_FEL As Double                'holds accidental death and disability sum assured.
    Private dCIRSA_FEL As Double                'Holds CI rider sum assured
    Private dABRSA_FEL As Double                 'holds Absolete Basic Sum Assured
    Private dWOPR_FEL As Double
    Private dBasePre_FEL As Double               'holds absolete basic Premium.
    Private dADBRPre_FEL As Double
    Private dCIRPre_FEL As Double
    Private dABRPre_FEL As Double               'holds absolute basic Premium.
    Private dAccumGAEstimatedBonusPre_FEL As Double
    Private dGuaranteedSA_FEL As Double          'holds Gauranteed Sum Assured.
    Private dEstimatedAccumBonus_FEL As Double   'holds EstimatedAccBonus.
    Private dEstimatedAnnualAccumBonus_FEL As Double 'holds EstimatedAnnuAccumBonus.
    Private dEstimatedTotalVestingAmt_FEL1 As Double
    Private dEstimatedTotalVestingAmt_FEL2 As Double
    Private dAnnuity_FEL1 As Double
    Private dAnnuity_FEL2 As Double
    Private dDeathBenefit_FEL As Double
    Private dPremiumAmount_FEL As Double
    Private dInitialDeathBenefit_FEL As Double
    Private dInitialPremiumAmount_FEL As Double
    Private bWithDB_FEL As Boolean               'Checks with or withouot death benefit.
    Private bADBR_FEL As Boolean                 'Checks Accidental Death and Disability rider exists or not.
    Private bWOP_FEL As Boolean                  'Checks Waiver of premium rider exists or not.
    Private bCIR_FEL As Boolean
    Private bIsLifeTime_FEL As Boolean
    ''' <summary>
    ''' A two-dimensional array declared without bounds, which remains Nothing until it is
    ''' sized.
    ''' </summary>
    Private dEBIof10_FEL(,) As Double
    Private dEBIof6_FEL(,) As String
    ''' <summary>
    ''' Remains Nothing until it is sized, like the other EBI arrays.
    ''' </summary>
    Private dTempEBI_FEL(,) As Double              'holds ebitemperarory.
    Private dAnnuEBI10_FEL As Double             'holds 10years Annuver ebi .
    Private dAnnuEBI6_FEL As Double              'holds 6years Annuver ebi . 
    Private iRepricingYears_FEL As Integer       'holds Repricing years.
    Private iPensionMode_FEL As Integer          'holds pensionmode submitted by the user.
    Private iPensionType_FEL As Integer
    Private iSpouseAge_FEL As Integer

    Private sAnnuOpt1_FEL As String              'holds pension type submitted by the user.
    Private sFreqPen_FEL As String               'holds frequency of pension .
    Private sResAnnu_FEL As String               'retuns selectedAnnuity.
    Private sPensionPer_FEL As String            'holds monthmode.
    Private sAnnuOpt2_FEL As String              'holds annuity type of pension.

    Private dTotalPremiumAndTopup_FEL As Double  'holds total amount paid by the policy holder.
    Private dTotalChargesForSumm_FEL As Double   'holds total chanrges for summary.
    Private sPolicyType_FEL As String            'holds policy type.
    Private sPensionMode_FEL As String           'holds the pension mode.
    Private sRepricing_FEL As String             'holds the repricing submitted by the user.
    Private sGender_FEL As String                'holds gender submitted by the user.

    ''' <summary>
    ''' Held as Object, so any member access on it is late-bound and checked only at run time.
    ''' </summary>
    Public oParamForEBI_ForeverLife As Object
    Private oISL_FEL As Object
    Private bComplete As Boolean
    Private dGASurrenderValueOfPolicy_FEL As Double
    Private iPremFrequency_FEL As Integer
    Private dAnnualPremium_FEL As Double
    Private dYield10 As Double
    Private dYield6 As Double
    Private dADBRPremDouble_FEL As Double
    Private dABRPremDouble_FEL As Double
    Private dCIRPremDouble_FEL As Double
    ''' <summary>
    ''' Declared without bounds and remains Nothing until it is sized with ReDim or assigned an
    ''' array.
    ''' </summary>
    Private dIRR10_FEL() As Double
    ''' <summary>
    ''' Declared without bounds and remains Nothing until it is sized with ReDim or assigned an
    ''' array.
    ''' </summary>
    Private dIRR6_FEL() As Double
    Private dAnnualGAEstimatedBonusPrev_FEL As Double
#End Region


#End Region

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because the WithEvents
    ''' fields are Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components is non-Nothing only when components were added to the container. Disposing
    ''' only when disposing is True keeps managed objects untouched during finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is always disposed last, after this panel's own container has been
        ' released.
        MyBase.Dispose(disposing)
    End Sub


#Region "SetControlText"

    ''' <summary>
    ''' The property is typed Object. Assigning to the Boolean field converts the value, so
    ''' "True" or 1 works, while text that is not Boolean raises InvalidCastException. This
    ''' property stores the flag only and does not show or hide btnDelete itself.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        '****************************************************
        'Purpose        : To Set/Get whether the Delete button is shown.
        'Inputs         : ShowDeleteButton
        'Outputs        : NA
        'Returns        : NA
        '****************************************************
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs at most once while blnSetData is True. Edits made after the first successful call
    ''' are not copied unless blnSetData is cleared first.
    ''' </summary>
    Public Sub SetLADetails()
        '****************************************************
        'Purpose    	: To store the Life Assured details
        'Inputs     	: NA
        'Outputs   	    : NA
        'Returns    	: NA
        '****************************************************
        If blnSetData = True Then Exit Sub
        strApplicationNumber = AppNo
        ' The selected indices are stored, not the item texts. Their meaning depends on the
        ' item order in each combo, so reordering the items changes what the stored numbers
        ' mean.
        intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
        intIdentityProof = cmbLAIdentityProof.SelectedIndex
        intIncomeProof = cmbLAIncomeProof.SelectedIndex
        blnEBIProof = IsSignedBI
        strMICRCode = MicrCode
        strPINCode = PinCode
        blnHTWT = IsHtWtSubmitted
        blnNominee = IsNomPropAppointee
        ' The flag is set only after every field has been copied, so an exception partway
        ' through leaves it False and the next call copies again.
        blnSetData = True
    End Sub
#End Region


#Region "Deletebutton"

    ''' <summary>
    ''' objFrmProduct is declared as Object, so this call is late-bound and resolved at run
    ''' time. The call fails if objFrmProduct is Nothing or its object has no
    ''' SetControlsAfterDeleteButton member. Me.Name tells the parent form which product panel
    ''' is being removed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region


#Region "LAValidations"
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the user sees one message
    ''' at a time. The result stays True only when every check passes. Reordering the checks
    ''' changes which problem is reported first.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        '****************************************************
        'Purpose       	 : Function to Validate Life Assured Information
        'Inputs        	 : NA
        'Outputs       	 : NA
        'Returns       	 : True or False
        '****************************************************
        Validate_LA = True
        ' VB treats Nothing as equal to "" in this comparison, so an unset application number
        ' is caught here before Length is read.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf TotalFPD = "" Then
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
    End Function
#End Region


#Region "Common Events"

    ''' <summary>
    ''' One handler filters keystrokes for all four numeric boxes. Adding a box to the Handles
    ''' list gives it the same filter.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress
        '****************************************************
        'Purpose        : To allow only numbers in the Life Assured fields during keypress.
        'Inputs         : Object and e of Type KeyPressEventArgs
        'Outputs        : NA
        'Returns        : NA
        '****************************************************
        Dim KeyAscii As Integer
        ' Asc converts the character to its code in the current code page before it is passed
        ' on as an Integer.
        KeyAscii = Asc(e.KeyChar)
        ' Setting Handled to True drops the typed character. The character is therefore
        ' discarded whenever onlynumber returns True.
        e.Handled = onlynumber(KeyAscii)
    End Sub

#End Region


#Region "Control Creation Variables"
    ''' <summary>
    ''' WithEvents is required for the Handles clauses on btnDelete and the four LA text boxes.
    ''' Removing it from those fields stops their handlers from compiling.
    ''' </summary>
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtStdEduCessArrears As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArrear As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRPremInst4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRPremInst3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRPremInst2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRPremInst1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAPExtra As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
#End Region


End Class
