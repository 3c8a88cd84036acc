' Builds a one-year-per-row benefit illustration for a child savings plan and opens it as a PDF.
' EBI_Generate reads the proposal screen into a TradInputParameter and sets the shared premium
' frequency, modal loading, gender-adjusted age and GMB factor. It then fills a single EBIResponse
' row and calls generateEBI_CashAdvantage, which reads that shared state, projects every policy
' year and writes one BenefitDetails row per year. Both methods write into the same class-level
' DataSet, so the year table must start empty. Afterwards the DataSet is handed to CreatePDF and
' the resulting file is launched.
Imports System.Data.SqlClient
Imports BenefitIllustrationDLL

Imports itextsharp.text.pdf
Imports itextsharp.text
Imports LARULES
Imports IxteZo.Teplus.SharedFunctions

Partial Public Class YoungGenius
    Inherits Product

    ''' <summary>
    ''' Generates EBI for CashAdvantage
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub EBI_Generate()

        Dim PPT As Double
        Dim EBIRules As New TradInputParameter
        Dim dr As DataRow
        Dim myEBIParam As EBIParameters
        Dim pdfFilePath As String

        ' Clone copies only the schema of create_dataSet, so each run starts with empty
        ' EBIResponse and BenefitDetails tables; the row-by-index writes in both methods depend on
        ' this.
        ds = New DataSet
        ds = create_dataSet().Clone()

        ''Populate EBIInput Object with values from IllustrationRules for EBI Generation

        With EBIRules
            .SAOption = Convert.ToDouble(cmbSAMult.Text)
            .Term = Convert.ToInt64(txtTerm.Text)
            .Age = Me.Age
            .PremiumPaymentTerm = Convert.ToInt64(txtPPTerm.Text)
            ' Upper-cased here and matched against upper-case labels below, so the combo text
            ' "Yearly" arrives as "YEARLY".
            .PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
            .ModalPremium = Double.Parse(txtPODModalPremium.Text)
            ' The premium times the multiple, as the sum assured box shows it once the premium has
            ' changed (the default premium is set while loading, before that box is filled).
            .DeathBenefit = .ModalPremium * .SAOption
            .FirstName = Me.FirstName
            .LastName = Me.LastName
            .Gender = Me.Gender
        End With

        Dim sPremFrequency As String
        sPremFrequency = EBIRules.PremiumPaymentFrequencyDesc.ToUpper

        ' Sets two shared fields read later: intPremiumFrequency (premiums per year) annualises
        ' the modal premium, and dblMode is a loading stripped back out of the maturity amount.
        ' Any unrecognised label falls back to yearly with no loading.
        Select Case sPremFrequency
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0       ''Modal Factor to premium
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            ' Both monthly groups give the same frequency and loading; the split only lists the
            ' payment channels accepted.
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0       ''Modal Factor to premium
        End Select

        ''For Cash Advantage
        If cmbPODPaymentMode.Text = "Yearly" Then ''Annual
            ' Unlike the Select above, this compares the raw, case-sensitive combo text; anything
            ' other than exactly "Yearly" or "Half-Yearly" counts as monthly.
            iPremFrequency_Cash = 1 'AnnualPremium
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_Cash = 2 'SemiPremium
        Else
            iPremFrequency_Cash = 12 ' MonthlyPremium
        End If

        ' Maps the premium term to a column index in the GMB table: 5 years gives column 1, 7
        ' gives 2, and any other term gives 3.
        Select Case EBIRules.PremiumPaymentTerm
            Case "5"
                PPT = 1
            Case "7"
                PPT = 2
            Case Else
                PPT = 3
        End Select

        myEBIParam = New EBIParameters

        ' The age used for table lookups is two years lower for anyone not recorded as "Male";
        ' e.g. a female aged 32 looks up row 30.
        If Gender = "Male" Then
            iAge = CType(Age, Integer)
        Else
            iAge = CType(Age - 2, Integer)
        End If

        ''''' 6 % GMB 
        If EBIRules.SAOption = 7.0 Then
            ' Rows of the 7x table start at age 45, and younger ages are clamped to row 0; e.g.
            ' iAge 50 reads row 5 and iAge 38 reads row 0.
            gmb = myEBIParam.getValueForDArray("CADV_GMB6", CShort(Math.Max(45, iAge) - 45), CShort(PPT))
        Else
            ' The 10x table is indexed directly by age with a minimum row per term: 3 for a 5-year
            ' term, 1 for 7, 0 otherwise. IIf evaluates every branch, but each branch here is only
            ' a Math.Max.
            gmb = myEBIParam.getValueForDArray("CADV_GMB10", CShort(IIf(txtPPTerm.Text = "5", Math.Max(iAge, 3), _
                 IIf(txtPPTerm.Text = "7", Math.Max(iAge, 1), Math.Max(iAge, 0)))), CShort(PPT))

        End If

        ' Exactly one response row is added, so the Rows(0) writes below address it.
        dr = ds.Tables("EBIResponse").NewRow()
        ds.Tables("EBIResponse").Rows.Add(dr)
        childAge = Convert.ToDouble(txtPODChildAge.Text)

        With ds.Tables("EBIResponse")

            .Rows(0).Item("FirstName") = EBIRules.FirstName
            .Rows(0).Item("LastName") = EBIRules.LastName
            .Rows(0).Item("ChildFirstName") = txtChildName.Text
            ' The child's surname is taken from the proposer's surname; only the child's first
            ' name comes from its own box.
            .Rows(0).Item("ChildLastName") = EBIRules.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = EBIRules.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            .Rows(0).Item("PPT") = EBIRules.PremiumPaymentTerm
            .Rows(0).Item("PolicyTerm") = EBIRules.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            ' The success code and message are written unconditionally; an exception in the
            ' calculation escapes before the PDF step instead of changing these fields.
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"

        End With

        ' Reads the shared fields set above (intPremiumFrequency, dblMode, gmb, iAge) and appends
        ' the year-by-year rows to the same DataSet.
        generateEBI_CashAdvantage(EBIRules)

        ' Marks all added rows as unchanged before the DataSet is handed to CreatePDF.
        ds.AcceptChanges()

        Me.Cursor = Cursors.WaitCursor

        pdfFilePath = CreatePDF(ds)
        ' Process.Start with a file path opens it in whatever application the shell associates
        ' with PDF files.
        Process.Start(pdfFilePath)

        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Generates Benefit Details of EBI for CashAdvantage 
    ''' </summary>
    ''' <param name="EbiInput"></param>
    ''' <remarks></remarks>
    Public Sub generateEBI_CashAdvantage(ByVal EbiInput As TradInputParameter)
        'Output Structures
        Dim BenefitDetails As TraditionalOutputParameters()
        Dim EbiOutput As TraditionalOutputParameters

        Dim index As Integer
        Dim cvf_value As Double
        Dim CADV_NGSV10_10 As Double
        Dim CADV_NGSV10_6 As Double
        Dim CADV_NGSV7_10 As Double
        Dim CADV_NGSV7_6 As Double

        'EBIParameters used for getting values from EBI Model
        Dim ObjEBIpara As EBIParameters
        Dim Annualpremium_6 As Double
        Dim totAnnPrem As Double
        Dim totGCB As Double
        Dim precent As Double
        Dim reversary_bonus_10 As Double
        Dim reversary_bonus_6 As Double
        Dim rateTermBonus As Double

        Dim dbTermBonus As Double

        Dim r_10_temp As Double
        Dim r_6_temp As Double

        Dim countInterestSelect As Short
        Dim annuityPayingCode As Double
        Dim intSurrenderTableRow As Integer

        Try

            ' One slot per policy year; slot index - 1 holds year index throughout both loops.
            ReDim BenefitDetails((EbiInput.Term - 1))

            EbiOutput = New TraditionalOutputParameters()

            totAnnPrem = 0
            totGCB = 0

            'For Cash advantage
            Dim i_grt1 As Double
            Dim i_grt2 As Double

            ' Growth rates for the two bonus scenarios. Scenario 1 compounds at 3.4% a year;
            ' scenario 2 uses zero, so its accumulated bonus stays 0 in every year.
            i_grt1 = 0.034
            i_grt2 = 0
            reversary_bonus_10 = 0
            reversary_bonus_6 = 0

            ObjEBIpara = New EBIParameters()

            '''Calculate the annual premium on the annualized basis
            EbiOutput.AnnualPremium = (Math.Round(EbiInput.ModalPremium) * intPremiumFrequency)

            ' Overwrites the death benefit set from the modal premium in EBI_Generate with an
            ' annualised figure; e.g. a 5,000 monthly premium gives 60,000 a year, and with a 10x
            ' multiple a 600,000 death benefit.
            EbiInput.DeathBenefit = EbiOutput.AnnualPremium * EbiInput.SAOption

            'if age is below 45 then countInterestSelect will be 1 or else it will be 2
            If EbiInput.Age < 45 Then

                ' Picks the guaranteed surrender factor set used in the loop; the test uses the
                ' unadjusted entry age, not the gender-adjusted iAge.
                countInterestSelect = 1

            Else

                countInterestSelect = 2
            End If

            'calculate service tax for initial premium
            If NoServiceTax = True Then
                ' With the exemption flag both the tax and the premium totals are zeroed rather
                ' than the totals equalling the bare premium.
                EbiOutput.ServiceTax = 0
                EbiOutput.TotalFirstPremium = 0
            Else
                ' First-year tax is 3.09% of the modal premium and renewals use 1.545%; e.g. a
                ' 10,000 premium gives 309 (total 10,309) and then 154.5 (total 10,154.5).
                EbiOutput.ServiceTax = (0.0309 * (EbiInput.ModalPremium))
                EbiOutput.TotalFirstPremium = (EbiOutput.ServiceTax + EbiInput.ModalPremium)
            End If

            'getting service tax for renewal premiums
            If NoServiceTax = True Then
                EbiOutput.ServiceTax_US = 0
                EbiOutput.TotalPremium = 0
            Else
                EbiOutput.ServiceTax_US = (0.01545 * (EbiInput.ModalPremium))
                EbiOutput.TotalPremium = (EbiOutput.ServiceTax_US + EbiInput.ModalPremium)
            End If

            For index = 1 To EbiInput.Term
                BenefitDetails(index - 1) = New TraditionalOutputParameters()
                BenefitDetails(index - 1).Year = CType(index, Int16)
                BenefitDetails(index - 1).Age = CType(EbiInput.Age + index - 1, Int16)

                ' Premiums are payable only in years 1 through the premium term; totAnnPrem is the
                ' running total paid so far.
                If index <= EbiInput.PremiumPaymentTerm Then
                    BenefitDetails(index - 1).AnnualPremium = EbiOutput.AnnualPremium

                Else
                    BenefitDetails(index - 1).AnnualPremium = 0

                End If
                totAnnPrem = totAnnPrem + BenefitDetails(index - 1).AnnualPremium
                precent = gmb
                ' Loop-invariant: the table factor is scaled per 100,000 of annual premium and the
                ' modal loading is divided out; e.g. a monthly case divides by 1.045.
                Annualpremium_6 = (EbiOutput.AnnualPremium * precent) / (1 + dblMode) / 100000
                If cmbCashBenefitMode.Text = "Monthly" Then
                    ' The cash benefit rate depends on how the benefit is paid out: 12% of the
                    ' maturity base when paid monthly, otherwise 11.5%.
                    rateTermBonus = 0.12
                Else
                    rateTermBonus = 0.115
                End If
                dbTermBonus = Annualpremium_6 * rateTermBonus

                If index > EbiInput.PremiumPaymentTerm Then
                    ' The cash benefit is paid only in years after the premium term ends; totGCB
                    ' accumulates those payments for the surrender formula.
                    BenefitDetails(index - 1).AnnualPremium_US = dbTermBonus
                Else
                    BenefitDetails(index - 1).AnnualPremium_US = 0
                End If
                totGCB = totGCB + BenefitDetails(index - 1).AnnualPremium_US

                If index = EbiInput.Term Then

                    ' The maturity base appears as a guaranteed addition only in the final policy
                    ' year.
                    BenefitDetails(index - 1).GuaranteeAddition = Annualpremium_6
                Else
                    BenefitDetails(index - 1).GuaranteeAddition = 0
                End If

                'New Guaranteed Surrender Value based on Cash Advantage's
                If index < 2 Then
                    ' No guaranteed surrender value in year 1, nor in year 2 when premiums run for
                    ' 10 years.
                    BenefitDetails(index - 1).GuaranteedSurrenderValue1 = 0
                ElseIf index < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    BenefitDetails(index - 1).GuaranteedSurrenderValue1 = 0
                Else
                    If countInterestSelect = 1 Then
                        If index = 1 Then
                            annuityPayingCode = 0
                        ElseIf index <= 3 Then
                            ' Factor bands by policy year: years 2-3, 4-5, 6-7 and 8 onwards,
                            ' slightly higher for entry ages under 45.
                            annuityPayingCode = 0.45
                        ElseIf index <= 5 Then
                            annuityPayingCode = 0.55
                        ElseIf index <= 7 Then
                            annuityPayingCode = 0.65
                        Else
                            annuityPayingCode = 0.75
                        End If
                    Else
                        If index = 1 Then
                            annuityPayingCode = 0
                        ElseIf index <= 3 Then
                            annuityPayingCode = 0.4
                        ElseIf index <= 5 Then
                            annuityPayingCode = 0.5
                        ElseIf index <= 7 Then
                            annuityPayingCode = 0.6
                        Else
                            annuityPayingCode = 0.65
                        End If
                    End If

                    ' Factor applied to premiums paid so far, less cash benefits already paid;
                    ' e.g. entry age 30, 60,000 a year for 5 years, year 4: 0.55 x 240,000 - 0 =
                    ' 132,000.
                    BenefitDetails(index - 1).GuaranteedSurrenderValue1 = annuityPayingCode * totAnnPrem - totGCB
                End If

                If index = 1 Then
                    ' Year 1 earns the rate on the maturity base alone; later years compound on
                    ' base plus prior accrual. With a base of 100,000, year 1 gives 3,400 and year
                    ' 2 gives 3,400 + 0.034 x 103,400 = 6,915.6.
                    BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1 = Annualpremium_6 * i_grt1
                    BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2 = Annualpremium_6 * i_grt2
                Else
                    BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1 = (i_grt1 * (Annualpremium_6 + BenefitDetails(index - 2).EstimatedAccumulatedBonusScene1)) + BenefitDetails(index - 2).EstimatedAccumulatedBonusScene1
                    BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2 = (i_grt2 * (Annualpremium_6 + BenefitDetails(index - 2).EstimatedAccumulatedBonusScene2)) + BenefitDetails(index - 2).EstimatedAccumulatedBonusScene2

                End If
                ' With non-negative rates the accruals never fall, so these maxima end up equal to
                ' the final year's values.
                reversary_bonus_10 = Math.Max(reversary_bonus_10, BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1)
                reversary_bonus_6 = Math.Max(reversary_bonus_6, BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2)

                If index = EbiInput.Term Then
                    ' Terminal bonuses are computed only for the last policy year; argument 8
                    ' feeds scenario 1 and argument 4 feeds scenario 2.
                    r_6_temp = Projection_ASENDIF(EbiInput, 4)
                    r_10_temp = Projection_ASENDIF(EbiInput, 8)
                    BenefitDetails(index - 1).EstimatedTerminalBonus1 = r_10_temp
                    BenefitDetails(index - 1).EstimatedTerminalBonus2 = r_6_temp
                Else
                    BenefitDetails(index - 1).EstimatedTerminalBonus1 = 0
                    BenefitDetails(index - 1).EstimatedTerminalBonus2 = 0
                End If

                ' Death cover is the larger of 105% of premiums paid and the sum assured, plus
                ' that year's accrued bonus; e.g. 300,000 paid gives 315,000, so a 600,000 sum
                ' assured wins.
                BenefitDetails(index - 1).DeathBenefit10 = Math.Max(1.05 * totAnnPrem, EbiInput.DeathBenefit) + BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1
                BenefitDetails(index - 1).DeathBenefit6 = Math.Max(1.05 * totAnnPrem, EbiInput.DeathBenefit) + BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2
                'end of cash advantage

                'Age at the start of the policy term
                If Gender = "Male" Then
                    ' Recomputed every year from the entry age, so the table rows stay fixed
                    ' across the loop. For the 10x option the per-term minimum age applies; for
                    ' the 7x option the age is raised to at least 45.
                    iAge = CType(Age, Integer)
                Else
                    iAge = CType(Age - 2, Integer)
                End If
                iAge = IIf(EbiInput.SAOption = 10, _
                                 IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), _
                                    IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), _
                                 Math.Max(iAge, 45))

                'Non-Guaranteed Surrender Value Calculations
                If EbiInput.PremiumPaymentTerm = 5 Then
                    ' Rows are grouped by premium term in one cvfFactor table: age - 3 for 5
                    ' years, 51 + age for 7, 106 + age for 10. The column is the years remaining,
                    ' Term - index.
                    cvf_value = ObjEBIpara.getValueForDArray("cvfFactor", CType((iAge - 3), System.Int16), _
                                           CType(EbiInput.Term - index, System.Int16))
                    ' For the 7x option the surrender-table rows start at age 45 with blocks
                    ' offset by 0, 16 and 32 for terms 5, 7 and 10; e.g. iAge 50 with a 7-year
                    ' term reads row 21. For any other term both values keep their earlier
                    ' contents, starting at zero.
                    intSurrenderTableRow = CType(IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45), Integer)
                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    cvf_value = ObjEBIpara.getValueForDArray("cvfFactor", CType(52 + iAge - 1, System.Int16), _
                                           CType(EbiInput.Term - index, System.Int16))
                    intSurrenderTableRow = CType(IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16), Integer)
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    cvf_value = ObjEBIpara.getValueForDArray("cvfFactor", CType(iAge + 106, System.Int16), _
                                          CType(EbiInput.Term - index, System.Int16))
                    intSurrenderTableRow = CType(IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32), Integer)

                End If

                ' All four tables are read every year, with the policy year as the column,
                ' although only one table per scenario is used below.
                CADV_NGSV10_10 = ObjEBIpara.getValueForDArray("CADV_NGSV10_10", intSurrenderTableRow, CType(index - 1, System.Int16))
                CADV_NGSV10_6 = ObjEBIpara.getValueForDArray("CADV_NGSV10_6", intSurrenderTableRow, CType(index - 1, System.Int16))
                CADV_NGSV7_10 = ObjEBIpara.getValueForDArray("CADV_NGSV7_10", intSurrenderTableRow, CType(index - 1, System.Int16))
                CADV_NGSV7_6 = ObjEBIpara.getValueForDArray("CADV_NGSV7_6", intSurrenderTableRow, CType(index - 1, System.Int16))

                ' Zero in the same early years as the guaranteed value. Through year 5 it is the
                ' guaranteed value plus the cvf factor times scenario 1's accrued bonus; later it
                ' is the 10x or 7x table value per 1,000 of annual premium.
                BenefitDetails(index - 1).NonGuaranteedSurrenderValue1 = IIf(index < 2 Or (EbiInput.PremiumPaymentTerm = 10 And index < 3), 0, IIf(index <= 5, BenefitDetails(index - 1).GuaranteedSurrenderValue1 + (cvf_value * BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1), _
                  (IIf(EbiInput.SAOption = 10, CADV_NGSV10_10, CADV_NGSV7_10) * EbiOutput.AnnualPremium) / 1000))

                ' Same rule as above for scenario 2, using its accrual and the "_6" tables.
                BenefitDetails(index - 1).NonGuaranteedSurrenderValue2 = IIf(index < 2 Or (EbiInput.PremiumPaymentTerm = 10 And index < 3), 0, IIf(index <= 5, BenefitDetails(index - 1).GuaranteedSurrenderValue1 + (cvf_value * BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2), _
                                   (IIf(EbiInput.SAOption = 10, CADV_NGSV10_6, CADV_NGSV7_6) * EbiOutput.AnnualPremium) / 1000))

            Next

            For index = 1 To EbiInput.Term

                Dim dr As DataRow
                With ds.Tables("BenefitDetails")
                    ' A new row is added and then addressed as Rows(index - 1), which matches only
                    ' because the table starts empty.
                    dr = ds.Tables("BenefitDetails").NewRow()
                    ds.Tables("BenefitDetails").Rows.Add(dr)
                    .Rows(index - 1).Item("PolicyYear") = BenefitDetails(index - 1).Year
                    .Rows(index - 1).Item("Age") = BenefitDetails(index - 1).Age
                    .Rows(index - 1).Item("AnnualPremium") = System.Math.Round(BenefitDetails(index - 1).AnnualPremium)
                    ' These columns repeat the same figure in every year: the sum assured, and the
                    ' cash benefit and maturity base from the final iteration, which do not vary
                    ' by year.
                    .Rows(index - 1).Item("SumAssured") = System.Math.Round(EbiInput.DeathBenefit)
                    .Rows(index - 1).Item("AnnualisedGuaranteedCashBenefit") = System.Math.Round(dbTermBonus) ' For Cash advantage
                    .Rows(index - 1).Item("MonthlyGuaranteedCashBenefit") = System.Math.Round(dbTermBonus / 12)
                    .Rows(index - 1).Item("GuaranteedMaturityBenefit") = System.Math.Round(Annualpremium_6)        ' For Cash advantage
                    .Rows(index - 1).Item("GuaranteedSurrenderValue") = System.Math.Round(BenefitDetails(index - 1).GuaranteedSurrenderValue1)
                    ' The "6" columns take scenario 2 values and the "10" columns scenario 1
                    ' values. Math.Round uses banker's rounding, so exact halves go to the even
                    ' integer.
                    .Rows(index - 1).Item("Est_acc_reversionary6") = System.Math.Round(BenefitDetails(index - 1).EstimatedAccumulatedBonusScene2)
                    .Rows(index - 1).Item("Est_acc_reversionary10") = System.Math.Round(BenefitDetails(index - 1).EstimatedAccumulatedBonusScene1)
                    .Rows(index - 1).Item("Est_terminal6") = System.Math.Round(BenefitDetails(index - 1).EstimatedTerminalBonus2)
                    .Rows(index - 1).Item("Est_terminal10") = System.Math.Round(BenefitDetails(index - 1).EstimatedTerminalBonus1)
                    .Rows(index - 1).Item("Est_death_benefit6") = System.Math.Round(BenefitDetails(index - 1).DeathBenefit6)
                    .Rows(index - 1).Item("Est_death_benefit10") = System.Math.Round(BenefitDetails(index - 1).DeathBenefit10)
                    .Rows(index - 1).Item("Non_Guaranteed_Surrender6") = System.Math.Round(BenefitDetails(index - 1).NonGuaranteedSurrenderValue2)
                    .Rows(index - 1).Item("Non_Guaranteed_Surrender10") = System.Math.Round(BenefitDetails(index - 1).NonGuaranteedSurrenderValue1)

                    'end of cash advantage
                    .Rows(index - 1).Item("TotalGCB") = System.Math.Round(totGCB)
                    ' Summary totals and the final-year terminal bonuses are copied into every row
                    ' rather than only the last.
                    .Rows(index - 1).Item("Est_acc_rev6") = System.Math.Round(reversary_bonus_6)
                    .Rows(index - 1).Item("Est_acc_rev10") = System.Math.Round(reversary_bonus_10)
                    .Rows(index - 1).Item("Terminal_bonus6") = System.Math.Round(BenefitDetails(EbiInput.Term - 1).EstimatedTerminalBonus2)
                    .Rows(index - 1).Item("Terminal_bonus10") = System.Math.Round(BenefitDetails(EbiInput.Term - 1).EstimatedTerminalBonus1)
                End With

            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
