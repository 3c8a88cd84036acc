' Drives one insurance product screen, a Windows Forms control derived from Product. On Load it
' reads age, term, sum-assured and minimum-premium limits from EBIParameters and fills the
' dropdowns. ValidateInputData ends by calling CalcModalPremium, which fills the premium, tax,
' NSAP and first-premium fields. AllocateUpfrontValues, EBI_Generate, WriteProductData and
' InsertApplicantData only read those fields, so a calculation must run before them. Life-assured
' details move between product tabs through shared Common values: the tab whose TabIndex is 1
' writes them with SetLADetails, and the other tabs copy and lock them with UpdateLASection.
' Results are stored with string-built SQL through DBSQL and read back with a parameterised OleDb
' query.
Imports System.Data.OleDb
Public Class DiabetesAssure
    Inherits Product

    'Const
    Private strProductCode As String = "T18"
    Private strProductName As String = "Diabetes Assure"

    'Declaration of variables related to LA Personal Detail Variables

    'Completed Variables
    Private strFirstName As String
    Private strLastName As String
    Private dtDOB As Date
    Private intAge As Integer
    Private strGender As String
    Private strAgeProof As String
    Private strMaritalStatus As String
    Private blnIsStaff As Boolean

    ' Common to All Products
    Public objFrmProduct As Object

    'BaseProduct    
    Private blnShowDeleteButton As Boolean
    'Declaration of variables related to Product
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' These limits stay 0 until DiabetesAssure_Load reads them from EBIParameters. PopulateTerm
    ''' and the checks in ValidateInputData and CalcModalPremium depend on them.
    ''' </summary>
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private YearModal As Double
    Private HalfYearModal As Double
    Private MonthlyModal As Double
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private intMinSA As Integer
    Private intMaxSA As Integer
    Private iMaxMaturity As Integer
    ''' <summary>
    ''' Declared Double despite the prefix. Holds DCA_HYMinPremium, the lowest rounded base premium
    ''' CalcModalPremium accepts for Half-Yearly.
    ''' </summary>
    Private intMinHYPremium As Double
    Private intMinMNTPremium As Double
    ''' <summary>
    ''' Class-level counter shared by PopulateTerm's loop and reset in CalcModalPremium.
    ''' InsertApplicantData declares its own local i, which hides this field.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Modal premium before rounding. dBase_PremAmt holds the same value rounded to a whole number.
    ''' </summary>
    Private dBasePremium As Double
    Private iTerm As Integer
    Private iAge As Integer
    Private dModal_Discount As Double
    ''' <summary>
    ''' Set by CalcModalPremium from the payment-mode text: 1 for Yearly, 2 for Half-Yearly, 12 for
    ''' anything else.
    ''' </summary>
    Private iPremium_Frequency As Integer
    Private dBase_PremAmt As Double
    ''' <summary>
    ''' Tax parts are recomputed on every CalcModalPremium call from the unrounded premium.
    ''' </summary>
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Kept False while Load fills and selects combos, so the SelectedIndexChanged handlers that
    ''' reach PopulateUpfront do no calculation until every limit and list is ready.
    ''' </summary>
    Private LoadComplete As Boolean
    ''' <summary>
    ''' XRT totals include dNSAPCharges and WOXRT totals exclude it. The FirstPrem pair is the first
    ''' instalment derived from each total.
    ''' </summary>
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    ''' <summary>
    ''' Copies chosen by EBINSAP for the EBI row and the combo entry: the XRT figures when the age
    ''' proof type applies, otherwise zero NSAP and the WOXRT first premium.
    ''' </summary>
    Private dEBINSAPCharges As Double
    Private dEBITotalFirstPrem As Double
    Private iFPDFactor As Integer
    Private strHeader As String
    Private dReducedPrem1 As Double
    Private dReducedPrem2 As Double
    Private dReducedPrem3 As Double
    Private dHigherPrem As Double

    'Declaration for the reading of Database

    Private objDB As New DBSQL
    ''' <summary>
    ''' EBI_Generate fills only index 0; the whole array is passed to ExecuteNonSql.
    ''' </summary>
    Private sarrdbsql(1) As String
    ''' <summary>
    ''' InsertApplicantData fills slots 0 to 3. The array is a field, so a slot not assigned during
    ''' a call keeps the statement from the previous call.
    ''' </summary>
    Private strInsertDataSQL(4) As String
    ''' <summary>
    ''' InsertApplicantData uses slots 0 to 2 for the three PQS deletes.
    ''' </summary>
    Private strDeleteExitingData(3) As String

    ''' <summary>
    ''' Typed Object but stored in a Boolean, so the value set is converted implicitly. When False
    ''' this screen writes BaseProdPaymentMode and BaseProdECSCityIndex. When True it reads them and
    ''' shows btnDelete.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the life-assured inputs into Common only while blnSetData is False, then sets it
    ''' True. Later calls change nothing until ChangeInLASection clears the flag again.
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
            ' An empty TotalFPD is stored as 0. Any other text must parse as a Double or
            ' Double.Parse throws.
            Common.dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The host form receives this control's Name and decides what to do after the delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so only one message shows. For
    ''' example, AppNo "1234567" (7 characters) fails the length test before the MICR and PIN are
    ''' looked at.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean


        ' Set True first, so the function returns True when no branch matches.
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            Validate_LA = False
        ElseIf ((AppNo.Length < 8 Or AppNo.Length > 15)) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            Validate_LA = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            Validate_LA = False
        End If

    End Function

    ''' <summary>
    ''' One handler serves the four numeric text boxes. Setting e.Handled to onlynumber's result
    ''' stops the key from reaching the box when it returns True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress

        Dim keyascii As Integer
        keyascii = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub


    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every keystroke, so the PQS report number always matches the text box.
        strApplicationNumber_ForPQSReport = AppNo
        ' Only the tab with TabIndex 1 pushes changes out. The other tabs receive them through
        ' UpdateLASection with their LA controls disabled.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing or DBNull into an empty string. Each apostrophe is then
    ''' doubled, so O'Neil becomes O''Neil and stays inside a single-quoted SQL literal.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

