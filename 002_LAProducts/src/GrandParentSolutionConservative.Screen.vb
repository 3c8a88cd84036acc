' Screen logic for a combined insurance product: it checks and stores the life-assured details
' entered on the form, and sets up the form's controls when it loads. Control_Load fills the
' drop-downs, sets age and premium limits and default spouse dates, then runs the marital and age
' handlers once the form counts as loaded. SetLADetails copies the LA controls into inherited
' fields only once, guarded by blnSetData, and a later load restores them through UpdateLASection.
' Validate_LA must pass before those details are taken.
Imports System.Text

Partial Public Class GrandParentSolutionConservative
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
    Dim dSumAssured As Double = 0.0
    Dim loadCounter As Integer = 0
    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1
    Dim strProductCode As String = "BM"
    Dim strProduct1Code As String = "BM01"
    Dim strProduct2Code As String = "BM02"
    Dim StrProductName As String = "Wealth Protection Solution - Conservative"
    Dim strComboProductName1 As String = "IcareII"
    Dim strComboProductName2 As String = "Savings Suraksha"
    Dim ebiInput4 As New TradInputParameter
    Dim ebiIcareOutput As New TraditionalOutputParameters
    Dim ebiInputIA As New TradInputParameter
    Dim dNSAPCharges As Double = 0.0
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 statements.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New StringBuilder
    Dim strResponseIllustration As New StringBuilder
    Dim Fund_allocation As New System.Text.StringBuilder

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The property is untyped, so any value is accepted and converted with CBool. Control_Load
    ''' reads the flag, so it must be set before the control loads.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Runs once per instance: blnSetData is set at the end, so later calls return at once and keep
    ''' the first copy.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData Then Exit Sub
        'LA Deatil's Setting 

        strApplicationNumber = CStr(AppNo)
        intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
        intIdentityProof = cmbLAIdentityProof.SelectedIndex
        intIncomeProof = cmbLAIncomeProof.SelectedIndex
        blnEBIProof = CBool(IsSignedBI)
        strMICRCode = CStr(MicrCode)
        strPINCode = CStr(PinCode)
        blnHTWT = CBool(IsHtWtSubmitted)
        blnNominee = CBool(IsNomPropAppointee)
        blnSetData = True

    End Sub

    ''' <summary>
    ''' Validate_LA starts as True and each check returns False after showing its message. Only
    ''' input that passes every check reaches the end and returns True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim iRoundOff As Integer
        Validate_LA = True

        '*** Checking Validation for LA Application Number
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        '*** Checking Validation for MICR Code 
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If

        '*** Checking Validation for Pin Code
        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        '*** Checking Validation for First Premium Deposit
        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        End If

        '*** Checking Validation for LA Address Proof
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        '*** Checking Validation for LA Identity Proof
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        '*** Checking Validation for LA Income Proof
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If

        '*** Checking Validation for Mode of Payment FPD
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If

        'Checking validation for Mode Premium 
        'As in AP same on PR page the validation for multiples of 100 not validated
        If Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
            iRoundOff = Double.Parse(txtModalPremium.Text) Mod 100
            If iRoundOff > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & CStr((Double.Parse(txtModalPremium.Text) - iRoundOff) + 100) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtModalPremium.Text = CStr((Double.Parse(txtModalPremium.Text) - iRoundOff) + 100)
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' Validation fails even when the user accepts the rounded value, so the caller has to
            ' validate again with the new premium.
            Return False
        End If

    End Function

    ''' <summary>
    ''' Common.onlynumber decides whether the key is suppressed. The same four text boxes are also
    ''' wired to txtLAApplicationNo_KeyPress, which makes the same check.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = CInt(Asc(e.KeyChar))
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub


    ''' <summary>
    ''' The form's own Name tells the parent product form which product control to act on.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub


    ''' <summary>
    ''' On every edit the report copy of the application number is kept in step before the LA
    ''' section is updated.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress
        Dim KeyAscii As Integer = CInt(Asc(e.KeyChar))
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub 'txtLAApplicationNo_KeyPress

    ''' <summary>
    ''' LoadComplete stays False while lists and defaults are filled. It is set back to True only
    ''' just before AgeorPCDChange runs.
    ''' </summary>
    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters

        ' Restores LA values that SetLADetails captured earlier, so a reloaded control shows what
        ' was already entered.
        If blnSetData Then UpdateLASection()

        ' Allowed entry ages are 20 to 50, and the minimum annual premium is 60000, which is also
        ' the default modal premium below.
        iMaxAge = 50
        iMinAge = 20

        intMinAP = 60000

        cmbSalesChannel.Items.Clear()
        ' The flag picks one of two sales-channel lists, and the first entry is selected by
        ' default.
        If (B_OBTERO_SaleChannel = False) Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = False
        txtAnnualPremium.Enabled = False

        ' Only the payment-mode list receives the delete-button flag as its third argument. The
        ' other drop-downs pass True.
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True

        cmbPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        '*** Populating the Combo Box which is used to show the data of birth  of Spouse of Proposer 
        '*** Populating the Complete year for DOB
        iMaxSpouseAge = 99
        iMinSpouseAge = 0

        cmbPODSPDay.SelectedIndex = DatePart("d", Now()) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Lists years from 99 years back to the current year, which is 100 entries, oldest first.
        For iCount As Integer = (Integer.Parse(CStr(DatePart(DateInterval.Year, Now)))) - iMaxSpouseAge To Integer.Parse(CStr(DatePart(DateInterval.Year, Now))) - iMinSpouseAge
            cmbPODSPYear.Items.Add(iCount)
        Next

        ' Index 0 picks the oldest year, so the default spouse birth date is today's day and month
        ' 99 years back. The date below is built from its year, month and day parts, whatever the
        ' current culture.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the chosen month's length. For example, if today is 29 February, 99
        ' years earlier is not a leap year, so day index 28 becomes 27 (the 28th) before the Date
        ' is built.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        '*** Setting Age text box
        txtPODSpouseAge.Text = CStr(ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))))


        '*** Seting Marital status 
        MaritalChange()

        txtModalPremium.Text = CStr(intMinAP)

        ' Only one policy term, 10, is offered, and the combo is disabled above, so the term is
        ' fixed.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0

        ' This order matters: AgeorPCDChange runs only after LoadComplete is True. loadCounter
        ' then records that the first load has finished.
        LoadComplete = True
        AgeorPCDChange()
        loadCounter = 1
        ' The EBIParameters object made at the start of the load is released here.
        objParameterToRead = Nothing
    End Sub
End Class
