' Screen class for the UA8 product (shown to users as "Smart Life"), built on Product, that checks
' and stores the life-assured section and keeps many fields for benefit, yield, fund, rider and
' premium-limit data. Validate_LA walks the section's inputs in a fixed order and stops at the
' first failure. SetLADetails copies the current control values into base-class fields once,
' guarded by blnSetData. The delete button and the application-number box hand work back to the
' hosting form through the late-bound objFrmProduct and to ChangeInLASection, and a shared key
' filter keeps four text boxes to the keys that onlynumber allows.
Imports LAProducts.Common
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D


Partial Public Class SmartKidSuper
    Inherits Product
    Private strProductCode As String = "UA8"
    Private StrProductName As String = "Smart Life"
    ''' <summary>
    ''' Field initializers run in declaration order, so strProductCode is already set here and this
    ''' yields "UA8SP1".
    ''' </summary>
    Private strSubName As String = strProductCode & "SP1"
    Private afterLoad As Int16 = 0
    ''' <summary>
    ''' Typed as Object, so every call made through it is bound at run time, and a member the host
    ''' form lacks only fails when that call runs.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim frmtopup_WB As frmTopUpNew
    Dim saMult As Integer
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMaxTerm2 As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private intMinAnnualPremium As Integer
    Private intMinSumAssured, intMaxSumAssured As Double
    Private intMinAnnualPremium0To7 As Integer
    Private intMaxAnnualPremium As Integer
    Private intMaxSA As Double
    Dim objDB As New DBSQL()
    ''' <summary>
    ''' Upper bound 1 gives two slots; strInsertDataSQL below holds five strings and
    ''' strDeleteExitingData four.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    ''' <summary>
    ''' Declared with no type, so the property is Object; the setter converts the incoming value to
    ''' Boolean when storing it, and the getter returns that Boolean boxed.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal blnValue)
            blnShowDeleteButton = blnValue
        End Set
    End Property


    Public Sub SetLADetails()
        ' blnSetData makes the copy happen once; while it stays True, later calls keep the earlier
        ' values even if the controls have changed.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' The combo positions are stored rather than the texts, so -1 is kept for a proof type
            ' that has no selection.
            intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' IIf evaluates both arms before choosing. An empty TotalFPD gives 0, which CStr turns
            ' into "0" and parses to 0.0, while "2500" parses to 2500.0. Double.Parse reads the
            ' text with the current culture and throws FormatException for text that is not a
            ' number.
            dblTotalFPD = Double.Parse(CStr(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD)))
            blnSetData = True
        End If
    End Sub


#Region "Waiver of Benefit"
    ' changes done for WB
    Private sName_WB As String '--> for the storing name of the file 
    Private sProductCode As String '--> for the storing product code in WB Table 
    Public str As String
    Public str1 As String
    'end of changes  
    ' ---- Waiver of Benefit-----
    Dim iIterations_WB, iage_WB As Int16
    Private iGender_WB, iTerm_WB As Int16
    Private iTermStart_WB As Object
    Private iTermEnd_WB As Int16
    Private sgender As String
    Private dDeathBenefit_WB As Double
    Private dPremiumAmount_WB As Double
    Private dInitialDeathBenefit_WB As Double
    Private dInitialPremiumAmount_WB As Double
    ' to check whether EBI is included or Excluded  
    Dim Ebi_LG
    Private dIRR() As Double
    ''' <summary>
    ''' Two slots, indices 0 and 1; dEstimatedFundValue_WB is sized the same way, while dIRR has no
    ''' size until it is given one.
    ''' </summary>
    Private dYield(1) As Double
    Private iAutomaticCoverC1_WB As Int16
    Private iAutomaticCoverC2_WB As Int16
    Private bPINifeTime_WB As Boolean
    Private dEBIof10_WB(,) As Double
    Private dIRREBI10_WB(,) As Double
    Private dIRREBI6_WB(,) As Double
    Private dTempEBI_WB(,) As Double
    Private dTotalAdditionCredits_WB As Double
    Private dTotalPremiumAndTopup_WB As Double
    Private dTotalChargesForSumm_WB As Double
    Private dIRRForEBI10_WB As Double
    Private dIRRForEBI6_WB As Double
    Private dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    Public dEstimatedFundValue_WB(1) As Double

    ''' <summary>
    ''' Created with each instance, so the input object exists before any code reads it.
    ''' </summary>
    Dim EbiInput As New TradInputParameter
    Dim Output() As EBIOutputParameters
    Public dSumAssuredMultiple As Double = 0.0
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
    'added for maxgrowth AM/PM goals & maxgrowth (25% on 6% and 15% on 10% scenario) in two fund same and change in fund value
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
    '*******************************************************

    Private intMinRiderEntryAge As Double
    Private intMaxRiderEntryAge As Double
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    ' maximise India fund textbox and label
    Friend WithEvents txtMaximizeIndiaFund As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximizeindiaFnd As System.Windows.Forms.Label


    Private intRiderExitAge As Double
