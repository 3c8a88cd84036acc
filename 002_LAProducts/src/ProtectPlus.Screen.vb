' Backs a product entry control that gathers life-assured details and default premium settings. On
' load it fills the sales-channel, payment-mode and proof dropdowns, sets the age and
' annual-premium limits, builds the spouse date-of-birth combos and sets the default premium and
' term, then runs the marital and age recalculation. Validate_LA checks the life-assured section
' and reports the first rule that fails. SetLADetails copies the entered values into inherited
' fields once, and Control_Load reads blnSetData to restore them. PremiumSTCalc maps the
' payment-mode text to two multiplier fields.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text

Partial Public Class ProtectPlus
    Inherits LAProducts.Product

    Dim EBIResponse As New StringBuilder
    Dim ComboInvesmentReturn As New StringBuilder
    Dim Illustration1 As New StringBuilder
    Dim Illustration2 As New StringBuilder
    Dim AnnutyGSIP As New StringBuilder
    Dim AnnutyPinsup As New StringBuilder
    Dim PremiumSummery As New StringBuilder
    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New EBIInputParameters
    Dim SumAssuredSTInit As Double
    Dim PremPayingTermInit As Double
    Dim PolicyTermSTInit As Double
    Dim AnnuityPurch_BPInit As Double
    Public MinProposerAge As Double
    Public dSumAssured As Double = 0
    Dim SI_MarketValueRegular2 As Double
    Dim SI_MarketValueStepUp2 As Double
    Dim SumAssuredBPInit As Double
    Dim AnnuityPurch_STInit As Double
    Dim policyDetails As String

    'For GS Outputs
    Private loadCounter As Integer = 0

#Region "Public Variables"
    ''' <summary>
    ''' PremiumSTCalc sets this to 1, 2 or 4 according to the payment mode. It stays 1 until that
    ''' runs.
    ''' </summary>
    Dim iPremMultiplyFactor As Integer = 1
    ''' <summary>
    ''' PremiumSTCalc sets this to 1 for Yearly, 2 for Half-Yearly and 12 for any monthly or other
    ''' mode. It starts at 1.
    ''' </summary>
    Dim intAPMultiplier As Integer = 1

#End Region
    ' Constant values
    Dim strProductCode As String = "BP"
    Dim strProduct1Code As String = "BP01"
    Dim strProduct2Code As String = "BP02"
    Dim StrProductName As String = "Protect Plus"
    Dim strComboProductName1 As String = "IcareII"
    Dim strComboProductName2 As String = "Assured Saving Insurance Plan"

#Region "DECLARATIONS"

    ''' <summary>
    ''' Updated from AppNo on every change to the application-number box.
    ''' </summary>
    Dim strApplicationNumber_ForPQSReport As String

    Dim ebiInput4 As New TradInputParameter
    Private ebiIcareOutput As New TraditionalOutputParameters
    Dim ebiInputIA As New TradInputParameter

    Dim iYOP As Integer
    Dim iMOP As Integer
    Dim iDOP As Integer
    Dim iMOP_ASSP As Integer
    Dim iFTNBO_TTRBBP As Integer
    Dim iFTNBO_BoosterBP As Integer
    Dim blnIsDeletedApplicationNoObtained As Boolean

    'Variables for Annuity Plan-110
    Dim dNSAPCharges As Double = 0
    Dim iNSAPPeriodSt As Integer
    Dim strGender As String
    Dim dAnnuityPurchasePrice As Double
    Dim iMaleAge As Integer, iFemaleAge As Integer, iSpouseAge As Integer, iSpouseMonth As Integer, iSpouseDay As Integer
    Dim iSpouseMaxAge As Integer, iSpouseMinAge As Integer
#End Region

#Region "Delete"

#End Region

    Private WithEvents objDB As New DBSQL
    Dim strSQL(1) As String
    Dim iRowAffected As Integer
    Private m_strProductOperation As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New StringBuilder
    Dim strPhoto As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Backed by blnShowDeleteButton, which Control_Load reads to show btnDelete and to build the
    ''' regular-premium mode list. Set it before the control loads. The value is typed Object, so
    ''' with Option Strict Off it is converted when assigned.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
        Get
            Return blnShowDeleteButton
        End Get
    End Property

    ''' <summary>
    ''' Works only while blnSetData is False, then sets it True. Later calls leave the stored values
    ''' unchanged while the flag stays True. Proof combos are stored by SelectedIndex, so an empty
    ''' selection is kept as -1.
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
    ''' Starts as True, and the ElseIf chain stops at the first failing check, shows one message for
    ''' it and returns False. The application number must have 6 to 15 characters inclusive. MICR
    ''' may be blank, but if filled, "012345678" fails and "512345678" passes. Pincode is required:
    ''' "400001" passes and "040001" fails. TotalFPD is checked only for emptiness.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf ((AppNo.Length < 6) Or (AppNo.Length > 15)) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf (MicrCode.Trim() <> "") And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then

            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False

        ElseIf (PinCode.StartsWith("0") Or (PinCode.Length <> 6)) Then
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
            Return False
        End If
    End Function

    ''' <summary>
    ''' Common.onlynumber's result becomes e.Handled, and True stops the key from reaching the text
    ''' box. The Exit Sub changes nothing further.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
        If e.Handled Then
            Exit Sub
        End If
    End Sub


