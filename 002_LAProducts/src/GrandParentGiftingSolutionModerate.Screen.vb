' Defines a product screen that fills its dropdowns with product-specific limits and choices,
' captures the life-assured (LA) section into shared fields, and validates that section before
' use. Control_Load runs the setup in a fixed order: it sets the age and premium limits, fills the
' combos, and builds the spouse date-of-birth pickers. It then derives the spouse age from those
' pickers and hides them. Finally it fixes the policy term and sets LoadComplete before calling
' AgeorPCDChange. SetLADetails and Control_Load share the blnSetData flag, so captured LA values
' can be restored through UpdateLASection when the screen loads again.
Imports LAProducts.Common
Imports System.Text
Imports LAProducts.General


Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product

#Region "Variable declaration Section"
    Dim EBIResponse As New StringBuilder
    Dim EBIResponseArr() As String
    Dim ComboInvesmentReturn As New StringBuilder
    Dim Illustration1 As New StringBuilder
    Dim Illustration2 As New StringBuilder
    Dim AnnutyGSIP As New StringBuilder
    Dim AnnutyPinsup As New StringBuilder
    Dim PremiumSummery As New StringBuilder
    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter
    Dim dSumAssured As Double = 0
    Dim loadCounter As Integer = 0
    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1

    ''' <summary>
    ''' Control_Load reads blnShowDeleteButton both to show btnDelete and to fill the payment-mode
    ''' list, so this property must be set before the control loads.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    Private strProductCode As String = "BR"
    Private strProduct1Code As String = "BR01"
    Private strProduct2Code As String = "BR02"
    ''' <summary>
    ''' This name is the caption of every validation message box that Validate_LA shows.
    ''' </summary>
    Private StrProductName As String = "Grand Parent Gifting Solution – Moderate"
    Dim strComboProductName1 As String = "IcareII"
    Dim strComboProductName2 As String = "Wealth Builder II"

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Dim ebiInput4 As New TradInputParameter
    Dim ebiOutput As New TraditionalOutputParameters
    Dim ebiInputIA As New TradInputParameter
    Dim dNSAPCharges As Double = 0
#End Region

    ''' <summary>
    ''' Copies the LA inputs into shared fields only once. After blnSetData becomes True, later
    ''' calls change nothing while the flag stays set.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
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

    ''' <summary>
    ''' LoadComplete stays False while the combos are filled and becomes True only just before
    ''' AgeorPCDChange runs at the end.
    ''' </summary>
    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters

        ' Restores the LA section when SetLADetails has already captured it.
        If blnSetData = True Then
            UpdateLASection()
        End If

        ' Sets an age range of 0 to 54. The minimum annual premium of 500000 also becomes the
        ' starting modal premium further down.
        iMaxAge = 54
        iMinAge = 0
        intMinAP = 500000
        cmbSalesChannel.Items.Clear()
        ' The B_OBTERO_SaleChannel flag chooses between two channel lists. Either way, the first
        ' entry is selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = True
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False

        cmbCashBenefitMode.SelectedIndex = 0
        cmbCashBenefitMode.Enabled = True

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

        ' DatePart returns the day of the month, so subtracting 1 turns it into a zero-based
        ' index; on the 15th, index 14 is selected.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' For a current year Y, the year combo lists Y-99 through Y, which is 100 entries, and
        ' index 0 selects the oldest year.
        Dim intSPMaxY As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim intSPMinY As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge

        For intGYear As Integer = intSPMaxY To intSPMinY
            cmbPODSPYear.Items.Add(intGYear)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month. For example, day index 30 (the 31st)
        ' in a 30-day month becomes index 29, and the 29th of February in a non-leap year becomes
        ' the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' The date is built from the year, month and day combo texts, so the three combos must
        ' already hold a valid date here.
        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        MaritalChange()

        If RdbFundAllc.Checked Then PnlFundAllc.Visible = True

        ' The spouse date-of-birth controls are hidden only after the spouse age has been computed
        ' from them.
        lblPODSpouseDataofBirth.Visible = False
        cmbPODSPMonth.Visible = False
        cmbPODSPDay.Visible = False
        cmbPODSPYear.Visible = False
        txtPODSpouseAge.Visible = False
        lblSpouseAGe.Visible = False
        txtModalPremium.Text = intMinAP
        If RdbFundAllc.Checked Then PnlFundAllc.Visible = True

        ' The policy term combo offers the single value 10.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0
        LoadComplete = True
        loadCounter = 1
        ' Runs only after LoadComplete is True and loadCounter is 1, so the age and term logic
        ' sees a fully loaded screen.
        AgeorPCDChange()
        cmbPPT.Enabled = False


        ' Releases the parameter reader that was created at the start of the load.
        objParameterToRead = Nothing

    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, so each call shows at
    ''' most one message and returns False.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        ElseIf Double.Parse(txtModalPremium.Text) Mod 100.0# > 0 Then
            Dim diff As Integer
            diff = CInt(Double.Parse(txtModalPremium.Text) Mod 100.0#)
            If diff > 0 Then
                If (MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtModalPremium.Text) - diff + 100.0# & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - diff + 100.0#
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' The result is False even when the user accepts the rounded value, so validation must
            ' run again.
            Validate_LA = False
        End If
    End Function

    ''' <summary>
    ''' Filters keystrokes in the four numeric LA text boxes. When Common.onlynumber returns True,
    ''' the key is discarded.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's name to the parent form, which handles the delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Mirrors the application number into the PQS report field before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Applies the same numeric filter to the same four KeyPress events.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

#Region "Dynamic Function Section"
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices, so strSQL(1) holds 2 strings, strInsertDataSQL(4) holds
    ''' 5, and strDeleteExitingData(3) holds 4.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New StringBuilder
#End Region
End Class
