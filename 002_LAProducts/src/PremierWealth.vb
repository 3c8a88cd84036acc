' A Windows Forms product page for one product, inheriting Product, that gathers the life-assured
' section: application number, MICR and PIN codes, first premium deposit, proof selections and
' checkboxes. Validate_LA checks these inputs in a fixed order and stops at the first failure, and
' SetLADetails copies them into shared fields once. A single KeyPress handler filters keystrokes
' on four text boxes through onlynumber. Changes to the application number refresh the report
' number and call ChangeInLASection. The Delete button hands control to the host form held in
' objFrmProduct.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Xml.Serialization
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Partial Public Class PremierWealth
	Inherits Product
#Region "Constructor, Deprecor, Initialisor and Object Declaration"
	''' <summary>
	''' Fixed product code for this page; being ReadOnly, it cannot be reassigned after
	''' construction.
	''' </summary>
	Private ReadOnly strProductCode As String = "U71"

       ''' <summary>
       ''' Used as the caption of every message box that Validate_LA shows, so users can see which
       ''' product raised the warning.
       ''' </summary>
       Private ReadOnly StrProductName As String = "Premier Wealth"
       ''' <summary>
       ''' The host form is held as Object, so the call in btnDelete_Click is late-bound and
       ''' resolved only at run time. Whatever is assigned here must expose
       ''' SetControlsAfterDeleteButton taking a name string, or the click fails when it runs.
       ''' </summary>
       Public objFrmProduct As Object

       ''' <summary>
       ''' Backing field for ShowDeleteButton. The property has no declared type, so it reads and
       ''' writes Object.
       ''' </summary>
       Dim blnShowDeleteButton As Boolean
       Private objParameterToRead As EBIParameters
       Private LoadComplete As Boolean

       'Property to Show /Hide the Delete Button
       Public Property ShowDeleteButton()
           Get
               Return blnShowDeleteButton
           End Get
           Set(ByVal Value)
               ' Value arrives as Object and is converted to Boolean on assignment; a value that
               ' cannot convert raises an exception here rather than at the caller.
               blnShowDeleteButton = Value
           End Set
       End Property

       ''' <summary>
       ''' Eligibility limits for age, term and cover, kept per form instance.
       ''' </summary>
       Private intMaxAge As Integer
       Private intMinAge As Integer
       Private intVestingAge As Integer
       Private intMinTerm As Integer
       Private intMaxTerm As Integer
       Private intMinCoverContinuance As Integer
       Private intMinRiderEntryAge As Integer
       Private intMaxRiderEntryAge As Integer
       Private intRiderExitAge As Integer
       ''' <summary>
       ''' Despite the int prefix, this and the following sum assured, premium and monthly limits
       ''' are Double.
       ''' </summary>
       Private intMinADBRRiderSA As Double
       Private intMaxADBRRiderSA As Double
       Private intMinCIBRRiderSA As Double
       Private intMaxCIBRRiderSA As Double
       Private intMinSA As Double
       Private intMinAP As Double
       Private intMinMonthly As Double
       Private Fund1 As String
       Private Fund2 As String
       Private Fund3 As String
       Private Fund4 As String
       Private Fund5 As String
       Private Fund6 As String
       Private Fund7 As String
       Dim frmtopup_PW As frmTopUpNew
       ''' <summary>
       ''' VB array bounds are inclusive upper indices, so this array holds 2 statements (0 to 1),
       ''' the insert array 5 (0 to 4) and the delete array 4 (0 to 3).
       ''' </summary>
       Private strSQL(1) As String
       Private strInsertDataSQL(4) As String
       Private strDeleteExitingData(3) As String
       ''' <summary>
       ''' Each form instance creates its own DBSQL object when the form is constructed.
       ''' </summary>
       Private objDB As New DBSQL
       Private sName_LTM As String
       Private sProductCode As String
       Private iIterations_LTM As Integer
       Private iAge_LTM As Integer
       Private iTerm_LTM As Integer
       Private iPPT_LLTM As Integer
       Private iGender_LTM As Integer
       Private strGender_LTM As String
       Private dBonus_LTM As Double
       Private dDeathBenefit_LTM As Double
       Private dInitialDeathBenefit_LTM As Double
       Private dPremiumAmount_LTM As Double
       Private dInitialPremiumAmount_LTM As Double
       Private dOpportunityPercent_LTM As Double
       Private dMultCapGrowthPercent_LTM As Double
       Private dBlueChipPercent_LTM As Double
       Private dMultiCapBalPercent_LTM As Double
       Private dIncomePercent_LTM As Double
       Private dMoneyMarketPercent_LTM As Double
       Private bIsLifeTime_LTM As Boolean
       Private bADBR_LTM As Boolean
       Private bMSAR_LTM As Boolean
       Private bCIR_LTM As Boolean
       Private bWOP_LTM As Boolean
       Private dADBRSA_LTM As Double
       Private dMSARSA_LTM As Double
       Private dCIRSA_LTM As Double
       Private dWOPSA_LTM As Double
       Private dWOPRTerm_LTM As Double
       ''' <summary>
       ''' These two-dimensional arrays are declared without bounds and stay Nothing until sized
       ''' elsewhere.
       ''' </summary>
       Private dEBIof10_LTM(,) As Double
       Private dEBIof6_LTM(,) As Double
       Private dTempEBI_LTM(,) As Double
       Private dIRR() As Double
       ''' <summary>
       ''' Two elements, indices 0 and 1.
       ''' </summary>
       Private dYield(1) As Double
       Private oParamForEBI_LTM As Object
       Private oLFT As Object
       Private bComplete As Boolean
       ''' <summary>
       ''' The input object is created together with the form, while Output stays Nothing until an
       ''' array is assigned.
       ''' </summary>
       Private EbiInput As New EBIInputParameters
       Private Output() As EBIOutputParameters

       ''' <summary>
       ''' Copies the page's inputs into the shared fields only on the first call. Once blnSetData
       ''' is True, later calls keep the earlier values unless that flag is set back to False.
       ''' </summary>
       Public Sub SetLADetails()

           If blnSetData = False Then
               strApplicationNumber = AppNo
               ' SelectedIndex is stored rather than the text, so -1 is recorded when nothing is
               ' chosen.
               intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
               intIdentityProof = cmbLAIdentityProof.SelectedIndex
               intIncomeProof = cmbLAIncomeProof.SelectedIndex
               blnEBIProof = IsSignedBI
               strMICRCode = MicrCode
               strPINCode = PinCode
               blnHTWT = IsHtWtSubmitted
               blnNominee = IsNomPropAppointee
               ' An empty TotalFPD becomes 0 and any other text is parsed. For example, "" gives 0
               ' and "2500" gives 2500. Text Double.Parse cannot read, including spaces alone,
               ' raises FormatException.
               dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))

               ' Set only after every field is copied, so an exception above leaves the flag False
               ' and a later call tries again.
               blnSetData = True
           End If
       End Sub


       Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
           ' The page passes its own Name so the host form can tell which product page asked to be
           ' removed.
           objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
       End Sub

       Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
           ' Runs on every keystroke, so the report number always follows the current text before
           ' ChangeInLASection reacts.
           strApplicationNumber_ForPQSReport = AppNo
           ChangeInLASection()
       End Sub


