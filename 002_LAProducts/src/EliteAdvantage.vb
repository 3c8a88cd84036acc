' Provides the life-assured entry section of a product form built on Product, together with its
' validation and input filtering. Typing in the application-number box keeps the report copy of
' the number current and triggers ChangeInLASection. Validate_LA checks the entered values in a
' fixed order and stops at the first failure. SetLADetails then copies the control values into
' shared fields once, guarded by blnSetData. The delete button hands control back to the owning
' form held in objFrmProduct.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.html

Imports System.Data.SqlClient

Partial Public Class EliteAdvantage
    Inherits Product
    Dim strProductCode As String = "U87"
    ''' <summary>
    ''' Used as the caption of every validation message box, so the user sees which product raised
    ''' it.
    ''' </summary>
    Dim StrProductName As String = "Elite Wealth"
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private frmtopup_PINSUP As frmTopUpNew

    Private intMaxAge, intMinAge, intMinAge5, intMinTerm, intMaxTerm, intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity, intMinAnnualPremium, intMaxAnnualPremium As Integer
    Private intMinSA, intMaxSA As Double
    Private EL_PremiumAlocationCharge As Double
    Private El_PolicyAdminChargeOnePay As Double
    Private El_PolicyAdminChargeFivePay As Double
    Private EL_ReturnGaranteeCharge As Double
    Private EL_MonyMarketFundChages As Double
    ''' <summary>
    ''' A new DBSQL instance is created for each form instance when the form is constructed.
    ''' </summary>
    Dim objDB As New DBSQL
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Private sName_P As String
    Private sProductCode As String
    Public str As String
    Public str1 As String
    Private iIterations_PINSUP, iage_PINSUP As Short
    Private iGender_PINSUP, iTerm_PINSUP As Short
    Private iTermStart_PINSUP As Object, iTermEnd_PINSUP As Short
    Private sgender As String
    Private dDeathBenefit_PINSUP, dPremiumAmount_PINSUP As Double
    Private dInitialDeathBenefit_PINSUP, dInitialPremiumAmount_PINSUP As Double
    Private Ebi_LG As Object
    ''' <summary>
    ''' dYield is sized with upper bound 1, giving two elements (indexes 0 and 1), while dIRR is
    ''' left unsized.
    ''' </summary>
    Private dIRR(), dYield(1) As Double
    Private iAutomaticCoverC1_PINSUP, iAutomaticCoverC2_PINSUP As Short
    Private bPINifeTime_PINSUP As Boolean

    Private dEBIof10_PINSUP(,) As Double
    Private dIRREBI10_PINSUP(,) As Double
    Private dIRREBI6_PINSUP(,) As Double
    Private dTempEBI_PINSUP(,) As Double
    Private dTotalAdditionCredits_PINSUP As Double
    Private dTotalPremiumAndTopup_PINSUP As Double
    Private dTotalChargesForSumm_PINSUP As Double
    Private dIRRForEBI10_PINSUP As Double
    Private dIRRForEBI6_PINSUP As Double
    Private dTotalTopup As Double

    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double

    ''' <summary>
    ''' Holds two values, at indexes 0 and 1.
    ''' </summary>
    Public dEstimatedFundValue_PINSUP(1) As Double

    Private EbiInput As New EBIInputParameters
    Private Output() As EBIOutputParameters

    Public dSumAssuredMultiple As Double = 0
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

    Private intMinRiderEntryAge As Double
    Private intMaxRiderEntryAge As Double
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intRiderExitAge As Double

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call passes True, and only then is the designer container
        ' released. The base call runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The property is typed Object, so the setter relies on implicit conversion of Value into the
    ''' Boolean field.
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

        ' The copy happens once. Later calls do nothing until blnSetData is set back to False.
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
            ' If TotalFPD is empty, IIf yields 0 and the parse gives 0.0. Otherwise the text
            ' itself is parsed, so "1500" gives 1500.
            dblTotalFPD = Double.Parse(IIf(Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Late-bound call on the owner form, which receives this form's Name so it knows which
        ' section the delete came from.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every keystroke, so the report copy of the application number always matches the
        ' text box.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

#Region "Validation"

    Public Overrides Function Validate_LA() As Boolean
        ' Starts as True, and each failing check below shows its message and returns False.
        ' Because the checks run top to bottom, only the first problem is reported, and reordering
        ' them changes which message appears.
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

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim intAsci As Integer
        intAsci = Asc(e.KeyChar)
        ' One handler serves four text boxes, and the keystroke is discarded whenever onlynumber
        ' returns True.
        e.Handled = onlynumber(intAsci)
    End Sub


    Friend WithEvents GPILN As System.Windows.Forms.GroupBox
End Class
