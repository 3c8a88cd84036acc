' Turns the fund allocation shares held in EbiInput into display labels for WealthBuilderII, one
' label per fund with a positive share, in the form "Fund name :value %", where value is the share
' multiplied by 100. Two separate slot sets are filled: Fund1 to Fund13 from the thirteen plain
' shares, and Fund1_2 to Fund8_2 from the eight shares whose names end in 2, which cover the same
' funds minus the Highest NAV and Return Guarantee ones. The fixed order of the If blocks decides
' the order of the labels, and labels are packed into the lowest slots with no gaps. Slots with no
' fund stay empty strings, and the percent sign is added in a final pass over filled slots only.
Option Strict Off
Option Explicit On
Imports LAProducts.Constants
Imports VB = Microsoft.VisualBasic
Imports VBReportExtensions
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class WealthBuilderII

    Inherits Product

    ''' <summary>
    ''' Each fund block follows one pattern: if the share is positive and every slot an earlier
    ''' block could have written is empty, the label goes to slot 1; otherwise it goes to the first
    ''' empty slot from slot 2 upward, and the last branch writes its own slot without testing it.
    ''' The first positive fund always lands in slot 1, so slot 1 being empty means all slots are
    ''' empty, and later funds fill slots 2, 3 and so on in turn. The k-th block can reach no slot
    ''' above k, so thirteen funds never need more than thirteen slots.
    ''' </summary>
    Private Sub ArrangeFunds()

        ' Clearing must come before placement because every branch picks its slot by testing Len
        ' for zero. Text left from an earlier call would make a slot look taken, push new labels
        ' down, or keep showing a fund whose share is now zero. It also keeps the slots
        ' non-Nothing for the .Length checks in the final pass.
        Fund1 = ""
        Fund2 = ""
        Fund3 = ""
        Fund4 = ""
        Fund5 = ""
        Fund6 = ""
        Fund7 = ""
        Fund8 = ""
        Fund9 = ""
        Fund10 = ""
        Fund11 = ""
        Fund12 = ""
        Fund13 = ""

        ' The second slot set is cleared for the same reasons; it has only eight slots because
        ' only eight shares feed it.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""


        ' MultiCap Growth is first in the order, so when its share is positive it takes Fund1
        ' without any emptiness test. A share of 0.25 yields "MultiCap Growth Fund :25", which the
        ' final pass turns into "MultiCap Growth Fund :25 %". Zero and negative shares fail the >
        ' 0 test and write nothing.
        If EbiInput.MultiCapGrowthPCT > 0 Then '1
            Fund1 = "MultiCap Growth Fund :" & CStr(EbiInput.MultiCapGrowthPCT * 100)

        End If

        ' Bluechip takes Fund1 when MultiCap Growth left it empty, else Fund2. With Growth 0 and
        ' Bluechip 0.25, Fund1 becomes "Bluechip Fund :25"; with Growth 0.5 and Bluechip 0.25,
        ' Growth holds Fund1 and Bluechip gets Fund2.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then '2
            Fund1 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT * 100)

        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT * 100)

        End If


        ' From here on, each block's first condition lists every earlier slot, but because of the
        ' packing it is true exactly when Fund1 is empty. VB's And evaluates every Len call
        ' instead of stopping at the first false one, which changes nothing here since Len has no
        ' side effects.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then '3
            Fund1 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)

        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)

        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)

        End If

        ' The ElseIf branches do not test Fund1 again: reaching them means the share is positive
        ' but the first condition failed, so some slot, and therefore Fund1, is already filled.
        ' With only Opportunities at 0.5 and Dynamic P/E at 0.5, Opportunities takes Fund1 and
        ' Dynamic P/E takes Fund2.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then '4
            Fund1 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)

        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)

        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)

        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)

        End If

        ' MultiCap Balanced is fifth and can reach Fund5 only when all four earlier shares are
        ' positive and have filled Fund1 to Fund4.
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT * 100)

        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT * 100)

        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT * 100)

        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT * 100)

        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT * 100)

        End If


        ' Income is sixth; its last branch writes Fund6 without a test, and it is reached only
        ' after Fund2 to Fund5 are all found taken.
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        ElseIf EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        ElseIf EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        ElseIf EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        ElseIf EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & CStr(EbiInput.IncomePCT * 100)

        End If

        ' Money Market is seventh and carries the same chain one slot further, to Fund7.
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT * 100)

        End If

        ' Highest NAV Fund A is eighth. A label's slot depends on how many earlier shares were
        ' positive, not on the fund's rank: with only the three Highest NAV shares positive, they
        ' take Fund1, Fund2 and Fund3.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            Fund1 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        ElseIf EbiInput.HighNAVAPCT > 0 Then
            Fund8 = "Highest NAV Fund A :" & CStr(EbiInput.HighNAVAPCT * 100)

        End If

        ' Highest NAV Fund B is ninth. As an example, with only B at 0.25 and C at 0.75 positive,
        ' B passes the all-empty test and takes Fund1 as "Highest NAV Fund B :25".
        If EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Fund1 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        ElseIf EbiInput.HighNAVBPCT > 0 Then
            Fund9 = "Highest NAV Fund B :" & CStr(EbiInput.HighNAVBPCT * 100)

        End If


        ' Continuing that example, C fails the all-empty test because Fund1 is set, finds Fund2
        ' empty and becomes "Highest NAV Fund C :75". Its own last slot, Fund10, is reached only
        ' when all nine earlier shares are positive.
        If EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        ElseIf EbiInput.HighNAVCPCT > 0 Then
            Fund10 = "Highest NAV Fund C :" & CStr(EbiInput.HighNAVCPCT * 100)

        End If

        ' Return Guarantee Fund 5 is eleventh and the chain now reaches Fund11. No rounding or
        ' fixed number of decimals is applied to the share times 100, so the label carries
        ' whatever digits CStr produces for the product.
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            Fund1 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        ElseIf EbiInput.RGF5PCT > 0 Then
            Fund11 = "Return Guarantee Fund 5 :" & CStr(EbiInput.RGF5PCT * 100)

        End If

        ' Return Guarantee Fund 10 is twelfth, reaching Fund12.
        If EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Fund1 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        ElseIf EbiInput.RGF10PCT > 0 Then
            Fund12 = "Return Guarantee Fund 10 :" & CStr(EbiInput.RGF10PCT * 100)

        End If

        ' Maximiser V closes the first set at Fund13. Its first test also lists Fund13, which no
        ' earlier block writes, so that term is always true here and the block places its label
        ' the same way as the others.
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        ElseIf EbiInput.MaximizerPCT > 0 Then
            Fund13 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT * 100)

        End If
        '--------------
        If EbiInput.MultiCapGrowthPCT2 > 0 Then '1
            ' The second set repeats the pattern on its own slots with the shares ending in 2. It
            ' never looks at Fund1 to Fund13, so the two sets are packed independently. Eight
            ' funds take part, in the same relative order as in the first set.
            Fund1_2 = "MultiCap Growth Fund :" & CStr(EbiInput.MultiCapGrowthPCT2 * 100)

        End If

        ' As in the first set, Bluechip takes Fund1_2 unless MultiCap Growth already holds it, and
        ' Fund2_2 otherwise.
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then '2
            Fund1_2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT2 * 100)

        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT2 * 100)

        End If


        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then '3
            Fund1_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)

        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)

        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)

        End If

        ' Dynamic P/E can reach Fund4_2 only when the MultiCap Growth, Bluechip and Opportunities
        ' shares of this set are all positive.
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then '4
            Fund1_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)

        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)

        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)

        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)

        End If

        If EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT2 * 100)

        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT2 * 100)

        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT2 * 100)

        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT2 * 100)

        ElseIf EbiInput.MultiCapBalPCT2 > 0 Then
            Fund5_2 = "MultiCap Balanced Fund :" & CStr(EbiInput.MultiCapBalPCT2 * 100)

        End If


        ' Income's ElseIf chain again relies on Fund1_2 being filled whenever any slot in this set
        ' is filled.
        If EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Fund1_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        ElseIf EbiInput.IncomePCT2 > 0 Then
            Fund6_2 = "Income Fund :" & CStr(EbiInput.IncomePCT2 * 100)

        End If

        ' Money Market is seventh here too, matching its position in the first set, and can reach
        ' Fund7_2.
        If EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        ElseIf EbiInput.MoneyMarketPCT2 > 0 Then
            Fund7_2 = "Money Market Fund :" & CStr(EbiInput.MoneyMarketPCT2 * 100)

        End If

        ' Maximiser V follows Money Market directly in this set, so it is eighth and ends at
        ' Fund8_2. Its first test names Fund1_2 to Fund6_2 but not Fund7_2; since Fund1_2 is
        ' filled whenever any slot is filled, the test still means that no earlier share in this
        ' set was positive.
        If EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        ElseIf EbiInput.MaximizerPCT2 > 0 Then
            Fund8_2 = "Maximiser V :" & CStr(EbiInput.MaximizerPCT2 * 100)

        End If

        ' The percent sign goes only on filled slots, so unused slots stay exactly empty. It comes
        ' after all placement, so the emptiness tests above see labels without the suffix, though
        ' the suffix would not change whether a slot counts as taken.
        If Fund1.Length > 0 Then Fund1 += " %"
        If Fund2.Length > 0 Then Fund2 += " %"
        If Fund3.Length > 0 Then Fund3 += " %"
        If Fund4.Length > 0 Then Fund4 += " %"
        If Fund5.Length > 0 Then Fund5 += " %"
        If Fund6.Length > 0 Then Fund6 += " %"
        If Fund7.Length > 0 Then Fund7 += " %"
        If Fund8.Length > 0 Then Fund8 += " %"
        If Fund9.Length > 0 Then Fund9 += " %"
        If Fund10.Length > 0 Then Fund10 += " %"
        If Fund11.Length > 0 Then Fund11 += " %"
        If Fund12.Length > 0 Then Fund12 += " %"
        If Fund13.Length > 0 Then Fund13 += " %"

        ' The second set gets the same suffix under the same rule, so a share of 0.25 ends as a
        ' label ending in ":25 %".
        If Fund1_2.Length > 0 Then Fund1_2 += " %"
        If Fund2_2.Length > 0 Then Fund2_2 += " %"
        If Fund3_2.Length > 0 Then Fund3_2 += " %"
        If Fund4_2.Length > 0 Then Fund4_2 += " %"
        If Fund5_2.Length > 0 Then Fund5_2 += " %"
        If Fund6_2.Length > 0 Then Fund6_2 += " %"
        If Fund7_2.Length > 0 Then Fund7_2 += " %"
        If Fund8_2.Length > 0 Then Fund8_2 += " %"

    End Sub

End Class
