' Holds the data-entry part of a pension product form built on Product, covering the life-assured
' section. Validate_LA checks the entered values in a fixed order and stops at the first problem,
' showing one message. SetLADetails copies the accepted values into shared Common fields, but only
' once while Common.blnSetData stays False. The numeric text boxes filter keystrokes through
' Common.onlynumber. Edits to the application number are pushed to a report variable and to
' ChangeInLASection on every keystroke. The delete button hands control back to the host form held
' in objFrmProduct.
#Region "Imports"
Imports System.Data.SqlClient
Imports LAProducts.CalculateEBI_LLSP
#End Region
Partial Public Class LifeLinkSuperPension
    Inherits Product

#Region "Variables"
    Private ReadOnly strProductCode As String = "U44"
    ''' <summary>
    ''' Used as the caption of every validation message box in Validate_LA.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Life Link Super Pension"
    ''' <summary>
    ''' Late-bound reference to the hosting form, so a call on it fails at run time if it is Nothing
    ''' or lacks the member.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private iMaxAge As Integer
    Private iMaxAgeWithDB As Integer
    Private iMaxAgeWithoutDB As Integer
    Private iMaxVestingAge As Integer
    Private iMinVestingAge As Integer
    Private iMinAge As Integer
    Private iMinTerm As Integer
    Private frmtopup_LLSP As frmTopUpNew
    Private sName_LLSP As String
    Private sProductCode As String
    Private iIterations_LLSP As Integer
    Private iage_LLSP As Integer
    Private iGender_LLSP As Integer
    Private iTerm_LLSP As Integer
    Private iTermStart_LLSP As Integer
    Private iTermEnd_LLSP As Integer
    Private dDeathBenefit_LLSP As Double
    Private dPremiumAmount_LLSP As Double
    Private dADBRSA_LLSP As Double
    Private dIRR() As Double
    ''' <summary>
    ''' Upper bound 1, so the array holds two elements, indexes 0 and 1.
    ''' </summary>
    Private dYield(1) As Double
    Private dMaxPercent_LLSP As Double
    Private dBalPercent_LLSP As Double
    Private dProPercent_LLSP As Double
    Private dPrePercent_LLSP As Double
    Private dMultPercent_LFTS As Double
    Private dRichPercent_LFTS As Double
    Private dFBalPercent_LFTS As Double
    Private iNoOfpages_LLSP As Integer
    Private iLinesOnLastPage_LLSP As Integer
    Private strName As String
    Private bWithDB_LLSP As Boolean
    Private bADBR_LLSP As Boolean
    Private bWOP_LLSP As Boolean
    Private bIsLifeTime_LLSP As Boolean
    Private dEBIof10_LLSP(,) As Double
    Private dEBIof6_LLSP(,) As Double
    Private dTempEBI_LLSP(,) As Double
    Private dAnnuEBI10_LLSP As Double
    Private dAnnuEBI6_LLSP As Double
    Private iRepricingYears_LLSP As Integer
    Private iPensionMode_LLSP As Integer
    Private iPensionType_LLSP As Integer
    Private iSpouseAge_LLSP As Integer
    Private sAnnuOpt1_LLSP As String
    Private sFreqPen_LLSP As String
    Private sResAnnu_LLSP As String
    Private sPensionPer_LLSP As String
    Private sAnnuOpt2_LLSP As String
    Public oParamForEBI_LLSP As Object
    Private oLLSP_LLSP As Object
    Public bComplete As Boolean
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array sizes are upper bounds, so these arrays hold two, five and four strings
    ''' respectively.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' Typed Object but backed by a Boolean, so an assigned value is converted on set and a
    ''' non-convertible value raises a cast error.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

#End Region

#Region "SetLADetails"
    Public Sub SetLADetails()
        ' Acts as a one-shot guard: after the first copy, later calls leave Common untouched until
        ' other code resets blnSetData to False.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CType(IsSignedBI, Boolean)
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = CType(IsHtWtSubmitted, Boolean)
            Common.blnNominee = CType(IsNomPropAppointee, Boolean)
            ' IIf turns an empty TotalFPD into 0 before parsing. For example, "" gives 0.0 and
            ' "2500" gives 2500.0, while non-numeric text makes Double.Parse throw.
            Common.dblTotalFPD = Double.Parse(IIf(Equals(TotalFPD, String.Empty), 0, TotalFPD))
            Common.blnSetData = True
        End If
    End Sub
#End Region

#Region "btnDelete_Click"
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's Name so the host form knows which product section to reset.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region

#Region "Validate_LA"
    ''' <summary>
    ''' Each branch returns on the first failure, so the user sees only one message per attempt.
    ''' Every check must pass for the function to reach the final True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim blnTrue As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
        Else
            Return blnTrue
        End If

    End Function
#End Region

#Region "Textbox KeyPress"
    ''' <summary>
    ''' One handler serves four text boxes. When Common.onlynumber returns True, the key is marked
    ''' handled and never reaches the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub
#End Region

#Region "txtLAApplicationNo_TextChanged"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every character typed, so the report variable and ChangeInLASection always see
        ' the current partial number.
        strApplicationNumber_ForPQSReport = CType(AppNo, String)
        ChangeInLASection()
    End Sub
#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Releases designer components only on explicit disposal, then always lets the base class
    ''' release its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents GPLLSP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFRDSpouseAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFRDFrequencyofPension As System.Windows.Forms.ComboBox
    Friend WithEvents lblFRDSpouseAge As System.Windows.Forms.Label
    Friend WithEvents lblFRDFrequencyofPension As System.Windows.Forms.Label
    Friend WithEvents cmbFRDAnnuityLifeGuarented As System.Windows.Forms.ComboBox
    Friend WithEvents optFRDAnnuityLifeGuarented As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtPODTermofpolicy As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODVestingAge As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODVestingAge As System.Windows.Forms.Label

#End Region

End Class
