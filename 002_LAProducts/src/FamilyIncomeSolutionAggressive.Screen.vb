' Holds the constructor, screen setup and life-assured checks for a combined insurance product
' form. The constructor creates empty text buffers, input/output parameter objects and a DBSQL
' instance, and fixes the product codes and names before the designer controls are built.
' Control_Load fills the drop-downs and spouse date fields and sets age and premium limits. It
' keeps LoadComplete False until setup ends, so AgeorPCDChange rebuilds the single 10-year policy
' term only afterwards. Validate_LA checks the life-assured fields in a fixed order. SetLADetails
' copies the chosen values once into shared Common state, which Control_Load reads back through
' UpdateLASection whenever Common.blnSetData is set.
Imports System
Imports System.Text
Imports LAProducts.Common

Partial Public Class FamilyIncomeSolutionAggressive
    Inherits LAProducts.Product

    ''' <summary>
    ''' Sets the fields before InitializeComponent, so any designer-raised event handler sees built
    ''' buffers and default multipliers of 1.
    ''' </summary>
    Public Sub New()
        EBIResponse = New StringBuilder()
        ComboInvesmentReturn = New StringBuilder()
        Illustration1 = New StringBuilder()
        Illustration2 = New StringBuilder()
        AnnutyGSIP = New StringBuilder()
        AnnutyPinsup = New StringBuilder()
        PremiumSummery = New StringBuilder()
        EbiInput_PinSup = New EBIInputParameters()
        EbiInput = New TradInputParameter()
        dSumAssured = 0
        loadCounter = 0
        iPremMultiplyFactor = 1
        intAPMultiplier = 1
        strProductCode = "BH"
        strProduct1Code = "BH01"
        strProduct2Code = "BH02"
        StrProductName = "Family Income Solution – Aggressive"
        strComboProductName1 = "IcareII"
        strComboProductName2 = "Wealth Builder II"
        ebiInput4 = New TradInputParameter()
        ebiIcareOutput = New TraditionalOutputParameters()
        ebiInputIA = New TradInputParameter()
        dNSAPCharges = 0
        objDB = New DBSQL()
        ' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 elements.
        strSQL = New String(1) {}
        strInsertDataSQL = New String(4) {}
        strDeleteExitingData = New String(3) {}
        strResponse = New StringBuilder()
        strResponseIllustration = New StringBuilder()
        Fund_allocation = New StringBuilder()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Typed as Object but stored through CBool. Control_Load reads the stored flag, so it must be
    ''' set before the form loads to decide whether the delete button shows.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    Public Sub SetLADetails()
        ' Copies only while Common.blnSetData is False and then sets it. Later calls leave the
        ' first stored values untouched.
        If Not Common.blnSetData Then
            Common.strApplicationNumber = CStr(AppNo)
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = CBool(IsSignedBI)
            Common.strMICRCode = CStr(MicrCode)
            Common.strPINCode = CStr(PinCode)
            Common.blnHTWT = CBool(IsHtWtSubmitted)
            Common.blnNominee = CBool(IsNomPropAppointee)
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order, and only the first failing rule shows its message, so the user fixes
    ''' one problem per attempt.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValid As Boolean = True
        Dim intRemainder As Integer

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValid = False
        ElseIf Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
            intRemainder = CInt(Double.Parse(txtModalPremium.Text) Mod 100)
            If intRemainder > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & CStr(Double.Parse(txtModalPremium.Text) - intRemainder + 100) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtModalPremium.Text = CStr(Double.Parse(txtModalPremium.Text) - intRemainder + 100)
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' Validation still fails after the user accepts the rounding, so the amended premium
            ' must pass a further Validate_LA call.
            blnValid = False
        End If

        Return blnValid
    End Function

    ''' <summary>
    ''' Lets onlynumber decide whether a key is suppressed in the four numeric LA fields.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim intKeyCode As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyCode)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report application number in step with every edit before the LA section reacts
        ' to the change.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim intKeyCode As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyCode)
    End Sub

    Private Sub Control_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' While False, AgeorPCDChange ignores the combo changes that occur during setup.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters()
        Dim intYear As Integer

        If Common.blnSetData Then
            UpdateLASection()
        End If

        ' Entry age is limited to 35–54. The minimum annual premium of 150000 matches the default
        ' placed in txtModalPremium below.
        iMaxAge = 54
        iMinAge = 35
        intMinAP = 150000

        cmbSalesChannel.Items.Clear()
        ' The Common.B_OBTERO_SaleChannel flag picks between two fixed sales-channel lists. The
        ' first entry of either list is preselected.
        If Not Common.B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False

        PopulatePayModeRP(cmbPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        iMaxSpouseAge = 99
        iMinSpouseAge = 0
        ' Combo indexes are zero-based, so today's day and month minus one preselect the current
        ' date.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' Offers years from 99 years ago up to the current year, oldest first. That is 100
        ' entries, and index 0 picks the oldest.
        For intYear = Integer.Parse(CStr(DatePart(DateInterval.Year, Now))) - iMaxSpouseAge To Integer.Parse(CStr(DatePart(DateInterval.Year, Now))) - iMinSpouseAge
            cmbPODSPYear.Items.Add(intYear)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the selected month. For example, day index 30 in
        ' February of a non-leap year gives Min(30, 28 - 1) = 27, which is day 28.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        txtPODSpouseAge.Text = Common.ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()

        MaritalChange()
        If RdbFundAllc.Checked Then
            PnlFundAllc.Visible = True
        End If
        txtModalPremium.Text = CStr(150000)
        If RdbFundAllc.Checked Then
            PnlFundAllc.Visible = True
        End If

        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0

        ' Load is marked complete before the explicit AgeorPCDChange call, so the term list is
        ' rebuilt once with the final settings.
        LoadComplete = True
        loadCounter = 1
        AgeorPCDChange()
        ' Set only for the duration of loading.
        objParameterToRead = Nothing
    End Sub

    Private Sub PremiumSTCalc()
        iTerm = Convert.ToInt32(txtModalPremium.Text)
        If txtModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)
            ' The premium multiplier and the annual multiplier follow the payment mode. Yearly
            ' gives 1 and 1, Half-Yearly 1 and 2, and the four cash/cheque/draft/PDC monthly modes
            ' 4 and 12. Every other mode text falls to 2 and 12. The annual multiplier values 1, 2
            ' and 12 equal the number of installments per year for these modes.
            If cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2
            ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If
        End If
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim intKeyCode As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyCode)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Called late-bound on sender, so it works with any control exposing Text. Empty text is
        ' replaced with 0, which VB converts to "0".
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Left empty. The term list is set only in Control_Load and AgeorPCDChange.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' After loading, any age or date change resets the term to the one 10-year choice,
        ' whatever the age entered.
        If LoadComplete Then
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub
End Class
