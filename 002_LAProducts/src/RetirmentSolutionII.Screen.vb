' Form for a retirement product that sets up its inputs, turns a chosen planned age and premium or
' annuity into a rounded sum assured, and prices the base plan. The Load handler fills the
' dropdowns, reads limits from EBIParameters and sets defaults while LoadComplete is False, so
' change handlers skip PopulateUpfront until loading ends. Changes to the planned age or payment
' mode go through AgeorPCDChange, Set_AnnualPremium and PopulateUpfront. CalcPrem sets the shared
' iTerm, iAge and SUM_Assured fields, works out dSNPPremDouble from charge, volume-discount and
' payment-mode factors, and checks it through CalcAnnualPremium.
Partial Public Class RetirmentSolutionII
    Inherits Product
#Region " Code for Common use within Product "

    ''' <summary>
    ''' Number of years after the current age that the planned-age list may reach, capped at 70 (Age
    ''' 35 gives ages up to 65).
    ''' </summary>
    Private Const iRowsPerPage_SnPR As Integer = 30

#End Region
#Region "SnPR"
    Private Sub SaveNProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Kept False during setup so the SelectedIndexChanged handlers fired by the assignments
        ' below do not call PopulateUpfront too early.
        LoadComplete = False

        btnDelete.Visible = Me.blnShowDeleteButton
        objParameterToRead = New EBIParameters()

        If blnSetData Then
            UpdateLASection()
        End If
        cmbSalesChannel.Items.Clear()
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        dStaffDiscount = objParameterToRead.getValueForSArray("SnPR_StaffDiscount", 0)
        ' Turns the stored discount rate into a multiplier, so a rate of 0.05 becomes 0.95 in
        ' CalcPrem's staff formulas.
        dStaffDiscount = 1 - dStaffDiscount

        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMinADBRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("SnPR_MinCIRRiderSA", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSa", 0)

        iMaxVestingAge = objParameterToRead.getValueForSArray("SnPR_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("SnPR_MinVestingAge", 0)

        iMinTerm = 12
        iMaxTerm = objParameterToRead.getValueForSArray("SnPR_MaxTerm", 0)
        If cmbSalesChannel.Text = "Bluechip" Then
            iMaxAge = 60
            iMinTerm = 10
        Else
            iMaxAge = 57
            iMinTerm = 12
        End If
        iMinAge = 18
        ' Selects the first channel in whichever list was just loaded.
        cmbSalesChannel.SelectedIndex = 0
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' This selection raises cmbPODPaymentMode_SelectedIndexChanged, which records
        ' BaseProdPaymentMode while LoadComplete is still False.
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        SUM_Assured = "225000"
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)
        'adding year to POD
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy")) - 1
        ' Years run from the current year Y minus the largest spouse age to Y minus the smallest,
        ' so limits of 18 and 60 give Y-60 to Y-18.
        Dim iStartYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim iEndYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For i As Integer = iStartYear To iEndYear
            cmbPODSPYear.Items.Add(i)
        Next
        Dim N As Integer
        'Adding planned age for SnPR
        cmbPlannedAge.Items.Clear()
        If cmbSalesChannel.Text = "Bluechip" Then
            ' Bluechip allows planned ages from 10 years ahead, other channels from 12, always
            ' between 45 and 70; Age 40 gives 50 to 70, and Age 30 gives 45 to 60.
            For N = Math.Max(45, Age + 10) To Math.Min(70, Age + iRowsPerPage_SnPR)
                cmbPlannedAge.Items.Add(N)
            Next
        Else
            For N = Math.Max(45, Age + 12) To Math.Min(70, Age + iRowsPerPage_SnPR)
                cmbPlannedAge.Items.Add(N)
            Next
        End If
        ' Index 0 is the earliest year, which is the oldest allowed spouse age.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps today's day to the length of the chosen month, so day 31 in a 30-day month
        ' becomes index 29 (day 30).
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date is built in month/day/year order and parsed with the invariant culture, so the
        ' machine's regional settings do not change the result.
        txtPODSpouseAge.Text = Common.ageCalculation((Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)))
        MaritalChange()
        Set_AnnualPremium()
        ' Defaults to premium-driven input: the modal premium box is editable at 30000 and the
        ' annuity box is locked at 0.
        RDModal.Checked = True
        txtPODModalPremium.Enabled = True
        txtPODModalPremium.Text = 30000
        txtAnnuty.Enabled = False
        txtAnnuty.Text = 0
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub
    Private Function ExtendedTerm() As Integer

        ' The term is the planned age minus the current age; a blank planned age falls back to Age
        ' itself.
        If cmbPlannedAge.Text = "" Then iTerm = Age Else iTerm = Int32.Parse(cmbPlannedAge.Text) - Age
        iAge = Age
        ' Caps coverage at age 65. Age 40 with term 30 returns 25; Age 30 with term 20 (total 50,
        ' at most 55) returns 20; Age 40 with term 20 returns 65-60 = 5.
        If 65 - iAge - iTerm < 0 Then
            Return 65 - iAge

        ElseIf (iTerm + iAge <= 55) Then
            Return iTerm
        Else
            Return 65 - iAge - iTerm
        End If
    End Function
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        ' Rider checks run only when a positive sum assured exists. They stop at the first failing
        ' rule, and Integer.Parse throws on blank or non-numeric text.
        If Integer.Parse(SUM_Assured) > 0 Then
            If Integer.Parse(txtBox.Text) > Integer.Parse(SUM_Assured) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(SUM_Assured), StrProductName)
                Return False
            End If
            If Integer.Parse(txtBox.Text) < dMinABRSA Or Integer.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & (dMinABRSA), StrProductName)
                Return False
            End If
            ' Only the second and third rider boxes use the parameter maximum; the fourth has its
            ' own fixed cap of 1000000.
            If (txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3") And Integer.Parse(txtBox.Text) > dMaxABRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & (dMaxABRSA), StrProductName)
                Return False
            End If

            If txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > 1000000 Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & (1000000), StrProductName)
                Return False
            End If
        End If
        Return True
    End Function


    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAscii As Integer
        keyAscii = Asc(e.KeyChar)
        ' Setting Handled to True discards the keystroke, so onlynumber's result decides whether
        ' the character reaches the textbox.
        e.Handled = onlynumber(keyAscii)

    End Sub

    ''' <summary>
    ''' Left empty; the term here comes from cmbPlannedAge, as CalcPrem and ExtendedTerm work it
    ''' out.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        Set_AnnualPremium()
        BaseProdPaymentMode = Me.cmbPODPaymentMode.Text
        ' Upfront values are rebuilt only after loading and only when LoadEXE is set.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

#End Region

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dbAnnuityFactor As Double
        Dim intSumAss As Integer
        If LoadComplete And LoadEXE Then
            PopulateUpfront()

            Dim objParams As New EBIParameters
            ' Uses iTerm and iAge as set by the last CalcPrem or ExtendedTerm call. Terms under 12
            ' get a fixed 10000000 sum assured.
            If iTerm >= 12 Then

                If RDModal.Checked Then
                    dbAnnuityFactor = objParams.getValueForDArray("SNP_IA_Premium_to_SA1", iAge, iTerm - 9)
                    SUM_Assured = System.Math.Round(Integer.Parse(txtPODModalPremium.Text) * dbAnnuityFactor)
                Else
                    dbAnnuityFactor = objParams.getValueForDArray("SNP_IA_Annuity_to_SA1", iAge, iTerm - 9)
                    SUM_Assured = System.Math.Round(Integer.Parse(txtAnnuty.Text) * dbAnnuityFactor)
                End If

            Else
                SUM_Assured = 10000000
            End If
            ' Rounds up to the next thousand: 225300 leaves 300, so it becomes 225300 - 300 + 1000
            ' = 226000; exact multiples are left unchanged.
            intSumAss = SUM_Assured Mod 1000
            If intSumAss > 0 Then
                SUM_Assured = SUM_Assured - intSumAss + 1000
            End If

        End If

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub
    Public Overrides Sub AgeorPCDChange()
        cmbPlannedAge.Items.Clear()
        If cmbSalesChannel.Text = "Bluechip" Then
            For N As Integer = Math.Max(45, Age + 10) To Math.Min(70, Age + iRowsPerPage_SnPR)
                cmbPlannedAge.Items.Add(N)
            Next
        Else
            For N As Integer = Math.Max(45, Age + 12) To Math.Min(70, Age + iRowsPerPage_SnPR)
                cmbPlannedAge.Items.Add(N)
            Next
        End If
        ' The list is empty for Age below 15, and for Age above 58 (60 for Bluechip), so nothing
        ' is selected then.
        If cmbPlannedAge.Items.Count > 0 Then
            cmbPlannedAge.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' When the delete button is hidden, the payment-mode change is passed on to objFrmProduct.
        If Not (blnShowDeleteButton) Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Public Sub UpdateMode()
        ' Saves the position before refilling the list so SetPayModeIndex can map it back to the
        ' matching entry.
        Dim intIndex As Int16 = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, Me.blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intIndex)

    End Sub
    Private Function CalcPrem() As Boolean
        Dim dABRFactor As Double
        Dim dMSP As Double
        CalcPrem = True
        Dim dADBRFactor As Double
        Dim dVolDiscFactor As Double
        Dim dbAnnuityFactor As Double

        If cmbPlannedAge.Text = "" Then iTerm = Age Else iTerm = Int32.Parse(cmbPlannedAge.Text) - Age
        iAge = Age

        Dim objParams As New EBIParameters
        If iTerm >= 12 Then

            If RDModal.Checked Then
                ' Factor rows start at age 18 and columns at term 9, so age 18 with term 12 reads
                ' row 0, column 3.
                dbAnnuityFactor = objParams.getValueForDArray("SNP_IA_Premium_to_SA1", iAge - 18, iTerm - 9)
                SUM_Assured = System.Math.Round(txtPODModalPremium.Text * dbAnnuityFactor)
            Else
                dbAnnuityFactor = objParams.getValueForDArray("SNP_IA_Annuity_to_SA1", iAge - 18, iTerm - 9)
                SUM_Assured = System.Math.Round(Integer.Parse(txtAnnuty.Text) * dbAnnuityFactor)
            End If

        Else
            SUM_Assured = 10000000
        End If

        Dim intSumAss As Integer
        intSumAss = SUM_Assured Mod 1000
        If intSumAss > 0 Then
            SUM_Assured = SUM_Assured - intSumAss + 1000
        End If

        Dim intGender As Int16
        ' Any gender text other than MALE, blank text included, is priced as code 2.
        If Gender.ToUpper = "MALE" Then
            intGender = 1
        Else
            intGender = 2
        End If

        objParameterToRead = New EBIParameters
        Dim dSNPCharges As Double
        Dim dSNPPMODE As Double
        dSNPCharges = objParameterToRead.getSNPChargesForSnPR(iTerm, iAge, intGender)
        dVolDiscFactor = objParameterToRead.getVolDiscFactorForSnPR(SUM_Assured)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            ' Yearly and half-yearly use the selected list position as the table row, so the
            ' dropdown order must match the rows. Monthly variants use row 2 and every other mode
            ' uses row 3; column 1 is the mode factor and column 2 is the multiplier dMSP.
            dSNPPMODE = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 1)
            dMSP = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", cmbPODPaymentMode.SelectedIndex, 2)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
            dSNPPMODE = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 1)
            dMSP = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 2)
        Else
            dSNPPMODE = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 1)
            dMSP = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 2)
        End If

        dADBRFactor = objParameterToRead.getValueForSArray("SnPR_ADBRPremiumFactor", 0)
        dABRFactor = objParameterToRead.getValueForSArray("SnPR_ABRPremiumFactor", 0)

        Dim dVolDiscount As Double = 0

        If Staff = True Then


            If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                ' Staff premiums apply dStaffDiscount as well; in the monthly case the volume
                ' discount is subtracted before the staff multiplier is applied.
                dSNPPremDouble = Trim(Str(SUM_Assured / 1000 * ((dSNPCharges * (1 - dSNPPMODE) - dVolDiscFactor) * dStaffDiscount) * dMSP))
            Else
                dSNPPremDouble = Trim(Str(SUM_Assured / 1000 * ((dSNPCharges * (1 - dSNPPMODE)) * dStaffDiscount - dVolDiscFactor) * dMSP))
                dADBRPremDouble = 0
                dABRPremDouble = 0
                dCIRPremDouble = 0
            End If
        Else

            If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                ' For example, SA 300000, charges 50, volume discount 2, mode factor 0 and dMSP 1
                ' give 300 × 48 × 1 = 14400. The result is kept as trimmed text.
                dSNPPremDouble = Trim(Str(SUM_Assured / 1000 * (dSNPCharges - dVolDiscFactor) * (1 - dSNPPMODE) * dMSP))
            Else
                dSNPPremDouble = Trim(Str(SUM_Assured / 1000 * ((dSNPCharges * (1 - dSNPPMODE)) - dVolDiscFactor) * dMSP))
            End If

            dADBRPremDouble = 0
            dABRPremDouble = 0
            dCIRPremDouble = 0
        End If

        CalcTotalPre()
        ' A failed minimum still lets the method go on to AllocateUpfrontValues; only the returned
        ' flag is False.
        If CalcAnnualPremium(dSNPPremDouble) <= intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            CalcPrem = False
        End If

        AllocateUpfrontValues()

        If cmbSalesChannel.Text <> "Bluechip" Then
            ' The sum assured must be at least ten times the annual premium outside Bluechip:
            ' 226000 against 30000 gives about 7.5, which fails.
            If SUM_Assured / CalcAnnualPremium(dSNPPremDouble) < 10 Then
                MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
                CalcPrem = False
            End If
        End If
        objParameterToRead = Nothing
    End Function
    ''' <summary>
    ''' The parameter is Integer, so the premium text is rounded on conversion. Half-yearly doubles
    ''' it, and every mode other than yearly is multiplied by 12, so a monthly premium of 2500 gives
    ''' 30000.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer) As Object
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        End If
        Return intprem * 12
    End Function

#Region "Designer Defined"
#End Region


End Class
