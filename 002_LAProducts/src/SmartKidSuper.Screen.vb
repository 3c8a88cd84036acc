' Drives the input screen for one unit-linked product. On load it fixes the age, term and premium
' limits, fills the dropdowns, and then reacts to edits of the modal premium: the amount is
' rounded up to a multiple of 1000, held to a per-mode minimum, and the premiums are recalculated.
' LoadComplete is False while loading and True afterwards, so the handlers ignore values that the
' code itself assigns during load. ValidateInputData checks age, maturity age, fund allocation,
' payment mode, ECS city, premium and sum assured in turn and stops at the first failure. When the
' delete button is hidden, the screen writes the shared BaseProd payment values that UpdateMode
' reads.
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class SmartKidSuper
    Inherits LAProducts.Product

#Region " Private Variables "
#End Region
    ''' <summary>
    ''' Runs once when the control loads. The limits and defaults set here are what the validation
    ''' handlers and ValidateInputData later compare against.
    ''' </summary>
    Private Sub UserControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        ' Kept False until the end of this method, so the TextChanged and Validated handlers skip
        ' the values assigned below.
        LoadComplete = False
        intMinTerm = 10
        intMaxTerm = 30
        intMinAge = 0
        intMaxAge = 70
        intMinAgeAtMaturity = 18
        intMaxAgeAtMaturity = 80
        ' A default modal premium of 100000 under the yearly default gives annual and first
        ' premium both equal to "100000".
        txtPODModalPremium.Text = 100000
        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        cmbTerm.Items.Clear()
        cmbTerm.Items.Add(10)
        cmbTerm.Items.Add(15)
        cmbTerm.Items.Add(20)
        cmbTerm.Items.Add(25)
        cmbTerm.Items.Add(30)
        cmbTerm.SelectedIndex = 0

        ' The sales channel list depends on this flag, and index 0 then selects the first entry of
        ' whichever list was added.
        If Not (B_OBTERO_SaleChannel) Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", _
                                                            "Agency", _
                                                            "CA and Brokers"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", _
                            "Bluechip", _
                            "OBTERO Securities", _
                            "Brokers", _
                            "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' A channel containing both words gets a lower annual minimum: 48000 for half-yearly or
        ' monthly modes, otherwise 45000. Every other channel gets 100000.
        If cmbSalesChannel.Text.ToUpper.Contains("BAJAJ") And cmbSalesChannel.Text.ToUpper.Contains("CAPITAL") Then
            If cmbPODPaymentMode.Text.ToUpper.Contains("HALF") Or cmbPODPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
                intMinAnnualPremium = 48000
            Else
                intMinAnnualPremium = 45000
            End If

        Else
            intMinAnnualPremium = 100000
        End If

        cmbPODPaymentMode.Visible = False

        ' Sum assured is fixed at 60000 and cannot be edited on this screen.
        txtPODSumAssured.Enabled = False
        txtPODSumAssured.Text = 60000
        ' Only the control without a delete button records its payment mode into the shared
        ' BaseProdPaymentMode.
        If Not (blnShowDeleteButton) Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        Me.PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        Me.PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Me.PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Me.PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Me.PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbPortfolio.SelectedIndex = 1
        cmbPortfolio.Enabled = True

        cmbRider.SelectedIndex = 1

        cmbPODSAPerc.SelectedIndex = 0

        ' When the rider text reads "NO", both rider sum assured fields become 0. The rider
        ' controls are hidden either way.
        If cmbRider.Text.ToUpper = "NO" Then
            txtFRDRiderSA3.Text = 0
            txtIncomeSArider.Text = 0
        End If
        lblRider.Visible = False
        cmbRider.Visible = False

        If blnSetData Then
            UpdateLASection()
        End If

        If Not (blnShowDeleteButton) Then
            BaseProdPaymentMode = "Yearly"
        End If
        cmbPODPaymentMode.SelectedIndex = 0

        ' In edit mode the saved application is loaded while LoadComplete is still False, so the
        ' loaded values do not trigger rounding or minimum checks.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
        LoadComplete = True

        CmbPPo.SelectedIndex = 1
    End Sub

    Private Sub WB_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

#Region "On selection of Proof or Document"


