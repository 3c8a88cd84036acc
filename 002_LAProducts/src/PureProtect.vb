Partial Public Class PureProtect
    Inherits LAProducts.Product

    ''' <summary>
    ''' This field is separate from sProductCode below, so assigning one leaves the other unchanged.
    ''' </summary>
    Private strProductCode As String
    ''' <summary>
    ''' This is used as the caption of every validation message box.
    ''' </summary>
    Private ReadOnly StrProductName As String = "PureProtect"
    Private strPrductsubname As String
    ''' <summary>
    ''' Being Object, every call made through this field is resolved at run time. It is Nothing
    ''' until a caller assigns it, so it must be set before the delete button is clicked, or
    ''' btnDelete_Click throws.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    ''' <summary>
    ''' Each numeric field below that has no initializer starts at 0 when the control is
    ''' constructed. Each Boolean starts at False.
    ''' </summary>
    Private objParameterToRead As EBIParameters
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMinRiderEntryAge As Integer
    Private iMaxRiderEntryAge As Integer
    Private iMaxRiderAxitAge As Integer
    Private dMinAP As Double
    Private dMaxSA_PPC As Double
    Private dMinSA_PPC As Double
    Private dMaxSA_PPE As Double
    Private dMinSA_PPE As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dPureProtectPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dServiceTaxVal As Double
    Private dEduCessVal As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' This field has no declared type, so it is Object, not Double. oParamForEBI_PP and oLG below
    ''' are Object for the same reason.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private strrptHeader As String
    ''' <summary>
    ''' Each PureProtect instance gets its own DBSQL object. Field initializers run before the
    ''' constructor body, so it already exists when InitializeComponent is called.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices: this holds 2 entries (0 and 1). The arrays below hold 5
    ''' and 4 entries.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private dStaffDiscount As Double
    Private flgEllite As Boolean

    Private sName_PP As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_PP As String
    Private sPremFreq_PP As String
    Private sWaiver_PP As String
    Private iIterations_PP As Integer
    Private strfname As String
    Private strLname As String
    Private iAge_PP As Integer
    Private iTerm_PP As Integer
    Private iPPT_PP As Integer
    Private iGender_PP As Integer
    Private i As Integer
    ''' <summary>
    ''' These two are Public fields, not properties. Any holder of the control can read or overwrite
    ''' them directly.
    ''' </summary>
    Public str1 As String
    Public str As String
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' This is a 5 by 2 table, indices 0 to 4 by 0 to 1.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double
    Private dDeathBenefit_PP As Double
    Private dInitialDeathBenefit_PP As Double
    Private dPremiumAmount_PP As Double
    Private dADBRAmount_PP As Double
    Private dWopAmount_PP As Double
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_PP As Double
    Private dMaxPercent_PP As Double
    Private dBalPercent_PP As Double
    Private dProPercent_PP As Double
    Private dPrePercent_PP As Double
    Private dCIRSA_PP As Double
    ''' <summary>
    ''' Like the other arrays declared with an upper bound of 1, these hold two entries, at indices
    ''' 0 and 1.
    ''' </summary>
    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_PP As Boolean
    Private dTotal_AccumGuarantAdd As Double
    Private dTotal_EstAccumBonusAdd As Double
    Private dTermBenefit As Double
    Private dAccumGuarantAdd As Double
    Private dAnnualGuarantAdd As Double
    Private dAnnualEstBonusAdd As Double
    Private dAnnualGuarantAdd_Prev As Double
    Private dAnnualEstBonusAdd_Prev As Double
    Private dAccumGuarantAdd_Prev As Double
    Private dAnnualPremium As Double
    Private dAnnualADBRAmt As Double
    Private dAnnualWOPAmt As Double
    Private bADBR_PP As Boolean
    Private bABR_PP As Boolean
    Private bWOP_PP As Boolean
    Private bIBR_PP As Boolean
    Private dADBRSA_PP As Double
    Private dIBRSA_PP As Double
    Private dABRSA_PP As Double
    Private dWOPRSA_PP As Double
    Private dPOWSA_PP As Double
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until some code assigns or
    ''' ReDims them. Indexing them before then throws.
    ''' </summary>
    Private dEBIof10_PP(,) As String
    Private dEBIof6_PP(,) As String
    Private dTempEBI_PP(,) As Double
    Public oParamForEBI_PP
    Private oLG
    ''' <summary>
    ''' Like the two-dimensional arrays above, these one-dimensional arrays are Nothing until they
    ''' are assigned.
    ''' </summary>
    Private dIRREBI10_PP() As Double
    Private dIRREBI6_PP() As Double
    Public bComplete As Boolean
    Private sGender_PP As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, the Handles clauses further down attach to whatever control is stored in
    ''' the field. Assigning a new control detaches the handlers from the old one and attaches them
    ''' to the new one.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents GPLG As System.Windows.Forms.GroupBox
    Friend WithEvents chkPODRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPODRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents chkPODRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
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
    Friend WithEvents cmbPODProductType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODProductType As System.Windows.Forms.Label
    Friend WithEvents txtPODRiderAmountCover1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPODRiderAmountCover2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArrear As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtWOP As System.Windows.Forms.TextBox
    Friend WithEvents txtADBRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtLGROPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents lblRiderTerm As System.Windows.Forms.Label
    Friend WithEvents txtPODRiderTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPODRiderTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPODRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The constructor adds nothing beyond InitializeComponent. Fields keep their defaults (0,
    ''' False, Nothing) except those with initializers: StrProductName, objDB and the fixed-size
    ''' arrays.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. The
        ' component container is released only then. The base Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The property has no declared type, so it is Object. The setter converts the assigned value
    ''' to Boolean, and a value that cannot be converted throws.
    ''' </summary>
    Property ShowDeleteButton()
        Get
            ' The stored Boolean is returned boxed as Object. It reads False until a value has
            ' been assigned.
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property


    Public Sub SetLADetails()
        ' This copies the values only once. After the first call it sets blnSetData, so later
        ' calls change nothing while the flag stays True, even if the fields were edited.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' SelectedIndex is stored as is, so -1 is copied when no item is chosen. A True result
            ' from Validate_LA beforehand rules that out for these three lists.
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
#Region "   Event Procedure "
    ''' <summary>
    ''' The handler only passes control to the parent form held in objFrmProduct; no state in this
    ''' control changes here.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is typed as Object, so this call is bound at run time. The parent form
        ' identifies the panel by its Name, so renaming the control changes what it receives.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' Checks stop at the first failure, so the user sees one message per attempt. The order of the
    ''' branches decides which problem is reported first. Returns True only when every branch is
    ''' passed.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ' flg starts True and every failing branch sets it to False. Because the checks form one
        ' ElseIf chain, at most one message box appears per call.
        Dim flg As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            flg = False

        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            flg = False

        ElseIf (MicrCode.Trim() <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            flg = False

        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            flg = False

        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            flg = False

        ElseIf (TotalFPD = "") Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            flg = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            flg = False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            flg = False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            flg = False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            flg = False
        End If
        Return flg
    End Function

    ''' <summary>
    ''' Every edit triggers this handler, including edits made in code. Setting the text
    ''' programmatically also updates the report copy and calls ChangeInLASection.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' This runs on every edit, so the report copy of the application number stays in step with
        ' each keystroke, not just the final value.
        strApplicationNumber_ForPQSReport = AppNo
        ' Because of this order, strApplicationNumber_ForPQSReport already holds the new text when
        ' ChangeInLASection is called.
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' One handler serves all four text boxes named in the Handles clause, so they all share the
    ''' same key filter.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        ' Asc gives the character code, for example 53 for "5" and 8 for Backspace. Whatever
        ' onlynumber returns for such control codes also decides whether editing keys like
        ' Backspace still work in these boxes.
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        ' Setting Handled to True drops the typed character, so any key that onlynumber returns
        ' True for is rejected. Text pasted into the box does not go through this handler.
        e.Handled = Common.onlynumber(KeyAsc)
    End Sub
#End Region

End Class
