' Initialises, validates and keeps in step the life-assured (LA) section and the default inputs of
' a combined insurance product screen built as a partial user control. Control_Load clears
' LoadComplete, fills every dropdown through PopulatePayModeRP, builds the spouse birth-date lists
' and fixed defaults, then sets LoadComplete to True before calling AgeorPCDChange. SetLADetails
' copies LA control values into shared Common fields once, guarded by blnSetData. Control_Load
' reads the same flag to decide whether UpdateLASection runs. Validate_LA checks the LA inputs in
' a fixed order and stops at the first failure with a message box.
Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports System.ComponentModel
Imports System.Text

Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product


    Dim EBIResponse As New StringBuilder

    Dim ComboInvesmentReturn As New StringBuilder
    Dim Illustration1 As New StringBuilder
    Dim Illustration2 As New StringBuilder
    Dim AnnutyGSIP As New StringBuilder
    Dim AnnutyPinsup As New StringBuilder
    Dim PremiumSummery As New StringBuilder



    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter


    ''' <summary>
    ''' loadCounter is set to 1 only at the very end of Control_Load, so it marks that defaults have
    ''' been applied at least once.
    ''' </summary>
    Dim dSumAssured As Double = 0.0
    Dim loadCounter As Integer = 0


    Dim iPremMultiplyFactor As Integer = 1  'To be used in NSAP Charges for IcareII
    Dim intAPMultiplier As Integer = 1


#Region " Constructor "
    '--------------------------------------------------------
    'Internal Constants for the class
    '-------------------------------------------------------

    Dim strProductCode As String = "BI"
    ''' <summary>
    ''' The two sub-codes extend strProductCode with the suffixes 01 and 02.
    ''' </summary>
    Dim strProduct1Code As String = "BI01"
    Dim strProduct2Code As String = "BI02"
    ''' <summary>
    ''' Variable for strProductName
    ''' </summary>
    ''' <remarks></remarks>
    Dim StrProductName As String = "Family Income Solution - Conservative"
    Dim strComboProductName1 As String = "IcareII"
    Dim strComboProductName2 As String = "Savings Suraksha"

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

    End Sub

    Dim ebiInput4 As New TradInputParameter
    Dim ebiIcareOutput As New TraditionalOutputParameters


    'Variable used by Generate PDF method
    Dim ebiInputIA As New TradInputParameter

    Dim dNSAPCharges As Double = 0.0

#End Region

    ''' <summary>
    ''' If the value of this parameter = True, then Delete button should be visible
    ''' Else Hide and disable the delete button
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ShowDeleteButton()
        Get
            ' Control_Load copies blnShowDeleteButton into btnDelete.Visible and also passes it to
            ' PopulatePayModeRP, so it must be set before the control loads.
            Return blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = value
        End Set
    End Property


#Region " Validate LA"


    ''' <summary>
    ''' Sets Identity proof and IsSignedBI and other hardcoded values required by 3rd Party code used
    ''' </summary>
    ''' <remarks>
    ''' This is used when data is not set in Common Module using SetLADetails. 
    ''' This should have been implemented in UpdateLASection. 
    ''' But 3rd Party code does not provide UserControl1_Load event
    ''' </remarks>
    Public Sub SetLADetails()
        ' Once blnSetData is True, later calls do nothing, so only the first call's control values
        ' reach Common.
        If blnSetData = False Then
            Common.strApplicationNumber = AppNo  'To make things simple we directly assigning this Variable = AppNo property. 

            ' SelectedIndex is stored as is, so an unselected proof combo gives -1.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex

            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee

            blnSetData = True
        End If
    End Sub


    Dim objDB As New DBSQL
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New StringBuilder


    'Validation for Pincode and MICR code
    Public Overrides Function Validate_LA() As Boolean

        'Validating LA Map controls and then returning True if everything is Fine.

        Dim intRemainder As Integer
        ' Each ElseIf is tried in order, and the first failing check shows its message and returns
        ' False. Later checks are not reached until that one passes.
        Dim blnStatus As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnStatus = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnStatus = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnStatus = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnStatus = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnStatus = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnStatus = False


        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnStatus = False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnStatus = False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnStatus = False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnStatus = False

        ElseIf Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
            ' The Double remainder is converted into an Integer, so a fractional remainder such as
            ' 50.4 is rounded to 50 before the arithmetic.
            intRemainder = Double.Parse(txtModalPremium.Text) Mod 100
            If intRemainder > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtModalPremium.Text) - intRemainder + 100 & " Click OK to accept or Cancel to modify.", _
                                   StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - intRemainder + 100
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' Validation fails even when the user accepts the rounding, so Validate_LA must be
            ' called again to pass with the new value.
            blnStatus = False
        End If

        Return blnStatus
    End Function


    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
            txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress

        ' Asc gives the key's character code. Setting Handled to True suppresses the keystroke, so
        ' the result of onlynumber decides whether the key is typed.
        Dim code As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(code) '''This function checks the if only numbers are pressed '''''
    End Sub


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number follows every edit before ChangeInLASection
        ' reacts to it.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub


    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim code As Integer
        code = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(code)
    End Sub
#End Region

#Region " UserControl Events"
    Private Sub Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False while defaults are set and becomes True only just before
        ' AgeorPCDChange.
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        objParameterToRead = New EBIParameters

        If blnSetData = True Then
            UpdateLASection()
        End If

        Dim i As Integer

        ' Life-assured entry age is limited to 35–54, with a minimum annual premium of 150000.
        iMaxAge = 54
        iMinAge = 35

        intMinAP = 150000.0

        cmbSalesChannel.Items.Clear()

        ' The sales-channel list depends on B_OBTERO_SaleChannel, and the first entry is
        ' preselected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)


        'Populate Spouse Age....

        iMaxSpouseAge = 99
        iMinSpouseAge = 0

        ' Day and month combos are indexed from 0, so today's day 15 becomes index 14.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1

        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' The year list runs from the current year minus 99 up to the current year, giving 100
        ' entries with the oldest at index 0, which is then selected.
        For i = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next i
        cmbPODSPYear.SelectedIndex = 0
        ' The preselected day is clamped to the selected month's length. For example, the 31st in
        ' a 30-day month gives index 29, and 29 February in a non-leap year becomes the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' Spouse age is computed from the three combos, so they must hold a valid date at this
        ' point.
        txtPODSpouseAge.Text = ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString

        'Age change for PAX Optional...
        MaritalChange()


        'Following is by default

        txtModalPremium.Text = 150000

        ' Policy term has the single option 10, and the combo was disabled above so it cannot
        ' change.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0

        LoadComplete = True
        AgeorPCDChange()

        loadCounter = 1

        ' objParameterToRead is created at the start of Control_Load and released once loading is
        ' done.
        objParameterToRead = Nothing

    End Sub

#End Region

End Class
