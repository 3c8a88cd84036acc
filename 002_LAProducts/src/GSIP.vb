' Holds the entry state for one insurance product, identified by a fixed code and name, as a
' Windows Forms partial class built on Product. It carries a large set of fields for premiums,
' limits, benefit figures and report paging, plus the life-assured section of the screen. Key
' presses in the numeric text boxes are filtered through Common.onlynumber, and each edit to the
' application number is copied to the report field and signalled through ChangeInLASection.
' Validate_LA checks the entered details, SetLADetails copies them into inherited fields while
' blnSetData is False, and the delete button hands control to the object held in objFrmProduct.
Partial Public Class GSIP
    Inherits Product
    Private ReadOnly strProductCode As String = "E05"
    Private ReadOnly StrProductName As String = "Guaranteed Savings Insurance Plan"
    ''' <summary>
    ''' Declared as Object, so calls on it such as SetControlsAfterDeleteButton are late bound and
    ''' resolved at run time against whatever object is assigned here.
    ''' </summary>
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean

    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double

    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer

    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer

    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' With no As clause this field is typed Object, unlike the Double totals around it.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    'Code added on 10 Feb 2010

    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double

    Private intMinRiderEntryAge As Int16
    Private intMaxRiderEntryAge As Int16

    Private intMinAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double
    'end added on 10 feb 2010
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings, the insert array five and the
    ''' delete array four.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String  'SQL String objects to insert values again in table
    Dim strDeleteExitingData(3) As String

    Dim sName_GSIP As String 'Proposer Name
    Dim sProductCode As String 'ProductCode
    Dim iIterations_GSIP As Integer
    Dim iage_GSIP As Integer
    Dim iGender_GSIP As Integer
    Dim iTerm_GSIP As Integer ' Policy Term
    Dim iPPT_GSIP As Integer  ' Premium Payment Term
    Dim iTermStart_GSIP As Integer
    Dim iTermEnd_GSIP As Integer
    Dim iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP As Double
    Dim dFactorPre_GSIP As Double ' Premium Factor
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_GSIP As Double ' Premium SnP
    Dim dGACalc_GSIP As Double
    Dim dGACalc_GSIP6 As Double
    Dim dGACalcPre_GSIP As Double
    Dim dAccumGA_GSIP As Double ' Accumulated Guaranteed amount
    Dim dAnnualGAEstimatedBonus_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP6 As Double ' Annual Estimated Bonus
    Dim dAccumGAEstimatedBonus_GSIP As Double ' Accumulated Estimated Bonus
    Dim dAccumGAEstimatedBonus_GSIP6 As Double ' Accumulated Estimated Bonus
    Dim dEstimatedDeathBenefit_GSIP As Double ' Estimated Death Benefit
    Dim dEstimatedDeathBenefit_GSIP6 As Double ' Estimated Death Benefit
    Dim dEstimatedMaturityBenefit_GSIP As Double 'Estimated Maturity Benefit
    Dim dEstimatedMaturityBenefit_GSIP6 As Double 'Estimated Maturity Benefit
    Dim dSVFactor_GSIP As Double 'Surrender value Factor
    Dim dPaidUpValueOfPolicy_GSIP As Double 'Paid Up value of the policy
    Dim dSurrenderValueOfPolicy_GSIP As Double 'Surrender Value of Policy
    Dim dSurrenderValueOfPolicy_GSIP6 As Double 'Surrender Value of Policy than 6
    Dim dEstimatedLoanAvailable_GSIP As Double 'Estimated Loan Available
    Dim dEstimatedLoanAvailable_GSIP6 As Double 'Estimated Loan Available  than 6
    Dim dGAFactor_GSIP As Double 'GA Factor
    Dim dLoanFactor_GSIP As Double 'Loan Factor
    Dim dSpeSVFactor_GSIP As Double 'Special Surrender value Factor
    Dim dADBRSA_GSIP As Double   'ADBR sum assured
    Dim dCIRSA_GSIP As Double   'CIR sum assured
    Dim dABRSA_GSIP As Double   'ABR sum assured
    Dim dWOPR_GSIP As Double    'WOPR rate of the policy
    Dim dBasePre_GSIP As Double    'Base premium
    Dim dADBRPre_GSIP As Double    'ADBR premium
    Dim dCIRPre_GSIP As Double    'CIR premium
    Dim dABRPre_GSIP As Double    'ABR premimum

    Dim dAccumGAEstimatedBonusPre_GSIP As Double

    Dim dGuaranteedSA_GSIP As Double
    Dim dEstimatedAccumBonus_GSIP As Double 'Addendum 1
    Dim dEstimatedAnnualAccumBonus_GSIP As Double 'Addendum 3
    Dim dEstimatedTotalVestingAmt_GSIP1 As Double 'Addendum 1
    Dim dEstimatedTotalVestingAmt_GSIP2 As Double 'Addendum 3


    Dim dAnnuity_GSIP1 As Double 'Addendum 1
    Dim dAnnuity_GSIP2 As Double 'Addendum 3
    'Added to print the paramater as on 07 Nov
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double
    Private iNoOfpages_GSIP As Integer
    Private iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' Fixed at 30 rows per page as a constant, so it cannot be changed at run time like the page
    ''' count and last-page line count above it.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP As Boolean ' Yes
    Dim bADBR_GSIP As Boolean ' Yes
    Dim bWOP_GSIP As Boolean  ' No
    Dim bCIR_GSIP As Boolean  ' No
    Dim bIsLifeTime_GSIP As Boolean
    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Two-dimensional String array, unlike the Double table dEBIof10_GSIP; neither is sized here,
    ''' so both stay Nothing until assigned or ReDim'd.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP As Integer 'PPT for APE
    Dim iPensionMode_GSIP As Integer
    Dim iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP As String
    Dim sFreqPen_GSIP As String
    Dim sResAnnu_GSIP As String
    Dim sPensionPer_GSIP As String
    Dim sAnnuOpt2_GSIP As String
    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP As String
    Dim sPensionMode_GSIP As String
    Dim sRepricing_GSIP As String
    Dim sGender_GSIP As String
    ''' <summary>
    ''' Typed Object, like oSnPR_GSIP, so members used on either are bound at run time.
    ''' </summary>
    Public oParamForEBI_GSIP
    Dim oSnPR_GSIP
    Dim iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
    Private dYield10 As Double
    Private dYield6 As Double
    Private strSalesChannel As String
    'Code added to save data
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Untyped property, so it reads and writes Object; the value is converted to Boolean when
    ''' stored in blnShowDeleteButton, and a value that cannot convert, such as "abc", throws an
    ''' InvalidCastException.
    ''' </summary>
    Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    Public Sub SetLADetails()
        ' Copying happens only while blnSetData is False; setting it True at the end means later
        ' calls keep the first captured values until the flag is False again.
        If blnSetData = False Then
            'Set All LA Details here
            strApplicationNumber = Me.AppNo
            ' Stores the combo box positions rather than the item text, so -1 is stored for any
            ' proof left unselected.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = Me.IsSignedBI
            strMICRCode = Me.MicrCode
            strPINCode = Me.PinCode
            blnHTWT = Me.IsHtWtSubmitted
            blnNominee = Me.IsNomPropAppointee
            blnSetData = True
        End If
    End Sub
    'To Validate All the details entered
    Public Overrides Function Validate_LA() As Boolean
        ' Checks run in order and stop at the first failure, showing one message captioned with
        ' the product name and returning False; True comes back only when every check passes.
        Dim blnValidate As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf ((MicrCode.Trim <> "") And ((MicrCode.StartsWith("0")) Or (MicrCode.Length <> 9))) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf (PinCode.StartsWith("0")) Or (PinCode.Length <> 6) Then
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
        ElseIf (Double.Parse(txtPODModalPremium.Text) Mod 100) > 0 Then
            MessageBox.Show("Modal Premium should be multiple of 100", StrProductName)
            Return False
        End If
        Return blnValidate
    End Function

    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                                                                            txtLAApplicationNo.KeyPress, _
                                                                            txtLACollectedFirstPremium.KeyPress, _
                                                                            txtLAPinCode.KeyPress, _
                                                                            txtLAMICRCode.KeyPress

        Dim AscCode As Integer

        ' Converts the typed character to its code and lets Common.onlynumber decide; when it
        ' returns True, e.Handled suppresses the character in the text box.
        AscCode = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(AscCode)

    End Sub

    ''' <summary>
    ''' Passes this control's Name to the owner's SetControlsAfterDeleteButton through a late-bound
    ''' call, since objFrmProduct is typed Object.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report's copy of the application number in step with each edit before the
        ' section change is signalled.
        strApplicationNumber_ForPQSReport = Me.AppNo
        Me.ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                                            txtLAApplicationNo.KeyPress, _
                                            txtLACollectedFirstPremium.KeyPress, _
                                            txtLAPinCode.KeyPress, _
                                            txtLAMICRCode.KeyPress

        Dim AscCode As Integer

        AscCode = Asc(e.KeyChar)
        ' Same numeric filter as txtLA_KeyPress, bound to the same four text boxes.
        e.Handled = Common.onlynumber(AscCode)

    End Sub

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so it must run before any handler here
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, when disposing is True;
        ' the base class is disposed in every case.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