#Region "To Validate the Data entered on the page before forwarding to the Database"

       ''' <summary>
       ''' Checks run top to bottom, and only the first failing rule shows a message, so the user
       ''' fixes one problem per attempt. Returns True only when no branch matched.
       ''' </summary>
       Public Overrides Function Validate_LA() As Boolean
           Dim bValue As Boolean = True
           If AppNo = "" Then
               MessageBox.Show("Please Enter the Application Number", StrProductName)
               bValue = False
           ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
               MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
               bValue = False
           ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
               MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
               bValue = False
           ElseIf PinCode = "" Then
               MessageBox.Show("Please Enter the PinCode", StrProductName)
               bValue = False
           ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
               MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
               bValue = False
           ElseIf TotalFPD = "" Then
               MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
               bValue = False
           ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
               MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
               bValue = False
           ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
               MessageBox.Show("Please Select Identity Proof ", StrProductName)
               bValue = False
           ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
               MessageBox.Show("Please Select Income Proof ", StrProductName)
               bValue = False
           ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
               MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
               bValue = False
           End If
           ' False if any branch above fired, otherwise the initial True.
           Return bValue
       End Function
#End Region
#Region " All Vaklidation of txt based on Keypress "
       ''' <summary>
       ''' Shared by four text boxes, so changing the filter affects all of them.
       ''' </summary>
       Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress

           Dim keychar As Integer
           keychar = Asc(e.KeyChar)
           ' Setting Handled to True suppresses the character, so any key for which onlynumber
           ' returns True never reaches the text box.
           e.Handled = onlynumber(keychar)

       End Sub

#End Region
       ''' <summary>
       ''' InitializeComponent must run before anything touches the controls, because it creates
       ''' them.
       ''' </summary>
       Public Sub New()

           ' This call is required by the Windows Form Designer.
           InitializeComponent()

           ' Add any initialization after the InitializeComponent() call.

       End Sub
       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer
       'NOTE: The following procedure is required by the Windows Form Designer
       'It can be modified using the Windows Form Designer.  
       'Do not modify it using the code editor.
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           ' Designer components are released only on an explicit dispose, not during
           ' finalization, while the base class is always told to dispose.
           If disposing Then
               If Not (components Is Nothing) Then
                   components.Dispose()
               End If
           End If
           MyBase.Dispose(disposing)
       End Sub
       ''' <summary>
       ''' Declared WithEvents so that the Handles clauses above can attach to these controls;
       ''' removing WithEvents would break those handlers.
       ''' </summary>
       Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
       Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
       Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
       Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
       Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
       Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
       Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
       Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
       Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
       Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
       Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
       Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
       Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
       Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
       Friend WithEvents btnDelete As System.Windows.Forms.Button
       Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
       Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
       Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
       Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
       Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
       Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
       Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
       Friend WithEvents GPLTG As System.Windows.Forms.GroupBox
       Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
       Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
       Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
       Friend WithEvents txtFRDRiderTerm2 As System.Windows.Forms.TextBox
       Friend WithEvents txtFRDRiderTerm1 As System.Windows.Forms.TextBox
       Friend WithEvents txtFRDRiderSA2 As System.Windows.Forms.TextBox
       Friend WithEvents txtFRDRiderSA1 As System.Windows.Forms.TextBox
       Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
       Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
       Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
       Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
       Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
       Friend WithEvents lblFRDMain As System.Windows.Forms.Label
       Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
       Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
       Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
       Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
       Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
       Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
       Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
       Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
       Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
       Friend WithEvents lblPODInfo As System.Windows.Forms.Label
       Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
       Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
       Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
       Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
       Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
       Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
       Friend WithEvents lblInfo As System.Windows.Forms.Label
       Friend WithEvents lblLAMain As System.Windows.Forms.Label
       Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
       Friend WithEvents txtDynamic As System.Windows.Forms.TextBox
       Friend WithEvents txtOpportunity As System.Windows.Forms.TextBox
       Friend WithEvents txtbluechip As System.Windows.Forms.TextBox
       Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
       Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
       Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
       Friend WithEvents txtMoneyMarket As System.Windows.Forms.TextBox
       Friend WithEvents txtIncome As System.Windows.Forms.TextBox
       Friend WithEvents txtMultiBalaced As System.Windows.Forms.TextBox
       Friend WithEvents txtMultiCapGrowth As System.Windows.Forms.TextBox
       Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
       Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
#End Region

   End Class