#Region "WILH"

    ''' <summary>
    ''' Order matters here. The limits are read before PopulateTerm uses iMinTerm and iMaxTerm, the
    ''' lists are filled before indexes are set, and LoadComplete becomes True only at the end.
    ''' </summary>
    Private Sub DiabetesAssure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        objParameterToRead = New EBIParameters

        ' The second argument 0 is passed to every getValueForSArray call in this file.
        iMinAge = objParameterToRead.getValueForSArray("DCA_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("DCA_MaxApplicantAge", 0)
        YearModal = objParameterToRead.getValueForSArray("DCA_AnnualModal", 0)
        HalfYearModal = objParameterToRead.getValueForSArray("DCA_HalfYealModal", 0)
        MonthlyModal = objParameterToRead.getValueForSArray("DCA_MOnthlyModal", 0)
        iMinTerm = objParameterToRead.getValueForSArray("DCA_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("DCA_MaxTerm", 0)
        intMinSA = objParameterToRead.getValueForSArray("DCA_MinSA", 0)
        intMaxSA = objParameterToRead.getValueForSArray("DCA_MaxSA", 0)
        iMaxMaturity = objParameterToRead.getValueForSArray("DCA_MaturityAge", 0)
        intMinHYPremium = objParameterToRead.getValueForSArray("DCA_HYMinPremium", 0)
        intMinMNTPremium = objParameterToRead.getValueForSArray("DCA_MonthMinPremium", 0)

        ' Only the regular payment-mode list depends on blnShowDeleteButton; the other lists are
        ' always filled with True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulateTerm()

        ' Setting SelectedIndex raises SelectedIndexChanged, which reaches PopulateUpfront. It
        ' does nothing yet because LoadComplete is still False.
        cmbPODSumAssured.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        ' Guards the case iMinTerm > iMaxTerm, where PopulateTerm adds no items and index 0 would
        ' be out of range.
        If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = 0
        ' When another tab has already stored the LA details, this tab copies them and locks its
        ' LA controls.
        If blnSetData = True Then
            UpdateLASection()
        End If
        ' Locks the ECS city to the one the base product chose, so both screens carry the same
        ' city.
        If blnShowDeleteButton = True And BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        objParameterToRead = Nothing
        LoadComplete = True
    End Sub

#End Region

#Region "Section Calculation"

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Clearing Combo turns on the minimum-premium checks in CalcModalPremium for this
        ' single-product illustration.
        Combo = False
        If ValidateInputData() = True Then
            ' When ShowPopUp returns True, focus moves to the host's popup and no EBI is produced.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' EBI_Generate must run before CReport, because the report reads the DCAssure row it
            ' writes. The premium fields were refreshed by ValidateInputData.
            EBI_Generate()
            CReport("DC_Assure")
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns False without any message while the control is still loading and LoadEXE is False,
    ''' because the function exits before its result is set.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete = False And LoadEXE = False Then
            Exit Function
        End If
        ValidateInputData = True
        ' The host's ValidateBasicInput reports a failure by returning True, which is why True
        ' leads to False here.
        If objFrmProduct.ValidateBasicInput() Then
            ValidateInputData = False
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Premium Payment Term of Policy", strProductName)
            cmbPODTermofIllustration.Focus()
            ValidateInputData = False
        ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the ECS City", strProductName)
            cmbPODECSCity.Focus()
            ValidateInputData = False
        ElseIf cmbPODSumAssured.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Sum Assured", strProductName)
            cmbPODSumAssured.Focus()
            ValidateInputData = False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Age should be between 25 to 60", strProductName)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Age should be between 25 to 60", strProductName)
            Return False
        ElseIf CalcModalPremium(True) = False Then
            ValidateInputData = False
            Exit Function
        Else
            ValidateInputData = True
        End If
    End Function

    ''' <summary>
    ''' Premium is table lookup × staff/mode factor × mode fraction. Example for a non-staff Yearly
    ''' case with a looked-up 10000.456: round to 10000.46, × 0.98 × 1 = 9800.4508, giving
    ''' dBase_PremAmt 9800. Monthly with factor 1 gives 10000.46 × 0.0875 = 875.04, so 875.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        'Object instantiation of EBI Paramters class
        Dim objParameters As New EBIParameters
        dBase_PremAmt = 0
        Dim dDiscount As Double = 0
        Dim dPerUnitOfSumAssured As Double
        ' Resets the shared counter; PopulateTerm leaves it at iMaxTerm + 1.
        i = 0
        If Age < iMinAge Then
            If bShowMessage = True Then
                MsgBox("Age should be between " & iMinAge & " to " & iMaxAge, MsgBoxStyle.OkOnly, "Invalid Age")
                Return False
            End If
        End If
        ' Entry age plus term must not exceed DCA_MaturityAge. For example, 45 + 20 = 65 is
        ' rejected when the limit is 60. Term text must be an integer; ValidateInputData checks
        ' that a term is selected before this runs.
        If (Age + Integer.Parse(cmbPODTermofIllustration.Text)) > iMaxMaturity Then
            If bShowMessage = True Then
                MsgBox(" Greater than Maximum Maturity Age", MsgBoxStyle.Information)
            End If
            Return False
        Else

            ' The mode fraction scales the annual table premium: 1 for Yearly, 0.5 for
            ' Half-Yearly, and 0.0875 for every other mode text, including Monthly-ECS.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iPremium_Frequency = 1
                dDiscount = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPremium_Frequency = 2
                dDiscount = 0.5
            Else
                iPremium_Frequency = 12
                dDiscount = 0.0875
            End If
            ' Sum assured selects the lookup column: intMinSA → 1, 300000 → 2, 400000 → 3, 500000
            ' → 4. The intMinSA test comes first. Any other amount leaves dBasePremium with its
            ' value from the previous call, because the field is not reset.
            If CDbl(cmbPODSumAssured.Text) = intMinSA Then
                dBasePremium = objParameters.getValueRangeLookUp("DCA_BasePremium", 0, 0, 1, Age)

            ElseIf CDbl(cmbPODSumAssured.Text) = 500000 Then
                dBasePremium = objParameters.getValueRangeLookUp("DCA_BasePremium", 0, 0, 4, Age)

            ElseIf CDbl(cmbPODSumAssured.Text) = 300000 Then
                dBasePremium = objParameters.getValueRangeLookUp("DCA_BasePremium", 0, 0, 2, Age)

            ElseIf CDbl(cmbPODSumAssured.Text) = 400000 Then
                dBasePremium = objParameters.getValueRangeLookUp("DCA_BasePremium", 0, 0, 3, Age)
            End If
            ' Staff rates use factor 0.88 for Yearly and 0.9 otherwise. Non-staff rates use 0.98
            ' for Yearly and 1 otherwise. The table value is rounded to 2 decimals before scaling.
            If Staff = True Then
                Select Case iPremium_Frequency
                    Case 1
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(0.88) * dDiscount
                    Case 2
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(0.9) * dDiscount
                    Case Else
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(0.9) * dDiscount
                End Select
            Else
                Select Case iPremium_Frequency
                    Case 1
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(0.98) * dDiscount
                    Case 2
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(1) * dDiscount
                    Case Else
                        dBasePremium = System.Math.Round(dBasePremium, 2) * Val(1) * dDiscount

                End Select
            End If

            ' Math.Round with no mode rounds halves to even, so 9800.5 becomes 9800 and 9801.5
            ' becomes 9802.
            dBase_PremAmt = System.Math.Round(dBasePremium, 0)
            ' Tax uses the unrounded dBasePremium, not dBase_PremAmt. Cess is then taken on the
            ' rounded tax, so a tax rate of 0.1 on 9800.4508 would give 980.
            dServiceTax = System.Math.Round(dBasePremium * objParameters.getValueForSArray("DCA_ServiceTax", 0))
            dEduCess = System.Math.Round(dServiceTax * objParameters.getValueForSArray("DCA_EduCess", 0))
            Dim stragetype As String = AgeProof
            ' The same AgeProofType test marks the applicant "Non Standard" in WriteApplicantData.
            ' Only that case adds NSAP, which is computed on the rounded premium and entry age.
            If Common.AgeProofType(stragetype) Then
                dNSAPCharges = System.Math.Round(NSAPCharges(dBase_PremAmt, Age))
            Else
                dNSAPCharges = 0
            End If
            dTotalPremiumWOXRT = dBase_PremAmt + dServiceTax + dEduCess
            dTotalPremiumXRT = dBase_PremAmt + dServiceTax + dEduCess + dNSAPCharges
            ' The first instalment is derived from the modal total, the mode and today's day,
            ' month and year, so the same inputs can give a different figure on another date.
            dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, DatePart("d", Now), DatePart("m", Now), DatePart("yyyy", Now))
            dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumXRT, DatePart("d", Now), DatePart("m", Now), DatePart("yyyy", Now))
            ' Must follow the totals above, because EBINSAP copies them.
            EBINSAP()
            ' The minimum-premium checks apply only when Combo is False. They compare the rounded
            ' premium against DCA_HYMinPremium and DCA_MonthMinPremium.
            If cmbPODPaymentMode.Text = "Half-Yearly" And Combo = False Then
                If dBase_PremAmt < intMinHYPremium Then
                    MessageBox.Show("Premium should be greater than 3000 for  Half-Yearly ", strProductName)
                    Return False
                End If
            End If
            If (cmbPODPaymentMode.Text <> "Yearly" Or cmbPODPaymentMode.Text <> "Half-Yearly") And Combo = False Then
                If dBase_PremAmt < intMinMNTPremium Then
                    MessageBox.Show("Premium should be Greater than 500 for Monthly ", strProductName)
                    Return False
                End If
            End If
            ' Every failing path returns earlier, so reaching here means the fields are complete.
            CalcModalPremium = True
            objParameters = Nothing
        End If
    End Function


    ''' <summary>
    ''' Chooses the NSAP amount and first premium that go to the EBI row and the combo entry. The
    ''' choice uses the same age-proof test as CalcModalPremium.
    ''' </summary>
    Private Sub EBINSAP()
        Dim Stratype As String = AgeProof
        If Common.AgeProofType(Stratype) Then
            dEBINSAPCharges = dNSAPCharges
            dEBITotalFirstPrem = dTotalFirstPremXRT
        Else
            dEBINSAPCharges = 0
            dEBITotalFirstPrem = dTotalFirstPremWOXRT
        End If
    End Sub

#End Region

#Region "Quote Personalised Report"

    Public Overrides Sub InsertProdToCombo()
        ' Registers this product with the first premium chosen by EBINSAP, the mode text and the
        ' rounded base premium.
        InsertIntoCombo(strProductName, dEBITotalFirstPrem, cmbPODPaymentMode.Text, dBase_PremAmt)
    End Sub
    ''' <summary>
    ''' Clears DCAssure and writes one row for the report. The INSERT has no column list, so the
    ''' value order must match the table's column order.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        'Delete table and write new data

        InsertProdToCombo()
        sarrdbsql(0) = "Delete * from DCAssure"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = "Insert into DCAssure"
        ' Names pass through SqlText. DateOfBirth and Gender are inserted as they stand.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & SqlText(FirstName) & " " & SqlText(LastName) & "','" & DateOfBirth & "','" & Age & "','" & Gender & "','" & cmbPODPaymentMode.Text.ToString & "',"

        ' Parsing term and sum assured makes non-numeric combo text throw before any SQL runs. The
        ' DELETE has already executed by then.
        sarrdbsql(0) = sarrdbsql(0) & " '" & Integer.Parse(cmbPODTermofIllustration.Text) & "','" & Double.Parse(Trim(cmbPODSumAssured.Text)) & "',"


        ' Both operators are +, so VB adds tax and cess before the & concatenation and writes them
        ' as one number. For example, 980 + 20 is written as 1000.
        sarrdbsql(0) = sarrdbsql(0) & dBase_PremAmt & "," & dServiceTax + dEduCess & ",'" & dEBINSAPCharges & "','" & dEBITotalFirstPrem & "','" & strProductCode & "','" & strProductName & "')"
        objDB.ExecuteNonSql(sarrdbsql)

    End Sub

    ''' <summary>
    ''' Adds each integer from iMinTerm to iMaxTerm; limits of 10 and 20 give 11 items. Re-selecting
    ''' index 0 on each pass leaves the shortest term selected. The loop uses the class field i as
    ''' its counter.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        cmbPODTermofIllustration.Items.Clear()
        For i = iMinTerm To iMaxTerm
            cmbPODTermofIllustration.Items.Add(i)
            cmbPODTermofIllustration.SelectedIndex = 0
        Next
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The host form and this product's QPE report path go to QPE.
        QPE(objFrmProduct, "QPE\QPE_DCAssure.rpt")
    End Sub

#End Region

    ''' <summary>
    ''' Only the screen with the delete button hidden records its ECS city as the one the other
    ''' screens copy in Load and UpdateMode.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False Then
            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
            End If
        End If
    End Sub


    ''' <summary>
    ''' Records the base payment mode and shows the ECS city only for Monthly-ECS, defaulting to the
    ''' first city. PopulateUpfront then refreshes the premiums for the new mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' One handler serves both combos. After either one loses focus with a valid value, the host is
    ''' asked to propagate the payment mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()

        End If
    End Sub

    ''' <summary>
    ''' Rebuilding the list can lose the selection, so the old index is saved and mapped back with
    ''' SetPayModeIndex. The ECS city is enabled again, then locked to the base product's city when
    ''' the base mode is Monthly-ECS.
    ''' </summary>
    Public Sub UpdateMode()
        Dim Paymode As Int16
        Paymode = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(Paymode)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Overwrites row 0 of the Application and applicant tables, which must already exist. Flags
    ''' are written as the strings "true" and "false", and a proof reads "false" only when its text
    ''' is exactly "Not Submitted".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' Shares the test that decides NSAP: True maps to "Non Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites row 0 of products. Any other ID appends a products row plus one
    ''' placeholder row each in riders, ruleDecisions and finalProductDecision, all keyed by that
    ''' ID.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = strProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
            ' This branch writes the unrounded dBasePremium as basePremium and modalPremium. The
            ' appended-row branch writes the rounded dBase_PremAmt.
            dt.Tables("products").Rows(0)("basePremium") = dBasePremium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' Maturity age is entry age plus term; for example, 40 + 15 = 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dBasePremium
            ' The first premium includes NSAP only for the age proof types that CalcModalPremium
            ' charges.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim iNewProdRow As DataRow
            iNewProdRow = dt.Tables("products").NewRow
            iNewProdRow("Application_Id") = 0
            iNewProdRow("products_Id") = ProductID
            iNewProdRow("productCode") = strProductCode
            iNewProdRow("productName") = strProductName
            iNewProdRow("productSubName") = ""
            iNewProdRow("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
            iNewProdRow("basePremium") = dBase_PremAmt
            iNewProdRow("totalPremiumWOXRT") = dTotalPremiumWOXRT
            iNewProdRow("totalPremiumXRT") = dTotalPremiumXRT
            iNewProdRow("modeOfPayment") = cmbPODPaymentMode.Text
            iNewProdRow("modeOfPaymentFPD") = PayModeFPD
            iNewProdRow("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            iNewProdRow("totalFirstPremiumXRT") = dTotalFirstPremXRT
            iNewProdRow("collectedProductFPD") = TotalFPD
            iNewProdRow("comboSeqNo") = ComboSeqNo

            iNewProdRow("productTerm") = cmbPODTermofIllustration.Text
            iNewProdRow("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            iNewProdRow("productVestingAge") = ""
            iNewProdRow("modalPremium") = dBase_PremAmt
            iNewProdRow("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' Fields this product does not use are filled with empty strings, so the row carries a
            ' value in every one of them.
            iNewProdRow("NSAPAllowed") = ""
            iNewProdRow("productCategory") = ""
            iNewProdRow("productType") = ""
            iNewProdRow("productSubType") = ""
            iNewProdRow("totalRiderPremium") = ""
            iNewProdRow("accidentBenefitRidersSA") = ""
            iNewProdRow("medicalRequirementsList") = ""
            iNewProdRow("totalPremium") = ""
            iNewProdRow("frequency") = ""
            iNewProdRow("annualPremium") = ""
            iNewProdRow("annualPremiumEquivalent") = ""
            iNewProdRow("multiplyingFactor") = ""
            iNewProdRow("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            iNewProdRow("productAmountRequired") = ""
            iNewProdRow("singlePremium") = ""
            iNewProdRow("modeOfPaymentFrequency") = ""
            iNewProdRow("productRatingFactor") = ""
            iNewProdRow("sustainabilityFactor") = ""
            iNewProdRow("sustainabilitySumAssured") = ""
            iNewProdRow("applicationNumber") = ""
            dt.Tables("products").Rows.Add(iNewProdRow)
            dt.Tables("products").AcceptChanges()

            Dim iNewRiderRow As DataRow
            iNewRiderRow = dt.Tables("riders").NewRow
            iNewRiderRow("products_Id") = ProductID
            iNewRiderRow("riderCode") = ""
            iNewRiderRow("riderName") = ""
            iNewRiderRow("riderSumAssured") = ""
            iNewRiderRow("riderPremium") = ""
            iNewRiderRow("riderTerm") = ""
            iNewRiderRow("riderMaturityAge") = ""
            iNewRiderRow("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(iNewRiderRow)
            dt.Tables("riders").AcceptChanges()

            Dim iNewRuleRow As DataRow
            iNewRuleRow = dt.Tables("ruleDecisions").NewRow
            iNewRuleRow("products_Id") = ProductID
            iNewRuleRow("ruleName") = ""
            iNewRuleRow("decision") = ""
            iNewRuleRow("comment") = ""
            iNewRuleRow("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(iNewRuleRow)
            dt.Tables("ruleDecisions").AcceptChanges()

            Dim iNewFPDRow As DataRow
            iNewFPDRow = dt.Tables("finalProductDecision").NewRow
            iNewFPDRow("products_Id") = ProductID
            iNewFPDRow("ruleName") = ""
            iNewFPDRow("decision") = ""
            iNewFPDRow("comment") = ""
            iNewFPDRow("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(iNewFPDRow)
            dt.Tables("finalProductDecision").AcceptChanges()
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' QPE rows use form number 1 and the in-memory dsQPE. PQS rows use AppNo and the XML at
    ''' strFilePath. For PQS the first product (ProdSeq 1) clears old rows and adds the customer
    ''' row. Every call adds a product row, then copies rule decisions and the first premium from
    ''' the DataSet.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dTempdt As DataSet
        Dim iSum As Integer
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then


                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                ' Matches any APPLICATION_NO whose last N characters equal AppNo, where N is
                ' AppNo's length; for example, an 8-character form number compares the last 8
                ' characters.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The date of birth is formatted MM/dd/yyyy with the invariant culture and wrapped
                ' in # delimiters, so the database reads it as a date whatever the PC's regional
                ' settings. APPLICATION_DATE uses the current culture's text.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "')"
                End If
            End If
        End If
        iSum = CInt(cmbPODSumAssured.Text)
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM,ECSCITY_UI, BASEPREMIUM, SERVICETAX, EDUCESS, NONSTDAGEPROOFEXTRA) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & strProductName & "','" & cmbPODPaymentMode.Text & "'," & cmbPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'," & dBase_PremAmt & "," & dServiceTax & "," & dEduCess & "," & dNSAPCharges & ")"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS statement stops after MODEOFPAYMENTFPD. The block below appends the last
            ' eight values and the closing parenthesis in the column-list order, from
            ' ADDRESS_PROOF to NOM_AP.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM,ECSCITY_UI, BASEPREMIUM, SERVICETAX, EDUCESS, NONSTDAGEPROOFEXTRA, COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP) values('" & SqlText(AppNo) & "'," & ProdSeq & ",'APPNO','" & strProductCode & "','" & strProductName & "','" & cmbPODPaymentMode.Text & "'," & cmbPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'," & dBase_PremAmt & "," & dServiceTax & "," & dEduCess & "," & dNSAPCharges & "," & TotalFPD & ",'" & PayModeFPD & "'"
        End If

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IdentityProof & "','" & SqlText(PinCode) & "','" & SqlText(MicrCode) & "','"
            If IsHtWtSubmitted Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If
            strInsertDataSQL(1) = strInsertDataSQL(1) & IncomeProof & "','"
            If IsSignedBI = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If
            If IsNomPropAppointee = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted')"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted')"
            End If

        End If
        ' QPE replaces the new DataSet with dsQPE, which must already hold products data. PQS
        ' loads the XML written for this application.
        dTempdt = New DataSet()
        If QPEorPQS = "QPE" Then
            dTempdt = dsQPE
        Else
            dTempdt.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            ' The QPE updates have no WHERE clause and apply to every row in their tables.
            strInsertDataSQL(2) = "Update QPE_LA_CUSTOMER_DETAILS set AGE_PROOF_TYPE = '" & IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard") & "'"
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(dTempdt.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & SqlText(dTempdt.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlText(dTempdt.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & SqlText(dTempdt.Tables("finalApplicationDecision").Rows(0)("requirement")) & "', AGE_PROOF_TYPE = '" & SqlText(dTempdt.Tables("applicant").Rows(0)("ageProofType")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = "Update QPE_LA_PRODUCT_DETAILS set TOTALPREMIUM = '" & dTempdt.Tables("products").Rows(0)("productFPD") & "', PRODUCTFPD = '" & dTempdt.Tables("products").Rows(0)("productFPD") & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' ProdSeq is 1-based and DataSet rows are 0-based, so ProdSeq 2 reads row 1 of
            ' products and finalProductDecision.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & SqlText(dTempdt.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & SqlText(dTempdt.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlText(dTempdt.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & SqlText(dTempdt.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlText(dTempdt.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "', TOTALPREMIUM = '" & SqlText(dTempdt.Tables("products").Rows(ProdSeq - 1)("totalPremium")) & "', PRODUCTFPD = '" & SqlText(dTempdt.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' Runs slots 0 to 3 together; slot 4 is never filled.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strBRESQL(1) As String
        Dim i As Integer
        ' Only PQS copies rule decisions, keeping the rows whose products_Id equals ProdSeq - 1.
        ' Non-matching rows set an empty statement, and ExecuteNonSql is still called with it.
        For i = 0 To dTempdt.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dTempdt.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strBRESQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dTempdt.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlText(dTempdt.Tables("ruleDecisions").Rows(i)("ruleName")) & "','" & SqlText(dTempdt.Tables("ruleDecisions").Rows(i)("decision")) & "','" & SqlText(dTempdt.Tables("ruleDecisions").Rows(i)("comment")) & "','" & SqlText(dTempdt.Tables("ruleDecisions").Rows(i)("requirement")) & "')"
                Else
                    strBRESQL(0) = ""
                End If
                objDB.ExecuteNonSql(strBRESQL)
            End If
        Next
        Dim strFPDSQL(1) As String
        If QPEorPQS = "QPE" Then
            ' Adds one ACCEPTED "Total First Premium" row holding productFPD for this product.
            strFPDSQL(0) = "Insert into QPE_BRE_DETAILS Values ('APP1','','ACCEPTED','Total First Premium','" & dTempdt.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
        ElseIf QPEorPQS = "PQS" Then
            strFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dTempdt.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & dTempdt.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
        End If
        objDB.ExecuteNonSql(strFPDSQL)

        ' Passes this product's first premium from the DataSet, with AppNo, to SetSummaryFPD.
        Call SetSummaryFPD(dTempdt.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        dTempdt.Dispose()

    End Sub
    ''' <summary>
    ''' Restores the PQS product screen for one application number. Each matching row overwrites the
    ''' controls, so the last row read wins. GetComboText turns each stored text into a combo index.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conn As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing

        conn.ConnectionString = ConnectionString
        Try
        conn.Open()
        ' OleDb binds ? placeholders by position, not by the parameter name. A Nothing number is
        ' sent as an empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = conn
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            cmbPODSumAssured.SelectedIndex = Common.GetComboText(dr("BASEPLANSUMASSURED").ToString, cmbPODSumAssured)
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(dr("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENTFPD").ToString, cmbLAPayModeFPD)

            ' Compares in upper case, so "Monthly-ECS" and "MONTHLY-ECS" both show and restore the
            ' ECS city.
            If dr("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(dr("ECSCITY_UI").ToString, cmbPODECSCity)
            End If
        Loop
        Finally
            ' The Finally runs even when opening or reading throws, so the reader, command and
            ' connection are released on both paths.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            conn.Close()
        End Try
    End Sub

    'LA Section
    Private Sub ChangeInLASection()
        ' Clearing the flag first makes SetLADetails copy again. The host then refreshes the LA
        ' sections of every product.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub

    ''' <summary>
    ''' All LA change handlers below follow the same pattern: only the tab with TabIndex 1
    ''' republishes the details.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub


    ''' <summary>
    ''' Copies the shared LA values into this tab and disables each control. Setting the combos
    ''' raises their SelectedIndexChanged handlers, which do nothing unless this tab's TabIndex is
    ''' 1.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs only after Load finishes and when LoadEXE is True. The result of ValidateInputData is
    ''' ignored, so the boxes show the premium fields as they were last computed.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete = True And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    ''' <summary>
    ''' Has no return value; it only fills the display boxes. Modal premium is tax + cess + rounded
    ''' base, plus NSAP when the age proof type applies. For example, 9800.45 → 9800, plus 980 and
    ''' 20, gives 10800.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtServiceTax.Text = dServiceTax + dEduCess
        txtBasePrem.Text = System.Math.Round(dBasePremium)
        If Common.AgeProofType(AgeProof) Then
            txtNSAP.Text = dNSAPCharges
            txtModalPrem.Text = dServiceTax + dEduCess + (System.Math.Round(dBasePremium)) + dNSAPCharges
            txtTotFirstPrem.Text = dTotalFirstPremXRT
        Else
            txtNSAP.Text = "0"
            txtModalPrem.Text = dServiceTax + dEduCess + (System.Math.Round(dBasePremium))
            txtTotFirstPrem.Text = dTotalFirstPremWOXRT
        End If

    End Function

    ''' <summary>
    ''' A new sum assured selects another lookup column, so the upfront figures are recomputed.
    ''' </summary>
    Private Sub cmbPODSumAssured_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSumAssured.SelectedIndexChanged
        PopulateUpfront()
    End Sub


End Class
