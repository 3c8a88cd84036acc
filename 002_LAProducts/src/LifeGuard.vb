' A Windows Forms product panel for LifeGuard, built on Product, that checks and gathers the
' details typed into its LA section and declares the fields for premium, QPE and EBI figures.
' Typing an application number copies it to strApplicationNumber_ForPQSReport and then calls
' ChangeInLASection. Key presses in four LA text boxes are filtered through onlynumber.
' Validate_LA stops at the first failed check, SetLADetails copies the LA values into shared
' fields once, and the delete button hands its work to objFrmProduct.
Imports System.Security
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class LifeGuard
    Inherits Product

#Region "Variable Declarations"
    Private strProductCode As String
    Private ReadOnly StrProductName As String = "LifeGuard"
    Public objFrmProduct As Object


    Private blnShowDeleteButton As Boolean

    ''' <summary>
    ''' Wraps blnShowDeleteButton. The property declares no type, so its getter and setter work with
    ''' Object values.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' A Dim at class level is Private, the same as the other fields here.
    ''' </summary>
    Dim objParameterToRead As EBIParameters
    'Min & Max Values of Controls' vars 
    Private iMinTerm As Integer, iMaxTerm As Integer
    Private iMinAge As Integer, iMaxAge As Integer, iMaxMaturityAge As Integer
    Private dMinAP As Double, dMaxSA_LGWR As Double, dMinSA_LGSP As Double, dMaxSA_LGSP As Double
    Private iAge As Integer, iTerm As Integer
    Private LoadComplete As Boolean
    Private dMinADBRSA As Double, dMaxADBRSA As Double

#Region "Premiums Details for LG Info Panel"
    Private dLifeGuardPremium As Double
    Private dADBRPremium As Double
    Private dWOPRPremium As Double
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' No type is declared here, so this field is an Object, unlike the Double fields around it.
    ''' </summary>
    Private dTotalFirstPremium
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
#End Region

    Private strrptHeader As String
#End Region
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds two statements, indexes 0 and 1.
    ''' </summary>
    Private strSQL(1) As String
    ''' <summary>
    ''' Upper bound 4 gives five insert statements, indexes 0 to 4.
    ''' </summary>
    Private strInsertDataSQL(4) As String
    ''' <summary>
    ''' Upper bound 3 gives four delete statements.
    ''' </summary>
    Private strDeleteExitingData(3) As String

    Private dStaffDiscount As Double

#Region " Illustration Variable "

    Private sName_LG As String
    Private sProductCode As String
    Private sProductType As String
    Private sBirthDate_LG As String
    Private sPremFreq_LG As String
    Private sWaiver_LG As String
    Private iIterations_LG As Integer
    Private strfname As String
    Private strLname As String

    Private iAge_LG As Integer
    Private iTerm_LG As Integer
    Private iPPT_LG As Integer
    Private iGender_LG As Integer
    Private i As Integer

#End Region
    Public str1 As String, str As String
    'Variables for LG QPE:
    Private dEstAccumB_Scen2 As Double
    ''' <summary>
    ''' Both bounds are upper indexes, so this is a 5 by 2 grid.
    ''' </summary>
    Private dTermBenefit1(4, 1) As Double
    Private dAccumGA As Double

    'Variables for LG EBI:
    Private dDeathBenefit_LG As Double
    Private dInitialDeathBenefit_LG As Double

    'Amounts For DB,ADBR and WOP:
    Private dPremiumAmount_LG As Double 'Premium Amount
    Private dADBRAmount_LG As Double 'ADBR Amount
    Private dWopAmount_LG As Double 'WOP Amount
    Private dSumAssuredAmt As Double
    Private dInitialPremiumAmount_LG As Double

    'Withdrawal Percentages
    Private dMaxPercent_LG As Double
    Private dBalPercent_LG As Double
    Private dProPercent_LG As Double
    Private dPrePercent_LG As Double

    Private dCIRSA_LG As Double

    Private dTotalWithdrawls(1) As Double
    Private dTotalTopups(1) As Double
    Private bIsLifeTime_LG As Boolean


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

    Private bADBR_LG As Boolean
    Private bABR_LG As Boolean
    Private bWOP_LG As Boolean
    Private bIBR_LG As Boolean



    Private dADBRSA_LG As Double
    Private dIBRSA_LG As Double
    Private dABRSA_LG As Double
    Private dWOPRSA_LG As Double
    Private dPOWSA_LG As Double

    ''' <summary>
    ''' These arrays have no bounds, so they stay Nothing until a ReDim sizes them.
    ''' </summary>
    Private dEBIof10_LG(,) As String
    Private dEBIof6_LG(,) As String
    Private dTempEBI_LG(,) As Double

    ''' <summary>
    ''' As an Object, any member called on it is bound late, at run time.
    ''' </summary>
    Public oParamForEBI_LG As Object 'Object
    Private oLG As Object 'LGEBI 

    Private dIRREBI10_LG() As Double
    Private dIRREBI6_LG() As Double

    Public bComplete As Boolean

    Private sGender_LG As String

    Private components As System.ComponentModel.IContainer

#Region "setting the la detials to common"
    Public Sub SetLADetails()
        ' The guard makes the copy happen once. After blnSetData turns True, later calls leave the
        ' copied values alone until the flag is cleared again.
        If blnSetData = False Then
            strApplicationNumber = AppNo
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
#End Region

#Region "Deleting a Particula Product"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes Me.Name so the owning form knows which product panel to remove. objFrmProduct is
        ' an Object, so this call is resolved at run time.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region

#Region "Validate LA Details Chit for LifeGuard Product"

    Public Overrides Function Validate_LA() As Boolean
        ' Starts at True and only becomes False when a branch below returns. The branches run in
        ' order, so the user sees just the first failing message.
        Validate_LA = True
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
        End If
    End Function
#End Region

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        ' The report copy is taken before ChangeInLASection runs, so it holds the new text on
        ' every keystroke.
        strApplicationNumber_ForPQSReport = AppNo

        ChangeInLASection()
    End Sub
#Region "Numeric Validation"

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim k As Integer
        k = Asc(e.KeyChar)
        ' Asc turns the pressed character into its code. Setting Handled to True stops the
        ' character from reaching the text box, so onlynumber's result decides whether the key is
        ' accepted.
        e.Handled = onlynumber(k)
    End Sub

#End Region


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is only disposed on an explicit Dispose (disposing True). The
        ' base class is disposed in every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' Declaring the controls WithEvents lets the Handles clauses in this class wire their event
    ''' procedures.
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
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
End Class
