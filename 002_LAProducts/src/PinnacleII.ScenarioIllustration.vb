' Projects a unit-linked policy month by month under two growth scenarios, rolls the months up
' into yearly figures, works out a yield for each scenario and writes two rows per policy year to
' the PINAII table. Each month takes that month's premium and deducts the allocation, admin and
' mortality charges. It then grows the fund and takes off the management and guarantee charges,
' adds a loyalty amount in every fifth year, and derives surrender and death values. Each month
' reads the results already stored for the month before it, so months must be computed in strict
' order. A parallel yield fund, which carries no mortality or guarantee charge, is compared
' against the monthly premiums in an IRR. Rows are inserted only after the whole projection and
' the yield calculation finish without an exception.
Imports Microsoft.VisualBasic.Financial
Imports System
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class PinnacleII
    Inherits Product

    ''' <summary>
    ''' Reads EbiInput, the form's text boxes and sales channel combo, and the class members
    ''' dSumAssured, sarrdbsql and objDB. It returns nothing; its only output is the rows it inserts
    ''' into the database.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_PINAII()

        ' One record per policy year, at index T-1 for year T. These yearly records, not the
        ' monthly ones, are rounded and written to the database at the end.
        Dim ObjEBIYearlyOutPut(EbiInput.Term - 1) As EBIOutputParameters
        ' Monthly records indexed (year - 1, month). The month runs from 1 to 12, so column 0 of
        ' each year is never filled. Later months read earlier cells: January of year 3 reads cell
        ' (1, 12), which is December of year 2.
        Dim ObjEBIOutPut(EbiInput.Term - 1, 12) As EBIOutputParameters

        ' Cash flows for the IRR. Slots 0 to Term*12-1 hold each month's premium as a negative
        ' amount, and the extra slot Term*12 receives the year-end yield fund value. For example,
        ' a Term of 10 gives 121 slots.
        Dim dArrPayments(EbiInput.Term * 12) As Double

        ' Converted implicitly from the text box, so non-numeric text throws before any
        ' calculation starts. This amount is added to the fund value in the death benefit for
        ' years 1 to 10.
        Dim dPODSumAssured As Double = txtPODSumAssured.Text

        Dim CostofFMC_nonindexed_perc As Double

        '*************************************************


        CostofFMC_nonindexed_perc = 0.0135
        ' Annual guarantee rate, charged on its own next to the 0.0135 management rate above. Each
        ' rate gets its own monthly factor below.
        Dim CostOfInvestmentGuarantee As Double = 0.001
        Dim FMC As Double = CostofFMC_nonindexed_perc + CostOfInvestmentGuarantee
        Dim PolicyAdminCharge_rate As Object = 0.001

        ' Turns an annual rate that is deducted daily into a monthly fraction: 1 - (1 -
        ' rate/365)^(365/12). For 0.0135 this comes to about 0.0011244, slightly below 0.0135/12 =
        ' 0.001125, because the daily deductions compound.
        Dim MC_InvestmentFund_monthly2 As Object = 1.0 - (1.0 - CostofFMC_nonindexed_perc / 365.0) ^ 30.416666666666668
        ' The same conversion applied to the guarantee rate, which gives about 0.0000833 a month.
        ' Only the guarantee charge uses this factor.
        Dim MC_InvestmentFund_monthly1 As Object = 1.0 - (1.0 - CostOfInvestmentGuarantee / 365.0) ^ 30.416666666666668
        Dim MC_InvestmentFund_monthly As Object = 1.0 - (1.0 - FMC / 365.0) ^ 30.416666666666668


        Dim Scene1Prev_Fund_Value As Double = 0
        Dim Scene2Prev_Fund_Value As Double = 0

        ' Declared outside the loop because its value after the loop, Term + 1, is used to locate
        ' the final year for the yield step.
        Dim T As Integer
        ' Supplies the premium, allocation, mortality, tax and commission calculations and the
        ' table lookups used for every month.
        Dim EBIParameters As New EBIParameters
        Dim sChildDob As String

        '' PINII
        EbiInput.ULIPTaxPercent = 1.103
        'End PINII



        'PINII
        Dim AllocationCharge As Double = 0.0
        Dim PolicyAdminCharge As Double = 0.0
        Dim AmountAvailableforInvestment As Double = 0.0
        Dim AnnualPremium As Double
        'End PINII

        Dim finalYieldScene1 As Double = 0
        ' Final-year yields. Each one is copied into every inserted row of its scenario.
        Dim finalYieldScene2 As Double = 0
        Dim premiuminflation As Double
        Dim PIN1premium As Double
        Dim PIN2premium As Double


        'increment
        premiuminflation = 1.004867550565343
        ' Monthly growth multipliers applied to the fund. premiuminflation drives scene 1 and
        ' PIN1premium drives scene 2 in every month, for both the real fund and the yield fund.
        PIN1premium = 1.0079741404289038
        ' Gross-up factor. It multiplies the management and guarantee charges each month and is
        ' divided out again in the service tax and yearly steps. It equals the ULIPTaxPercent
        ' value assigned above. For example, a gross charge of 110.3 splits into 100 net and 10.3
        ' tax.
        PIN2premium = 1.103

        'END PINII

        Try
            ' Kept outside the loops because its value after the month loop ends, 13, is needed by
            ' the yield step.
            Dim i As Integer
            ' Years must run in ascending order because each January reads the previous year's
            ' December cell.
            For T = 1 To EbiInput.Term Step 1

                ObjEBIYearlyOutPut(T - 1) = New EBIOutputParameters
                ObjEBIYearlyOutPut(T - 1).Year = T
                ' Attained age in year T. An entry age of 30 gives 30 in year 1 and 34 in year 5.
                ' Both the mortality lookup and the death-benefit rule use this age.
                ObjEBIYearlyOutPut(T - 1).Age = T + EbiInput.Age - 1
                For i = 1 To 12 Step 1
                    ObjEBIOutPut(T - 1, i) = New EBIOutputParameters

                    '***************************************PINII*********************************
                    'Calculate the premiums
                    If T > EbiInput.PremiumPaymentTerm Then
                        ' No premium once the premium payment term has passed. On a 10-year
                        ' payment term, every month from year 11 onward carries zero.
                        ObjEBIOutPut(T - 1, i).AnnualPremium = 0
                    Else
                        ' GetAnnualPremium receives the frequency description in upper case
                        ' together with the year, month and modal premium. Its result is the
                        ' amount booked for this particular month.
                        ObjEBIOutPut(T - 1, i).AnnualPremium = EBIParameters.GetAnnualPremium _
                                                (EbiInput.PremiumPaymentFrequencyDesc.ToUpper, T, i, EbiInput.ModalPremium)
                    End If

                    'Get the Allocation Charges for PREMIUM
                    If T <= 5 Then
                        ' Allocation charges apply only in years 1 to 5. They are computed from
                        ' this month's premium and the year through the PIN2 allocation factor
                        ' table.
                        AllocationCharge = EBIParameters.GetPremiumAllocationChargesForPINAII _
                                                        (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_PremiumAllocationFactor")
                        ObjEBIOutPut(T - 1, i).PremiumAllocationCharge = AllocationCharge


                    Else
                        ' Years 6 onward look up no allocation charge, and the local
                        ' AllocationCharge is set to zero.
                        ObjEBIYearlyOutPut(T - 1).AnnualPremium = 0.0
                        ObjEBIYearlyOutPut(T - 1).PremiumAllocationCharge = 0.0
                        AllocationCharge = 0.0
                    End If


                    ' Get Available Amount for Investment
                    ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment = EBIParameters.GetAmountAvailableForInvestment _
                                                   (ObjEBIOutPut(T - 1, i).AnnualPremium, ObjEBIOutPut(T - 1, i).PremiumAllocationCharge)


                    AmountAvailableforInvestment = EBIParameters.GetAmountAvailableForInvestment _
                                                   (ObjEBIOutPut(T - 1, i).AnnualPremium, AllocationCharge)

                    'Get Mortality Charges
                    ObjEBIOutPut(T - 1, i).MortalityChargeScene1 = EBIParameters.GetMortalityCharges _
                                                                   (dSumAssured, ObjEBIYearlyOutPut(T - 1).Age, EbiInput.GenderID, "PIN2_MortalityChargesBase")


                    ' Both scenarios use the same sum assured, attained age, gender and PIN2 base
                    ' table, so their monthly mortality charges are equal. The two scenarios
                    ' differ only in their growth factors.
                    ObjEBIOutPut(T - 1, i).MortalityChargeScene2 = EBIParameters.GetMortalityCharges _
                                                                   (dSumAssured, ObjEBIYearlyOutPut(T - 1).Age, EbiInput.GenderID, "PIN2_MortalityChargesBase")


                    'Remove Service Tax from Mortality Charges
                    ObjEBIOutPut(T - 1, i).MortalityChargeScene1 = EBIParameters.GetTax(ObjEBIOutPut(T - 1, i).MortalityChargeScene1, EbiInput.ULIPTaxPercent)

                    ' GetTax is applied with ULIPTaxPercent. The fund uses the monthly figure
                    ' after GetTax, while the yearly total is divided by ULIPTaxPercent before it
                    ' is stored.
                    ObjEBIOutPut(T - 1, i).MortalityChargeScene2 = EBIParameters.GetTax(ObjEBIOutPut(T - 1, i).MortalityChargeScene2, EbiInput.ULIPTaxPercent)

                    'Get Policy Admin Charges
                    PolicyAdminCharge = EbiInput.PremiumAmount * EBIParameters.getValueLookUp("PIN2_PolicyAdminCharges", 1, T)

                    ' The admin charge is PremiumAmount times the year's rate from
                    ' PIN2_PolicyAdminCharges. The same amount is charged in every month of that
                    ' year, including years in which no premium is paid.
                    ObjEBIOutPut(T - 1, i).PolicyAdminCharge = PolicyAdminCharge

                    'Get Fund Management Charges. FMC is calculated on the Amount Available for Investment 
                    'which is premium and Fund Value for Investment which is the sum of balance amounts from each year
                    If T = 1 And i = 1 Then    'Scene1
                        ' First month of the policy, so there is no earlier fund. The charge base
                        ' is this month's investable amount less the admin and mortality charges.
                        ' That base is grown by one month, multiplied by the monthly management
                        ' factor and grossed up by PIN2premium.
                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                    ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                             ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * premiuminflation * MC_InvestmentFund_monthly2 * PIN2premium

                        ' Same formula for scene 2, using its growth factor PIN1premium.
                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                    ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                             ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * PIN1premium * MC_InvestmentFund_monthly2 * PIN2premium


                        'for yield

                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                              ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * premiuminflation * MC_InvestmentFund_monthly2

                        ' The yield fund leaves out mortality and gets no gross-up. For now this
                        ' field holds the yield fund's own management charge, which the fund-value
                        ' step below subtracts before it overwrites the field with the net value.
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                              ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * PIN1premium * MC_InvestmentFund_monthly2

                    ElseIf i = 1 Then   ' scene 1
                        ' First month of a later year. The base includes the previous year's
                        ' month-12 FundValueForFXorLC, which is that fund before any loyalty
                        ' addition.
                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                            ObjEBIOutPut(T - 2, 12).FundValueForFXorLCScene1 - _
                                                                             ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                       ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                       premiuminflation * MC_InvestmentFund_monthly2 * PIN2premium

                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueForFXorLCScene2 - _
                                                                            ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                       ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                       PIN1premium * MC_InvestmentFund_monthly2 * PIN2premium

                        'For yield
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueForYieldScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                     premiuminflation * MC_InvestmentFund_monthly2

                        ' The yield-side charge for January chains from last December's yield
                        ' fund, which already includes any loyalty addition made to it.
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueForYieldScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                     PIN1premium * MC_InvestmentFund_monthly2

                    Else
                        ' Months 2 to 12 chain from the previous month of the same year, so that
                        ' cell must already be complete.
                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                             ObjEBIOutPut(T - 1, i - 1).FundValueForFXorLCScene1 - _
                                                                             ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                       ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                       premiuminflation * MC_InvestmentFund_monthly2 * PIN2premium

                        ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                             ObjEBIOutPut(T - 1, i - 1).FundValueForFXorLCScene2 - _
                                                                             ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                       ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                       PIN1premium * MC_InvestmentFund_monthly2 * PIN2premium

                        'for yield
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                             ObjEBIOutPut(T - 1, i - 1).FundValueForYieldScene1 - _
                                                                             ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                     premiuminflation * MC_InvestmentFund_monthly2

                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                             ObjEBIOutPut(T - 1, i - 1).FundValueForYieldScene2 - _
                                                                             ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                     PIN1premium * MC_InvestmentFund_monthly2


                    End If


                    'Cost of Investment Gurantee is calculated on the same basis as FMC
                    If T = 1 And i = 1 Then    'Scene1
                        ' The guarantee charge uses the same base, growth and gross-up as the
                        ' management charge and differs only in its monthly factor: about
                        ' 0.0000833 instead of about 0.0011244. It is computed only for the real
                        ' fund, never for the yield fund.
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                     premiuminflation * MC_InvestmentFund_monthly1 * PIN2premium
                    ElseIf i = 1 Then   ' scene 1
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                                  ObjEBIOutPut(T - 2, 12).FundValueForFXorLCScene1 - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                     premiuminflation * MC_InvestmentFund_monthly1 * PIN2premium
                    Else
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                                  ObjEBIOutPut(T - 1, i - 1).FundValueForFXorLCScene1 - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                     premiuminflation * MC_InvestmentFund_monthly1 * PIN2premium
                    End If

                    ' The scene 2 guarantee charge sits in its own If block with the same three
                    ' cases: first policy month, first month of a later year, and later months.
                    If T = 1 And i = 1 Then
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                     PIN1premium * MC_InvestmentFund_monthly1 * PIN2premium
                    ElseIf i = 1 Then
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                                  ObjEBIOutPut(T - 2, 12).FundValueForFXorLCScene2 - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                     PIN1premium * MC_InvestmentFund_monthly1 * PIN2premium

                    Else
                        ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                                  ObjEBIOutPut(T - 1, i - 1).FundValueForFXorLCScene2 - _
                                                                                  ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                                  ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                     PIN1premium * MC_InvestmentFund_monthly1 * PIN2premium

                    End If

                    'Fund Value = (Amount Available for Investment + previous fund value - Policy Admin Charge - 
                    'Mortality Charges) * growth - FMC - COI
                    If T = 1 And i = 1 Then
                        ' Fund after charges: (investable amount - admin - mortality) grown by one
                        ' month, minus the grossed-up management and guarantee charges, both of
                        ' which must already be set. For example, a base of 1000 with growth 1.005
                        ' and charges of 1.5 and 0.12 gives 1005 - 1.5 - 0.12 = 1003.38.
                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1

                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2
                        'yield 
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene1

                        ' Yield fund: the grown base minus the charge stored in this same field
                        ' above. The right side reads the old value before the assignment replaces
                        ' it.
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene2
                    ElseIf i = 1 Then
                        ' January of a later year carries in the previous December's
                        ' FundValueScene1, which includes any loyalty addition made that December.
                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1

                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2
                        'yield
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueForYieldScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene1

                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 2, 12).FundValueForYieldScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene2
                    Else
                        ' Months 2 to 12 carry forward the previous month's FundValueScene of the
                        ' same year.
                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 1, i - 1).FundValueScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene1) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1

                        ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 1, i - 1).FundValueScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge - _
                                                                           ObjEBIOutPut(T - 1, i).MortalityChargeScene2) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2

                        'yield
                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 1, i - 1).FundValueForYieldScene1 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           premiuminflation - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene1

                        ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = (ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment + _
                                                                           ObjEBIOutPut(T - 1, i - 1).FundValueForYieldScene2 - _
                                                                           ObjEBIOutPut(T - 1, i).PolicyAdminCharge) * _
                                                                           PIN1premium - _
                                                                           ObjEBIOutPut(T - 1, i).FundValueForYieldScene2
                    End If


                    'Addition to Fund
                    ObjEBIOutPut(T - 1, i).AdditionToFundScene1 = 0
                    ' All four additions start at zero each month, so only loyalty months carry a
                    ' value.
                    ObjEBIOutPut(T - 1, i).AdditionToFundScene2 = 0
                    ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield1 = 0
                    ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield2 = 0
                    ' Loyalty additions fall only in month 12 of years 5, 10, 15 and so on. The
                    ' rate comes from PIN2_Loyalty for year T and is applied to each fund as it
                    ' stands before the addition.
                    If T Mod 5 = 0 And i Mod 12 = 0 Then
                        ObjEBIOutPut(T - 1, i).AdditionToFundScene1 = ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene1 * _
                                                                      EBIParameters.getValueLookUp("PIN2_Loyalty", 1, T)

                        ObjEBIOutPut(T - 1, i).AdditionToFundScene2 = ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene2 * _
                                                                     EBIParameters.getValueLookUp("PIN2_Loyalty", 1, T)

                        ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield1 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 * _
                                                                      EBIParameters.getValueLookUp("PIN2_Loyalty", 1, T)

                        ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield2 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 * _
                                                                       EBIParameters.getValueLookUp("PIN2_Loyalty", 1, T)

                    End If
                    ' FundValueScene is the figure carried into the next month and reported.
                    ' FundValueForFXorLC stays as the amount before the addition and feeds the
                    ' next month's charge bases.
                    ObjEBIOutPut(T - 1, i).FundValueScene1 = ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene1 + _
                                                             ObjEBIOutPut(T - 1, i).AdditionToFundScene1

                    ObjEBIOutPut(T - 1, i).FundValueScene2 = ObjEBIOutPut(T - 1, i).FundValueForFXorLCScene2 + _
                                                             ObjEBIOutPut(T - 1, i).AdditionToFundScene2


                    ' The yield funds receive their own loyalty addition, so the IRR reflects it.
                    ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene1 + _
                                                              ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield1

                    ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene2 + _
                                                             ObjEBIOutPut(T - 1, i).AdditionToFundSceneForYield2

                    'Service Tax on mortality charges,fund management charges and cost of investment

                    ObjEBIOutPut(T - 1, i).Servicetax1 = (ObjEBIOutPut(T - 1, i).MortalityChargeScene1 + _
                                                            ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 + _
                                                            ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1) - ((ObjEBIOutPut(T - 1, i).MortalityChargeScene1 + _
                                                            ObjEBIOutPut(T - 1, i).FundManagementChargeScene1 + _
                                                            ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1) / (PIN2premium))

                    ' Service tax is the part of the grossed-up charges above their net: total
                    ' minus total / PIN2premium. Charges summing to 110.3 give a tax of 10.3. The
                    ' mortality charge enters this sum alongside the management and guarantee
                    ' charges.
                    ObjEBIOutPut(T - 1, i).Servicetax2 = (ObjEBIOutPut(T - 1, i).MortalityChargeScene2 + _
                                                       ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 + _
                                                       ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2) - ((ObjEBIOutPut(T - 1, i).MortalityChargeScene2 + _
                                                       ObjEBIOutPut(T - 1, i).FundManagementChargeScene2 + _
                                                       ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2) / (PIN2premium))

                    'Get Surrender Value
                    If i Mod 12 = 0 Then
                        ' Month 12 uses the surrender factor of the following year, so the
                        ' year-end value stored for the year reflects that factor. For example,
                        ' year 3 month 12 reads row 4, while months 1 to 11 read row 3.
                        ObjEBIOutPut(T - 1, i).SurrenderValueScene1 = EBIParameters.getValueLookUp("PIN2_SurrenderValue", 1, T + 1) * _
                                                                      ObjEBIOutPut(T - 1, i).FundValueScene1
                        ObjEBIOutPut(T - 1, i).SurrenderValueScene2 = EBIParameters.getValueLookUp("PIN2_SurrenderValue", 1, T + 1) * _
                                                                      ObjEBIOutPut(T - 1, i).FundValueScene2
                    Else
                        ObjEBIOutPut(T - 1, i).SurrenderValueScene1 = EBIParameters.getValueLookUp("PIN2_SurrenderValue", 1, T) * _
                                                                      ObjEBIOutPut(T - 1, i).FundValueScene1
                        ObjEBIOutPut(T - 1, i).SurrenderValueScene2 = EBIParameters.getValueLookUp("PIN2_SurrenderValue", 1, T) * _
                                                                      ObjEBIOutPut(T - 1, i).FundValueScene2
                    End If

                    'Get Death Benefit
                    If ObjEBIYearlyOutPut(T - 1).Age < 7 Then
                        ' Below attained age 7 the death benefit is the fund value alone. This
                        ' test is checked before the year test.
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene1 = ObjEBIOutPut(T - 1, i).FundValueScene1
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene2 = ObjEBIOutPut(T - 1, i).FundValueScene2

                    ElseIf ObjEBIYearlyOutPut(T - 1).Year > 10 Then
                        ' From year 11 onward, at age 7 or over, the death benefit is zero.
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene1 = 0.0
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene2 = 0.0


                    Else
                        ' In years 1 to 10 at age 7 or over, the death benefit is the fund value
                        ' plus the sum assured read from the text box.
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene1 = ObjEBIOutPut(T - 1, i).FundValueScene1 + dPODSumAssured
                        ObjEBIOutPut(T - 1, i).DeathBenefitScene2 = ObjEBIOutPut(T - 1, i).FundValueScene2 + dPODSumAssured

                    End If

                    ' Agent Commission Rates.
                    If cmbSalesChannel.Text.ToUpper() = "PROPRIETARY" Then
                        ' Commission depends on the sales channel text, compared in upper case,
                        ' and the proprietary channel pays none. A channel that matches no branch
                        ' leaves the commission fields as they were when the record was created.
                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene1 = 0.0
                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene2 = 0.0
                    ElseIf cmbSalesChannel.Text.ToUpper() = "AGENCY" Then
                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene1 = EBIParameters.GetAgentCommisionRates _
                                                                        (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission")


                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene2 = EBIParameters.GetAgentCommisionRates _
                                                                      (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission")

                    ElseIf cmbSalesChannel.Text.ToUpper() = "CA BROKER & OTHERS" Then
                        ' The broker channel uses its own commission table.
                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene1 = EBIParameters.GetAgentCommisionRates _
                                                                         (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission_CABR")

                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene2 = EBIParameters.GetAgentCommisionRates _
                                                                         (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission_CABR")

                    ElseIf cmbSalesChannel.Text.ToUpper() = "BLUECHIP" Or
                        cmbSalesChannel.Text.ToUpper() = "ICICI BANK" Or
                        cmbSalesChannel.Text.ToUpper() = "ICICI SECURITIES" Then
                        ' The last three channel names share one commission table.
                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene1 = EBIParameters.GetAgentCommisionRates _
                                                                        (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission_ICICI")

                        ObjEBIOutPut(T - 1, i).AgentCommisiondScene2 = EBIParameters.GetAgentCommisionRates _
                                                                         (ObjEBIOutPut(T - 1, i).AnnualPremium, T, "PIN2_Commission_ICICI")
                    End If
                    ' Yearly roll-up. Flows such as premiums and charges are summed with +=, while
                    ' balances such as fund, surrender and death values are overwritten, so after
                    ' month 12 they hold the year-end figures.
                    ObjEBIYearlyOutPut(T - 1).AnnualPremium += ObjEBIOutPut(T - 1, i).AnnualPremium
                    ObjEBIYearlyOutPut(T - 1).PremiumAllocationCharge += ObjEBIOutPut(T - 1, i).PremiumAllocationCharge
                    ObjEBIYearlyOutPut(T - 1).AmountAvailableForInvestment += ObjEBIOutPut(T - 1, i).AmountAvailableForInvestment
                    ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene1 += ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene1
                    ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene2 += ObjEBIOutPut(T - 1, i).CostOfInvestmentGuaranteeScene2
                    ObjEBIYearlyOutPut(T - 1).PolicyAdminCharge += ObjEBIOutPut(T - 1, i).PolicyAdminCharge
                    ObjEBIYearlyOutPut(T - 1).MortalityChargeScene1 += ObjEBIOutPut(T - 1, i).MortalityChargeScene1
                    ObjEBIYearlyOutPut(T - 1).MortalityChargeScene2 += ObjEBIOutPut(T - 1, i).MortalityChargeScene2
                    ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene1 += ObjEBIOutPut(T - 1, i).FundManagementChargeScene1
                    ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene2 += ObjEBIOutPut(T - 1, i).FundManagementChargeScene2
                    ObjEBIYearlyOutPut(T - 1).Servicetax1 += ObjEBIOutPut(T - 1, i).Servicetax1
                    ObjEBIYearlyOutPut(T - 1).Servicetax2 += ObjEBIOutPut(T - 1, i).Servicetax2
                    ObjEBIYearlyOutPut(T - 1).AdditionToFundScene1 += ObjEBIOutPut(T - 1, i).AdditionToFundScene1
                    ObjEBIYearlyOutPut(T - 1).AdditionToFundScene2 += ObjEBIOutPut(T - 1, i).AdditionToFundScene2
                    ObjEBIYearlyOutPut(T - 1).FundValueScene1 = ObjEBIOutPut(T - 1, i).FundValueScene1
                    ObjEBIYearlyOutPut(T - 1).FundValueScene2 = ObjEBIOutPut(T - 1, i).FundValueScene2
                    ObjEBIYearlyOutPut(T - 1).FundValueForYieldScene1 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene1
                    ObjEBIYearlyOutPut(T - 1).FundValueForYieldScene2 = ObjEBIOutPut(T - 1, i).FundValueForYieldScene2
                    ObjEBIYearlyOutPut(T - 1).AgentCommisiondScene1 += ObjEBIOutPut(T - 1, i).AgentCommisiondScene1
                    ObjEBIYearlyOutPut(T - 1).AgentCommisiondScene2 += ObjEBIOutPut(T - 1, i).AgentCommisiondScene2
                    ObjEBIYearlyOutPut(T - 1).SurrenderValueScene1 = ObjEBIOutPut(T - 1, i).SurrenderValueScene1
                    ObjEBIYearlyOutPut(T - 1).SurrenderValueScene2 = ObjEBIOutPut(T - 1, i).SurrenderValueScene2
                    ObjEBIYearlyOutPut(T - 1).DeathBenefitScene1 = ObjEBIOutPut(T - 1, i).DeathBenefitScene1
                    ObjEBIYearlyOutPut(T - 1).DeathBenefitScene2 = ObjEBIOutPut(T - 1, i).DeathBenefitScene2
                    ObjEBIYearlyOutPut(T - 1).FundBeforeFMCScene1 += ObjEBIOutPut(T - 1, i).FundBeforeFMCScene1
                    ObjEBIYearlyOutPut(T - 1).FundBeforeFMCScene2 += ObjEBIOutPut(T - 1, i).FundBeforeFMCScene2


                    dArrPayments((T - 1) * 12 + i - 1) = 0   'Calculate IRR for Yield to be booked in the mast table
                    ' Each month's premium is stored as a negative cash flow at index (T-1)*12 + i
                    ' - 1. For example, year 2 month 3 goes to slot 14.
                    dArrPayments((T - 1) * 12 + i - 1) = -1 * ObjEBIOutPut(T - 1, i).AnnualPremium

                Next

                ' Yearly values are finalised once all 12 months are in. The investable amount is
                ' recomputed from the rounded totals as premium minus rounded allocation, for
                ' example 12000 - 600 = 11400.
                ObjEBIYearlyOutPut(T - 1).PremiumAllocationCharge = Math.Round(ObjEBIYearlyOutPut(T - 1).PremiumAllocationCharge)
                ObjEBIYearlyOutPut(T - 1).AmountAvailableForInvestment = ObjEBIYearlyOutPut(T - 1).AnnualPremium - _
                                                                         ObjEBIYearlyOutPut(T - 1).PremiumAllocationCharge

                ' Mortality totals are divided by ULIPTaxPercent before rounding, which gives the
                ' amount reported without tax.
                ObjEBIYearlyOutPut(T - 1).MortalityChargeScene1 = Math.Round(ObjEBIYearlyOutPut(T - 1).MortalityChargeScene1 / EbiInput.ULIPTaxPercent)
                ObjEBIYearlyOutPut(T - 1).MortalityChargeScene2 = Math.Round(ObjEBIYearlyOutPut(T - 1).MortalityChargeScene2 / EbiInput.ULIPTaxPercent)
                ObjEBIYearlyOutPut(T - 1).PolicyAdminCharge = Math.Round(ObjEBIYearlyOutPut(T - 1).PolicyAdminCharge)
                ' Guarantee and management totals were grossed up by PIN2premium each month, so
                ' dividing here gives the net charge. For example, 110.3 becomes 100.
                ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene1 = Math.Round(ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene1 / PIN2premium)
                ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene2 = Math.Round(ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene2 / PIN2premium)

                ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene1 = Math.Round(ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene1 / PIN2premium)
                ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene2 = Math.Round(ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene2 / PIN2premium)
                ' Rebuilds the year-end fund before charges as fund + net management charge + net
                ' guarantee charge - loyalty addition, using the already divided and rounded
                ' charges. For example, 10000 + 100 + 10 - 0 = 10110.
                ObjEBIYearlyOutPut(T - 1).FundBeforeFMCScene1 = Math.Round(ObjEBIYearlyOutPut(T - 1).FundValueScene1 + _
                                                                           ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene1 + _
                                                                           ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene1 - _
                                                                           ObjEBIYearlyOutPut(T - 1).AdditionToFundScene1)

                ObjEBIYearlyOutPut(T - 1).FundBeforeFMCScene2 = Math.Round(ObjEBIYearlyOutPut(T - 1).FundValueScene2 + _
                                                                           ObjEBIYearlyOutPut(T - 1).FundManagementChargeScene2 + _
                                                                           ObjEBIYearlyOutPut(T - 1).CostOfInvestmentGuaranteeScene2 - _
                                                                           ObjEBIYearlyOutPut(T - 1).AdditionToFundScene2)
                ' Surrender values are rounded last, after they were overwritten with the month-12
                ' figure.
                ObjEBIYearlyOutPut(T - 1).SurrenderValueScene1 = Math.Round(ObjEBIYearlyOutPut(T - 1).SurrenderValueScene1)
                ObjEBIYearlyOutPut(T - 1).SurrenderValueScene2 = Math.Round(ObjEBIYearlyOutPut(T - 1).SurrenderValueScene2)

            Next

            ' After the loops T is Term + 1 and i is 13. So T - 2 is the last year, and the index
            ' (Term-1)*12 + 12 = Term*12 is the extra final slot. The terminal yield fund value
            ' therefore lands one period after the last monthly premium; a Term of 10 writes slot
            ' 120.
            dArrPayments((T - 2) * 12 + i - 1) = ObjEBIYearlyOutPut(T - 2).FundValueForYieldScene1

            ' IRR works out a monthly rate from the monthly flows, starting from a guess of 0, and
            ' the result is compounded to an annual percentage. A monthly rate of 0.005 gives
            ' about 6.17. Only the final year's record gets a yield.
            ObjEBIYearlyOutPut(T - 2).YieldScene1 = (((1 + IRR(dArrPayments, 0)) ^ 12) - 1) * 100

            ' Scene 2 reuses the same array and replaces only the final slot, because the premium
            ' slots are the same for both scenarios.
            dArrPayments((T - 2) * 12 + i - 1) = ObjEBIYearlyOutPut(T - 2).FundValueForYieldScene2

            ObjEBIYearlyOutPut(T - 2).YieldScene2 = (((1 + IRR(dArrPayments, 0)) ^ 12) - 1) * 100


            finalYieldScene1 = ObjEBIYearlyOutPut(T - 2).YieldScene1
            finalYieldScene2 = ObjEBIYearlyOutPut(T - 2).YieldScene2

            ' Round is called on every yearly record after the yields are set and before any row
            ' is written.
            For Each ObjOutPutParameters As EBIOutputParameters In ObjEBIYearlyOutPut
                ObjOutPutParameters.Round()
            Next

        Catch ex As Exception
            ' Any error leaves the method here, so a failed projection inserts no rows.
            Throw ex

        End Try

        ' Writes two rows per year, scene 1 then scene 2. The VALUES list is positional, so the
        ' order of values must match the column order of PINAII.
        For T = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into PINAII"
            ' Numbers are concatenated as text inside quotes. Names, frequency and channel have
            ' their single quotes doubled so they stay valid SQL literals.
            sarrdbsql(0) = sarrdbsql(0) + " values('" & ObjEBIYearlyOutPut(T).Year & "','" & _
                           ObjEBIYearlyOutPut(T).Age & "','" & _
                           ObjEBIYearlyOutPut(T).AnnualPremium & "','" & _
                           ObjEBIYearlyOutPut(T).PremiumAllocationCharge & "','" & _
                           ObjEBIYearlyOutPut(T).AmountAvailableForInvestment & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).PolicyAdminCharge & "','" & _
                           ObjEBIYearlyOutPut(T).MortalityChargeScene1 & "','" & _
                           ObjEBIYearlyOutPut(T).FundManagementChargeScene1 & "','" & _
                           ObjEBIYearlyOutPut(T).AdditionToFundScene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).FundValueScene1 & "','" & _
                           ObjEBIYearlyOutPut(T).SurrenderValueScene1 & "','" & _
                           ObjEBIYearlyOutPut(T).DeathBenefitScene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).CostOfInvestmentGuaranteeScene1 & "','" & _
                           ObjEBIYearlyOutPut(T).Servicetax1 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','Pinnacle II','" & _
                           EbiInput.ModalPremium & "','" & _
                           EbiInput.DeathBenefit & "','" & _
                           EbiInput.Age & "',"
            ' Scene 1 rows carry the flag '1' and the literal 6. The rider amounts go through
            ' Convert.ToInt64, which throws on non-numeric text and stops the remaining inserts.
            sarrdbsql(0) = sarrdbsql(0) + " '" & EbiInput.Term & "','" & _
                           EbiInput.PremiumPaymentTerm & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & _
                           Replace(cmbSalesChannel.Text, "'", "''") & "','" & 1 & "','" & ObjEBIYearlyOutPut(T).FundBeforeFMCScene1 & "','" & ObjEBIYearlyOutPut(T).AgentCommisiondScene1 & "','" & _
                           finalYieldScene1 & "',6," & _
                           System.Convert.ToInt64(txtFRDRiderSA3.Text) & "," & _
                           System.Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & _
                           System.Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & _
                           System.Convert.ToInt64(EbiInput.GenderID) & ")"
            ' Runs the statement held in the first element of the shared array, which is then
            ' rebuilt for the scene 2 row.
            objDB.ExecuteNonSql(sarrdbsql)


            sarrdbsql(0) = ""

            sarrdbsql(0) = "Insert into PINAII"
            sarrdbsql(0) = sarrdbsql(0) + " values('" & ObjEBIYearlyOutPut(T).Year & "','" & _
                           ObjEBIYearlyOutPut(T).Age & "','" & _
                           ObjEBIYearlyOutPut(T).AnnualPremium & "','" & _
                           ObjEBIYearlyOutPut(T).PremiumAllocationCharge & "','" & _
                           ObjEBIYearlyOutPut(T).AmountAvailableForInvestment & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).PolicyAdminCharge & "','" & _
                           ObjEBIYearlyOutPut(T).MortalityChargeScene2 & "','" & _
                           ObjEBIYearlyOutPut(T).FundManagementChargeScene2 & "','" & _
                           ObjEBIYearlyOutPut(T).AdditionToFundScene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).FundValueScene2 & "','" & _
                           ObjEBIYearlyOutPut(T).SurrenderValueScene2 & "','" & _
                           ObjEBIYearlyOutPut(T).DeathBenefitScene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & ObjEBIYearlyOutPut(T).CostOfInvestmentGuaranteeScene2 & "','" & _
                           ObjEBIYearlyOutPut(T).Servicetax2 & "',"
            sarrdbsql(0) = sarrdbsql(0) + " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','Pinnacle II','" & _
                           EbiInput.ModalPremium & "','" & _
                           EbiInput.DeathBenefit & "','" & _
                           EbiInput.Age & "',"
            ' Scene 2 rows differ only in their scene 2 values, the flag '0' and 10 in place of 6.
            sarrdbsql(0) = sarrdbsql(0) + " '" & EbiInput.Term & "','" & _
                           EbiInput.PremiumPaymentTerm & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & _
                           Replace(cmbSalesChannel.Text, "'", "''") & "','" & 0 & "','" & ObjEBIYearlyOutPut(T).FundBeforeFMCScene2 & "','" & ObjEBIYearlyOutPut(T).AgentCommisiondScene2 & "','" & _
                           finalYieldScene2 & "',10," & _
                           System.Convert.ToInt64(txtFRDRiderSA3.Text) & "," & _
                           System.Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & _
                           System.Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & _
                           System.Convert.ToInt64(EbiInput.GenderID) & ")"
            objDB.ExecuteNonSql(sarrdbsql)

        Next


    End Sub


End Class
