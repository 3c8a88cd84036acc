' Implements one life-insurance product screen as a partial WinForms user control derived from
' Product, with product code "T33". It declares working fields for premium, rider and
' benefit-illustration figures, and designer fields for the input controls. In the code here,
' key-press handlers limit several text boxes to digits, and Validate_LA checks the inputs in a
' fixed order. SetLADetails copies the inputs once into shared Common fields, and Delete hands
' control back to the host form. Dispose releases the designer container.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class HomeProtect
    Inherits Product
#Region " Class Member Declarations "
    Dim strProductCode As String = "T33"
    ''' <summary>
    ''' Used as the caption of every message box raised by Validate_LA, so changing it changes every
    ''' validation prompt.
    ''' </summary>
    Dim StrProductName As String = "HomeProtect (T33)"
    ''' <summary>
    ''' Typed as Object, so the call in btnDelete_Click is late-bound and only checked at runtime.
    ''' It must be assigned to a host that exposes SetControlsAfterDeleteButton before Delete is
    ''' clicked, or the click throws.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing store for ShowDeleteButton; it always holds a real Boolean even though the property
    ''' is typed Object.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim EbiInput As New EBIInputParameters
    Dim EbiTrad As New TradInputParameter

#Region "LoadPlanDetailsValue Initialisation"
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iPType As Integer
    Dim iMaxAge As Integer
    Dim iMinAge As Integer
    Dim iMinMaturityAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinLoanTenure As Integer
    Dim iMaxSA As Integer
    Dim iMinSA As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim iInterest_Rate As Double
    Dim iCeasingAge As Integer
    Dim dStaffDiscount15 As Double
    Dim dStaffDiscount20 As Double
    Dim intMinRiderEntryAge As Short
    Dim intMaxRiderEntryAge As Short
    Dim LoadComplete As Boolean
    Dim dBasePremium As Double
    Dim dIncomeBenefit As Double
    Dim dModal_Discount As Double
    Dim iPremium_Frequency As Integer
    Dim dVolume_Discount As Double
    Dim dModal_Adjust_Factor As Double
    Dim dADBR_PremAmt As Double
    Dim dABR_PremAmt As Double
    Dim dCIBR_PremAmt As Double
    Dim dBase_PremAmt As Double
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dNSAPCharges As Double
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dMinAP As Integer
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
#End Region

#Region "EBI Deatils Declaration"
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two strings (indexes 0 and 1).
    ''' </summary>
    Dim sarrdbsql(1) As String

    ''' <summary>
    ''' Five SQL strings (indexes 0 to 4); the array below holds four (0 to 3).
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

#End Region

#Region "EBI Paramters Declaration"
    Dim sName_HP As String
    Dim sProductCode As String
    Dim iIterations_HP As Integer
    Dim strfname As String
    Dim strLname As String
    Dim iAge_HP As Integer
    Dim iTerm_HP As Integer
    Dim iPPT_HP As Integer
    Dim iGender_HP As Integer
#End Region

#Region "All Required Rider"
#End Region


