' Runs the data-entry screen for a two-part combination product and holds the inputs, outputs and
' text buffers that the class's other parts use for benefit illustrations. On load it fills the
' dropdowns, sets the age and premium limits, seeds the spouse birth date and then runs the age
' and premium recalculation. SetLADetails copies the life-assured entries into shared fields once,
' guarded by blnSetData, and Load restores them through UpdateLASection when that flag is already
' set. Validate_LA checks those entries in a fixed order, stops at the first failure with a
' message, and last requires the modal premium to be a multiple of 100.
Imports LAProducts.TraditionalOutputParameters
Imports LAProducts.PCDetails
Imports System.Text
Imports LAProducts.EBI
Imports LAProducts.EBIInputParameters
Imports LAProducts.Common
Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

    Private EBIResponse As New StringBuilder
    Private ComboInvesmentReturn As New StringBuilder

    Private Illustration1 As New StringBuilder
    Private Illustration2 As New StringBuilder
    Private AnnutyGSIP As New StringBuilder
    Private AnnutyPinsup As New StringBuilder
    Private PremiumSummery As New StringBuilder
    Private EbiInput_PinSup As New EBIInputParameters

    Private EbiInput As New TradInputParameter
    Dim dSumAssured As Double = 0
    Dim loadCounter As Integer = 0
    ''' <summary>
    ''' Starts at 1 and is not changed in this part of the class.
    ''' </summary>
    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1
    Dim ebiOutputImmAnnuty10 As New TraditionalOutputParameters
    Dim ebiOutputImmAnnuty6 As New TraditionalOutputParameters
    Dim ebiOutputImmAnnuty10_2 As New TraditionalOutputParameters
    Dim ebiOutputImmAnnuty6_2 As New TraditionalOutputParameters
    ''' <summary>
    ''' The base code and its two suffixed codes identify the combination product and its two
    ''' component products.
    ''' </summary>
    Dim strProductCode As String = "BU"
    Dim strProduct1Code As String = "BU01"
    Dim strProduct2Code As String = "BU02"
    Dim StrProductName As String = "Family Income Solution II – Conservative"
    Dim strComboProductName1 As String = "IcareII"
    Dim strComboProductName2 As String = "Savings Suraksha"
    Dim ebiInput4 As New TradInputParameter
    Dim ebiInput7 As New TradInputParameter
    Dim ebiInput2 As New TradInputParameter
    Dim ebiInput3 As New TradInputParameter
    Dim ebiInput5 As New TradInputParameter
    Dim ebiInput6 As New TradInputParameter
    Dim ebiOutput As New TraditionalOutputParameters

    Dim ebiInputIA As New TradInputParameter
    Dim dNSAPCharges As Double = 0

    Dim objDB As New DBSQL()
    ''' <summary>
    ''' VB array declarations give the upper bound, so these arrays have two, five and four slots.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New StringBuilder

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This property is untyped, so it accepts any value into blnShowDeleteButton; Load uses that
    ''' value for the delete button's visibility and passes it to the payment-mode dropdown fill.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return (blnShowDeleteButton)
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Captures the life-assured section only on the first call; later calls do nothing until
    ''' blnSetData is cleared elsewhere.
    ''' </summary>
    Public Sub SetLADetails()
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

    ''' <summary>
    ''' Returns True only if every check passes; each failure shows a message and exits at once, so
    ''' only the first problem is reported.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        Dim intDecimalValue As Integer

        If (AppNo = "") Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
            Exit Function

        End If

        ' A blank MICR code is allowed; a non-blank one must have 9 characters and must not start
        ' with 0.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
            Exit Function
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
            Exit Function
        End If
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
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

        ' The premium must be a multiple of 100. For example, 65050 Mod 100 = 50, and 65050 - 50 +
        ' 100 offers 65100.
        If Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then

            ' The assignment to an Integer rounds the remainder, so a fractional remainder such as
            ' 0.4 becomes 0 and skips the prompt below.
            intDecimalValue = Double.Parse(txtModalPremium.Text) Mod 100

            If intDecimalValue > 0 Then
                ' OK writes the rounded value back into the box; Cancel only moves focus there so
                ' the user can edit it.
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtModalPremium.Text) - intDecimalValue + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - intDecimalValue + 100
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' Returns False after any rounding prompt, even when the user accepts, so validation
            ' must run again with the new value.
            Return (False)
        End If


    End Function


    ''' <summary>
    ''' Setting e.Handled to the result of onlynumber discards the key whenever that call returns
    ''' True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    ''' <summary>
    ''' Keeps the report copy of the application number in step with each edit before the
    ''' section-change handling runs.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Handles the same four text boxes as txtLA_KeyPress, so both handlers run for each key.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAMICRCode.KeyPress, txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays False while the dropdowns and defaults are filled and becomes True only after they
        ' are in place.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters

        ' Restores previously captured life-assured entries when SetLADetails has already run.
        If blnSetData Then
            UpdateLASection()
        End If
        ' Fixes the entry age range at 25 to 54 and the minimum annual premium at 65000.
        iMaxAge = 54
        iMinAge = 25
        intMinAP = 65000


        cmbSalesChannel.Items.Clear()

        ' The flag picks one of two sales-channel lists, and the first entry is then selected by
        ' default.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        cmbPolicyTerm.Enabled = True
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False
        PopulatePayModeRP(cmbPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)

        'LA ADDRESS PROOF DROP DOWN
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        Dim intLoop As Integer
        iMaxSpouseAge = 99
        iMinSpouseAge = 0
        ' Seeds the spouse birth day and month from today's date as zero-based indexes.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' With bounds 99 and 0, the loop adds 100 years, from 99 years ago up to the current year.
        For intLoop = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(intLoop)
        Next
        ' Index 0 selects the earliest year, so the spouse starts at about 99 years old.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the chosen month. For example, on 29 February the day index is 28, but
        ' a non-leap year gives DaysInMonth 28 - 1 = 27, so the date becomes 28 February.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' Computes the spouse age from the clamped date, so the New Date call cannot fail on an
        ' invalid day.
        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1, cmbPODSPDay.SelectedIndex + 1)).ToString
        MaritalChange()
        ' The modal premium starts at the minimum annual premium, which is already a multiple of
        ' 100.
        txtModalPremium.Text = intMinAP
        ' Offers only a 10-year term.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0
        LoadComplete = True

        ' Sets the counter to 1 before the first recalculation, after the screen is fully filled.
        loadCounter = 1
        AgeorPCDChange()
        ' Disabled again after the recalculation, so premium paying term stays read-only.
        cmbPPT.Enabled = False
        ' Drops the parameter object made at the start of Load once setup no longer needs it.
        objParameterToRead = Nothing
    End Sub
End Class
