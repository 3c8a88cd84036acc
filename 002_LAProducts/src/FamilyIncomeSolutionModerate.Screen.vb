' Runs a product entry screen for the life-assured section. On load it sets the age and premium
' limits, fills the dropdowns, starts the spouse date-of-birth pickers on the earliest year and
' sets a default premium and term. If Common.blnSetData is already True, it restores the section
' through UpdateLASection. Validate_LA checks the entered fields one at a time and stops at the
' first failure with a message. SetLADetails copies the fields into shared Common members once,
' and Common.blnSetData is the flag that stops it from copying them again.
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports VB = Microsoft.VisualBasic
Imports Outlook = Microsoft.Office.Interop.Outlook
Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

#Region "Controls"
#End Region

#Region "Varibles Declaration"
    Dim strHTMLFilesFolder(), strEBIFileFolder() As String

    Dim ValidateAdr, ValidateOcc As Boolean
    Dim ValidateADRSignCount, ValidateCS2SignCount As Boolean

    Dim EBIResponse As New StringBuilder
    Dim ComboInvesmentReturn As New StringBuilder
    Dim Illustration1 As New StringBuilder
    Dim Illustration2 As New StringBuilder
    Dim AnnutyGSIP As New StringBuilder
    Dim AnnutyPinsup As New StringBuilder
    Dim PremiumSummery As New StringBuilder
    Dim bOutput As Boolean
    Dim dRateofRegPremReturn As Double

    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter


    Dim dSumAssured As Double = 0

    Dim strAPPLJK, strAPPLLN, strAPPLMN As String
    Dim strBenefitTerm120 As String

    Dim iBasePremMin, iBasePremMax As Double
    Dim iBasePrem1Min, iBasePrem1Max As Double
    Dim iBasePrem2Min, iBasePrem2Max As Double
    ''' <summary>
    ''' Stays 0 while the form loads and becomes 1 only after Control_Load finishes.
    ''' </summary>
    Dim loadCounter As Integer = 0

    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1
    Dim strSGVCommOption As String



    'Code for intermediat variable to close the form

    Dim strProductCode As String = "BF"
    Dim strProduct1Code As String = "BF01"
    Dim strProduct2Code As String = "BF02"
    ''' <summary>
    ''' Used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Dim StrProductName As String = "Family Income Solution – Moderate"
    Dim strComboProductName1 As String = "Guaranteed Wealth Protector"
    Dim strComboProductName2 As String = "IcareII"
    Dim ebiInput4 As New TradInputParameter
    Dim ebiIcareOutput As New TraditionalOutputParameters
    Dim ebiInputIA As New TradInputParameter
    Dim dNSAPCharges As Double = 0
    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New StringBuilder


#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Untyped, so the value is held as Object. It must be set before the form loads, because
    ''' Control_Load reads it to show btnDelete and passes it to PopulatePayModeRP for
    ''' cmbPaymentMode.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = value
        End Set
    End Property


#End Region

#Region "Validate LA"
    ''' <summary>
    ''' Writes the section into Common only while Common.blnSetData is False, then sets the flag.
    ''' Later calls change nothing while the flag stays True, so only the first snapshot is kept.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Each check shows a message and returns False, so the user sees only the first problem found.
    ''' The checks run in this order: application number, MICR, pin code, first premium deposit, the
    ''' three proofs, FPD pay mode, then premium rounding.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim dummy As Integer
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        End If
        ' Allows 6 to 15 characters, with both ends included. For example, "123456" passes and
        ' "12345" fails.
        If AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        ' MICR is optional, so blank input passes. Any other value must be exactly 9 characters
        ' and must not begin with "0".
        If (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If


        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        End If

        ' For example, "400001" passes, while "040001" or "40001" fails.
        If PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        End If

        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If

        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If


        ' Rounds the premium up to the next multiple of 100. For example, 150050 gives a remainder
        ' of 50, so the offer is 150050 - 50 + 100 = 150100. A value that is already a multiple,
        ' such as 150000, skips this block.
        If Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
            dummy = Double.Parse(txtModalPremium.Text) Mod 100
            If dummy > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtModalPremium.Text) - dummy + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - dummy + 100
                Else
                    txtModalPremium.Focus()
                End If
                ' Returns False even when the user accepts the rounding, so validation has to run
                ' again on the new value.
                Return False
            End If
        End If

        Return True

    End Function
#End Region

#Region " LA Details - Leave the grid or validation "
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, _
                                                                                                                  txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' When Common.onlynumber returns True, Handled is set and the keystroke is dropped from
        ' the text box.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
#End Region

#Region "Button Delete Click"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region


#Region "Application Number Calculation"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report application number in step with every edit before the section-change
        ' handling runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

#End Region
#Region "Form Load Function"
    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays False while the controls are filled and becomes True only at the end of the
        ' handler.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        ' Restores the fields that SetLADetails saved earlier, when it has run before.
        If Common.blnSetData = True Then
            UpdateLASection()
        End If

        ' Allows entry ages from 35 to 54. The minimum annual premium of 150000 matches the
        ' default modal premium set further down.
        iMaxAge = 54
        iMinAge = 35
        intMinAP = 150000

        cmbSalesChannel.Items.Clear()
        ' Which list of sales channels appears depends on the shared channel flag, and the first
        ' entry is preselected either way.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = False
        cmbPPT.Visible = False
        lblPPT.Visible = False
        txtAnnualPremium.Enabled = False
        ' Only the regular payment-mode list receives the delete-button flag; the other lists are
        ' always given True.
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        iMaxSpouseAge = 99
        iMinSpouseAge = 0

        'Added For POD
        cmbPODSPDay.SelectedIndex = DatePart("d", Now()) - 1
        ' Today's date is formatted to text and its month read back, giving 1 to 12, and 1 is
        ' subtracted for the zero-based index.
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy")) - 1

        'for spouse
        For iYear As Integer = Int32.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Int32.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            ' Adds 100 years, from the current year minus 99 up to the current year.
            cmbPODSPYear.Items.Add(iYear)
        Next iYear
        ' Selects the earliest year, which is the current year minus 99.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month and year. For example, on 29 February,
        ' if the selected year is not a leap year, February has 28 days, so the index becomes 27
        ' (day 28).
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' Builds the date as month/day/year text and parses it with the invariant culture;
        ' Common.ageCalculation then turns it into the spouse age.
        txtPODSpouseAge.Text = Common.ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()

        MaritalChange()

        txtModalPremium.Text = 150000
        cmbPolicyTerm.Items.Clear()
        ' Ten years is the only term on offer, and the combo was already disabled above, so the
        ' user cannot change it.
        cmbPolicyTerm.Items.Add(10)

        cmbPolicyTerm.SelectedIndex = 0

        LoadComplete = True
        loadCounter = 1
        ' Releases the EBIParameters object that was created at the start of the load handler.
        objParameterToRead = Nothing
    End Sub
#End Region
End Class
