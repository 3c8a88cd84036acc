' Backs the Life Time Premier product screen, a partial WinForms class derived from Product, and
' declares the fields its illustration, rider and fund settings use. Validate_LA checks the
' life-assured section in a fixed order and stops at the first missing or malformed entry with one
' message. SetLADetails copies those same control values into shared fields only once, guarded by
' blnSetData. Every change to the application number box refreshes the report copy of the number
' and calls ChangeInLASection, the delete button hands control to the owning form through
' objFrmProduct, and four entry boxes share one key filter.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class LifeTimePremier : Inherits Product


#Region " GLOBAL DECLARATION"
    Private strProductCode As String = "U78"
    ''' <summary>
    ''' StrProductName is also the caption of every message box raised by Validate_LA.
    ''' </summary>
    Private StrProductName As String = "Life Time Premier"
    Private strPrductsubname As String = "LTPR"
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intSAMultiFactor As Integer
    ''' <summary>
    ''' Late-bound, so btnDelete_Click needs this to hold an object exposing
    ''' SetControlsAfterDeleteButton; if it is Nothing or lacks that member, the call fails at run
    ''' time.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean

    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intVestingAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinCoverContinuance As Integer

    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinADBRRiderSA As Double
    Private intMaxADBRRiderSA As Double
    Private intMinCIBRRiderSA As Double
    Private intMaxCIBRRiderSA As Double
    Private intMinSA As Double
    Private intMaxSA As Double
    Private intMinAP As Double
    Private intMinMonthly As Double
    Private Fund1 As String
    Private Fund2 As String
    Private Fund3 As String
    Private Fund4 As String
    Private Fund5 As String
    Private Fund6 As String
    Private Fund7 As String

    Private frmtopup_PW As frmTopUpNew
    ''' <summary>
    ''' VB array bounds are upper indices, so these hold two, five and four strings respectively.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String

    Private strDeleteExitingData(3) As String
    Private objDB As New DBSQL

    Dim sName_LTM As String
    Dim sProductCode As String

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
    ''' These hold no array until they are sized with ReDim, and indexing them before that throws.
    ''' </summary>
    Private dEBIof10_LTM(,) As Double
    Private dEBIof6_LTM(,) As Double
    Private dTempEBI_LTM(,) As Double

    Private dIRR() As Double
    Private dYield(1) As Double

    Private oParamForEBI_LTM As Object
    Private oLFT As Object

    Private bComplete As Boolean
    Dim EbiInput As New EBIInputParameters
    Dim Output() As EBIOutputParameters

#End Region

    ''' <summary>
    ''' Typed Object but backed by a Boolean, so an assigned value is converted to Boolean on set; a
    ''' value that cannot convert throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
    Public Sub SetLADetails()
        ' Copies the screen values only on the first call; nothing in this method clears
        ' blnSetData, so later edits are not picked up by repeat calls.
        If Not (blnSetData) Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode

            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' IIf evaluates both branches and returns Object, so an empty TotalFPD yields 0 and
            ' "2500" parses to 2500.0; text that is not a number makes Double.Parse throw.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' TextChanged fires on every keystroke, so the report copy of the number always matches
        ' the box before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        Call ChangeInLASection()
    End Sub
#Region "Functions and Procedures"

#Region "Public Function"

#Region " FUNCTIONS TO VALIDATE LA DETAILS and OTHER PRODUCT DETAILS"

#End Region

    ''' <summary>
    ''' Checks run top to bottom and the ElseIf chain stops at the first failure, so the user sees
    ''' exactly one message per call and the result is True only when no branch matched.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim blnIsValid As Boolean = True


        With Me
            'Check For Application No Left Blank and If less than 8 digits or greater than 15 digits 
            If .AppNo = "" Then
                MessageBox.Show("Please Enter the Application Number", StrProductName)
                blnIsValid = False

            ' Length bounds are inclusive: a 7-character number fails, while 8 through 15
            ' characters pass.
            ElseIf .AppNo.Length < 8 Or .AppNo.Length > 15 Then
                MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
                blnIsValid = False
                'check condition for MICR Code is less as well as starts with 0
            ElseIf .MicrCode.Trim <> "" And (.MicrCode.StartsWith("0") Or .MicrCode.Length <> 9) Then
                MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
                blnIsValid = False
                'check condition for PinCode is less as well as starts with 0
            ElseIf .PinCode = "" Then
                MessageBox.Show("Please Enter the PinCode", StrProductName)
                blnIsValid = False
            ' For example "560001" passes, while "056001" and "56001" both fail.
            ElseIf .PinCode.StartsWith("0") Or .PinCode.Length <> 6 Then
                MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
                blnIsValid = False
                'check for total deposit premium
            ElseIf .TotalFPD = "" Then
                MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
                blnIsValid = False
            ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
                blnIsValid = False
            ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Identity Proof ", StrProductName)
                blnIsValid = False
            ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Income Proof ", StrProductName)
                blnIsValid = False
            ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
                MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
                blnIsValid = False
            End If
        End With

        Return blnIsValid
    End Function

#End Region

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress

        ' Asc gives the character code of the typed key, which onlynumber receives as an Integer.
        Dim intkeyAscii As Integer = CInt(Asc(e.KeyChar))
        ' Setting Handled to True makes WinForms drop the key, so onlynumber's result decides
        ' whether the character reaches any of the four boxes wired above.
        e.Handled = onlynumber(intkeyAscii)
    End Sub

#End Region

#Region " CONTRUCTOR CODE - INITIALISE YOUR CLASS DATA HERE"
    Public Sub New()
        ' InitializeComponent must run after the base constructor so the designer controls exist
        ' before any handler above can fire.
        MyBase.New()
        ''This method is here for Win-Form Deisgner. Do not change it's contents

        InitializeComponent()


    End Sub
#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization,
        ' and the base class is always disposed last.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents GPLTG As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
    Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
    Friend WithEvents txtDynamic As System.Windows.Forms.TextBox
    Friend WithEvents txtOpportunity As System.Windows.Forms.TextBox
    Friend WithEvents txtbluechip As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
#End Region

End Class
