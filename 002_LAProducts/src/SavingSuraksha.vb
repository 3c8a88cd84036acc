Imports CrystalDecisions.CrystalReports.Engine

'Class for Saving Suraksha
Partial Public Class SavingSuraksha
    Inherits Product

    Private strProductCode As String = "E11" 'UIN Code for New Saving suraksha
    Private ReadOnly StrProductName As String = "Savings Suraksha"
    Dim intPremiumFrequency As Double = 1
    Dim ppt As Integer
    Dim setModalPremium As Double
    Public objFrmProduct As Object
    Dim minAnnualPremium As Double

    'Validation Initializing Variables
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' The property is typed Object, but the value is stored as a Boolean. A value that cannot
    ''' convert to Boolean fails on assignment.
    ''' </summary>
    Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    Dim iPType As Integer           'Premium Type Depending On the Policy Term Selected
    Dim fromAgeOrPcd As Boolean     'TO Check From Age or PCD
    Dim iMaxAge As Integer          'To Get the Maximum Age of the Person
    Dim iMinAge As Integer          'To Get the Minimum Age of the Person
    Dim iMinTerm As Integer         'To Get the Minimum Term
    Dim iMaxTerm As Integer         'To Get the Maximum Term
    Dim iMinVestingAge As Integer   'To Get the Minimum Vesting Age
    Dim iMaxVestingAge As Integer   'TO Get the maximum vesting Age
    Dim dStaffDiscount As Double    'Discount Percentage
    Dim iPremium_Frequency As Integer  'To Calculate the Basic Premium
    Dim iInterest_Rate As Double       ' To Calculate the Interest Rate
    Dim iAge As Integer                'To Get the Age of the Person
    Dim iTerm As Integer               'To Get the Term
    Dim iMinAnnualPremium As Integer   'To Get the Minimum Annual Premium
    ''' <summary>
    ''' VB arrays are sized by upper bound, so (1) holds two elements.
    ''' </summary>
    Dim strTestData(1) As String       'String Array Variable To keep the Data
    'Calculating the First Time Premium
    Dim dFinalPremium As Double      'Variable Declared for Final Premium
    Dim dServiceTax As Double       'Service Tax Varriable
    Dim dEduCess As Double          'Education Cess Varriable
    Dim dNSAPCharges As Double       'To Get the NSAP Charges
    ''' <summary>
    ''' With no As clause, this is declared as Object.
    ''' </summary>
    Dim dTotalFirstPremium         'Total First Premium of First Year
    Dim dPremiumArrear As Double     'Arrear of the Caluculated Premium
    Dim dSTEduCessArrear As Double  'ST Edu Cess Arrear for the Premium
    Dim dInterestAmount As Double    'Interest Amount
    Dim ServiceTaxYear1 As Double
    Dim ServiceTaxYear2 As Double
    'Loading Throuh Excel
    Dim dTotalPremiumWOXRT As Double        'Premium Amount without Extra Rate In Second Year onwards
    Dim dTotalPremiumXRT As Double          'Premium Amount with Extra Rate In Second Year onwards
    Dim dTotalFirstPremWOXRT As Double      'First Year Premium Amount without Extra Rate
    Dim dTotalFirstPremXRT As Double        'First Year Premium Amount with Extra Rate

    'Range check added for new SNP Product
    Dim dSNPMMaxSA As Double 'Max SA under SNP MM
    Dim dSNPMMinSA As Double 'Min SA under SNP MM
    Dim LoadComplete As Boolean
    Dim objDB As New DBSQL
    ''' <summary>
    ''' Two elements, indexes 0 and 1.
    ''' </summary>
    Dim sarrdbsql(1) As String
    ''' <summary>
    ''' Five elements, indexes 0 to 4.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    ''' <summary>
    ''' Four elements, indexes 0 to 3.
    ''' </summary>
    Dim strDeleteExitingData(3) As String


    ' SnPm Variable 
    Dim sName_SnPM As String, sProductCode As String
    Dim iIterations_SnPM As Integer, iage_SnPM As Integer, iGender_SnPM As Integer, iTerm_SnPM As Integer, iTermStart_SnPM As Integer, iTermEnd_SnPM As Integer
    Dim dFactor_SnPM As Double, dFactorPre_SnPM As Double, dCharges As Double, dSpart As Double, dAnnualpre_SnPM As Double
    Dim dGACalc_SnPM As Double, dGACalcPre_SnPM As Double, dAccumGA_SnPM As Double, dAnnualGAEstimatedBonus_SnPM As Double
    Dim dAccumGAEstimatedBonus_SnPM As Double, dEstimatedDeathBenefit_SnPM As Double, dEstimatedMaturityBenefit_SnPM As Double
    Dim dSVFactor_SnPM As Double, dPaidUpValueOfPolicy_SnPM As Double, dSurrenderValueOfPolicy_SnPM As Double
    Dim dEstimatedLoanAvailable_SnPM As Double, dGAFactor_SnPM As Double, dLoanFactor_SnPM As Double
    Dim dSpeSVFactor_SnPM As Double, dADBRSA_SnPM As Double, dCIRSA_SnPM As Double, dABRSA_SnPM As Double
    Dim dWOPR_SnPM As Double, dBasePre_SnPM As Double, dADBRPre_SnPM As Double, dCIRPre_SnPM As Double, dABRPre_SnPM As Double
    ''' <summary>
    ''' iPageBreakDisclaimer(1) holds two elements.
    ''' </summary>
    Dim iPageBreakScenario As Integer, iPageBreakDisclaimer(1) As Integer, dAccumGAEstimatedBonusPre_SnPM As Double
    ''' <summary>
    ''' In VB.NET the trailing As Double applies to all three names, so each one is a Double.
    ''' </summary>
    Dim dGuaranteedSA_SnPM, dEstimatedAccumBonus_SnPM, dEstimatedAnnualAccumBonus_SnPM As Double
    Dim dEstimatedAccumBonus_SnPM1 As Double, dEstimatedAccumBonus_SnPM2 As Double
    Dim dEstimatedTotalVestingAmt_SnPM1 As Double, dEstimatedTotalVestingAmt_SnPM2 As Double
    Dim dAnnuity_SnPM1 As Double, dAnnuity_SnPM2 As Double
    Dim dDeathBenefit_SnPM As Double, dPremiumAmount_SnPM As Double
    Dim dInitialDeathBenefit_SnPM As Double, dInitialPremiumAmount_SnPM As Double
    Dim iNoOfpages_SnPM As Integer, iLinesOnLastPage_SnPM As Integer
    Dim strName As String
    Dim bWithDB_SnPM As Boolean, bADBR_SnPM As Boolean, bWOP_SnPM As Boolean
    Dim bCIR_SnPM As Boolean, bIsLifeTime_SnPM As Boolean
    Const iRowsPerPage_SnPM As Integer = 40
    Dim dEBIof10_SnPM(,) As Double, dIRR10_SnPM() As Double, dIRR6_SnPM() As Double
    Dim dTempEBI_SnPM(,) As Double, dAnnuEBI10_SnPM As Double, dAnnuEBI6_SnPM As Double

    'Setting Parameters For EBI Calculation
    Dim iRepricingYears_SnPM As Integer, iPensionMode_SnPM As Integer, iPensionType_SnPM As Integer, iSpouseAge_SnPM As Integer
    Dim sAnnuOpt1_SnPM As String, sFreqPen_SnPM As String, sResAnnu_SnPM As String, sPensionPer_SnPM As String
    Dim sAnnuOpt2_SnPM As String, dTotalPremiumAndTopup_SnPM As Double

    'Saving Parameters In QPD Report
    Dim dTotalChargesForSumm_SnPM As Double, sPolicyType_SnPM As String, sPensionMode_SnPM As String
    Dim sRepricing_SnPM As String, sGender_SnPM As String

    Dim oParamForEBI_SnPM As Object

