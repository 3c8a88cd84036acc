' Screen logic for a retirement product form. Event handlers read the premium, annual income,
' planned age, spouse date of birth and life-assured proof fields, round and check them, and then
' hand off to EBI_Generate. Edits cascade: the annual income box recomputes through
' Calculate_modal_prem, the planned-age combo sets the term, and the modal premium box derives
' dSumAssured from that term. Life-assured edits all pass through ChangeInLASection, while
' UpdateLASection copies shared values back in and locks those controls. Calculation_Annuaty
' prices annuity income from lookup tables, using ages adjusted for gender and the spouse's age.
Imports System.Data
Imports System.Math

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class EliteWealthRetirement
    Inherits Product

    ''' <summary>
    ''' The combo premium must be computed first, because PinSup_Premium is then passed twice, as
    ''' both premium arguments, with a fixed "Yearly" mode.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(strProductCode, PinSup_Premium, "Yearly", PinSup_Premium)

    End Sub
    ''' <summary>
    ''' Turns a per-instalment amount into a yearly one. Frequency 0 leaves it as is, 1 doubles it,
    ''' and any other code multiplies by 12; for example, 5000 with code 2 gives 60000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            'ANNUAL
            Return dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            'HALFYEARLY
            Return dAnnualPremium_GSIP * 2
        Else
            'MONTHLY
            Return dAnnualPremium_GSIP * 12
        End If
    End Function

    ''' <summary>
    ''' Rounds the entered amounts up to whole thousands, with the user's consent, before validating
    ''' and generating. Pressing Cancel at any prompt returns focus to the field and stops before
    ''' generation.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        '------Modified on 22nd May 2007
        Dim iColAnnualPremium, iColPolicyTerm, iPlannedPremPayingTerm, iFreq_GSIP, iSingleorRegularPremium, iAnnualizedPremium As Integer
        Dim blnRound As Boolean

        Dim modPrem As Integer
        If (chkAnnualincome.Checked = True) Then
            If (Double.Parse(txtAnnualIncome.Text) > 0) Then
                ' The remainder of dividing by 1000 decides the rounding. For example, 501250
                ' leaves 250, so the value shown is 501250 - 250 + 1000 = 502000. A value that is
                ' already a multiple of 1000 leaves 0 and is not touched.
                iColAnnualPremium = Double.Parse(txtAnnualIncome.Text) Mod 1000
                If iColAnnualPremium > 0 Then
                    blnRound = MessageBox.Show("Your Annual income has been rounded off to Rs. " & (Double.Parse(txtAnnualIncome.Text) - iColAnnualPremium + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK
                    If blnRound Then
                        txtAnnualIncome.Text = CStr(Double.Parse(txtAnnualIncome.Text) - iColAnnualPremium + 1000)
                    Else
                        txtAnnualIncome.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' The modal premium is always checked, whichever input mode is active, and is rounded up
        ' to the next 1000 in the same way as the annual income.
        modPrem = Double.Parse(txtPODModalPremium.Text) Mod 1000
        If modPrem > 0 Then
            blnRound = MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & (Double.Parse(txtPODModalPremium.Text) - modPrem + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK
            If blnRound Then
                txtPODModalPremium.Text = CStr(Double.Parse(txtPODModalPremium.Text) - modPrem + 1000)
            Else
                txtPODModalPremium.Focus()
                Exit Sub
            End If
        End If
        ' EBI_Generate runs only when ValidateInputData returns True. The wait cursor is shown
        ' while it works.
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Empties the GSIP table through objDB. Any exception is swallowed and reported only as a
    ''' False return.
    ''' </summary>
    Function ClearGSIP() As Boolean
        Dim retVal As Boolean = True
        Dim sSql(1) As String
        Try
            sSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(sSql)
        Catch ex As Exception
            retVal = False
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Collects every rule breach as text ending in "; ". An empty return string means all checks
    ''' passed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String     'Added on 9th June
        Dim sbErrMsg As New System.Text.StringBuilder("")
        Dim bDataIssue As Boolean = True
        ' The allowed pairs are a premium payment term of 7 with a policy term of 15, and 10 with
        ' 20. Only the first mismatch in the chain below adds a message.
        If ((objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10)) Then
            sbErrMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            bDataIssue = False
        End If
        If ((objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15)) Then
            bDataIssue = False
            sbErrMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf ((objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20)) Then
            bDataIssue = False
            sbErrMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf ((objTradInput.Term <> 20 And objTradInput.Term <> 15)) Then
            bDataIssue = False
            sbErrMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf ((objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20)) Then
            bDataIssue = True
        ElseIf ((objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15)) Then
            bDataIssue = True
        End If
        ' Age must lie from 0 to 60, and age plus term must reach at least 18; for example, age 2
        ' with term 15 gives 17 and fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                bDataIssue = False
                sbErrMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bDataIssue = False
            sbErrMsg.Append("Invalid entry Age; ")
        End If
        If objTradInput.AnnualPremium < 12000 Then
            bDataIssue = False
            sbErrMsg.Append("Annual Premium cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And bDataIssue = True Then
            bDataIssue = False
            sbErrMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' The higher 18000 minimum for a 7-year payment term is tested only when no earlier check
        ' has cleared bDataIssue.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And bDataIssue = True Then
            bDataIssue = False
            sbErrMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If
        ' The death benefit must equal the annual premium times the payment term. For example,
        ' 20000 a year over 10 years needs exactly 200000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            bDataIssue = False
            sbErrMsg.Append("Invalid Death Benefit; ")
        End If
        Return sbErrMsg.ToString
    End Function

    ''' <summary>
    ''' Clears blnSetData before SetLADetails, then has objFrmProduct push the life-assured data to
    ''' the other products. Each handler below routes its edit here.
    ''' </summary>
    Private Sub ChangeInLASection()


        blnSetData = False
        SetLADetails()
        'Added on 9th June
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Does the reverse of ChangeInLASection. It loads the shared life-assured values into this
    ''' form's controls and disables each control so that they can only change elsewhere.
    ''' </summary>
    Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False


        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    ''' <summary>
    ''' Does nothing until both LoadComplete and LoadEXE are set. The result of ValidateInputData is
    ''' not checked here.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()
    End Function
    ''' <summary>
    ''' Stores the channel name only. This handler has no Handles clause; the wired handler for the
    ''' combo is cmbSalesChannel_SelectedIndexChanged1.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strSalesChannel = cmbSalesChannel.Text
    End Sub
    Public Overrides Sub MaritalChange()
        ' The comparison ignores letter case. The spouse date-of-birth combos and the age box are
        ' shown only for a married status, and Calculation_Annuaty reads them only in that case.
        If (UCase(MaritalStatus) = "MARRIED") Then
            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True
            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True
        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False

            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three spouse date combos, so it waits until day, month and year are
    ''' all filled in.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If Not LoadComplete Then
            Exit Sub
        End If
        If cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "" Then
            Exit Sub
        End If
        ' Rejects a day past the month's end. For example, year 2001, month 2 and day 29 gives
        ' DaysInMonth 28, which is less than 29, so a message is shown.
        If (DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text))) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date string is built as month/day/year and parsed with the invariant culture, so
            ' the order does not depend on the machine's locale. PopulateUpfront then refreshes
            ' the dependent values.
            txtPODSpouseAge.Text = (ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))).ToString
            PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' Returns yearly annuity income for a purchase price paid out after EbiInput_term years, or 0
    ''' when it cannot be priced. It assigns the class field objParameterToRead to read the lookup
    ''' tables.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double
        objParameterToRead = New EBIParameters
        Dim SpouseDOB As Date
        Dim ageDiff As Integer = 0
        Dim LookupAnnuity_Yearly, Lookupaddsubsidary, EmployeeAnnuatyPayingTerm, AnnuityIncome, GSTServiceTaxRate As Double
        Dim FinalAge, LookupAnnuity_Sp_Age, MaleAge, FemaleAge, RevisedAge, count As Integer
        Dim PODSPAge As Date
        Dim AnnuityCalculationMode As Integer
        Dim AnnuityPolicyStartDate As Date
        Dim FemaleHusbandageDiffer As Integer

        ' The mode string is fixed, so AnnuityCalculationMode is always 1 and the income is not
        ' divided further.
        Select Case Trim("Yearly")
            Case "Yearly"
                AnnuityCalculationMode = 1
            Case "Half-Yearly"
                AnnuityCalculationMode = 2
            Case "Quarterly"
                AnnuityCalculationMode = 4
            Case "Monthly"
                AnnuityCalculationMode = 12
        End Select
        ' A female applicant is marked 2 and anyone else 1. getAgeDifference uses this mark to
        ' decide which birth date is subtracted from which.
        If Gender.ToUpper = "FEMALE" Then
            FemaleHusbandageDiffer = 2
        Else
            FemaleHusbandageDiffer = 1
        End If
        ' A married applicant with no complete spouse date gets no annuity (0). An unmarried
        ' applicant is given a fixed age gap of 5.
        If (UCase(MaritalStatus) = "MARRIED") Then
            If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then
                ' SpouseDOB holds the applicant's own date of birth, and PODSPAge holds the
                ' spouse's date.
                SpouseDOB = DateOfBirth
                PODSPAge = Date.Parse(cmbPODSPMonth.Text & "/" & _
                cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
                ' Calculate Age difference

                If FemaleHusbandageDiffer = 1 Then
                    ageDiff = getAgeDifference(SpouseDOB, PODSPAge, FemaleHusbandageDiffer)
                Else
                    ageDiff = getAgeDifference(SpouseDOB, PODSPAge, FemaleHusbandageDiffer)
                End If
                ' Calculation of revised age for reading data from lookup table
                On Error GoTo 0
            Else
                Return 0
            End If
        Else
            ageDiff = 5
        End If
        ' FinalAge is the applicant's age when payouts start. RevisedAge is the spouse's age at
        ' that time, or the applicant's age minus 5 when unmarried.
        FinalAge = Age + EbiInput_term

        If (UCase(MaritalStatus) = "MARRIED") Then
            RevisedAge = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & _
            cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)) + EbiInput_term
        Else
            RevisedAge = (Age + EbiInput_term) - 5
        End If

        ' For a female applicant the two ages are swapped, so FinalAge then holds the other life's
        ' age. The flag is reset to 1, so the later checks take the flag-1 path.
        If FemaleHusbandageDiffer = 2 Then
            count = FinalAge
            FinalAge = RevisedAge
            RevisedAge = count
            FemaleHusbandageDiffer = 1
        End If

        ' No annuity is payable if the age used falls below iMinAge.
        If (FemaleHusbandageDiffer = 1 And FinalAge < iMinAge) Then 'Annuity Prem payable is nil where Eldest case Less than 18
            Calculation_Annuaty = 0
            Exit Function
        ElseIf (FemaleHusbandageDiffer = 2 And (FinalAge + 4) < iMinAge) Then
            Calculation_Annuaty = 0
            Exit Function
        End If

        If FemaleHusbandageDiffer = 2 Then
            LookupAnnuity_Sp_Age = RevisedAge - 20
        Else
            ' The lookup row is the age minus 20; for example, age 60 reads row 40.
            LookupAnnuity_Sp_Age = FinalAge - 20
        End If

        ' The age gap selects a table column. A gap of 0 or less gives 3, 1 to 5 gives 5, 6 to 10
        ' gives 7, and over 10 gives 9.
        If ageDiff <= 0 Then
            MaleAge = 3
        ElseIf ageDiff > 0 And ageDiff <= 5 Then
            MaleAge = 5
        ElseIf ageDiff > 5 And ageDiff <= 10 Then
            MaleAge = 7
        ElseIf ageDiff > 10 Then
            MaleAge = 9
        End If

        Select Case "Yearly"
            Case "Monthly"
                LookupAnnuity_Yearly = objParameterToRead.getValueForDArray("LTI_Monthly_12", LookupAnnuity_Sp_Age, MaleAge)
            Case "Half-Yearly"
                LookupAnnuity_Yearly = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", LookupAnnuity_Sp_Age, MaleAge)
            Case "Quarterly"
                LookupAnnuity_Yearly = objParameterToRead.getValueForDArray("LTI_Quarterly_12", LookupAnnuity_Sp_Age, MaleAge)
            Case "Yearly"
                LookupAnnuity_Yearly = objParameterToRead.getValueForDArray("LTI_Yearly_12", LookupAnnuity_Sp_Age, MaleAge)
        End Select

        ' This gives a first income estimate, price / rate × 1000. The estimate only selects the
        ' size band used below.
        EmployeeAnnuatyPayingTerm = Math.Round(Double.Parse(purchaseprice) / LookupAnnuity_Yearly * 1000)

        ' Larger estimates get a bigger reduction on the rate: 0 below 24000, 0.004 up to 48000,
        ' 0.006 up to 120000, and 0.007 above that. An estimate below 100 matches no band and
        ' keeps 0.
        If EmployeeAnnuatyPayingTerm >= 100 And EmployeeAnnuatyPayingTerm < 24000 Then
            Lookupaddsubsidary = 0
        ElseIf EmployeeAnnuatyPayingTerm >= 24000 And EmployeeAnnuatyPayingTerm < 48000 Then
            Lookupaddsubsidary = 0.004
        ElseIf EmployeeAnnuatyPayingTerm >= 48000 And EmployeeAnnuatyPayingTerm < 120000 Then
            Lookupaddsubsidary = 0.006
        ElseIf EmployeeAnnuatyPayingTerm >= 120000 Then
            Lookupaddsubsidary = 0.007
        End If
        Lookupaddsubsidary = 1 - Lookupaddsubsidary
        ' The final figure is price × 1000 / (rate × (1 - reduction)). For example, a price of
        ' 500000 at rate 12500 gives an estimate of 40000, which falls in the 0.004 band, so the
        ' income is 500000000 / (12500 × 0.996) ≈ 40161.
        LookupAnnuity_Yearly = (Double.Parse(purchaseprice)) * 1000 / (LookupAnnuity_Yearly * Lookupaddsubsidary)

        ' An income below the LTI_MinAnnuity table value shows a message and returns 0.
        If Math.Round(LookupAnnuity_Yearly) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
            Calculation_Annuaty = 0
        Else
            AnnuityIncome = Math.Round(LookupAnnuity_Yearly / AnnuityCalculationMode, 0)
            Calculation_Annuaty = AnnuityIncome
        End If
        objParameterToRead = Nothing
    End Function
    ''' <summary>
    ''' Returns the number of whole years between two birth dates. With iGender 1 it is the second
    ''' date's year minus the first date's year; otherwise it is the reverse.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        Dim ageDifference, gapMonths, gapDays, applicantMonths, applicantDays As Integer

        If (iGender = 1) Then
            ageDifference = SpouseDOB.Year - appdob.Year
            gapMonths = appdob.Month
            gapDays = appdob.Day
            applicantMonths = SpouseDOB.Month
            applicantDays = SpouseDOB.Day
        Else
            ageDifference = appdob.Year - SpouseDOB.Year
            gapMonths = SpouseDOB.Month
            gapDays = SpouseDOB.Day
            applicantMonths = appdob.Month
            applicantDays = appdob.Day
        End If

        ' The year gap is cut by one when the earlier-year birthday falls later in the calendar
        ' year. For example, 10 June 1980 and 1 March 1983 give 3 - 1 = 2. A negative gap is
        ' returned with no such adjustment.
        If (ageDifference >= 0) Then
            If (gapMonths > applicantMonths) Then
                ageDifference = ageDifference - 1
            ElseIf (gapMonths < applicantMonths) Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf (gapMonths = applicantMonths) Then
                If (gapDays > applicantDays) Then
                    ageDifference = ageDifference - 1
                ElseIf (gapDays < applicantDays) Then
                    ' The later birthday falls later in the month, so the year gap stands.
                End If
            End If
        End If
        Return ageDifference
    End Function
    Public Function CreatePG_Income_PDF(ByVal dsEBI As DataSet) As String

    End Function
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Nothing changes when TotalFPD is empty. Otherwise the PAN, Form 60 and NRI choices are
    ''' enabled only for pay-mode index 0 with a total of at least 45000.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ' When the choices are disabled, all three flags are also cleared, so no earlier
                ' selection is kept.
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler and the two below keep the three declaration flags exclusive: when one flag is
    ''' set, the other two are cleared.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        Fill_PlannedAge()
    End Sub

    ''' <summary>
    ''' Sets the term to the planned age minus the current age; for example, 60 - 35 gives 25. An
    ''' empty planned age puts the current age in the term box. The modal premium is then
    ''' recomputed.
    ''' </summary>
    Private Sub cmbPlannedAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPlannedAge.SelectedIndexChanged
        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = Integer.Parse(cmbPlannedAge.Text) - Age
        End If
        Dim objParameterToRead As EBIParameters
        objParameterToRead = New EBIParameters
        Calculate_modal_prem()
    End Sub


    ''' <summary>
    ''' Like the annual income checkbox handler below, this acts only after loading. It makes the
    ''' modal premium the editable input, zeroes the annual income and puts 500000 in the premium
    ''' box.
    ''' </summary>
    Private Sub RDModal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        If LoadComplete Then
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnualIncome.Enabled = False
                txtAnnualIncome.Text = 0
                txtPODModalPremium.Text = 500000
            End If

        End If
    End Sub

    Private Sub chkAnnualincome_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
        If LoadComplete Then
            If chkAnnualincome.Checked = True Then
                txtPODModalPremium.Enabled = False
                txtAnnualIncome.Enabled = True
                txtAnnualIncome.Text = 500000
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters keys for the growth and modal premium boxes. Whatever onlynumber returns goes to
    ''' e.Handled, and True stops the key from reaching the box.
    ''' </summary>
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDGrowth.KeyPress, txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtAnnualIncome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The annual income is converted to Int64, multiplied by Prem_factor and converted back to
        ' Int64, which rounds the product to a whole number. This method has no Handles clause.
        txtPODModalPremium.Text = CStr(Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * Prem_factor))
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        Dim s As String
        s = cmbFunds.Text
        txtFundName.Text = s
        ' Only the exact text "Income Fund" puts everything in the income fund. Any other
        ' selection puts 100 percent in the money market fund.
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
            MoneyMarketPer = 0
        Else
            MoneyMarketPer = 100
            IncomeFundPer = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Replacing an empty box with 0 raises TextChanged again. That second pass then goes
        ' through the sum assured branch with a premium of 0.
        If String.Equals((txtPODModalPremium.Text), String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            If Not txtPODTerm.Text = "" Then
                ' For ages 8 to 44 the sum assured is the larger of 10 × premium and 0.5 × term ×
                ' premium; other ages use 0.25. For example, a premium of 100000 over a term of 25
                ' gives 1250000 at age 30 and 1000000 at age 50. With an empty term dSumAssured is
                ' left unchanged.
                If Age >= 8 And Age < 45 Then
                    dSumAssured = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
                Else
                    dSumAssured = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the fund and transfer lists and the fund name box that the ATP/ATS option fills, and
    ''' shows the fund allocation panel instead.
    ''' </summary>
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()

    End Sub

    ''' <summary>
    ''' Fills the fund, ATP fund and transfer-month lists, and sets every fund percentage box to 0.
    ''' </summary>
    Private Sub RdbATPATS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False
        cmbFunds.Items.Add("Income Fund")
        cmbFunds.Items.Add("Money Market Fund")

        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")

        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")

        txtFRDGrowth.Text = CType(0, String)
        txtFRDMultiplier.Text = CType(0, String)
        txtFRDRICH.Text = CType(0, String)
        txtFRDFlexiBal.Text = CType(0, String)
        txtFRDBalance.Text = CType(0, String)
        txtFRDProtecter.Text = CType(0, String)
        txtFRDPreserver.Text = CType(0, String)
        txtFRDRGFFund5.Text = CType(0, String)
        txtFRDRGFFund10.Text = CType(0, String)
        txtFRDMaxV.Text = CType(0, String)
    End Sub
    ''' <summary>
    ''' This is the handler wired to the annual income box. An emptied box is reset to 0, which
    ''' raises TextChanged again; any other text recomputes the modal premium.
    ''' </summary>
    Private Sub txtAnnualIncome_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        If String.Equals((txtAnnualIncome.Text), String.Empty) Then
            txtAnnualIncome.Text = 0
        Else
            Calculate_modal_prem()
        End If
    End Sub
    Private Sub EliteWealthIIRetirement_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
    End Sub

    Private Sub txtAnnualIncome_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

End Class
