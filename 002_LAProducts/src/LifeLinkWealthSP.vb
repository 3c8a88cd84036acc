' Holds the entry form and calculation state for the product with code "U76", as a partial class
' built on Product. Validate_LA checks the life-assured inputs in a fixed order and stops at the
' first failure. SetLADetails copies those inputs into shared variables once, and blnSetData stops
' it copying again after a successful parse. The key-press and text-changed handlers filter keys
' into the numeric boxes, warn about a non-numeric first premium deposit and pass the application
' number on. The delete button hands control to the late-bound objFrmProduct.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class LifeLinkWealthSP
        Inherits Product
#Region "Declaration Part"
        Private ReadOnly strProductCode As String = "U76"
        Private ReadOnly StrProductName As String = "LifeLink Wealth SP"
        Public objFrmProduct As Object
        'Specimen Variables

        Dim blnShowDeleteButton As Boolean
        'Options Variables
        '''''''''Variables for EBI
        'RA variables
        Dim EbiInput As New EBIInputParameters
        ''' <summary>
        ''' Left unassigned here, so it stays Nothing until other code sets it.
        ''' </summary>
        Dim objParameterToRead As EBIParameters
        'End Of EBI
        'AnnuityOptions
        Dim iMaxAge As Integer
        Dim iMaxAgeWithDB As Integer
        Dim iMaxAgeWithoutDB As Integer
        'End Of Options Variables
        Dim iMaxVestingAge As Integer
        Dim iMinVestingAge As Integer
        Dim iMinAge As Integer
        Dim iMinTerm As Integer
        Dim iMinAP As Integer
        Dim iMinMaturityAge As Integer
        Dim iMaxMaturityAge As Integer
        Dim frmtopup_LLW As frmTopUpNew
        'End of Product Variables
        'Premium and Benefit Variables

        Dim sName_LLSP As String
        Dim sProductCode As String
        Dim iIterations_LLSP As Integer 'Denotes whether it's loop is frst/second time in calculation 
        Dim iage_LLSP As Integer 'Holds age
        Dim iGender_LLSP As Integer  'Holds gender (0-Male/1-female)
        Dim iTerm_LLSP As Integer 'Holds entered input term
        Dim iTermStart_LLSP As Integer
        Dim iTermEnd_LLSP As Integer
        Dim dDeathBenefit_LLSP As Double
        Dim dPremiumAmount_LLSP As Double
        Dim dADBRSA_LLSP As Double
        Dim dIRR() As Double
        ''' <summary>
        ''' Declared with upper bound 1, so it holds two elements, at indices 0 and 1.
        ''' </summary>
        Dim dYield(1) As Double
        'LifeLinkWSP POD variables
        Dim dMaxPercent_LLSP As Double
        Dim dBalPercent_LLSP As Double
        Dim dProPercent_LLSP As Double
        Dim dPrePercent_LLSP As Double
        'Variable declaration for LifeFirst sheet
        Dim dMultPercent_LFTS As Double
        Dim dRichPercent_LFTS As Double
        Dim dFBalPercent_LFTS As Double
        Dim iNoOfpages_LLSP As Integer  'Holds total no. of pages
        Dim iLinesOnLastPage_LLSP As Integer 'Holds total no. of lines in last page
        Dim strName As String 'Holds plan name

        Dim bWithDB_LLSP As Boolean  'with/without DB
        Dim bADBR_LLSP As Boolean  'ADB/ADBR
        Dim bWOP_LLSP As Boolean  'WOP Rider
        Dim bIsLifeTime_LLSP As Boolean 'If the Policy is LifeTime

        ''' <summary>
        ''' Two-dimensional array with no size set here; it must be dimensioned before any element
        ''' is read or written.
        ''' </summary>
        Dim dEBIof10_LLSP(,) As Double 'Stores 10% EBI for different ages and gender
        Dim dEBIof6_LLSP(,) As Double 'Stores 6% EBI for different ages and gender
        Dim dTempEBI_LLSP(,) As Double 'Duplicate
        Dim dAnnuEBI10_LLSP As Double  'Stores 10% EBI for annuity
        Dim dAnnuEBI6_LLSP As Double  'Stores 6% EBI for annuity
        Dim iRepricingYears_LLSP As Integer
        Dim iPensionMode_LLSP As Integer 'Stores Pension Mode
        Dim iPensionType_LLSP As Integer 'Stores Pension Type
        Dim iSpouseAge_LLSP As Integer 'Stores Spouse's age
        Dim sAnnuOpt1_LLSP As String
        Dim sFreqPen_LLSP As String
        Dim sResAnnu_LLSP As String
        Dim sPensionPer_LLSP As String
        Dim sAnnuOpt2_LLSP As String

        Public oParamForEBI_LLSP As Object
        Dim oLLSP_LLSP As Object
        Public bComplete As Boolean
        Dim objDB As New DBSQL
        Dim sarrdbsql(1) As String
        ''' <summary>
        ''' The upper bound of 4 gives five statement slots, indices 0 through 4.
        ''' </summary>
        Dim strInsertDataSQL(4) As String
        ''' <summary>
        ''' The upper bound of 3 gives four delete statements, indices 0 through 3.
        ''' </summary>
        Dim strDeleteExitingData(3) As String 'Holds deletion statement for exit of application on pressing 'No'
        Dim strSQL(1) As String

        ''' <summary>
        ''' In VB.NET the trailing As String applies to the whole list, so all seven fund variables
        ''' are String.
        ''' </summary>
        Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7 As String
        'For RGF
        Dim flgRGF As Boolean

#End Region

        Private components As System.ComponentModel.IContainer
        Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
        Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
        Friend WithEvents GPLLSP As System.Windows.Forms.GroupBox
        Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
        Friend WithEvents txtPODTermofpolicy As System.Windows.Forms.TextBox
        Friend WithEvents cmbPODVestingAge As System.Windows.Forms.ComboBox
        Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
        Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
        Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
        Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
        Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
        Friend WithEvents chkNRI As System.Windows.Forms.CheckBox

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Frees the designer's component container only on an explicit dispose (disposing True),
        ''' and always calls the base class so it can release its own resources.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