#Region "DeleteButtonCode"
    ''' <summary>
    ''' Hands the delete over to objFrmProduct, passing this control's Name to identify it.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region

    ''' <summary>
    ''' Records the application number for the report field before ChangeInLASection reacts to the
    ''' edit.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub


    ''' <summary>
    ''' Hooks the same four KeyPress events as txtLA_KeyPress with the same logic, so both run on
    ''' each key and set e.Handled to the same value.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
        If e.Handled Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' LoadComplete stays False while the controls are filled and becomes True just before
    ''' AgeorPCDChange runs.
    ''' </summary>
    Private Sub Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        ' Exists only during load and is set to Nothing at the end of this method.
        objParameterToRead = New EBIParameters()

        ' Restores values stored earlier, but only if SetLADetails has already run.
        If blnSetData Then
            UpdateLASection()
        End If

        iMaxAge = 50
        ' Maximum age of life assured on date of commencement. Note: Proposer age may differ from LA Age and it should not exceed the Minimum age of all

        iMinAge = 18
        ' Minimum age of life assured on date of commencement. Note: Proposer age may differ from LA Age and it should not be less than the Minimum age

        intMinAP = 2.5 * (10 ^ 6)
        ' 10 ^ 7 yields a Double, giving a range of 2,500,000 to 10,000,000, converted when
        ' assigned because Option Strict is Off.
        intMaxAP = 1 * (10 ^ 7)

        cmbSalesChannel.Items.Clear()
        ' The flag chooses between two channel lists, and the first entry of the chosen list is
        ' then selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0


        ' Term and premium-paying term are locked, and the term list later receives the single
        ' value 12.
        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = True


        ' Only the regular-premium list passes blnShowDeleteButton as the third argument; the
        ' other lists pass True.
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPaymentMode.Enabled = True
        cmbPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' With current year Y, the year combo lists Y−99 through Y, which is 100 entries.
        iMaxSpouseAge = 99
        iMinSpouseAge = 0
        ' Selects today's day and month by position, each index being the value minus 1.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        Dim iStartYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMaxSpouseAge
        Dim iEndYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMinSpouseAge
        For counter As Integer = iStartYear To iEndYear
            cmbPODSPYear.Items.Add(counter)
        Next
        ' Index 0 is the oldest year, Y−99.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month. Today's 31 with a 30-day month gives
        ' index 29, which is day 30, and 29 February in a non-leap year becomes 28. The Parse
        ' below depends on this.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' DateTime.Parse reads this month/day/year text with the invariant culture, and the
        ' selected day must exist in the selected month and year, or
        ' Parse throws.
        txtPODSpouseAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
        MaritalChange()
        ' Defaults to the minimum annual premium, 2,500,000, and the number is converted to text.
        txtAnnualPremium.Text = 2500000
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(12)
        cmbPolicyTerm.SelectedIndex = 0

        LoadComplete = True

        AgeorPCDChange()
        ' Marks that the first load has finished.
        loadCounter = 1
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Maps the payment-mode text to the multipliers. Yearly gives 1 and 1, Half-Yearly gives 1 and
    ''' 2, and the four listed monthly texts give 4 and 12. Any other mode text gives 2 and 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dFirstYearPremium As Double = 0
        Dim iCounter As Integer
        Dim dSumAssured As Double
        Dim dSumAssured_1 As Double
        Dim dStepUpAmount As Double
        Dim dStepUpRate As Double = 0
        Dim dStepUpFrequency As Double = 0.03
        Dim dStepUpMultiple As Double = 1.03
        iTerm = Convert.ToInt32(txtModalPremium.Text)

        If txtModalPremium.Text.Length > 0 Then
            ' The modal premium text is also stored as a Double in dSNPPremDouble.
            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)

            If cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2

            ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
                'Monthly Mode
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If

        End If
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls it is attached to while the program
    ''' runs.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
        If e.Handled Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Called late-bound through an Object sender. An empty box becomes "0", which raises
    ''' TextChanged again, and that second call stops because the text is no longer empty.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Leaves the term list as Control_Load built it, holding only 12.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        ' Nothing
    End Sub

End Class
