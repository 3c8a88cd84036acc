'*********************************************************************************
'Form Name          :   GrandGPAggressive
'Description        :   Contains all the event level calls and validations
'ReferenceNo        :
'Created On         :   08-Jun-2008
'Revision History   :
'  1.0 First Revision
'
'*********************************************************************************

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits LAProducts.Product

#Region " Class Variables Declarations "
    '*************************************************************************
    'References    : EBICall function 
    'Global Vars   : objData, ebiInput, ebiOutput
    Protected EBIResponse As New System.Text.StringBuilder
    Protected ComboInvesmentReturn As New System.Text.StringBuilder
    Protected Illustration1 As New System.Text.StringBuilder
    Protected Illustration2 As New System.Text.StringBuilder
    Protected AnnutyGSIP As New System.Text.StringBuilder
    Protected AnnutyPinsup As New System.Text.StringBuilder
    Protected PremiumSummery As New System.Text.StringBuilder
    Protected EbiInput_PinSup As New EBIInputParameters
    Protected EbiInput As New TradInputParameter
    Protected dSumAssured As Double = 0
    Protected loadCounter As Integer = 0
    Private iPremMultiplyFactor As Integer = 1
    Private intAPMultiplier As Integer = 1
    Protected strProductCode As String = "BS"
    Protected strProduct1Code As String = "BS01"
    Protected strProduct2Code As String = "BS02"
    Protected StrProductName As String = "Grand Parent Gifting Solution – Aggressive"
    Protected strComboProductName1 As String = "IcareII"
    Protected strComboProductName2 As String = "Wealth Builder II"
    Protected ebiInput4 As New TradInputParameter
    Protected ebiOutput As New TraditionalOutputParameters
    Protected ebiInputIA As New TradInputParameter
    Protected dNSAPCharges As Double = 0
    Protected objDB As New DBSQL
    ''' <summary>
    ''' An array declared with (1) has upper bound 1, so it holds two SQL strings; the two arrays
    ''' below hold five and four.
    ''' </summary>
    Protected strSQL() As String = New String(1) {}
    Protected strInsertDataSQL() As String = New String(4) {}
    Protected strDeleteExitingData() As String = New String(3) {}
    Protected strResponse As New System.Text.StringBuilder
    Protected strResponseIllustration As New System.Text.StringBuilder
    Protected Fund_allocation As New System.Text.StringBuilder
#End Region

    ''' <summary>
    ''' InitializeComponent builds the designer controls, so it has to run before any member touches
    ''' a control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The property is typed Object, and the setter converts with CBool. Boolean values and numbers
    ''' are accepted, as are the strings "True" and "False"; a value CBool cannot convert throws
    ''' InvalidCastException. Control_Load reads the stored flag to show btnDelete and passes it to
    ''' PopulatePayModeRP.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

