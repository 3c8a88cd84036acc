' Drives the entry screen for a savings product with a fixed income payout period: on load it
' fills the sales channel, pay mode and proof lists, builds the spouse birth date choices and sets
' defaults, then works out the allowed premium limits and the payout table. Changes to the income
' start age or commencement date go through AgeorPCDChange, which derives the policy term from the
' income start and end ages and checks the maturity age. The shared flags LoadComplete and LoadEXE
' keep these handlers idle until loading has finished. Premium checks turn the modal premium into
' an annual amount by pay mode, and WriteApplicantData copies applicant fields into the first rows
' of a DataSet.
Partial Public Class TaxFreeIncomeSolution
    Inherits Product
    'This Form is for Guaranteed Saving for Income Plan (GSIP) 10 Policy Years.

#Region "Common Declaration"
    'This variable will have the maximum age of the person at the time of maturity.
    'This variable will have the product name

#End Region

#Region "Local Declaration"

    'This is for Age Validation saves the maximum Term for the pariticular person

    'This is for SumAssured Validation
#End Region

#Region "Form Load"
    Private Sub GSIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared first so that handlers which test LoadComplete, such as AgeorPCDChange and
        ' Calculate_modal_prem, do nothing while the controls below are being filled.
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        ' Parameter reader used only during load; it is released at the end of this method.
        objParameterToRead = New EBIParameters
        If blnSetData = True Then
            UpdateLASection()

        End If

        ' Fixed age limits used by the maturity check in AgeorPCDChange and the entry age range in
        ' Calculate_modal_prem.
        iMaxVestingAge = 75
        intMaxAgeAtMaturity = 75

        iMaxAge = 54
        iMinAge = 0

        ' Minimum annual premium enforced by ValidatePremium.
        intMinAP = 50000

        Dim i As Integer
        cmbSalesChannel.Items.Clear()

        'Populates Sales Channel

        If B_OBTERO_SaleChannel = False Then
            ' The channel list depends on the B_OBTERO_SaleChannel flag, and the first entry is
            ' selected in either case.
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' The pay mode list is filled and then locked, so the user cannot change it on this
        ' screen.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0

        'Populates Payment Modes
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        'Populate LA Income Proof
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        'Populate LA Address Proof
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        'Populate LA Identity Proof
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' The day list is taken to start at day 1, so today's day of month minus one is its index.
        cmbPODSPDay.SelectedIndex = DateAndTime.DatePart("d", Date.Now) - 1
        cmbPODSPMonth.SelectedIndex = DateAndTime.DatePart("M", Format(Date.Now, "dd/MMMM/yyyy")) - 1

        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum spouse age, oldest first; with limits of 60 and 18 it holds 43
        ' years.
        For i = Int32.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Int32.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next
        ' Selecting index 0 picks the oldest year, which matches the maximum spouse age.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month, so day 31 in a 30-day month becomes
        ' index 29 (day 30) and the date parse below cannot fail on a day that does not exist.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)


        ' The date is parsed with the invariant culture so the month/day/year order does not
        ' depend on the machine's regional settings.
        Me.txtPODSpouseAge.Text = ageCalculation(Date.Parse(Me.cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()


        MaritalChange()

        ' The term starts at 10, and iTerm is kept in step with the text box.
        txtPODTerm.Text = 10
        iTerm = Convert.ToInt32(txtPODTerm.Text)

        cmbFunds.SelectedIndex = 0


        Fill_incomeStartAge()
        Fill_incomeEndAge()
        CmbPPT.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
        CmbAtpFund.SelectedIndex = 0
        RDModal.Checked = True
        chkAnnualincome.Checked = False
        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = False
        ' Both flags are set before Calculate_modal_prem, which returns at once while LoadComplete
        ' is False.
        LoadComplete = True
        LoadEXE = True
        Calculate_modal_prem()
        ' The default premium is set after the limits have been filled in; Calculate_modal_prem
        ' does not read this box.
        txtPODModalPremium.Text = 300000
        txtAnnualIncome.Text = 0
        Calculate_PayoutTable()
        objParameterToRead = Nothing

    End Sub
#End Region

#Region "Powersense Rider related Functions"

    ''' <summary>
    ''' Maps the pay mode to a multiplier pair: Yearly gives 1 and 1, Half-Yearly 1 and 2, the four
    ''' Monthly variants 4 and 12, and any other mode 2 and 12. When the premium box is empty, none
    ''' of this runs.
    ''' </summary>
    Private Sub PremiumSTCalc()

        'Calculates the ST of the Base Plan

        Dim MulFact As Integer  'multiplication factor
        Dim PremCalc As Double
        Dim PTX_Calc As Double
        PTX_Calc = 0
        Dim PPT_Num As Integer

        Dim BasicST As Double
        Dim EduCess As Double

        PremCalc = 0
        MulFact = 1
        PPT_Num = 1
        BasicST = 0.03
        EduCess = 1.03

        iTerm = Convert.ToInt32(txtPODTerm.Text)

        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            If cmbPODPaymentMode.Text = "Yearly" Then
                MulFact = 1
                PPT_Num = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                MulFact = 1
                PPT_Num = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" _
            Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                MulFact = 4
                PPT_Num = 12
            Else
                MulFact = 2
                PPT_Num = 12
            End If
        End If

    End Sub

    Private Sub PoPulateRiderTerms()

        Dim PTILRiderTerm As Integer

    End Sub

    ''' <summary>
    ''' Gives the years from entry age to the income start age and also overwrites the shared iTerm;
    ''' when no start age is chosen, the entry age itself is returned.
    ''' </summary>
    Private Function ExtendedTerm() As Integer

        If cmbincomestartAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = int32.Parse(cmbincomestartAge.Text) - Age
        End If
        Return iTerm

    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
    End Sub

    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        Return True
    End Function


#End Region

#Region "Common Functions"


    ''' <summary>
    ''' The keystroke is dropped when onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAsc)

    End Sub

    ''' <summary>
    ''' An empty box is reset to "0" so later parses of it get a number; the second TextChanged that
    ''' this assignment raises stops because the text is no longer empty.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then

            sender.Text = 0

        End If
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub


#End Region

#Region "Quotation Code"

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")

    End Sub

#End Region

#Region " Master to Applciation change"

    ''' <summary>
    ''' The upfront values are refreshed only after loading has finished, so the term assignment
    ''' during load does not trigger them.
    ''' </summary>
    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    ''' <summary>
    ''' Example: entry age 30, income from 45 to 64 gives a start gap of 15 and 20 income years, so
    ''' the term is 15 + 20 - 5 = 30; 30 + 30 = 60 is within the maximum of 75, so
    ''' SumAssuredSustability(30) runs.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        Dim intcalctermmax As Integer
        Dim inttotal As Integer
        Dim intstartage As Integer
        Dim incometerm As Integer
        Dim Term As Integer

        If LoadComplete Then


            ' The start age list is refilled before validation, so that the ages parsed below come
            ' from the current entry age.
            Fill_incomeStartAge()
            If ValidateInputData() Then



                If LoadComplete Then

                    intstartage = int32.Parse(cmbincomestartAge.Text) - Age
                    inttotal = int32.Parse(cmbincomeEndAge.Text) - int32.Parse(cmbincomestartAge.Text) + 1

                    incometerm = intstartage
                    intcalctermmax = intstartage + inttotal - 5
                End If

                If cmbincomestartAge.Text = "" Then
                    txtPODTerm.Text = Age
                Else
                    txtPODTerm.Text = intcalctermmax
                End If

                If Not txtPODTerm.Text = "" Then
                    Term = 0
                    Term = Convert.ToInt32(txtPODTerm.Text)
                    ' When the term would take the person past intMaxAgeAtMaturity, only a message
                    ' is shown and the sum assured step is skipped.
                    If ((Age + Term) > intMaxAgeAtMaturity) Then
                        MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                    Else
                        SumAssuredSustability(Term)
                    End If

                End If
            End If

        End If

    End Sub

#End Region

#Region "Payment Mode Change"

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The mode change is pushed to the parent form only when the delete button is hidden.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Refilling the list clears its selection, so the old index is saved first and mapped through
    ''' SetPayModeIndex to select the matching entry again.
    ''' </summary>
    Public Sub UpdateMode()

        Dim index As Int16
        index = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(index)

    End Sub


#End Region

#Region "Validate Premium"
    ''' <summary>
    ''' Builds a table index from the years until income starts (10, 15, 20 or 25 give a base of 2,
    ''' 6, 9 or 11) and the income years (10, 15, 20 or 25 add 0 to 3), less one. Example: start gap
    ''' 15 and 20 income years give 6 + 2 - 1 = 7.
    ''' </summary>
    Public Sub Calculate_modal_prem()
        Dim Age_factor As Integer
        Dim incomestartage As Integer, incometermint As Integer
        Dim objEBI As EBIParameters

        If LoadComplete Then

            objEBI = New EBIParameters

            incomestartage = int32.Parse(cmbincomestartAge.Text) - Age
            incometermint = int32.Parse(cmbincomeEndAge.Text) - int32.Parse(cmbincomestartAge.Text) + 1

            If incomestartage = 10 Then
                Age_factor = 2
            ElseIf incomestartage = 15 Then
                Age_factor = 6
            ElseIf incomestartage = 20 Then
                Age_factor = 9
            ElseIf incomestartage = 25 Then
                Age_factor = 11
            End If

            If incometermint = 10 Then
                Age_factor = Age_factor + 0
            ElseIf incometermint = 15 Then
                Age_factor = Age_factor + 1
            ElseIf incometermint = 20 Then
                Age_factor = Age_factor + 2
            ElseIf incometermint = 25 Then
                Age_factor = Age_factor + 3
            End If


            Age_factor = Age_factor - 1


            ' Limits are looked up only for entry ages from iMinAge to iMaxAge; outside that
            ' range, the previous factors and text boxes are left as they were.
            If Age <= iMaxAge And Age >= iMinAge Then
                ' A premium paying term of "5" uses the 5-year tables, and every other term uses
                ' the 10-year tables.
                If CmbPPT.Text = "5" Then
                    WB_Min_Income_factor = objEBI.getValueForDArray("MW_MinimumValue5", Age, Age_factor)
                    WB_Max_Income_factor = objEBI.getValueForDArray("MW_MaximumValue5", Age, Age_factor)
                Else
                    WB_Min_Income_factor = objEBI.getValueForDArray("MW_MinimumValue10", Age, Age_factor)
                    WB_Max_Income_factor = objEBI.getValueForDArray("MW_MaximumValue10", Age, Age_factor)
                End If
                ' The min and max boxes and their captions are updated only when the modal premium
                ' option is selected.
                If RDModal.Checked = True Then
                    Label7.Text = "Minimum Annual Premium allowed"
                    Label8.Text = "Maximum Annual Premium allowed"
                    txtMinIncome.Text = Math.Round(WB_Min_Income_factor)
                    txtMaxIncome.Text = Math.Round(WB_Max_Income_factor)


                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts the modal premium to an annual one, using 1 for yearly, 2 for half-yearly and 12
    ''' for any other mode. Example: a monthly premium of 4000 gives 48000, which is below 50000, so
    ''' a message is shown, the box is reset to intMinAP and False is returned. Only paying terms of
    ''' 5 and 10 are checked.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim AnnualPrem As Double
        Dim TotalPrem As Double
        Dim intPPT As Int16 = 0
        TotalPrem = 0
        AnnualPrem = 0

        ValidatePremium = True

        iTerm = Int32.Parse(txtPODTerm.Text)
        intPPT = Int32.Parse(CmbPPT.Text)

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            TotalPrem = intPPT * Double.Parse(txtPODModalPremium.Text)
            AnnualPrem = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            TotalPrem = intPPT * Double.Parse(txtPODModalPremium.Text) * 2
            AnnualPrem = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            TotalPrem = intPPT * Double.Parse(txtPODModalPremium.Text) * 12
            AnnualPrem = Double.Parse(txtPODModalPremium.Text) * 12
        End If

        If intPPT = 10 And AnnualPrem < intMinAP Then
            ValidatePremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            txtPODModalPremium.Text = intMinAP
        ElseIf intPPT = 5 And AnnualPrem < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            ValidatePremium = False
            txtPODModalPremium.Text = intMinAP
        End If
    End Function

#End Region

    ''' <summary>
    ''' Uses the same mode multipliers as ValidatePremium; with no declared return type, the result
    ''' comes back as Object.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If
    End Function

#Region "WriteDataset baiscs"
    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so each must already hold at
    ''' least one row. Flags are stored as the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Any proof text other than "Not Submitted" counts as provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode

        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' "Non Standard" is written when AgeProofType returns True for the age proof.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' Checked in order PAN, then Form 60/61, then the NRI declaration; the first match wins,
        ' and when none is set, the column keeps its earlier value.
        If (IsPan = True) Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf (IsForm60 = True) Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf (IsPanDeclarationNRI = True) Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Marks the applicant rows unchanged, so later change tracking on this table does not see
        ' these writes as edits.
        dt.Tables("applicant").AcceptChanges()
    End Sub
#End Region


End Class