#Region " Windows Form Designer generated code "


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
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


    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate

#End Region

    ''' <summary>
    ''' Copies the insured person's details into Common only while Common.blnSetData is False. The
    ''' flag is set last, so later calls write nothing and the first set of values stays in place.
    ''' </summary>
    Public Sub SetLADetails()
        ' Anything that should be able to refresh these values has to clear Common.blnSetData
        ' first.
        If Not Common.blnSetData Then

            Common.strApplicationNumber = Me.AppNo
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            Common.blnSetData = True

        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order. The first failure shows one message, returns False and skips
    ''' the rest, so the user sees one problem at a time. It returns True only when every check
    ''' passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Validate_LA = True

        ' The empty check comes before the length check so that a blank entry gets its own
        ' message. The length check takes 8 to 15 characters inclusive: 7 is rejected, 8 and 15
        ' are accepted.
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.MicrCode.Trim <> "" And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf Me.TotalFPD = "" Then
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
#Region "Properties"

    ''' <summary>
    ''' Keeps the report's application number in step with every edit, then reports the change to
    ''' the section.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = Me.AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' One handler serves the application number, first premium, MICR and pin code boxes. When
    ''' Common.onlynumber returns True, Handled is set and the key is dropped before it reaches the
    ''' box.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim blnKeyPress As Boolean
        blnKeyPress = Common.onlynumber(Asc(e.KeyChar))

        e.Handled = blnKeyPress
    End Sub

#End Region

    ''' <summary>
    ''' objFrmProduct is late-bound. It must be assigned before this button is clicked, or the call
    ''' fails at run time. The tab is identified by this control's Name.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        '--- Delete the Insured tab
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class still runs its own cleanup in both cases.
        MyBase.Dispose(disposing)
    End Sub



End Class