#End Region
#Region "Class Member Declarations"
    Dim i As Integer

    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' A 5-by-2 array: first index 0 to 4, second index 0 to 1.
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dAccumGA_prv As Double
    ''' <summary>
    ''' In VB.NET the trailing As Double applies to both names, so dDeathBenefit_HP and
    ''' dDeathBenefit_HP6 are both Double.
    ''' </summary>
    Dim dDeathBenefit_HP, dDeathBenefit_HP6 As Double
    Dim dInitialDeathBenefit_HP As Double
    Dim dPremiumAmount_HP As Double 'annual premium to be used in EBI
    Dim dIBRAmount_HP As Double 'annual income benefit rider amount
    Dim dADBRAmount_HP As Double 'annual accidental rider death benefit amount
    Dim dABRAmount_HP As Double 'annual accidental benefit rider amount
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_HP As Double

    Dim dMaxPercent_HP As Double
    Dim dBalPercent_HP As Double
    Dim dProPercent_HP As Double 'This is the value of Prorata percentage accepted from user by the screen
    Dim dPrePercent_HP As Double ' This is the value of Prorata percentage caluculated by Proposed Given Percentage/Number of Years
    Dim dCIRSA_HP As Double


    ''' <summary>
    ''' Two elements each (indexes 0 and 1), here and in dTotalTopups.
    ''' </summary>
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
    Dim bIsLifeTime_HP As Boolean


    Dim dTotal_AccumGuarantAdd As Double
    Dim dTotal_EstAccumBonusAdd As Double
    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double
    Dim dAccumGuarantAdd6 As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualGuarantAdd6 As Double
    Dim dAnnualEstBonusAdd As Double
    Dim dAnnualGuarantAdd_Prev As Double
    Dim dAnnualEstBonusAdd_Prev As Double
    Dim dAccumGuarantAdd_Prev As Double
    Dim dAnnualPremium As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualABRAmt As Double
    Dim dAnnualCIBRAmt As Double
    Dim bADBR_HP As Boolean
    Dim bABR_HP As Boolean
    Dim bWOP_HP As Boolean
    Dim bIBR_HP As Boolean
    Dim dADBRSA_HP As Double
    Dim dIBRSA_HP As Double
    Dim dABRSA_HP As Double
    Dim dWOPRSA_HP As Double
    Dim dPOWSA_HP As Double
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until a ReDim sizes it; the same holds for
    ''' dTempEBI_HP and the two arrays starting with dIRREBI.
    ''' </summary>
    Dim dEBIof10_HP(,) As Double
    Dim dTempEBI_HP(,) As Double
    Dim oParamForEBI_HP As Object
    Dim oCB As Object
    Dim dIRREBI10_HP() As Double
    Dim dIRREBI6_HP() As Double
    Public bComplete As Boolean
    Dim sGender_HP As String
    Dim dTotalTopup As Double
    Dim dTotalFirstPremium As Double
    Dim dPremInst As Double
    Dim EBIAnnualPremium As Double
    Dim strSalesChannel As String
    Dim strIllustrateTerm As String

    ''' <summary>
    ''' Accepts any value and converts it with CBool. Nonzero numbers and "True" give True, while 0,
    ''' "False" and Nothing give False. A string that is neither a Boolean nor a number throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Copies the application number, the selected proof indexes, the MICR code, the pin code and
    ''' the checkbox-derived flags into Common only while Common.blnSetData is False. It then sets
    ''' the flag, so later calls do nothing until other code clears it. An unselected combo is
    ''' stored as -1.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = CStr(AppNo)
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(IsSignedBI)
            Common.strMICRCode = CStr(MicrCode)
            Common.strPINCode = CStr(PinCode)
            Common.blnHTWT = CBool(IsHtWtSubmitted)
            Common.blnNominee = CBool(IsNomPropAppointee)
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Passes this control's Name so the host form can tell which product panel asked to be
    ''' deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Fires on every edit, including each typed digit. The report's application number and the
    ''' section-change logic therefore always see the current text.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' txtLAApplicationNo.KeyPress is also handled by txtLA_KeyPress below, so both handlers run
    ''' for that box. Each sets the same Handled value, so the outcome is the same as one.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        e.Handled = Common.onlynumber(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Setting Handled to True drops the character. A key is kept only when Common.onlynumber,
    ''' given its character code, returns False.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        e.Handled = Common.onlynumber(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Only the first failing check is reported because the checks form one ElseIf chain. The order
    ''' of the branches decides which message the user sees, and the function returns False after
    ''' one message.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        ' A VB string compared with "" is also True when it is Nothing, so a missing AppNo is
        ' caught here before .Length is read below.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValid = False
        End If
        Return blnValid
    End Function

    ''' <summary>
    ''' InitializeComponent creates the controls declared below and wires their WithEvents handlers.
    ''' Nothing may touch those controls before it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On that path the designer container
        ' and its components are released; both paths still call the base Dispose.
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
    ''' WithEvents is what lets the Handles clauses above attach to these controls, so removing it
    ''' from a field silently detaches its handler.
    ''' </summary>
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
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
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAPExtra As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSAOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtOutstandLoanAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtLoanTenure As System.Windows.Forms.TextBox
    Friend WithEvents cmbUpfront As System.Windows.Forms.ComboBox
    Friend WithEvents txtHPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' chkFrm60 and ChkPan are declared here with the other designer controls; no logic above reads
    ''' them.
    ''' </summary>
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox

End Class
