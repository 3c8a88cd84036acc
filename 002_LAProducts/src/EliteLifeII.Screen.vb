' Drives the entry screen for a life product whose premium is split across several funds: loading
' sets age, term, premium and rider limits, fills the dropdowns and, in edit mode, reloads a saved
' application. A LoadComplete flag stays False while the form sets its own controls, so the change
' handlers do nothing until loading ends. Premium edits are rounded to thousands and raised to a
' minimum that depends on the payment mode. ValidateInputData runs an ordered chain of checks on
' age, term, fund split, payment and sum assured and stops at the first failure.
' WriteApplicantData copies the applicant's details into a DataSet.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class EliteLifeII
    Inherits LAProducts.Product


#Region "Event Handlers"

    ''' <summary>
    ''' LoadComplete is cleared before any control is set, so the SelectedIndex and Text assignments
    ''' below raise events whose handlers skip their work. It is set True only after every default
    ''' is in place, just before an edit-mode reload, so that reload does trigger the handlers.
    ''' </summary>
    Private Sub EliteLifeII_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cmbSalesChannel.Items.Clear()
        ' B_OBTERO_SaleChannel selects which of two fixed channel lists fills the combo; index 0
        ' of that list is chosen further down.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"ICICI Bank", "Bluechip", "ICICI Securities", "Brokers", "Bajaj Capital"})

        End If

        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        LoadComplete = False

        ' Entry-age and term limits are read from parameter keys. The maximum entry age and
        ' maximum maturity age read here are later overwritten in ValidateInputData according to
        ' the premium paying option.
        intMinAge = objParameterToRead.getValueForSArray("EL_MinApplicantAge1", 0)
        intMinAge5 = objParameterToRead.getValueForSArray("EL_MinApplicantAge5", 0)
        intMaxAge = objParameterToRead.getValueForSArray("EL_MaxApplicantAge1", 0)

        intMinTerm = objParameterToRead.getValueForSArray("EL_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("EL_MaxTerm", 0)
        intMinAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MinAgeAtMaturity", 0)
        intMaxAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MaxAgeAtMaturity", 0)

        ' The yearly and half-yearly minimum is 200000. UpDatePremiumAmount raises it to 300000
        ' for monthly modes, and the modal premium check and the annual premium check both read
        ' whichever value was set last.
        intMinAnnualPremium = 200000 'According to email on 9th Aug 2010
        intMaxAnnualPremium = 999999999
        txtPODSumAssured.Enabled = False
        'Populating dummy values in SA dropdown
        cmbPODSAPerc.Items.Clear()
        ' The sum assured percentage combo gets two fixed entries, 125 and 1000, and index 0
        ' selects 125.
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.Items.Add(1000)

        cmbPODSAPerc.SelectedIndex = 0

        'Loading boundaries values for Riders
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75

        ' Option Strict Off lets numbers be assigned to Text properties; they are converted to
        ' strings implicitly.
        txtPODTerm.Text = 10
        cmbPODPaymentMode.SelectedIndex = 0
        CmbPPo.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' The modal premium starts at the yearly minimum of 200000. Because LoadComplete is still
        ' False, the TextChanged handler ignores this assignment.
        txtPODModalPremium.Text = intMinAnnualPremium.ToString
        dSumAssured = txtPODSumAssured.Text
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbSalesChannel.SelectedIndex = 0
        cmbPortfolio.SelectedIndex = 0

        'Riders
        cmbRider.SelectedIndex = 1
        ' Rider sum assured fields are zeroed when the selected rider option reads NO; the rider
        ' label and combo are then hidden.
        If cmbRider.Text.ToUpper = "NO" Then
            txtFRDRiderSA3.Text = 0
            txtIncomeSArider.Text = 0
        End If
        'NOT displaying any rider temp 
        lblRider.Visible = False
        cmbRider.Visible = False

        If Common.blnSetData = True Then
            UpdateLASection()
        End If

        ' When the delete button is hidden, this screen records its payment mode in
        ' BaseProdPaymentMode. The payment mode handler keeps that value current, and UpdateMode
        ' reads it to lock the ECS city.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If

        LoadComplete = True
        ' Edit mode is signalled by the owning product form's Tag being "Edit".
        If objFrmProduct.Tag.ToString() = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    ''' <summary>
    ''' Drops the reference to the parameter reader created in Load.
    ''' </summary>
    Private Sub PinnacleII_Disposed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        ' Stores the chosen ECS city index only in Monthly-ECS mode and only when the delete
        ' button is hidden; UpdateMode later restores this index.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' After load, a mode change recalculates the premium amounts and, when the delete button is
    ''' hidden, records the new mode as BaseProdPaymentMode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then

            populatePremiumAmount()
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ECS city combo is shown only for Monthly-ECS, with an empty selection defaulting to
    ''' index 0. Annual premium is the modal premium times the payments per year. First premium
    ''' total is one instalment for yearly and half-yearly, four for cheque or demand-draft monthly
    ''' modes and two for the other monthly modes. Example: 25000 Monthly-Cheque gives annual 300000
    ''' and first total 100000. A mode matching no branch leaves the fields and minimum unchanged.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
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

        If cmbPODPaymentMode.Text = "Yearly" Then
            ' Double.Parse throws on empty or non-numeric text, so the TextChanged and Validated
            ' handlers turn an empty box into 0 first.
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            dSumAssured = txtPODSumAssured.Text
            intMinAnnualPremium = 200000 'According to email on 9th Aug 2010
        ElseIf cmbPODPaymentMode.Text = "Half Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            intMinAnnualPremium = 200000 'According to email on 9th Aug 2010
        ElseIf cmbPODPaymentMode.Text = "Monthly" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
            intMinAnnualPremium = 300000 'It is 25000 x 12 as minimum modal premium can be of 25000
        ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" _
               Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
            'in all other cases  of Monthly Payment Mode
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            intMinAnnualPremium = 300000 'It is 25000 x 12 as minimum modal premium can be of 25000
        End If
        SumAssuredSustability()
    End Sub
    Private Sub txtPODModalPremium_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODModalPremium.TextChanged

        If LoadComplete Then
            ' Empty text is replaced with 0 so later Double.Parse calls succeed. The assignment
            ' raises TextChanged again, but the text is then "0" and nothing repeats.
            If txtPODModalPremium.Text = "" Then
                txtPODModalPremium.Text = 0
            End If

        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' onlynumber decides from the key code whether to swallow the keystroke; a True result
        ' marks the key handled so it never reaches the box.
        eventArgs.Handled = LAProducts.common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODAnnualPremium.TextChanged

    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODModalPremium.Validated
        If LoadComplete Then
            Dim MinPremium As Double
            Dim MaxPremium As Double
            Dim remModalPremium As Double
            Dim strMsg As String
            Dim mod_OK As Double

            If txtPODModalPremium.Text = "" Then
                txtPODModalPremium.Text = 0
            End If
            'NOTE: FOLLOWING PROC IS FOR EBI ONLY
            strMsg = cmbPODPaymentMode.Text
            ' The minimum modal premium is the annual minimum divided by the payments per year and
            ' floored. For example, a monthly minimum of 300000 gives 25000 a month, and the
            ' yearly minimum of 200000 gives 100000 half-yearly.
            If strMsg = "Yearly" Then
                MinPremium = Val(intMinAnnualPremium)
                MaxPremium = Val(intMaxAnnualPremium)
            ElseIf strMsg = "Half-Yearly" Or strMsg = "Half Yearly" Then
                MinPremium = Floor(Val(intMinAnnualPremium) / 2)
                MaxPremium = Floor(Val(intMaxAnnualPremium) / 2)
            Else
                MinPremium = Floor(Val(intMinAnnualPremium) / 12)
                MaxPremium = Floor(Val(intMaxAnnualPremium) / 12)
            End If
            ' IEEERemainder returns a value from -500 to 500. 25300 gives +300, and the first
            ' branch adds 700 to reach 26000. 25700 gives -300, and the second branch subtracts
            ' 25700 Mod 1000 = 700 to reach 25000. Exact multiples give 0 and pass.
            ' eventSender.Focus is a late-bound call on the sending control.
            mod_OK = Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000)
            If mod_OK > 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CType(txtPODModalPremium.Text, Double) + (1000 - mod_OK)
                eventSender.Focus()
            ElseIf mod_OK <> 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CType(txtPODModalPremium.Text, Double) - (Double.Parse(txtPODModalPremium.Text) Mod 1000)
                eventSender.Focus()
            End If


            ' The floor check runs on the already rounded value; a premium below the mode minimum
            ' is replaced by that minimum before the premium amounts are recalculated.
            If CType(txtPODModalPremium.Text, Double) < MinPremium Then
                MessageBox.Show("Your Modal Premium cannot be less than Rs. " & Floor(MinPremium), StrProductName)
                txtPODModalPremium.Text = Floor(MinPremium).ToString()
                eventSender.Focus()
            End If

            populatePremiumAmount()
        End If

    End Sub


    ''' <summary>
    ''' A Function left unassigned returns False. Calls before LoadComplete therefore return False,
    ''' and so does the first call after load, because afterLoad is still 0. Only from the second
    ''' call after load are the checks run and True possible.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        If LoadComplete Then
            Dim NomineeAge As Short
            Dim checkString As String
            Dim i As Decimal
            If afterLoad > 0 Then
                'Fund Allocation
                checkString = CmbPPo.Text
                i = 0
                ' Empty fund boxes are set to 0 so Convert.ToDecimal does not fail when they are
                ' summed.
                If txtFRDGrowth.Text = "" Then
                    txtFRDGrowth.Text = 0
                End If
                If txtFRDMultiplier.Text = "" Then
                    txtFRDMultiplier.Text = 0
                End If
                If txtFRDRICH.Text = "" Then
                    txtFRDRICH.Text = 0
                End If
                If txtFRDBalance.Text = "" Then
                    txtFRDBalance.Text = 0
                End If
                If txtFRDProtecter.Text = "" Then
                    txtFRDProtecter.Text = 0
                End If
                If txtFRDPreserver.Text = "" Then
                    txtFRDPreserver.Text = 0
                End If
                If txtFRDMaxV.Text = "" Then
                    txtFRDMaxV.Text = 0
                End If
                ' The sum is stored in a Decimal, so fractional shares are kept for the 100
                ' check. For example, 50.4 + 49.4 = 99.8 stays 99.8 and fails.
                i = Convert.ToDecimal(txtFRDGrowth.Text) + Convert.ToDecimal(txtFRDMultiplier.Text) + _
                       Convert.ToDecimal(txtFRDRICH.Text) + Convert.ToDecimal(txtFRDBalance.Text) + _
                       Convert.ToDecimal(txtFRDProtecter.Text) + Convert.ToDecimal(txtFRDPreserver.Text) + _
                       Convert.ToDecimal(txtFRDMaxV.Text)
                ' These limits replace the parameter values read in Load: One pay allows entry to
                ' 70 and maturity to 80, Five pay allows 55 and 75, and any other option allows 69
                ' and 79.
                If CmbPPo.Text = "One pay" Then
                    intMaxAge = 70
                    intMaxAgeAtMaturity = 70 + 5 * 2
                Else
                    If CmbPPo.Text = "Five pay" Then
                        intMaxAge = 55
                        intMaxAgeAtMaturity = 55 + 5 * 4
                    Else

                        intMaxAge = 69
                        intMaxAgeAtMaturity = 69 + 5 * 2
                    End If
                End If

                ' This call runs the sum assured check, so its message and clamping happen before
                ' the first check of the chain below.
                Dim strValidity As String = SinglePayValidity()

                ' ValidateBasicInput returning True counts as a failure here. Each branch shows
                ' its own message, and the first failing branch decides the result, so the order
                ' of checks sets which message the user sees.
                If objFrmProduct.ValidateBasicInput Then
                    ValidateInputData = False
                ElseIf Age < intMinAge Then
                    MessageBox.Show("Min Age at entry is " & intMinAge & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf (Age + Convert.ToInt32(cmbTerm.SelectedItem)) > intMaxAgeAtMaturity Then
                    MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf Age > intMaxAge Then
                    MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " for " & CmbPPo.Text, StrProductName)
                    ValidateInputData = False
                ElseIf i = 0 And cmbPortfolio.Text.ToUpper = "FIXED" Then
                    MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                    'in case of fixed portfolio only 100 will come.
                ElseIf i <> 100 Then
                    MessageBox.Show("Your fund allocation is adding up to " & i & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Mode of Payment", StrProductName)
                    cmbPODPaymentMode.Focus()
                    ValidateInputData = False
                ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                    MessageBox.Show("Please Select the ECS City", StrProductName)
                    cmbPODECSCity.Focus()
                    ValidateInputData = False
                ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
                    MessageBox.Show("Modal Premium cannot be zero", StrProductName)
                    txtPODModalPremium.Focus()
                    ValidateInputData = False
                ElseIf strValidity.Length > 0 Then
                    MessageBox.Show(strValidity, StrProductName)
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf Double.Parse(txtPODAnnualPremium.Text) < intMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
                    txtPODAnnualPremium.Focus()
                    ValidateInputData = False
                ElseIf Integer.Parse(cmbTerm.Text) + Integer.Parse(Age) < intMinAgeAtMaturity Then
                    MessageBox.Show("(Age + Term) should not be less than  " & intMinAgeAtMaturity, StrProductName)
                    cmbTerm.Focus()
                    ValidateInputData = False
                ElseIf Integer.Parse(cmbTerm.Text) + Integer.Parse(Age) > intMaxAgeAtMaturity Then
                    MessageBox.Show("(Age + Term) should not be greater than  " & intMaxAgeAtMaturity, StrProductName)
                    cmbTerm.Focus()
                    ValidateInputData = False

                ElseIf SumAssuredSustability() = False Then
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf ValidateNewFunds15( _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDGrowth, _
                              txtFRDMultiplier, _
                              txtFRDPreserver, _
                              txtFRDProtecter, _
                              txtFRDRICH, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDMaxV, _
                              StrProductName, _
                              cmbPortfolio.SelectedIndex, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance, _
                              txtFRDBalance) = False Then
                    ' All checks passed; this is the only place the result becomes True.
                    ValidateInputData = False
                Else
                    ValidateInputData = True
                End If

            End If
            ' The counter rises on every call made after load, whatever the outcome, which is what
            ' lets checks run from the second call on.
            afterLoad = afterLoad + 1
        End If

    End Function
    Public Sub btnGenerateQPE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateQPE.Click
        ' The report path is relative; QPE receives it together with the owning product form.
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")

    End Sub
#End Region


    ''' <summary>
    ''' Because the dropdown is rebuilt, the old index is saved first and mapped back through
    ''' SetPayModeIndex. In Monthly-ECS mode the city is forced to the stored base index and
    ''' disabled, so it cannot differ from the stored choice.
    ''' </summary>
    Public Sub UpdateMode()
        Dim PayModeIndex As Short
        PayModeIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(PayModeIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Wired to the ECS city combo's Validated event, not to the payment mode combo. With the
    ''' delete button hidden it asks the owning form to update its payment mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string after running the sum assured check; that check's message and
    ''' clamping are the only effect of the call.
    ''' </summary>
    Public Function SinglePayValidity() As String

        SumAssuredSustability()
        Return ""
    End Function

    ''' <summary>
    ''' A value out of range is replaced by the broken bound after the message. The minimum is
    ''' checked only when the maximum is not exceeded. Before load completes the result is
    ''' False.
    ''' </summary>
    Public Function SumAssuredSustability() As Boolean

        If LoadComplete Then
            ' An empty box becomes 0 first. calculateSAmultiple and setBoundaryValues run before
            ' the comparison, so intMinSA and intMaxSA are read only after those calls.
            If txtPODSumAssured.Text = "" Then
                txtPODSumAssured.Text = 0
            End If
            calculateSAmultiple()
            setBoundaryValues()
            If Convert.ToDouble(txtPODSumAssured.Text) > intMaxSA Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be greater than " & intMaxSA.ToString, StrProductName)
                txtPODSumAssured.Text = intMaxSA
            ElseIf Convert.ToDouble(txtPODSumAssured.Text) < intMinSA Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be less than " & intMinSA.ToString, StrProductName)
                txtPODSumAssured.Text = intMinSA
            Else
                SumAssuredSustability = True
            End If

        End If
    End Function
    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both rows must already exist.
    ''' Flags are stored as the strings "true" or "false". A proof is marked provided unless its
    ''' description is "Not Submitted", and each proof code comes from FindProofCode on that
    ''' description.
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
        ' The same Age value fills both ageAtEntry and currentAge.
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' AcceptChanges marks the applicant row Unchanged, so these edits no longer show as
        ' pending changes; the Application table's edit is not accepted here.
        dt.Tables("applicant").AcceptChanges()
    End Sub
End Class
