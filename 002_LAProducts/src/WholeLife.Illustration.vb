' Part of the WholeLife product form: it builds a year-by-year whole life benefit illustration
' under two bonus scenarios and handles the form's input events. EBI_Generate_Scenario_WL computes
' every policy year first from EbiInput and the EBIParameters rate tables, then writes one row per
' year into the WL table. The generate button validates the input, then either shows the combo
' popup or runs EBI_Generate and CReport("WL"). Each life assured field change goes through
' ChangeInLASection so the other products receive it. Set_AnnualPremium is re-run after every
' sales channel change to reset the minimum annual premium.
Option Strict Off
Option Explicit On

Imports System

Imports System.Windows.Forms
Imports System.DateTime
Imports System.Math

Partial Public Class WholeLife
    Inherits Product

    ''' <summary>
    ''' Works in two passes: the first loop fills OPWLINFCI with one entry per policy year, and the
    ''' second loop inserts those entries. The second pass must run after the first because each
    ''' inserted row also reads the entry for year Term. The loop fills indexes 0 to 99-Age, so Age
    ''' 30 gives 70 rows covering ages 30 to 99.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_WL()
        Dim dSnpRateMid6, dSnpRateMid10, sng_WL_EndowmentSVFactors6 As Double
        Dim OPWL(100 - EbiInput.Age) As TraditionalOutputParameters
        Dim OPWLINFCI(100 - EbiInput.Age) As TraditionalOutputParameters
        Dim objParameterToRead As New EBIParameters
        ' Both scenario bonus rates are read once per call, with Age as the row and Term - 9 as
        ' the column, so Term 10 reads column 1. The same two rates then apply to every year.
        dSnpRateMid6 = objParameterToRead.getValueForDArray("WL_ReversionaryBonus6", Age, EbiInput.Term - 9)
        dSnpRateMid10 = objParameterToRead.getValueForDArray("WL_ReversionaryBonus10", Age, EbiInput.Term - 9)

        ' The date string is built month first and parsed with the invariant culture.
        Dim wlage As Integer = ageCalculation_ACBWhole(DateTime.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString())
        ' Year i is held at index i - 1, and its age is the entry age plus i - 1, so year 1 is at
        ' the entry age.
        For i = 1 To 100 - EbiInput.Age
            OPWLINFCI(i - 1) = New TraditionalOutputParameters()
            OPWLINFCI(i - 1).Year = i
            OPWLINFCI(i - 1).Age = EbiInput.Age + i - 1
            ' Premium is charged only for the first PremiumPaymentTerm years and is zero for every
            ' later year.
            If i > EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).BasePremium = 0
            Else
                OPWLINFCI(i - 1).BasePremium = EbiInput.PremiumAmount
            End If

            ' The accumulated bonus grows linearly with the years paid: rate × DeathBenefit × i.
            ' For example, a rate of 0.04, a DeathBenefit of 100000 and year 5 give 20000. The
            ' bonus is zero after the premium term.
            If EbiInput.PremiumPaymentTerm < i Then
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1 = 0
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2 = 0

            Else
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1 = dSnpRateMid6 * EbiInput.DeathBenefit * i
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2 = dSnpRateMid10 * EbiInput.DeathBenefit * i
            End If

            ''Terminal Bonus
            Dim iGenderId As Integer
            Dim tradInput As New TradInputParameter()
            tradInput.GenderID = EbiInput.GenderID
            ' The comparison with "Male" is exact and case-sensitive, so any other text, including
            ' "male", maps to index 1.
            If (EbiInput.Gender = "Male") Then
                iGenderId = 0
            Else
                iGenderId = 1
            End If

            ' The terminal bonus is set only in the year equal to the premium payment term.
            ' dPremium divides that year's premium by iPremFrequency_WL before the value is passed
            ' to the bonus lookups.
            If (i = EbiInput.PremiumPaymentTerm) Then
                Dim dPremium As Double
                dPremium = OPWLINFCI(i - 1).BasePremium / iPremFrequency_WL
                OPWLINFCI(i - 1).EstimatedTerminalBonus1 = EBIParameters.GetTerminalBonus6(EbiInput.PremiumPaymentTerm, wlage, iGenderId, iPremFrequency_WL, dPremium, EbiInput.DeathBenefit)
                OPWLINFCI(i - 1).EstimatedTerminalBonus2 = EBIParameters.GetTerminalBonus10(EbiInput.PremiumPaymentTerm, wlage, iGenderId, iPremFrequency_WL, dPremium, EbiInput.DeathBenefit)
            Else
                OPWLINFCI(i - 1).EstimatedTerminalBonus1 = 0
                OPWLINFCI(i - 1).EstimatedTerminalBonus2 = 0

            End If


            ' Both death benefits start at zero, so a year that matches no branch below keeps
            ' zero.
            OPWLINFCI(i - 1).DeathBenefityear1 = 0
            OPWLINFCI(i - 1).DeathBenefityear2 = 0
            ' The age check runs first, so a life younger than 7 gets back the premiums paid so
            ' far (PremiumAmount × i) even inside the premium term. For example, a premium of
            ' 10000 in year 3 gives 30000.
            If OPWLINFCI(i - 1).Age < 7 Then
                OPWLINFCI(i - 1).DeathBenefityear1 = EbiInput.PremiumAmount * i
                OPWLINFCI(i - 1).DeathBenefityear2 = EbiInput.PremiumAmount * i

            ElseIf i <= EbiInput.PremiumPaymentTerm Then
                ' Within the premium term the death benefit is twice the DeathBenefit plus that
                ' scenario's accumulated bonus.
                OPWLINFCI(i - 1).DeathBenefityear1 = (2 * EbiInput.DeathBenefit) + (OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1)
                OPWLINFCI(i - 1).DeathBenefityear2 = (2 * EbiInput.DeathBenefit) + (OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2)
            ElseIf i > EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).DeathBenefityear1 = EbiInput.DeathBenefit
                OPWLINFCI(i - 1).DeathBenefityear2 = EbiInput.DeathBenefit
            End If

            ' The guaranteed surrender value is zero in years 1 and 2 and after the premium term.
            ' Otherwise it is 35% of the premiums for the previous i-1 years. For example, a
            ' premium of 10000 in year 5 gives 0.35 × 40000 = 14000.
            If i < 3 Then
                OPWLINFCI(i - 1).GASurrenderValue1 = 0
                OPWLINFCI(i - 1).GASurrenderValue2 = 0
            ElseIf i > EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).GASurrenderValue1 = 0
                OPWLINFCI(i - 1).GASurrenderValue2 = 0
            Else
                OPWLINFCI(i - 1).GASurrenderValue1 = 0.35 * (EbiInput.PremiumAmount * (i - 1))
                OPWLINFCI(i - 1).GASurrenderValue2 = 0.35 * (EbiInput.PremiumAmount * (i - 1))
            End If


            ' SVFact stays 0 unless the year is between 3 and the premium term. In that case it is
            ' looked up at row Age+1 and column Term - i, so the column shrinks as the years pass.
            Dim SVFact As Double = 0
            If i >= 3 Then
                If EbiInput.PremiumPaymentTerm - i >= 0 Then
                    SVFact = objParameterToRead.getValueForDArray("WL_SVFactors", OPWLINFCI(i - 1).Age + 1, EbiInput.Term - i)
                End If
            End If

            ' The endowment factor is looked up every year at the current age and column 1,
            ' whatever the premium term.
            sng_WL_EndowmentSVFactors6 = objParameterToRead.getValueForDArray("WL_EndowmentSVFactors", OPWLINFCI(i - 1).Age, 1)
            ' The i < 3 test is checked first, so a premium term of 1 or 2 never reaches the
            ' factor-1 branch. After the premium term both the bonus and SVFact are zero, so the
            ' result is zero.
            If i < 3 Then
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus1 = 0
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus2 = 0
            ElseIf i = EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus1 = OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1 * 1
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus2 = OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2 * 1
            Else
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus1 = OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1 * SVFact
                OPWLINFCI(i - 1).EstimatedPVReversionaryBonus2 = OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2 * SVFact
            End If

            ' The guaranteed surrender value is the sum of the premium-based part and the
            ' discounted bonus, so it inherits the zero years of both.
            OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue1 = OPWLINFCI(i - 1).GASurrenderValue1 + OPWLINFCI(i - 1).EstimatedPVReversionaryBonus1
            OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue2 = OPWLINFCI(i - 1).GASurrenderValue2 + OPWLINFCI(i - 1).EstimatedPVReversionaryBonus2
            ' i / PremiumPaymentTerm uses floating-point division, which gives the paid-up share
            ' of the sum assured. For example, year 5 of a 10-year term with a DeathBenefit of
            ' 100000 gives 0.5 × 100000 = 50000. That amount plus the bonus is scaled by SVFact,
            ' and 50000 × the endowment factor is added. In the premium-term year the share is 1
            ' and the scale is 1.
            If i < 3 Then
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = 0
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = 0
            ElseIf i > EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6
            ElseIf i = EbiInput.PremiumPaymentTerm Then
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = (((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit + OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1) * 1) + ((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6)
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = (((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit + OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2) * 1) + ((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6)
            Else
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = (((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit + OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1) * SVFact) + ((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6)
                OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = (((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit + OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2) * SVFact) + ((i / EbiInput.PremiumPaymentTerm) * EbiInput.DeathBenefit * sng_WL_EndowmentSVFactors6)
            End If

            ' The loan available is 80% of the larger of the guaranteed and non-guaranteed values.
            ' For example, 14000 and 20000 give 16000.
            OPWLINFCI(i - 1).EstimatedLoanAvailable1 = 0.8 * Math.Max(OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue1, OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
            OPWLINFCI(i - 1).EstimatedLoanAvailable2 = 0.8 * Math.Max(OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue2, OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)
        Next
        ' The rounding happens after the loop, so every yearly value above was computed from the
        ' unrounded premium.
        EbiInput.PremiumAmount = Math.Round(EbiInput.PremiumAmount, 0)
        ' Both branches read the sales channel from the combo, so the saved channel is the same
        ' whatever B_OBTERO_SaleChannel holds.
        If Not B_OBTERO_SaleChannel Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        ' Each statement is built by concatenation with no column list, so the values must stay in
        ' the WL table's column order. Only the names have their single quotes doubled before
        ' being embedded.
        For i = 1 To 100 - EbiInput.Age
            strSQL(0) = "Insert into WL"
            strSQL(0) = strSQL(0) & " values('" & OPWLINFCI(i - 1).Year & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & Format(DateOfBirth, "dd-MMM-yyyy") & "','" & OPWLINFCI(i - 1).Age & "',"
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).Age & "','" & EbiInput.Term & "','" & EbiInput.Gender & "','" & OPWLINFCI(i - 1).BasePremium & "',"
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene1 & "','" & OPWLINFCI(i - 1).EstimatedAccumulatedBonusScene2 & "','" & OPWLINFCI(i - 1).EstimatedTerminalBonus1 & "','" & OPWLINFCI(i - 1).EstimatedTerminalBonus2 & "',"
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).DeathBenefityear1 & "','" & OPWLINFCI(i - 1).DeathBenefityear2 & "','" & OPWLINFCI(i - 1).GASurrenderValue2 & "','" & OPWLINFCI(i - 1).GASurrenderValue1 & "',"
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).EstimatedPVReversionaryBonus1 & "','" & OPWLINFCI(i - 1).EstimatedPVReversionaryBonus2 & "','" & OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue1 & "','" & OPWLINFCI(i - 1).EstimatedGuaranteedSurrenderValue2 & "',"
            ' Arithmetic binds tighter than &, so dAccumGA_SnPR is subtracted from the scenario 2
            ' value before it is turned into text.
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 & "','" & OPWLINFCI(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 - dAccumGA_SnPR & "',"
            ' Every row repeats the bonus values of year Term, read from index Term - 1. Term must
            ' therefore fall between 1 and 100 - Age so that this entry was filled by the first
            ' loop.
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(i - 1).EstimatedLoanAvailable1 & "','" & OPWLINFCI(i - 1).EstimatedLoanAvailable2 & "','" & OPWLINFCI(EbiInput.Term - 1).EstimatedAccumulatedBonusScene1 & "','" & OPWLINFCI(EbiInput.Term - 1).EstimatedAccumulatedBonusScene2 & "',"
            strSQL(0) = strSQL(0) & "'" & OPWLINFCI(EbiInput.Term - 1).EstimatedTerminalBonus1 & "','" & OPWLINFCI(EbiInput.Term - 1).EstimatedTerminalBonus2 & "','" & EbiInput.PremiumPaymentFrequencyDesc & "',"
            strSQL(0) = strSQL(0) & "'" & EbiInput.DeathBenefit & "','" & EbiInput.ADBRSumAssured & "',"
            'To insert ADBR, IBR and CIR in database
            strSQL(0) = strSQL(0) & "'" & dADBRPremDouble & "','" & EbiInput.IBRSumAssured & "','" & dIBRPremDouble & "','" & EbiInput.CIRSumAssured & "','" & dCIRPremDouble & "',"
            strSQL(0) = strSQL(0) & "'" & EbiInput.PremiumPaymentTerm & "','" & strProductCode & "','Whole Life','" & strSalesChannel & "')"
            ' One insert runs per year, and strSQL(0) is overwritten on each pass.
            objDB.ExecuteNonSql(strSQL)
        Next

    End Sub

    ''' <summary>
    ''' Rounds to a whole number, first shifting values whose remainder at mydigit decimals is
    ''' exactly myComp. For example, with 2.5, mydigit 0, myComp 0.5 and myplus 1: Math.Round(2.5,
    ''' 0) is 2 because it rounds to even, so the remainder is 0.5. The value then becomes 2.5 + 1 -
    ''' 0.5 = 3, and the result is 3. The test needs exact equality of Doubles.
    ''' </summary>
    Function myRound(ByVal myVal As Double, ByVal mydigit As Integer, ByVal myComp As Double, ByVal myplus As Double) As Double
        'myVal value
        'mydigit VAL AFTER DECIMALS
        If ((myVal - Math.Round(myVal, mydigit)) = myComp) Then
            myVal = myVal + myplus - myComp
        End If
        Return Math.Round(myVal)
    End Function

    ''' <summary>
    ''' The age proof type decides which total first premium goes into the combo: with XRT or
    ''' without it. The WL premium and payment mode are passed either way.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dWLPremDouble)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dWLPremDouble)
        End If

    End Sub

    ''' <summary>
    ''' Under Option Strict Off the Integer is compared with the strings "0" and "1" after
    ''' conversion. Any other code, not only monthly, is multiplied by 12, so 1000 gives 12000.
    ''' </summary>
    Private Function CalcAnnualPremium_SnPR(ByVal dAnnualPremium_SnPR As Double, ByVal iPremFrequency_SnPR As Integer) As Double
        If iPremFrequency_SnPR = "0" Then '- Annual --> Multiply by 1 (Annual = 1 Yearly Payment)
            CalcAnnualPremium_SnPR = dAnnualPremium_SnPR * 1
        ElseIf iPremFrequency_SnPR = "1" Then  '- Half Yearly --> Multiply by 2 ( 2 Half yearly Payment)
            CalcAnnualPremium_SnPR = dAnnualPremium_SnPR * 2
        Else  '- Monthly --> Multiply by 12 ( 12 Monthly payments)
            CalcAnnualPremium_SnPR = dAnnualPremium_SnPR * 12
        End If
        Return CalcAnnualPremium_SnPR
    End Function


    ''' <summary>
    ''' Combo is cleared before validation. If validation fails nothing else runs. If a popup is
    ''' shown, focus goes to the combo popup and no illustration is produced.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If (ShowPopUp()) Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("WL")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' blnSetData is cleared before SetLADetails, and only after SetLADetails are the values pushed
    ''' to every product. This order lets the others receive the updated details.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' This handler and the other life assured field handlers that follow all route to
    ''' ChangeInLASection, so any edit is shared the same way.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Copies the stored life assured values into this form and locks each control. When an
    ''' assignment changes a combo's index, WinForms raises that combo's SelectedIndexChanged
    ''' handler, which calls ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()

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
    ''' Runs only once both LoadComplete and LoadEXE are set. The result of ValidateInputData is
    ''' ignored. Age is recomputed from the commencement date combos only after the upfront fields
    ''' are filled, so those fields use the Age held before this call.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
            Age = ageCalculation_ACBWhole(DateTime.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString())
        End If

    End Sub

    ''' <summary>
    ''' Declared without a return type and sets no return value, so callers get Nothing. Math.Round
    ''' rounds halves to even, and the results are turned into text implicitly under Option Strict
    ''' Off.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtSnPPremInst.Text = Math.Round(dWLPremDouble_Freq)
        txtADBRRider.Text = Math.Round(dADBRPremDouble)
        txtABRRider.Text = Math.Round(dIBRPremDouble)
        txtCIR.Text = Math.Round(dCIRPremDouble)
        ' NSAP charges are shown, and added into the installment premium, only when the age proof
        ' type check passes. Otherwise NSAP shows 0.
        If AgeProofType(AgeProof) Then
            txtNSAP.Text = dNSAPCharges_Freq
            txtPremInst.Text = Math.Round(dFinalPremium_Freq + dNSAPCharges_Freq)
        Else
            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium_Freq)
        End If

        txtServiceTax.Text = dServiceTax_Freq
        txtEduCess.Text = dEduCess_Freq
        txtPremArrear.Text = dPremiumArrear_Freq
        txtSTAndEduCess.Text = dSTEduCessArrear_Freq
        txtInterestAmt.Text = dInterestAmount_Freq
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT_Freq)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT_Freq)
        End If
    End Function

    ''' <summary>
    ''' Under OBTERO, channel indexes 1 and 3 load the CAB payment modes with the delete flag forced
    ''' on. Other indexes load the RP modes with blnShowDeleteButton. The payment mode is then reset
    ''' to its first entry before the minimum premium is recomputed.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        strSalesChannel = cmbSalesChannel.Text
        If B_OBTERO_SaleChannel Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        Set_AnnualPremium()
    End Sub

    ''' <summary>
    ''' The minimum annual premium starts from the WL_MinAP parameter. Only outside the OBTERO
    ''' channel is it overridden by channel and region. The payment mode never changes the result.
    ''' </summary>
    Sub Set_AnnualPremium()
        ' A new EBIParameters is created on each call, and the base minimum is read from index 0
        ' of WL_MinAP.
        objParameterToRead = New EBIParameters
        intMinAP = objParameterToRead.getValueForSArray("WL_MinAP", 0)
        If Not cmbPODPaymentMode.SelectedIndex = 0 Then
            intMinAP = intMinAP
        Else
            intMinAP = intMinAP
        End If
        If Not B_OBTERO_SaleChannel Then
            ' The channel text is upper-cased here, so "Proprietary" also matches. The Kerala flag
            ' sets 6000, and every other region gets 12000.
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If IS_Kerala Then
                    intMinAP = 6000
                Else
                    If Not cmbPODPaymentMode.SelectedIndex = 0 Then
                        intMinAP = 12000
                    Else
                        intMinAP = 12000
                    End If
                End If
            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                ' East is tested before Kerala, so if both flags are set the minimum is 8000.
                ' Otherwise the agency minimum is 10000.
                If IS_East Then
                    intMinAP = 8000
                ElseIf IS_Kerala Then
                    intMinAP = 6000
                Else
                    If Not cmbPODPaymentMode.SelectedIndex = 0 Then
                        intMinAP = 10000
                    Else
                        intMinAP = 10000
                    End If
                End If
            ElseIf cmbSalesChannel.Text = "CA,Brokers & Others" Then
                If Not cmbPODPaymentMode.SelectedIndex = 0 Then
                    intMinAP = intMinAP
                Else
                    intMinAP = intMinAP
                End If
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. AndAlso parses the amount only when the first
    ''' payment mode is selected; a non-numeric amount makes Double.Parse throw. For example, 45000
    ''' enables the three declarations, while 44999 disables them and clears all three flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True

            Else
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
    ''' Setting one declaration clears the other two, so when set through these handlers PAN, Form
    ''' 60 and the NRI declaration are never set together.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    Private Sub txtFRDRiderSumAssured2_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.RightToLeftChanged

    End Sub
End Class