#End Region

    Private components As System.ComponentModel.IContainer
    Friend WithEvents gpilnIncomeRider As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncomeRider As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccidentrider As System.Windows.Forms.CheckBox
    Friend WithEvents txtIncomeriderTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSArider As System.Windows.Forms.TextBox
    Friend WithEvents txtMaximiserV As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPODPPT As System.Windows.Forms.TextBox
    Friend WithEvents cmbRider As System.Windows.Forms.ComboBox
    Friend WithEvents lblRider As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderNSAGE As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderST As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents btntopup As System.Windows.Forms.Button
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbPortfolio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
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
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' InitializeComponent has to run before any control field is used, because the WithEvents
    ''' fields start as Nothing and their Handles clauses only take effect once controls are
    ''' assigned to them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Win Form Designer.
        InitializeComponent()


    End Sub

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call releases the components container; the finalizer path,
        ' with disposing False, skips managed objects and goes straight to the base class.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Late-bound call on the host form with this control's Name, so the form can tell which
        ' product control asked for the delete.
        Me.objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every change to the box, typed or set from code, and copies the current number
        ' into the report field before ChangeInLASection is called.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()


    End Sub


    ''' <summary>
    ''' Checks stop at the first failure, so the user sees one message at a time. Exit Function
    ''' leaves with the function's own default value, False, because nothing is assigned to
    ''' Validate_LA before it.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValidate As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' Accepts 8 through 15 characters inclusive: 7 fails, 8 and 15 pass, 16 fails.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' MICR is optional, and blank or whitespace skips this test. Otherwise "012345678" fails
        ' on the leading zero, "12345678" fails on its length of 8, and "123456789" passes. Or
        ' does not short-circuit, so both parts are always evaluated.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' Unlike MICR, the pin code is required, and an empty value is reported separately from a
        ' malformed one.
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' "400001" passes, "040001" fails on the leading zero, and "40001" fails on its length.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' Only emptiness is tested here; whether the text parses as a number is left to the
        ' Double.Parse in SetLADetails.
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValidate = False
            Exit Function
        End If
        ' SelectedIndex is -1 when nothing is chosen. The same test covers identity proof, rider,
        ' income proof and FPD payment mode below, in that order.
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValidate = False
            Exit Function
        End If
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValidate = False
            Exit Function
        End If
        If cmbRider.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Rider ", StrProductName)
            blnValidate = False
            Exit Function
        End If
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValidate = False
            Exit Function
        End If
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValidate = False
            Exit Function
        End If

        ' Reached only when every check has passed, so this returns True.
        Return blnValidate

    End Function

    ''' <summary>
    ''' One handler serves the application number, MICR, pin code and first-premium boxes. Setting
    ''' e.Handled to True stops the TextBox from inserting the character, so the value onlynumber
    ''' returns for the character code decides which keys reach these boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub


End Class
