' Defines a product entry form that inherits Product and holds the limits, premium, tax and
' illustration fields for this plan. The code shown covers the life-assured application section.
' SetLADetails copies the application number, proof selections, MICR code, PIN code and checkbox
' states into the shared Common fields once. Validate_LA checks those inputs in a fixed order and
' stops at the first failure. The key-press and text-changed handlers filter numeric entry and
' pass application-number edits on to ChangeInLASection. The delete button hands control to the
' hosting form held in objFrmProduct.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing


Partial Public Class ShubhRetirementSP
    Inherits Product

    Dim strProductCode As String = "U95"
    ''' <summary>
    ''' Used as the caption of every message box raised by Validate_LA.
    ''' </summary>
    Dim StrProductName As String = "Shubh Retirement SP"
    Dim strPrductsubname As String
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    ''' <summary>
    ''' Late-bound, so btnDelete_Click resolves SetControlsAfterDeleteButton only at run time. It
    ''' must hold an object exposing that method before the button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' In VB the bound is the upper index, so this holds two elements; the same applies to the
    ''' other sized arrays below.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim YieldForScene1 As Double
    Dim intMinRiderEntryAge As Integer
    Dim intMaxRiderEntryAge As Integer
    Dim intRiderExitAge As Integer
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMaxMaturityAge As Integer
    Dim iMinMaturityAge As Integer
    Dim iMinAnnualPremium As Integer
    Dim Pay_mode As Integer
    Dim BaseAnnual_Income As Double
    Dim dMinSA As Double
    Dim dMinAP As Double
    Dim dMaxSA_PPC As Double
    Dim dMinSA_PPC As Double
    Dim dMaxSA_PPE As Double
    Dim dMinSA_PPE As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim LoadComplete As Boolean
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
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
    ''' Declared without As, so its type is Object rather than Double.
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
    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    ''' <summary>
    ''' Upper bound 4 gives five statement slots; strDeleteExitingData holds four.
    ''' </summary>
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim dStaffDiscount As Double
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
    Public str1 As String
    Public str As String
    Dim dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Sized as a 5 by 2 table (indices 0 to 4 and 0 to 1).
    ''' </summary>
    Dim dTermBenefit1(4, 1) As Double
    Dim dAccumGA As Double
    Dim dDeathBenefit_IP As Double    ''//change after interface from Benefit to DB
    Dim dInitialDeathBenefit_IP As Double    ''//change after interface from Benefit to DB
    Dim dPremiumAmount_IP As Double
    Dim dADBRAmount_IP As Double
    Dim dWopAmount_IP As Double
    Dim dSumAssuredAmt As Double
    Dim dInitialPremiumAmount_IP As Double
    Dim dMaxPercent_IP As Double
    Dim dBalPercent_IP As Double
    Dim dProPercent_IP As Double
    Dim dPrePercent_IP As Double
    Dim dCIRSA_IP As Double
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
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
    Dim ServiceTaxAnnual As Double
    Dim ServiceTaxModal As Double
    Dim dAnnualADBRAmt As Double
    Dim dAnnualWOPAmt As Double
    Dim bADBR_IP As Boolean
    Dim bABR_IP As Boolean
    Dim bWOP_IP As Boolean
    Dim bIBR_IP As Boolean
    Dim dADBRSA_IP As Double
    Dim dIBRSA_IP As Double
    Dim dABRSA_IP As Double
    Dim dWOPRSA_IP As Double
    Dim dPOWSA_IP As Double

    Dim dEBIof10_IP(,) As String
    Dim dEBIof6_IP(,) As String
    Dim dTempEBI_IP(,) As Double
    Public oParamForEBI_IP As Object
    Dim oLG As Object
    Dim dIRREBI10_IP() As Double
    Dim dIRREBI6_IP() As Double
    Public bComplete As Boolean
    Dim sGender_IP As String
    Dim EbiInput As EBIInputParameters
    Dim sName_LSWII As String
    Dim dblAnnualPremium As Double
    Dim dblSumAssured As Double
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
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

    ''' <summary>
    ''' Typed Object over a Boolean field. The setter applies VB conversion, so True or "True" is
    ''' accepted, while a value such as "abc" raises an InvalidCastException.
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
    ''' Releases the designer component container only on an explicit dispose, not during
    ''' finalization, then lets the base form release its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Set Recin Details"
    ''' <summary>
    ''' Runs only while Common.blnSetData is False and sets it to True at the end. Repeated calls
    ''' therefore leave the first captured values in place until that flag is cleared. Combo indexes
    ''' are stored raw, so an unselected box is recorded as -1.
    ''' </summary>
    Public Sub SetLADetails()
        If Not Common.blnSetData Then
            Common.strApplicationNumber = Me.AppNo
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            Common.blnSetData = True
        End If
    End Sub

#End Region

#Region "Set La Information"

    ''' <summary>
    ''' Passes this control's Name so the hosting form can identify which product panel is being
    ''' removed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

#End Region


#Region "Validate La Function"
    ''' <summary>
    ''' The return value starts as True and each branch returns False after one message. As a
    ''' result, only the first failing rule is reported and passing every check yields True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Validate_LA = True

        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf Me.MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        ElseIf Me.TotalFPD = "" Then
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

#Region "Change in La Information Section"
    ''' <summary>
    ''' Keeps the report's application number in step with every edit, including partial ones,
    ''' before the section change logic runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = Me.AppNo
        ChangeInLASection()
    End Sub
#End Region

#Region "Procedure to restrict users from entering non-numeric values"
    ''' <summary>
    ''' One handler serves all four numeric text boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim asciivalue As Integer
        ' Asc converts the typed character to its character code, which Common.onlynumber
        ' receives.
        asciivalue = Asc(e.KeyChar)
        ' Setting Handled to True suppresses the keystroke. The value Common.onlynumber returns
        ' therefore decides whether the character reaches the text box.
        e.Handled = Common.onlynumber(asciivalue)
    End Sub
#End Region

#Region "GincomePlan Declaration"

    ''' <summary>
    ''' InitializeComponent must run after base construction. It creates the WithEvents controls,
    ''' and the Handles clauses above attach their events only once those fields are assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

End Class