#Region "Additional_Functions"

        ''' <summary>
        ''' The property is typed Object but stores a Boolean; with Option Strict Off, a set
        ''' converts the value at run time, and a value that cannot become Boolean raises
        ''' InvalidCastException.
        ''' </summary>
        Public Overloads Property ShowDeleteButton() As Object
            Get
                Return blnShowDeleteButton
            End Get
            Set(ByVal Value As Object)
                blnShowDeleteButton = Value
            End Set
        End Property
        ''' <summary>
        ''' Runs its body only while blnSetData is False, so repeat calls after a successful capture
        ''' change nothing.
        ''' </summary>
        Public Sub SetLADetails()
            If blnSetData = False Then        'Setting Life Assured details and saving into variables
                strApplicationNumber = AppNo
                intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
                intIdentityProof = cmbLAIdentityProof.SelectedIndex
                intIncomeProof = cmbLAIncomeProof.SelectedIndex
                blnEBIProof = IsSignedBI
                strMICRCode = MicrCode
                strPINCode = PinCode
                blnHTWT = IsHtWtSubmitted
                blnNominee = IsNomPropAppointee
                Try
                    ' IIf evaluates both of its arguments, and an empty TotalFPD becomes 0, so
                    ' dblTotalFPD is 0.0; text such as "12a" makes Double.Parse throw and the
                    ' Catch block runs.
                    dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
                    blnSetData = True
                Catch ex As Exception
                    MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
                    TotalFPD = 0
                    ' Leaving the flag False lets the next call retry the whole capture once the
                    ' deposit is corrected.
                    blnSetData = False
                End Try
            End If

        End Sub
#End Region

        Private _
            Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
            ' objFrmProduct is an Object, so under Option Strict Off this call is bound at run
            ' time and passes this control's Name to identify the product.
            objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
        End Sub
        Public Overrides Function Validate_LA() As Boolean
            ' Starts as True, and each failing check sets it to False and exits, so the user sees
            ' only the first problem, in the order listed.
            Validate_LA = True
            ' Validation for Application No.
            If AppNo = "" Then
                MessageBox.Show("Please Enter the Application Number", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
                MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
                MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf PinCode = "" Then
                MessageBox.Show("Please Enter the PinCode", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
                MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf TotalFPD = "" Then
                MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf Not IsNumeric(TotalFPD) Then
                MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
                Validate_LA = False
                Exit Function
            ElseIf TotalFPD.Replace("-", "") <> TotalFPD Then
                MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
                TotalFPD = 0
                Validate_LA = False
                Exit Function
            ElseIf Double.Parse(TotalFPD) <= 0 Then
                MessageBox.Show("Please Enter value in Collected First Premium Deposit", StrProductName)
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
        ''' <summary>
        ''' One handler serves four text boxes; when onlynumber returns True, setting Handled
        ''' suppresses the keystroke.
        ''' </summary>
        Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            e.Handled = onlynumber(KeyAscii)
        End Sub

        Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
            ' Enable_PAn runs on every change, before the numeric check.
            Enable_PAn()

            'If entered value is not a number
            If Not IsNumeric(TotalFPD) Then
                MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
            End If
        End Sub

#Region "Application Details"
        Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
            ' Copied on every keystroke, so the report value always matches the current
            ' application number before ChangeInLASection runs.
            strApplicationNumber_ForPQSReport = AppNo
            ChangeInLASection()
        End Sub
#End Region

    End Class