#End Region

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        'Set the on load value of the city code to all Analysis for the one Policy
        If Not (blnShowDeleteButton) And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            ' Remembers the ECS city chosen on the base product. UpdateMode later reapplies this
            ' index and locks the city combo on the other screens.
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = True Then
            populatePremiumAmount()
            If Not (blnShowDeleteButton) Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the ECS city combo only for "Monthly-ECS" and defaults it to the first city when none
    ''' is selected. It then derives annual and first premium from the modal premium according to
    ''' the mode.
    ''' </summary>
    Private Sub UpDatePremiumAmount()


        If LoadComplete Then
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
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))

                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                ' Example: a modal premium of 9000 under Monthly-Cheque gives an annual premium of
                ' 108000 and a first premium of 36000, which is four instalments.
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
            ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
                ' Example: a modal premium of 9000 under Monthly-ECS gives an annual premium of
                ' 108000 and a first premium of 18000, which is two instalments.
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            End If
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If LoadComplete Then
            If LoadComplete Then


                ' A blank box becomes "0" so that later Double.Parse calls on this text do not
                ' fail. The assignment raises TextChanged again, but the text is no longer blank,
                ' so it stops there.
                If txtPODModalPremium.Text = "" Then
                    txtPODModalPremium.Text = 0
                End If

            End If
        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' A True result from Common.onlynumber marks the key as handled, which suppresses the
        ' typed character.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' After the user leaves the premium box, this rounds the premium up to a multiple of 1000,
    ''' raises it to the per-mode minimum if needed, then recalculates premiums and boundaries.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim maxPrem As Double
        Dim minBasicSumAssured As Double
        Dim Remainder As Double
        If LoadComplete Then
            ' IEEERemainder rounds the quotient to the nearest integer, so the remainder can be
            ' negative. For 12400 the remainder is 400; for 12600 the quotient 12.6 rounds to 13,
            ' giving -400.
            Remainder = Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000) ' to check multiplier of 1000
            If Remainder > 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                ' Positive remainder case: 12400 + (1000 - 400) = 13000.
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (1000 - Remainder)
                sender.Focus()
            ElseIf Remainder = 0 Then
                ''Do nothing if Remainder is 0
            Else
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                ' Negative remainder case: 12600 - 600 + 1000 = 13000. Both branches round up to
                ' the next multiple of 1000.
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) - Double.Parse(txtPODModalPremium.Text) Mod 1000 + 1000
                sender.Focus()
            End If

            ' Despite its name, minBasicSumAssured holds the minimum modal premium for the
            ' selected mode. Example: an annual minimum of 100000 gives Floor(100000 / 12) = 8333
            ' for any monthly mode and 50000 for half-yearly.
            Select Case cmbPODPaymentMode.Text
                Case "Yearly"
                    minBasicSumAssured = Double.Parse(CStr(intMinAnnualPremium))
                    maxPrem = Double.Parse(CStr(intMaxAnnualPremium))
                Case "Half-Yearly", "Half Yearly"
                    minBasicSumAssured = Math.Floor(Double.Parse(CStr(intMinAnnualPremium)) / 2)
                    maxPrem = Math.Floor(Double.Parse(CStr(intMaxAnnualPremium)) / 2)
                Case Else
                    minBasicSumAssured = Math.Floor(Double.Parse(CStr(intMinAnnualPremium)) / 12)
                    maxPrem = Math.Floor(Double.Parse(CStr(intMaxAnnualPremium)) / 12)

            End Select

            ' VB converts the text to Double for this comparison, so a premium below the mode
            ' minimum is replaced by the floored minimum.
            If txtPODModalPremium.Text < minBasicSumAssured Then
                MessageBox.Show("Your Modal Premium cannot be less than Rs. " & Math.Floor(minBasicSumAssured), StrProductName)
                txtPODModalPremium.Text = Math.Floor(minBasicSumAssured).ToString()
                sender.Focus()
            End If

            populatePremiumAmount()


            setBoundaryValues()


        End If


    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' The checks run only once afterLoad is above zero. Each call made while loaded increments
        ' afterLoad, and a call that skips the checks returns the Boolean default False.
        If LoadComplete = True And LoadEXE = True Then
            If afterLoad > 0 Then
                Dim intPPT As Integer
                Dim inttot As Decimal, Term As Int32
                Dim Paymode As String
                Paymode = CmbPPo.Text
                intPPT = Convert.ToInt32(txtPODPPT.Text)
                Term = 0

                Term = System.Convert.ToInt32(cmbTerm.SelectedItem)

                inttot = 0
                ' Blank fund boxes are set to 0 so that the Convert.ToDecimal sum below does not
                ' fail on empty text.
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
                If txtMaximiserV.Text = "" Then
                    txtMaximiserV.Text = 0
                End If
                If txtMaximizeIndiaFund.Text = "" Then
                    txtMaximizeIndiaFund.Text = 0
                End If

                ' The total is kept as a Decimal, so fractional shares such as 33.3 + 33.3 + 33.4
                ' make exactly 100 and 50.4 + 49.4 = 99.8 fails. The allocation passes only when
                ' the total is exactly 100.
                inttot = Convert.ToDecimal(txtFRDGrowth.Text) + Convert.ToDecimal(txtFRDMultiplier.Text) _
                     + Convert.ToDecimal(txtFRDRICH.Text) + Convert.ToDecimal(txtFRDBalance.Text) + Convert.ToDecimal(txtFRDProtecter.Text) _
                     + Convert.ToDecimal(txtFRDPreserver.Text) + Convert.ToDecimal(txtMaximiserV.Text) + Convert.ToDecimal(txtMaximizeIndiaFund.Text)

                ' A True result from the form's ValidateBasicInput makes this return False without
                ' running any product checks.
                If objFrmProduct.ValidateBasicInput Then
                    ValidateInputData = False
                Else
                    ' The checks run in order and only the first failure is reported. Example: age
                    ' 60 with a 30-year term gives 90, which exceeds the maturity maximum of 80;
                    ' age 5 with a 10-year term gives 15, which is below the minimum of 18.
                    If Age < intMinAge Then
                        MessageBox.Show("Min Age at entry is " & intMinAge.ToString & " yrs", StrProductName)
                        ValidateInputData = False
                    ElseIf Age > intMaxAge Then
                        MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " yrs", StrProductName)
                        ValidateInputData = False
                    ElseIf (Age + System.Convert.ToInt32(cmbTerm.SelectedItem)) > intMaxAgeAtMaturity Then
                        MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                        ValidateInputData = False
                    ElseIf (Age + Term) < intMinAgeAtMaturity Then
                        MessageBox.Show("Invalid Maturity Age, Min maturity allowed age is " & intMinAgeAtMaturity.ToString & " yrs", StrProductName)
                        ValidateInputData = False
                    ElseIf inttot = 0 Then
                        MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                        ValidateInputData = False
                    ElseIf inttot <> 100 Then
                        MessageBox.Show("Your fund allocation is adding up to " & inttot & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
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
                    ElseIf Double.Parse(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) < intMinAnnualPremium Then
                        MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
                        txtPODModalPremium.Text = intMinAnnualPremium
                        txtPODModalPremium.Focus()
                        ValidateInputData = False
                    ElseIf Double.Parse(txtPODSumAssured.Text) < Me.intMinSumAssured And Not CmbPPo.Text = "One Pay" Then
                        MessageBox.Show("Sum Assured cannot be less than Rs. " & intMinSumAssured, StrProductName)
                        txtPODSumAssured.Text = intMinSumAssured
                        txtPODSumAssured.Focus()
                        ValidateInputData = False
                    ElseIf Double.Parse(txtPODSumAssured.Text) > Me.intMaxSumAssured And Not CmbPPo.Text = "One Pay" Then
                        MessageBox.Show("Sum Assured cannot be greater than Rs. " & intMaxSumAssured, StrProductName)
                        txtPODSumAssured.Text = intMaxSumAssured
                        txtPODSumAssured.Focus()
                        ValidateInputData = False
                    Else
                        ValidateInputData = True
                    End If
                End If
            End If
            afterLoad = afterLoad + 1
        End If
    End Function

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    ''' <summary>
    ''' Repopulates the payment modes while keeping the user's position through SetPayModeIndex. If
    ''' the base product pays by Monthly-ECS, this screen takes the base product's city and cannot
    ''' change it.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intPayModeIndex As Short
        intPayModeIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intPayModeIndex)

        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fires when the ECS city combo is validated. Only the screen without a delete button asks the
    ''' form to propagate the payment mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        If Not (blnShowDeleteButton) Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Calls SumAssuredSustability for its effects. The returned value is a fixed literal and
    ''' carries no result.
    ''' </summary>
    Function SinglePayValidity() As String
        SumAssuredSustability()
        Return ""
    End Function

    ''' <summary>
    ''' Maps entry age to a fraction in ten-year bands. Example: age 40 falls in the 36–45 band and
    ''' gives 0.65, age 25 gives 0.85, and any age of 66 or above gives 0.35.
    ''' </summary>
    Function AllocateFundPercentage(ByVal intAge As Integer) As Double
        If intAge >= 66 Then
            Return 0.35
        ElseIf intAge >= 56 Then
            Return 0.45
        ElseIf intAge >= 46 Then
            Return 0.55
        ElseIf intAge >= 36 Then
            Return 0.65
        ElseIf intAge >= 26 Then
            Return 0.75
        Else
            Return 0.85
        End If
    End Function

#Region "Overrides Base Product Functions"

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so both rows must already
    ''' exist. The proof flags are "false" only when the description is "Not Submitted".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        dt.Tables("applicant").Rows(0)("Staff") = Me.Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        'Additional Document Required to merge

        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant rows as unchanged, so these writes no longer appear as pending edits
        ' in the data set.
        dt.Tables("applicant").AcceptChanges()
    End Sub

#End Region
End Class
