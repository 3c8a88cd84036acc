' Builds a year-by-year benefit illustration for the Future Secure product, writes one row per
' policy year into the FS table, and handles edits on the product form. The generate button
' validates input, refuses riders costing more than 30% of the base premium, then calls
' EBI_Generate and produces the FS report. EBI_Generate_Scenario_FS fills an array of
' TraditionalOutputParameters from EbiInput, from rate tables read through EBIParameters and from
' the form's date combos, then inserts each year. The sales channel handler sets iPremFrequency_FS
' and intMinAP, which EBI_Generate_Scenario_FS and the rider premium scaling read. Life-assured
' proof controls push changes to shared state through ChangeInLASection, and the PAN, Form 60 and
' NRI flags clear one another.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Partial Public Class FutureSecure
    Inherits Product

#Region "Calculate Traditional"

    ''' <summary>
    ''' Computes every illustration year in memory first, then inserts one row per year. Rows must
    ''' be complete before the insert loop, because each insert also copies the last year's bonuses.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_FS()
        Dim dAccumulatedVestedBonus1 As Double
        Dim dAccumulatedVestedBonus2 As Double
        Dim dPVFactor_FS As Double
        ' The upper bound is Term, so the array has Term + 1 slots. Only indexes 0 to Term - 1 are
        ' filled, with year i at index i - 1.
        Dim arrTraditionalOutput(EbiInput.Term) As TraditionalOutputParameters
        Dim objTradOutput As EBIParameters
        objTradOutput = New EBIParameters

        ' Both bonus rates are read once before the loop, keyed by entry age and Term - 9 (6 for a
        ' 15-year term), and reused for every year.
        dAccumulatedVestedBonus1 = objTradOutput.getValueForDArray("FS_BonusRates6", EbiInput.Age, EbiInput.Term - 9)
        dAccumulatedVestedBonus2 = objTradOutput.getValueForDArray("FS_BonusRates10", EbiInput.Age, EbiInput.Term - 9)
        '//Function to get all the yearwise values...
        For i As Integer = 1 To EbiInput.Term
            arrTraditionalOutput(i - 1) = New TraditionalOutputParameters
            arrTraditionalOutput(i - 1).Year = i
            arrTraditionalOutput(i - 1).Age = EbiInput.Age + i - 1
            ' Premium is shown only while i is within the premium payment term. Later years show
            ' 0.
            If i > EbiInput.PremiumPaymentTerm Then
                arrTraditionalOutput(i - 1).BasePremium = 0
            Else
                arrTraditionalOutput(i - 1).BasePremium = EbiInput.PremiumAmount
            End If

            ' The accumulated bonus grows linearly: rate × sum assured × year. For example, rate
            ' 0.04, DeathBenefit 100000 and year 5 give 20000. It drops to 0 after the premium
            ' payment term.
            If EbiInput.PremiumPaymentTerm < i Then
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1 = 0
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2 = 0
            Else
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1 = dAccumulatedVestedBonus1 * EbiInput.DeathBenefit * i
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2 = dAccumulatedVestedBonus2 * EbiInput.DeathBenefit * i
            End If

            Dim objEBIParams_FS As EBIParameters
            objEBIParams_FS = New EBIParameters

            Dim dteCurDate As DateTime

            ' Built from the three combos, whatever the machine's date order; an impossible date
            ' throws.
            dteCurDate = New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text))

            Dim curage As Integer
            ' Age is recomputed each year from the date combos. Integer.Parse throws if any combo
            ' text is not numeric.
            curage = Me.ageCalculation_ACBWhole(dteCurDate.ToString) 'Alternative code (ACB specific method)
            Dim intGender As Integer
            ' Any gender text other than exactly "Male" maps to 1.
            If EbiInput.Gender = "Male" Then intGender = 0 Else intGender = 1

            ' Terminal bonus appears only in the year equal to the premium payment term. Every
            ' other year, including later ones, gets 0.
            If i = EbiInput.PremiumPaymentTerm Then
                Dim objVar As Double
                objVar = arrTraditionalOutput(i - 1).BasePremium

                arrTraditionalOutput(i - 1).EstimatedTerminalBonus1 = EBIParameters.FS_GetTerminalBonus6(EbiInput.PremiumPaymentTerm, curage, intGender, iPremFrequency_FS, objVar, EbiInput.DeathBenefit) 'Terminal     bonus at respective scenarios...
                arrTraditionalOutput(i - 1).EstimatedTerminalBonus2 = EBIParameters.FS_GetTerminalBonus10(EbiInput.PremiumPaymentTerm, curage, intGender, iPremFrequency_FS, objVar, EbiInput.DeathBenefit) 'Terminal     bonus at respective scenarios...

            Else
                arrTraditionalOutput(i - 1).EstimatedTerminalBonus1 = 0
                arrTraditionalOutput(i - 1).EstimatedTerminalBonus2 = 0
            End If

            arrTraditionalOutput(i - 1).DeathBenefityear1 = 0
            arrTraditionalOutput(i - 1).DeathBenefityear2 = 0
            ' While attained age is under 7, the death benefit is the premiums paid so far, for
            ' example 1000 × 12 × 3 = 36000 in year 3 of a monthly plan. From age 7 it is the sum
            ' assured plus the accumulated bonus.
            If arrTraditionalOutput(i - 1).Age < 7 Then
                arrTraditionalOutput(i - 1).DeathBenefityear1 = EbiInput.PremiumAmount * iPremFrequency_FS * i
                arrTraditionalOutput(i - 1).DeathBenefityear2 = EbiInput.PremiumAmount * iPremFrequency_FS * i
            Else
                arrTraditionalOutput(i - 1).DeathBenefityear1 = EbiInput.DeathBenefit + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1
                arrTraditionalOutput(i - 1).DeathBenefityear2 = EbiInput.DeathBenefit + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2
            End If

            ' Surrender values start in year 3 at 35% of premiums paid for i - 1 years. For
            ' example, an annual premium of 10000 in year 5 gives 0.35 × 40000 = 14000.
            If i < 3 Then
                arrTraditionalOutput(i - 1).GASurrenderValue1 = 0
                arrTraditionalOutput(i - 1).GASurrenderValue2 = 0
            Else
                arrTraditionalOutput(i - 1).GASurrenderValue1 = 0.35 * (EbiInput.PremiumAmount * iPremFrequency_FS * (i - 1))
                arrTraditionalOutput(i - 1).GASurrenderValue2 = 0.35 * (EbiInput.PremiumAmount * iPremFrequency_FS * (i - 1))
            End If
            Dim objEBIParams As EBIParameters
            objEBIParams = New EBIParameters()
            ' The surrender factor is looked up by attained age and remaining years (Term - i).
            ' Years 1 and 2 use 0, which zeroes every factor-based value.
            If i >= 3 Then
                dPVFactor_FS = objEBIParams.getValueForDArray("FS_SVFactors", arrTraditionalOutput(i - 1).Age, EbiInput.Term - i)
            Else
                dPVFactor_FS = 0
            End If
            If i < 3 Then
                arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus1 = 0
                arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus2 = 0
            Else
                ' In the year equal to the premium payment term, factor 1 replaces the table
                ' value, so the full accumulated bonus counts.
                If i = EbiInput.PremiumPaymentTerm Then
                    arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus1 = arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1 * 1
                    arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus2 = arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2 * 1
                Else
                    arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus1 = arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1 * dPVFactor_FS
                    arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus2 = arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2 * dPVFactor_FS
                End If
            End If
            If i < 3 Then
                arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue1 = 0
                arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue2 = 0
            Else
                ' Guaranteed surrender value is the 35% premium part plus the discounted bonus for
                ' the same scenario.
                arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue1 = arrTraditionalOutput(i - 1).GASurrenderValue1 + arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus1
                arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue2 = arrTraditionalOutput(i - 1).GASurrenderValue2 + arrTraditionalOutput(i - 1).EstimatedPVReversionaryBonus2

            End If

            If i < 3 Then
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = 0
                arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = 0

            Else
                ' Non-guaranteed value = (i / Term × sum assured + accumulated bonus) × factor.
                ' For example, i 5, Term 15, DeathBenefit 150000, bonus 20000 and factor 0.5 give
                ' (50000 + 20000) × 0.5 = 35000. The / operator divides as Double, so i / Term is
                ' a fraction.
                If i = EbiInput.PremiumPaymentTerm Then
                    '***********************************************************'
                    '       Formula for Lapsed Policy Value uses PVF = 1        '
                    '***********************************************************'
                    arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = (((i / EbiInput.Term) * EbiInput.DeathBenefit) + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1 * 1)
                    arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = (((i / EbiInput.Term) * EbiInput.DeathBenefit) + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2 * 1)
                Else
                    arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = (((i / EbiInput.Term) * EbiInput.DeathBenefit) + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene1) * dPVFactor_FS
                    arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = (((i / EbiInput.Term) * EbiInput.DeathBenefit) + arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusScene2) * dPVFactor_FS
                End If
            End If
            ' The loan is 80% of the larger of the guaranteed and non-guaranteed values. For
            ' example, max(14000, 35000) = 35000 gives 28000.
            arrTraditionalOutput(i - 1).EstimatedLoanAvailable1 = 0.8 * (Math.Max(arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue1, arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene1))
            arrTraditionalOutput(i - 1).EstimatedLoanAvailable2 = 0.8 * (Math.Max(arrTraditionalOutput(i - 1).EstimatedGuaranteedSurrenderValue2, arrTraditionalOutput(i - 1).EstimatedAccumulatedBonusNonGuaranteedScene2))
        Next

        ' Rounding happens after the loop, so the yearly rows above used the unrounded premium.
        EbiInput.PremiumAmount = Math.Round(EbiInput.PremiumAmount, 0)
        Dim MultiplyingFactor As Double
        ' Maps frequency 1 to 1, 2 to 0.5 and any other value to 1/12 rounded to four places,
        ' 0.0833.
        If iPremFrequency_FS = 1 Then
            MultiplyingFactor = 1
        Else
            If iPremFrequency_FS = 2 Then
                MultiplyingFactor = Math.Round(0.5, 4)
            Else
                MultiplyingFactor = Math.Round((1 / 12), 4)
            End If
        End If

        ' Rider premiums are rounded to whole units, then scaled by frequency. For example, 120.4
        ' monthly becomes 120 × 12 = 1440.
        dADBRPremDouble = Math.Round(dADBRPremDouble) * iPremFrequency_FS
        dIBRPremDouble = Math.Round(dIBRPremDouble) * iPremFrequency_FS
        dCIRPremDouble = Math.Round(dCIRPremDouble) * iPremFrequency_FS

        ' Whole numbers and exact halves satisfy Mod 0.5 = 0 and go to Ceiling. Anything else uses
        ' Math.Round, which rounds midpoints to even by default.
        If dADBRPremDouble Mod 0.5 = 0 Then
            dADBRPremDouble = Math.Ceiling(dADBRPremDouble)
        Else
            dADBRPremDouble = Math.Round(dADBRPremDouble)
        End If

        If dIBRPremDouble Mod 0.5 = 0 Then
            dIBRPremDouble = Math.Ceiling(dIBRPremDouble)
        Else
            dIBRPremDouble = Math.Round(dIBRPremDouble)
        End If

        If dCIRPremDouble Mod 0.5 = 0 Then
            dCIRPremDouble = Math.Ceiling(dCIRPremDouble)
        Else
            dCIRPremDouble = Math.Round(dCIRPremDouble)
        End If
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = Me.cmbSalesChannel.Text
        Else
            strSalesChannel = Me.cmbSalesChannel.Text
        End If

        ' Builds one positional INSERT per year, so the value order must match the FS table's
        ' column order. Text fields have single quotes doubled through Replace.
        For iRider As Integer = 1 To EbiInput.Term
            strSQL(0) = "Insert into FS"

            ' The same attained age is written twice, and the date of birth is formatted as
            ' dd-MMM-yyyy.
            strSQL(0) += " values('" & CStr(arrTraditionalOutput(iRider - 1).Year) & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & Format(DateOfBirth, "dd-MMM-yyyy") & "','" & CStr(arrTraditionalOutput(iRider - 1).Age) & "',"
            ' Base premium is multiplied by frequency here; for example, 1000 monthly is stored as
            ' 12000.
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).Age) & "','" & CStr(EbiInput.Term) & "','" & Replace(EbiInput.Gender, "'", "''") & "','" & CStr(arrTraditionalOutput(iRider - 1).BasePremium * iPremFrequency_FS) & "',"
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).EstimatedAccumulatedBonusScene1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedAccumulatedBonusScene2) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedTerminalBonus1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedTerminalBonus2) & "',"
            ' Scenario 2's guaranteed surrender value is written before scenario 1's.
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).DeathBenefityear1) & "','" & CStr(arrTraditionalOutput(iRider - 1).DeathBenefityear2) & "','" & CStr(arrTraditionalOutput(iRider - 1).GASurrenderValue2) & "','" & CStr(arrTraditionalOutput(iRider - 1).GASurrenderValue1) & "',"
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).EstimatedPVReversionaryBonus1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedPVReversionaryBonus2) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedGuaranteedSurrenderValue1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedGuaranteedSurrenderValue2) & "',"
            ' The scenario 2 non-guaranteed value is written minus dAccumGA_FS. Scenario 1 is
            ' written as computed.
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).EstimatedAccumulatedBonusNonGuaranteedScene1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 - dAccumGA_FS) & "',"
            ' The last two values here, and the first two on the next line, always come from the
            ' final year (index Term - 1), so every row repeats them.
            strSQL(0) += "'" & CStr(arrTraditionalOutput(iRider - 1).EstimatedLoanAvailable1) & "','" & CStr(arrTraditionalOutput(iRider - 1).EstimatedLoanAvailable2) & "','" & CStr(arrTraditionalOutput(EbiInput.Term - 1).EstimatedAccumulatedBonusScene1) & "','" & CStr(arrTraditionalOutput(EbiInput.Term - 1).EstimatedAccumulatedBonusScene2) & "',"
            strSQL(0) += "'" & CStr(arrTraditionalOutput(EbiInput.Term - 1).EstimatedTerminalBonus1) & "','" & CStr(arrTraditionalOutput(EbiInput.Term - 1).EstimatedTerminalBonus2) & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            strSQL(0) += "'" & CStr(EbiInput.DeathBenefit) & "','" & CStr(EbiInput.ADBRSumAssured) & "',"
            strSQL(0) += "'" & CStr(dADBRPremDouble) & "','" & CStr(EbiInput.IBRSumAssured) & "','" & CStr(dIBRPremDouble) & "','" & CStr(EbiInput.CIRSumAssured) & "','" & CStr(dCIRPremDouble) & "',"
            strSQL(0) += "'" & CStr(EbiInput.PremiumPaymentTerm) & "','" & Replace(strProductCode, "'", "''") & "','Future Secure','" & Replace(strSalesChannel.ToString(), "'", "''") & "')"

            ' The whole strSQL array is passed on each pass. Only element 0 is rebuilt per year.
            objDB.ExecuteNonSql(strSQL)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Adds this product to the combo with dTotalFirstPremXRT when Common.AgeProofType(AgeProof) is
    ''' True, otherwise with dTotalFirstPremWOXRT.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dFSPremDouble)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dFSPremDouble)
        End If

    End Sub
    ''' <summary>
    ''' Maps frequency codes 0 → ×1, 1 → ×2 and anything else → ×12. For example, 500 with code 1
    ''' gives 1000. Option Strict Off lets the Integer parameter compare with the string literals,
    ''' and the parameter hides the field of the same name.
    ''' </summary>
    Private Function CalcAnnualPremium_FS(ByVal dAnnualPremium_FS As Double, ByVal iPremFrequency_FS As Integer) As Double
        If iPremFrequency_FS = "0" Then
            CalcAnnualPremium_FS = dAnnualPremium_FS * 1
        Else
            If iPremFrequency_FS = "1" Then
                CalcAnnualPremium_FS = dAnnualPremium_FS * 2
            Else
                CalcAnnualPremium_FS = dAnnualPremium_FS * 12
            End If

        End If
    End Function

    ''' <summary>
    ''' Combo is cleared before validation. Nothing runs if ValidateInputData returns False.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            ' Riders may total at most 30% of the base premium. For example, a base of 10000
            ' allows up to 3000, and 3500 stops here with a message.
            If dADBRPremDouble + dIBRPremDouble + dCIRPremDouble > 0.3 * dFSPremDouble Then
                MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
                Exit Sub
            End If

            ' If ShowPopUp returns True, focus moves to the product form's popup and no
            ' illustration is generated.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("FS")
            Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails, then asks the product form to propagate the
    ''' life-assured data to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Every life-assured proof, code and checkbox handler below routes to ChangeInLASection.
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
    ''' Copies the shared Common values into this form's life-assured fields and disables each
    ''' control so it shows those values read-only. Setting a combo's SelectedIndex to a new value
    ''' raises its SelectedIndexChanged handler, which calls ChangeInLASection.
    ''' </summary>
    Sub UpdateLASection()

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
    ''' Runs only after both LoadComplete and LoadEXE are set. Validation comes first so the premium
    ''' fields are populated before they are copied to the boxes.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Declared without a return type and returns nothing. It writes the computed premiums into the
    ''' text boxes, with most amounts rounded to whole units. NSAP charges are shown and added to
    ''' the instalment only when the age proof type check is True; otherwise NSAP shows "0".
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtSnPPremInst.Text = Math.Round(dFSPremDouble)

        txtADBRRider.Text = Math.Round(dADBRPremDouble)
        txtABRRider.Text = Math.Round(dIBRPremDouble)
        txtCIR.Text = Math.Round(dCIRPremDouble)

        If Common.AgeProofType(AgeProof) = True Then
            txtNSAP.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If

        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount

        If Common.AgeProofType(AgeProof) = True Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

    End Function

    Private Sub txtSnPPremInst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSnPPremInst.TextChanged

    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        Dim objParameterToReadForPayMode As EBIParameters                      'Added on 23-Jan-08
        objParameterToReadForPayMode = New EBIParameters                       'Added on 23-Jan-08
        ' With this channel flag set, the pay mode list is repopulated: channel indexes 1 and 3
        ' get the PayModeCAB list. Selection is then reset to the first mode, which drives the
        ' frequency below.
        If Common.B_OBTERO_SaleChannel = True Then                                           'Added on 23-Jan-08
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then  'Modified on 23-Jan-08
                PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        ' Mode text is compared in upper case. Annual and yearly give 1, half-yearly gives 2, and
        ' the listed monthly modes give 12. Any unlisted text falls back to 1.
        Select Case cmbPODPaymentMode.Text.ToUpper
            Case "ANNUAL", "YEARLY"
                iPremFrequency_FS = 1
            Case "HALF-YEARLY"
                iPremFrequency_FS = 2
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-CHEQUE", "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-CASH"
                iPremFrequency_FS = 12
            Case Else
                iPremFrequency_FS = 1
        End Select

        Me.Set_AnnualPremium()

    End Sub

    ''' <summary>
    ''' Minimum annual premium defaults to 6000. Proprietary raises it to 12000 for any mode, and
    ''' Agency raises it to 8000 only when Common.IS_East is True. "CA and Brokers" is compared
    ''' case-sensitively and gives 24000 unless the first pay mode is selected. None of these apply
    ''' when Common.B_OBTERO_SaleChannel is True.
    ''' </summary>
    Sub Set_AnnualPremium()
        objParameterToRead = New EBIParameters
        intMinAP = 6000
        If Common.B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = 12000
                Else
                    intMinAP = 12000
                End If

            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                If Common.IS_East = True Then
                    intMinAP = 8000
                End If
            ElseIf cmbSalesChannel.Text = "CA and Brokers" Then
                If cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = 24000
                Else
                    intMinAP = 6000
                End If
            End If
            strSalesChannel = Me.cmbSalesChannel.Text
        Else
            strSalesChannel = Me.cmbSalesChannel.Text
        End If

    End Sub


    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. PAN, Form 60 and NRI options open only when the first
    ''' pay mode is selected and the total is at least 45000. Otherwise they are disabled and their
    ''' flags cleared. Double.Parse throws on non-numeric text.
    ''' </summary>
    Sub Enable_PAn()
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
    ''' Setting any one of the PAN, Form 60 or NRI flags clears the other two. This handler and the
    ''' two below keep at most one of them set.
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


End Class