#Region "---------------Implement - Methods - Functions ---------------------"

    '********************************************************************************************************************
    'Method Name : SetLADetails
    'Parameter(s): Nil
    'Purpose     : To transfer data from this product to LADetails
    '**********************************************************************************************************************
    Public Sub SetLADetails()

        ' blnSetData lets the copy happen only once: later calls leave the saved values alone.
        ' Control_Load checks the same flag to decide whether to call UpdateLASection.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            ' The selected indexes of the proof combos are stored rather than their text, so an
            ' unselected combo is stored as -1.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            '-- Added on 6th October 2009
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            blnSetData = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the user sees one message per
    ''' call. Application number lengths 6 through 15 pass, while 5 or 16 characters fail. MICR is
    ''' optional: blank skips its check, otherwise it needs exactly 9 characters with no leading
    ''' zero.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        '*************************************************************************************************************
        'Purpose      : Validate LA Portion 
        'Input        : 
        'Output       : Boolean
        'Dependencies : validating Application Number
        'Created      : 
        'Last Modified: Aug '07
        'Errors if any: 
        '*************************************************************************************************************

        Dim blnRetStatus As Boolean = True
        Dim dRoundOffModalPremiumFull As Integer

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnRetStatus = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            blnRetStatus = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnRetStatus = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnRetStatus = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnRetStatus = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnRetStatus = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnRetStatus = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnRetStatus = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnRetStatus = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnRetStatus = False
        Else
            ' The modal premium must be a multiple of 100. For 500050, Mod gives 50, and the offer
            ' is 500050 - 50 + 100 = 500100. Double.Parse throws if the box holds non-numeric
            ' text.
            If (Double.Parse(txtModalPremium.Text) Mod 100) > 0 Then
                dRoundOffModalPremiumFull = (Double.Parse(txtModalPremium.Text) Mod 100)

                If dRoundOffModalPremiumFull > 0 Then
                    ' OK writes the rounded figure into the box, and Cancel only moves focus
                    ' there. In both cases the box is left for the user to submit again.
                    If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & (Double.Parse(txtModalPremium.Text) - dRoundOffModalPremiumFull + 100) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - dRoundOffModalPremiumFull + 100
                    Else
                        txtModalPremium.Focus()
                    End If

                End If
                ' False is returned even after the user accepts, so the caller must validate
                ' again. The second pass then succeeds because the value is now a multiple of 100.
                blnRetStatus = False
            End If
        End If

        Return blnRetStatus

    End Function
#Region "Methods Overrides"
    ''' <summary>
    ''' Setting e.Handled to True stops the typed character from reaching the text box. Whether that
    ''' happens depends on the result Common.onlynumber gives for the character code from Asc.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        '********************************************************************************
        'Function       : txtApplication_Keypress. 
        'Purpose        : This Function handles onkeypress event of the Validation Control
        'Parameters     : Nil.
        'Return Values  : Nil.
        'Errors(if any) : Nil
        'Dependencies   : None
        'Created        : 14 Nov 2005
        'Last Modified  : 
        '********************************************************************************

        Dim intKeyAscii As Integer = Asc(e.KeyChar)

        e.Handled = Common.onlynumber(intKeyAscii)

    End Sub

    ''' <summary>
    ''' Me.Name is passed so the host product form can tell which product control asked for the
    ''' delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The report copy of the application number is refreshed on every edit, before
    ''' ChangeInLASection updates the section.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        '*************************************************************************************************************
        'Purpose      : To enable proceed and Life Advantage buttons
        'Input        : Nil
        'Output       : Nil
        'Dependencies : Nil
        'Created      : Nil
        'Last Modified: Aug '07
        'Errors if any:
        '*************************************************************************************************************
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' These four text boxes also raise txtLA_KeyPress. Each handler overwrites e.Handled, so the
    ''' handler that runs last decides the outcome.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        '********************************************************************************
        'Function       : txtApplication_Keypress. 
        'Purpose        : This Function handles onkeypress event of the Validation Control
        'Parameters     : Nil.
        'Return Values  : Nil.
        'Errors(if any) : Nil
        'Dependencies   : None
        'Created        : 14 Nov 2005
        'Last Modified  : 
        '********************************************************************************

        Dim intKeyAscii As Integer = Asc(e.KeyChar)

        e.Handled = Common.onlynumber(intKeyAscii)


    End Sub
#End Region

    ''' <summary>
    ''' LoadComplete stays False while combos are filled and defaults are set. It becomes True only
    ''' just before AgeorPCDChange. objParameterToRead lives only for the length of this load and is
    ''' set to Nothing at the end.
    ''' </summary>
    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '********************************************************************************
        'Function       : Control_Load. 
        'Purpose        : This Function is called before the Control is invoked for
        'the purpose of inserting data from other sections.
        'Parameters     : Nil.
        'Return Values  : Nil.
        'Errors(if any) : Nil
        'Dependencies   : None
        'Created        : 20 Dec 2005
        'Last Modified  : 5 Jan 2006
        ' 07thDec2007 - Grand Parent Gift Smart has same modifications.
        'Make the Policy Term Drop-down as Enabled True
        ' Make the PPT drop-down as disabled ‘True.
        '********************************************************************************
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton


        objParameterToRead = New EBIParameters

        ' Saved LA details are pushed back into the controls only when SetLADetails has already
        ' captured them.
        If blnSetData Then
            UpdateLASection()
        End If

        ' The entry age limits are 0 to 54, and the minimum annual premium is 500000. The same
        ' figure later seeds the modal premium box.
        iMaxAge = 54
        iMinAge = 0

        intMinAP = 500000

        cmbSalesChannel.Items.Clear()

        ' The B_OBTERO_SaleChannel flag picks one of two channel lists, and the first entry of
        ' whichever list is chosen is selected.
        If Not B_OBTERO_SaleChannel Then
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

        ' blnShowDeleteButton is passed here, while every other combo gets True, so the regular
        ' payment modes can depend on whether the delete button is shown.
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
        ' Combo indexes are zero based, so today's day and month minus one select them. For
        ' example, the 15th selects index 14.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = CInt(DatePart("M", Format(Now, "dd/MMMM/yyyy"))) - 1

        Dim i As Integer
        ' The year list runs from the current year minus 99 up to the current year, giving 100
        ' entries. Index 0 is the earliest year.
        For i = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' The day index is capped at the last day of the chosen month in the chosen year. This
        ' matters when today is the 29th of February and the earliest year is not a leap year:
        ' DaysInMonth returns 28, so index 28 becomes 27.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' Integer.Parse reads the month and day combo texts, so those combos must hold numeric
        ' text. Otherwise building the date throws.
        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString()

        ' MaritalChange runs first, and the spouse birth date controls are then hidden whatever
        ' that call made visible.
        MaritalChange()

        If RdbFundAllc.Checked = True Then

            PnlFundAllc.Visible = True

        End If
        lblPODSpouseDataofBirth.Visible = False
        cmbPODSPMonth.Visible = False
        cmbPODSPDay.Visible = False
        cmbPODSPYear.Visible = False
        txtPODSpouseAge.Visible = False
        lblSpouseAGe.Visible = False

        ' The Integer minimum premium is converted implicitly to text, so the box shows 500000.
        txtModalPremium.Text = intMinAP


        If RdbFundAllc.Checked = True Then
            PnlFundAllc.Visible = True
        End If
        'Policy term should be 10 yrs in this product
        cmbPolicyTerm.Items.Clear()
        ' The term list is cleared and given the single value 10, so the enabled term combo can
        ' offer only that term.
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0


        ' Load is marked complete and loadCounter is set to 1 before AgeorPCDChange runs, so that
        ' call sees a finished load.
        LoadComplete = True
        loadCounter = 1

        AgeorPCDChange()

        ' PPT is disabled again after AgeorPCDChange, so the combo ends up disabled whatever state
        ' that call left it in.
        cmbPPT.Enabled = False
        objParameterToRead = Nothing

    End Sub

End Class
