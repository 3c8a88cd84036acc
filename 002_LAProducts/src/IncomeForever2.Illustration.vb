' Builds a benefit illustration for a plan whose yearly premium is split between a cash-benefit
' part and a savings part, then writes the figures to a PDF and opens it. EBI_Generate reads the
' customer's details from form fields and class members, fills one summary row, splits the premium
' 70/30 and then calls the cash-benefit projection before the savings projection.
' generateEBI_CashAdvantage projects every policy year into EbiOutputCA and into one
' BenefitDetails row per year, while generateEBI_SavingsSuraksha fills EbiOutput_8 and EbiOutput_4
' from two scenario runs. EBI_Generate then combines the final-year savings fund with the
' cash-benefit maturity value into lump sums and annuity amounts for both scenarios. The shared
' dataset ds is built from create_dataSet first, because both the summary code and the
' cash-benefit projection add rows to its tables.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.rtf
Imports System.Data.OleDb
Imports System.IO
Partial Public Class IncomeForever2
    Inherits Product
#Region "EBI"

    ''' <summary>
    ''' Input gathering, row filling and both projections must finish before CreatePDF runs, because
    ''' the PDF is built from ds and EbiInput as they stand at that point.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim EBIParam As EBIParameters = New EBIParameters()
        Dim interestFactor As Double
        Dim rowEBI As DataRow

        ds = New DataSet()
        ' Clone copies only the table structure, so EBIResponse and BenefitDetails start with no
        ' rows; the later code writes to Rows(0) and Rows(TermYr - 1) and depends on that.
        ds = create_dataSet.Clone

        EbiInput.Age = Me.Age                  'Age of the customer
        EbiInput.PremiumPaymentFrequencyDesc = "Yearly"

        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.DeathBenefit = Convert.ToDouble(txtAnnualPremium.Text)
        EbiInput.FirstName = Me.FirstName      'Client customer first name
        ' Any value other than "Annual" falls through to mode 1.
        If cmbCashBenefitMode.ValueMember = "Annual" Then
            EbiInput.PensionMode = 0             'No of Pension Mode (Monthly or Yearly)
        Else
            EbiInput.PensionMode = 1
        End If

        EbiInput.LastName = Me.LastName        'Client customer Last name
        EbiInput.Gender = Me.Gender            'Client customer Gender
        ' The check is not case sensitive; an unmarried customer gets a spouse age five years
        ' below their own, e.g. age 40 gives 35.
        If UCase(MaritalStatus) = "MARRIED" Then
            EbiInput.SpouseAge = Convert.ToInt32(txtPODSpouseAge.Text)
        Else
            EbiInput.SpouseAge = Age - 5
        End If


        ' The description was set to "Yearly" a few lines above, so this chain yields frequency 0
        ' every time it runs.
        If EbiInput.PremiumPaymentFrequencyDesc = "Yearly" Then
            EbiInput.PremiumPaymentFrequency = 0
        ElseIf EbiInput.PremiumPaymentFrequencyDesc = "Half-Yearly" Then
            EbiInput.PremiumPaymentFrequency = 1
        Else
            EbiInput.PremiumPaymentFrequency = 2
        End If

        If intPremiumFrequency = 1 Then
            interestFactor = 1
        ElseIf intPremiumFrequency = 2 Then
            interestFactor = 1.025
        Else
            interestFactor = 1.045
        End If

        'filling values to EBIResponse table
        rowEBI = ds.Tables("EBIResponse").NewRow()
        ' The new row must be added to the table before the With block, because that block
        ' addresses it as Rows(0) and not through rowEBI.
        ds.Tables("EBIResponse").Rows.Add(rowEBI)

        With ds.Tables("EBIResponse")
            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy") 'Date of Birth
            .Rows(0)("ChildAge") = childAge
            .Rows(0)("PremiumPaymentMode") = EbiInput.PremiumPaymentFrequencyDesc
            .Rows(0)("Gender") = Gender
            .Rows(0)("PPT2") = 10  ' PremiumPaymentTerm
            .Rows(0)("PolicyTerm") = EbiInput.Term
            .Rows(0)("MaritalStatus") = MaritalStatus
            .Rows(0)("Age") = Age    'Entry Age as Age
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
            .Rows(0)("Term_1") = 20
            .Rows(0)("ErrorCode") = "E00"
            .Rows(0)("ErrorMessage") = "Success"
        End With
        EbiInput.AnnualPremium = EbiInput.ModalPremium 'this is the annual premium
        ' 70% of the premium funds the cash-benefit part and 30% the savings part, e.g. a modal
        ' premium of 100000 gives 70000 and 30000.
        modalPremiumCA = EbiInput.ModalPremium * 0.7
        modalPremiumER = EbiInput.ModalPremium * 0.3
        ' The cash-benefit projection is given a premium paying term of 10 and a policy term of
        ' 20; it must run first because the lump sums below read its wealthBooster values from
        ' EbiOutputCA(0).
        generateEBI_CashAdvantage(modalPremiumCA, EbiInput, 10, 20)
        generateEBI_SavingsSuraksha(modalPremiumER, EbiInput)
        ' Index 19 is the twentieth year of the savings projection; one third of that scenario's
        ' fund plus the cash-benefit maturity value makes the lump sum, e.g. a fund of 300000
        ' gives 100000 plus the booster.
        lumpSum8 = (1 / 3 * EbiOutput_8(19).totalFMCYearly_Scene1) + (EbiOutputCA(0).wealthBoosterYearly_Scene1) 'total lumpsum value at the end of maturity
        lumpSum4 = (1 / 3 * EbiOutput_4(19).totalFMCYearly_Scene2) + (EbiOutputCA(0).wealthBoosterYearly_Scene2) 'total lumpsum value at the end of maturity
        ' The other two thirds of the fund goes to calculateAnnuityAmount, e.g. a fund of 300000
        ' gives an annuity base of 200000.
        annuity8Amount = (2 / 3 * EbiOutput_8(19).totalFMCYearly_Scene1) 'total annuity value at the end of maturity
        annuity4Amount = (2 / 3 * EbiOutput_4(19).totalFMCYearly_Scene2) 'total annuity value at the end of maturity
        annuity8 = calculateAnnuityAmount(annuity8Amount, 8) 'Calculating Expected Gross Annuity with SA Option 8
        annuity4 = calculateAnnuityAmount(annuity4Amount, 4) 'Calculating Expected Gross Annuity with SA Option 4

        ' This uses the same two-thirds share as the annuity base.
        lumpSumPaidtoNominee8 = (2 / 3 * EbiOutput_8(19).totalFMCYearly_Scene1) 'total lumpsum payable to nominee at the end of maturity
        lumpSumPaidtoNominee4 = (2 / 3 * EbiOutput_4(19).totalFMCYearly_Scene2) 'total lumpsum payable to nominee at the end of maturity

        ds.AcceptChanges()         'Accepting the ds value

        Me.Cursor = Cursors.WaitCursor 'changing the cursor type

        Dim strData As String
        ' CreatePDF returns a file path, and Process.Start opens it with the application the
        ' operating system associates with that file type.
        strData = CreatePDF(ds, EbiInput) 'Calling the method by passing the dataset value and giving the return type to strData.
        System.Diagnostics.Process.Start(strData) 'Open the specified PDF file.
        Me.Cursor = Cursors.Default 'The cursor back to default state. 

    End Sub

    ''' <summary>
    ''' Projects the cash-benefit part year by year: premiums, a guaranteed cash benefit from a rate
    ''' table, surrender values, compounding bonuses under two bonus scenarios, and death benefits.
    ''' It stores one TraditionalOutputParameters per year in EbiOutputCA, keeps summary values on
    ''' EbiOutputCA(0), and adds one BenefitDetails row per policy year to ds.
    ''' </summary>
    Public Sub generateEBI_CashAdvantage(ByVal modalPremium As Double, ByVal EbiInput As EBIInputParameters, ByVal payType As Integer, ByVal policyTerm As Integer)
        Dim DenoFactor As Integer
        Dim comConversion(), comConvFactor, cvfFactor, annualPrem_US, gaFactor As Double
        Dim i, pptt, AgeProofSavings As Integer                    'pptt -  premium payment term type
        Dim AVa, baseBonusRate, gsb, sbr, discountRate, AValue, BValue As Double
        Dim row As DataRow
        Dim EBIParam As EBIParameters
        Dim EbiOutput As TraditionalOutputParameters    'EbiOutput  To store Details output values
        Dim ageGroup As Short
        Dim age As Integer
        Dim saOption As Short
        Dim guaranteedCashBenefit, discountFactor As Double
        ' EbiOutput_8 and EbiOutput_4 here are local Doubles that hold the first terminal-bonus
        ' entry; they are not the arrays EBI_Generate reads.
        Dim terminalBonus1(), terminalBonus2(), EbiOutput_8, EbiOutput_4 As Double 'terminal bonus values 
        Dim NGSV10_10, NGSV10_6, NGSV7_10, NGSV7_6 As Double
        Dim totalEstimatedAccumulatedBonus6, totalEstimatedAccumulatedBonus10, maxEstimatedAccumulatedBonus10, maxEstimatedAccumulatedBonus6 As Double
        Dim lookupAge, rowNo As Integer 'variable to substitute age or gender for new generic functions.
        Dim totalGCB As Double
        Dim total2GCB As Double
        Dim totGCB As Double
        Try
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType  'passing variable to payment term value

            EbiOutput = New TraditionalOutputParameters

            'Initializing intermediate variables.
            gsb = 0
            sbr = 0
            AgeProofSavings = 0
            i = 0
            DenoFactor = 0
            comConvFactor = 0
            saOption = 1
            totalEstimatedAccumulatedBonus6 = 0
            totalEstimatedAccumulatedBonus10 = 0
            AValue = 0
            BValue = 0
            age = 0

            ' Sizing the arrays with the term gives Term + 1 slots, indexes 0 to Term, which the
            ' death-benefit lines need because they read terminal bonus at index TermYr.
            ReDim comConversion(EbiInput.Term)
            totalGCB = 0
            total2GCB = 0
            discountRate = 0.034
            baseBonusRate = 0

            maxEstimatedAccumulatedBonus6 = 0
            maxEstimatedAccumulatedBonus10 = 0
            NGSV10_10 = 0.2758
            NGSV7_10 = 0.3257

            EBIParam = New EBIParameters()

            ReDim terminalBonus1(EbiInput.Term)
            ReDim terminalBonus2(EbiInput.Term)
            ' EbiOutputCA has exactly one slot per policy year, index TermYr - 1.
            ReDim EbiOutputCA(EbiInput.Term - 1)
            'Inputting factors according to payment term.
            If EbiInput.PremiumPaymentTerm = "5" Then
                pptt = 1
            ElseIf EbiInput.PremiumPaymentTerm = "7" Then
                pptt = 2
            Else
                pptt = 3
            End If

            ' Female customers are looked up two years younger, e.g. age 30 uses row age 28.
            If Me.Gender = "Male" Then
                lookupAge = Age
            Else
                lookupAge = Age - 2
            End If
            ' With SA option 7 the row is the age above 45, floored at 0, e.g. age 50 reads row 5;
            ' otherwise the age itself is the row, with a floor of 3, 1 or 0 for terms 5, 7 and
            ' other terms.
            If EbiInput.SAOption = 7 Then
                gmb = EBIParam.getValueForDArray("CADV_GMB6", CShort(Math.Max(45, lookupAge) - 45), CShort(pptt))
            Else
                gmb = EBIParam.getValueForDArray("CADV_GMB10", CShort(IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(lookupAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(lookupAge, 1), Math.Max(lookupAge, 0)))), CShort(pptt))
            End If

            EbiOutput.AnnualPremium = modalPremium * intPremiumFrequency
            ' Sum assured is the annual premium times the SA multiple, e.g. 70000 times 10 gives
            ' 700000, and it replaces the death benefit set earlier in EBI_Generate.
            EbiInput.DeathBenefit = EbiOutput.AnnualPremium * EbiInput.SAOption

            If EbiInput.Age < 45 Then                           'get age group
                ageGroup = 1
            Else
                ageGroup = 2
            End If

            ' With no service tax, both tax and total premium are reported as 0; otherwise the
            ' first year carries 3.09% and later years 1.545%, e.g. 70000 gives 2163 and 1081.5.
            If NoServiceTax = True Then
                EbiOutput.ServiceTax = 0
                EbiOutput.TotalFirstPremium = 0
            Else
                EbiOutput.ServiceTax = 0.0309 * modalPremium
                EbiOutput.TotalFirstPremium = EbiOutput.ServiceTax + modalPremium
            End If

            If NoServiceTax = True Then
                EbiOutput.ServiceTax_US = 0
                EbiOutput.TotalPremium = 0
            Else
                EbiOutput.ServiceTax_US = 0.01545 * modalPremium
                EbiOutput.TotalPremium = EbiOutput.ServiceTax_US + modalPremium
            End If

            Dim TermYr As Integer

            'Calculating value for the product cash advantage 'for looping
            terminalBonus2 = Projection_ASENDIF(EbiInput, 4)
            terminalBonus1 = Projection_ASENDIF(EbiInput, 8)

            For TermYr = 1 To EbiInput.Term
                EbiOutputCA(TermYr - 1) = New TraditionalOutputParameters
                EbiOutputCA(TermYr - 1).Year = TermYr
                EbiOutputCA(TermYr - 1).Age = EbiInput.Age + TermYr - 1

                ' Premium is paid only within the paying term, e.g. with term 10 and policy term
                ' 20, years 1 to 10 carry premium and years 11 to 20 carry 0.
                If (TermYr <= EbiInput.PremiumPaymentTerm) Then
                    EbiOutputCA(TermYr - 1).AnnualPremium = EbiOutput.AnnualPremium
                Else
                    ' After PPT end
                    EbiOutputCA(TermYr - 1).AnnualPremium = 0
                End If

                ' totalGCB is the running total of premiums paid so far, which the surrender and
                ' death-benefit floors below are based on.
                totalGCB = totalGCB + EbiOutputCA(TermYr - 1).AnnualPremium

                gaFactor = gmb
                ' The benefit is the table rate per 100000 of premium, adjusted by the mode
                ' factor, and does not change between years, e.g. a rate of 150000 with mode 0 on
                ' 70000 gives 105000.
                guaranteedCashBenefit = (EbiOutput.AnnualPremium * gaFactor / (1 + dblMode)) / 100000

                discountFactor = 0.12
                discountFactor = 0.115
                ' Only the second assignment to discountFactor takes effect, so the yearly cash
                ' benefit is 11.5% of the guaranteed amount.
                totGCB = guaranteedCashBenefit * discountFactor

                ' The cash benefit is paid only after the paying term, and total2GCB then sums
                ' what has been paid so far.
                If TermYr > EbiInput.PremiumPaymentTerm Then
                    EbiOutputCA(TermYr - 1).AnnualPremium_US = totGCB
                Else
                    EbiOutputCA(TermYr - 1).AnnualPremium_US = 0
                End If

                total2GCB = total2GCB + EbiOutputCA(TermYr - 1).AnnualPremium_US
                ' Guaranteed Maturity Benefit
                If TermYr = EbiInput.Term Then
                    EbiOutputCA(TermYr - 1).GuaranteeAddition = guaranteedCashBenefit
                Else
                    EbiOutputCA(TermYr - 1).GuaranteeAddition = 0
                End If


                'Guaranteed Surrender Value

                If TermYr < 2 Then
                    EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1 = 0
                ElseIf TermYr < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1 = 0
                Else
                    ' The factor rises with duration and is lower for entry ages of 45 and above.
                    If ageGroup = 1 Then
                        If TermYr = 1 Then
                            AVa = 0
                        ElseIf TermYr <= 3 Then
                            AVa = 0.45
                        ElseIf TermYr <= 5 Then
                            AVa = 0.55
                        ElseIf TermYr <= 7 Then
                            AVa = 0.65
                        Else
                            AVa = 0.75
                        End If
                    Else
                        If TermYr = 1 Then
                            AVa = 0
                        ElseIf TermYr <= 3 Then
                            AVa = 0.4
                        ElseIf TermYr <= 5 Then
                            AVa = 0.5
                        ElseIf TermYr <= 7 Then
                            AVa = 0.6
                        Else
                            AVa = 0.65
                        End If
                    End If
                    'GSV as per uw requirement
                    EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1 = AVa * totalGCB - total2GCB

                End If
                ' Estimated Accumulated Bonus

                If TermYr = 1 Then
                    EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1 = guaranteedCashBenefit * discountRate
                    EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2 = guaranteedCashBenefit * baseBonusRate
                Else
                    EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1 = (discountRate * (guaranteedCashBenefit + EbiOutputCA(TermYr - 2).EstimatedAccumulatedBonusScene1)) + EbiOutputCA(TermYr - 2).EstimatedAccumulatedBonusScene1
                    EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2 = (baseBonusRate * (guaranteedCashBenefit + EbiOutputCA(TermYr - 2).EstimatedAccumulatedBonusScene2)) + EbiOutputCA(TermYr - 2).EstimatedAccumulatedBonusScene2
                End If
                'adding values........
                maxEstimatedAccumulatedBonus6 = Math.Max(maxEstimatedAccumulatedBonus6, EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2)
                maxEstimatedAccumulatedBonus10 = Math.Max(maxEstimatedAccumulatedBonus10, EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1)

                ' Estimated Terminal Bonus
                If TermYr = EbiInput.Term Then
                    EbiOutput_8 = terminalBonus1(0)
                    EbiOutput_4 = terminalBonus2(0)
                    EbiOutputCA(TermYr - 1).EstimatedTerminalBonus1 = EbiOutput_8
                    EbiOutputCA(TermYr - 1).EstimatedTerminalBonus2 = EbiOutput_4
                Else

                    EbiOutputCA(TermYr - 1).EstimatedTerminalBonus1 = 0
                    EbiOutputCA(TermYr - 1).EstimatedTerminalBonus2 = 0
                End If
                'Death Benefit on 10% SA Rider option
                EbiOutputCA(TermYr - 1).DeathBenefit10 = Math.Max(1.05 * totalGCB, EbiInput.DeathBenefit + EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1 + terminalBonus1(TermYr))

                'Death Benefit on 6% SA Rider option
                EbiOutputCA(TermYr - 1).DeathBenefit6 = Math.Max(1.05 * totalGCB, EbiInput.DeathBenefit + EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2 + terminalBonus2(TermYr))

                If Me.Gender = "Male" Then                       'Current age value initialization
                    iAge = Age
                Else
                    iAge = Age - 2
                End If

                ' For SA option 10 the age is floored at 3, 1 or 0 by paying term; otherwise it is
                ' raised to at least 45.
                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                ' The cvfFactor table stacks blocks by paying term, with rows offset by age and
                ' columns by years left, e.g. term 10, age 30, year 4 reads row 136, column 16;
                ' for another term both values keep what they held before.
                If (EbiInput.PremiumPaymentTerm = 5) Then
                    cvfFactor = EBIParam.getValueForDArray("cvfFactor", iAge - 3, EbiInput.Term - TermYr)
                    rowNo = IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45)
                ElseIf (EbiInput.PremiumPaymentTerm = 7) Then
                    cvfFactor = EBIParam.getValueForDArray("cvfFactor", 52 + iAge - 1, EbiInput.Term - TermYr)
                    rowNo = IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16)
                ElseIf (EbiInput.PremiumPaymentTerm = 10) Then
                    cvfFactor = EBIParam.getValueForDArray("cvfFactor", iAge + 106, EbiInput.Term - TermYr)
                    rowNo = IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32)
                End If

                NGSV10_10 = EBIParam.getValueForDArray("CADV_NGSV10_10", CShort(rowNo), TermYr - 1)
                NGSV10_6 = EBIParam.getValueForDArray("CADV_NGSV10_6", CShort(rowNo), TermYr - 1)
                NGSV7_10 = EBIParam.getValueForDArray("CADV_NGSV7_10", CShort(rowNo), TermYr - 1)
                NGSV7_6 = EBIParam.getValueForDArray("CADV_NGSV7_6", CShort(rowNo), TermYr - 1)

                ' Zero in the same years as the guaranteed value; up to year 5 it is that value
                ' plus the scaled scene 1 bonus, and later a table rate per 1000 of annual
                ' premium, e.g. 350 on 70000 gives 24500.
                EbiOutputCA(TermYr - 1).NonGuaranteedSurrenderValue1 = IIf(TermYr < 2 Or (EbiInput.PremiumPaymentTerm = 10 And TermYr < 3), 0, IIf((TermYr <= 5), EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1 + cvfFactor * EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1, (IIf(EbiInput.SAOption = 10, NGSV10_10, NGSV7_10) * EbiOutput.AnnualPremium / 1000)))

                EbiOutputCA(TermYr - 1).NonGuaranteedSurrenderValue2 = IIf(TermYr < 2 Or (EbiInput.PremiumPaymentTerm = 10 And TermYr < 3), 0, IIf((TermYr <= 5), EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1 + cvfFactor * EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2, (IIf(EbiInput.SAOption = 10, NGSV10_6, NGSV7_6) * EbiOutput.AnnualPremium / 1000)))
            Next
            '''''''''''''''To find the Sum of Result Variable Based on Age, MATURITY Values are Finding Here'''''''''''''
            Dim MB6 As Double
            Dim GAIE As Double
            Dim estAnnualPremium2, premiumTillAge60 As Double
            'here we are calculating maturity option value 
            GAIE = EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + maxEstimatedAccumulatedBonus6 + guaranteedCashBenefit
            MB6 = EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + maxEstimatedAccumulatedBonus10 + guaranteedCashBenefit
            EbiOutputCA(0).ServiceTax = Math.Round(EbiOutput.ServiceTax)
            EbiOutputCA(0).ServiceTax_US = Math.Round(EbiOutput.ServiceTax_US)
            EbiOutputCA(0).TotalFirstPremium = Math.Round(EbiOutput.TotalFirstPremium)
            EbiOutputCA(0).TotalPremium = Math.Round(EbiOutput.TotalPremium)
            ' Index 19 is the final year when the policy term is 20, as EBI_Generate passes; these
            ' summary values sit on the first element, where EBI_Generate reads the wealthBooster
            ' values.
            EbiOutputCA(0).TotalMaturityBenefit1 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus1 + maxEstimatedAccumulatedBonus10 + guaranteedCashBenefit)
            EbiOutputCA(0).TotalMaturityBenefit2 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus2 + maxEstimatedAccumulatedBonus6 + guaranteedCashBenefit)
            EbiOutputCA(0).wealthBoosterYearly_Scene1 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus1 + maxEstimatedAccumulatedBonus10 + guaranteedCashBenefit)
            EbiOutputCA(0).wealthBoosterYearly_Scene2 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus2 + maxEstimatedAccumulatedBonus6 + guaranteedCashBenefit)
            For TermYr = 1 To EbiInput.Term
                'BenefitDetails table
                row = ds.Tables("BenefitDetails").NewRow()
                ' Each row is added before it is addressed by TermYr - 1, which holds only because
                ' BenefitDetails arrives empty from the cloned dataset.
                ds.Tables("BenefitDetails").Rows.Add(row)
                With ds.Tables("BenefitDetails")
                    .Rows(TermYr - 1)("AnnualPremium_1") = Math.Round(EbiOutputCA(TermYr - 1).AnnualPremium)
                    .Rows(TermYr - 1)("PremiumPaymentTerm") = Math.Round(EbiInput.PremiumPaymentTerm)
                    .Rows(TermYr - 1)("SumAssured_1") = Math.Round(EbiInput.DeathBenefit)
                    ' Apart from the per-year columns, each row repeats the same summary values,
                    ' such as the cash benefit, maxima, terminal bonuses and taxes.
                    .Rows(TermYr - 1)("AnnualisedGuaranteedCashBenefit_1") = Math.Round(totGCB)
                    .Rows(TermYr - 1)("MonthlyGuaranteedCashBenefit_1") = Math.Round(totGCB / 12)
                    .Rows(TermYr - 1)("GuaranteedMaturityBenefit_1") = Math.Round(guaranteedCashBenefit)
                    .Rows(TermYr - 1)("GuaranteedSurrenderValue_1") = Math.Round(EbiOutputCA(TermYr - 1).GuaranteedSurrenderValue1)
                    .Rows(TermYr - 1)("Est_acc_reversionary6_1") = Math.Round(EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene2)
                    .Rows(TermYr - 1)("Est_acc_reversionary10_1") = Math.Round(EbiOutputCA(TermYr - 1).EstimatedAccumulatedBonusScene1)
                    .Rows(TermYr - 1)("Est_terminal6_1") = Math.Round(EbiOutputCA(TermYr - 1).EstimatedTerminalBonus2)
                    .Rows(TermYr - 1)("Est_terminal10_1") = Math.Round(EbiOutputCA(TermYr - 1).EstimatedTerminalBonus1)
                    .Rows(TermYr - 1)("Est_death_benefit6_1") = Math.Round(EbiOutputCA(TermYr - 1).DeathBenefit6)
                    .Rows(TermYr - 1)("Est_death_benefit10_1") = Math.Round(EbiOutputCA(TermYr - 1).DeathBenefit10)
                    .Rows(TermYr - 1)("Non_Guaranteed_Surrender6_1") = Math.Round(EbiOutputCA(TermYr - 1).NonGuaranteedSurrenderValue2)
                    .Rows(TermYr - 1)("Non_Guaranteed_Surrender10_1") = Math.Round(EbiOutputCA(TermYr - 1).NonGuaranteedSurrenderValue1)
                    .Rows(TermYr - 1)("TotalGCB_1") = Math.Round(total2GCB)
                    .Rows(TermYr - 1)("Est_acc_rev6_1") = Math.Round(maxEstimatedAccumulatedBonus6)
                    .Rows(TermYr - 1)("Est_acc_rev10_1") = Math.Round(maxEstimatedAccumulatedBonus10)
                    .Rows(TermYr - 1)("Terminal_bonus6_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2)
                    .Rows(TermYr - 1)("Terminal_bonus10_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1)
                    .Rows(TermYr - 1)("ModalPremium_1") = Math.Round(modalPremiumCA)
                    .Rows(TermYr - 1)("ServiceTax_1") = Math.Round(EbiOutput.ServiceTax)
                    .Rows(TermYr - 1)("ServiceTax2_1") = Math.Round(EbiOutput.ServiceTax_US)
                    .Rows(TermYr - 1)("EduCess_1") = 0
                    .Rows(TermYr - 1)("EduCess2_1") = 0
                    .Rows(TermYr - 1)("PremiumInstallment_1") = Math.Round(EbiOutput.TotalFirstPremium)
                    .Rows(TermYr - 1)("PremiumInstallment2_1") = Math.Round(EbiOutput.TotalPremium)
                    .Rows(TermYr - 1)("EstimatedTotalMaturityBenefit10_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + maxEstimatedAccumulatedBonus10 + guaranteedCashBenefit)
                    .Rows(TermYr - 1)("EstimatedTotalMaturityBenefit6_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + maxEstimatedAccumulatedBonus6 + guaranteedCashBenefit)
                End With
            Next
        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Copies the customer and premium fields into a TradInputParameter with a fixed SA multiple of
    ''' 10 and frequency 1, then runs the savings calculation for scenarios 8 and 4 into EbiOutput_8
    ''' and EbiOutput_4, which EBI_Generate reads at index 19. Any exception here is caught and
    ''' discarded, so those arrays keep whatever they held at that point.
    ''' </summary>
    Private Sub generateEBI_SavingsSuraksha(ByVal modalPremiumER As Double, ByVal EbiInput As EBIInputParameters)
        Try
            Dim tdInput As TradInputParameter = New TradInputParameter()
            tdInput.Age = EbiInput.Age
            tdInput.SumAssured = EbiInput.SumAssured
            tdInput.Term = EbiInput.Term
            tdInput.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            tdInput.ModalPremium = EbiInput.ModalPremium
            tdInput.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            tdInput.salesChannel = EbiInput.SalesChannel
            tdInput.FirstName = EbiInput.FirstName
            tdInput.LastName = EbiInput.LastName
            tdInput.Gender = EbiInput.Gender
            tdInput.AnnualPremium = EbiInput.AnnualPremium
            tdInput.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable

            tdInput.saMultiple = 10
            tdInput.premiumFrequency = 1

            ' These sizes hold only until the macro results below replace both arrays.
            ReDim EbiOutput_8(tdInput.Term - 1)             'EbiOutput  To store Details output values
            ReDim EbiOutput_4(tdInput.Term - 1)             'EbiOutput  To store Details output values
            Dim mac As macro = New macro()
            EbiOutput_8 = mac.getMacroCalculation_SS(8, tdInput)
            EbiOutput_4 = mac.getMacroCalculation_SS(4, tdInput)
        Catch exp As Exception
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills (those of the traditional plans).
    ''' </summary>
    Function create_dataSet() As DataSet
        ' Because EBI_Generate calls Clone on the result, only its table structure is carried into
        ' the illustration, not any rows.
        Return SaveProductRows.TradEbiTables()
    End Function
End Class
