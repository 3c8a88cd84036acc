Option Strict Off
Option Explicit On

Partial Public Class EliteLifeII
    Inherits Product

    ''' <summary>
    ''' Fills the thirteen main-allocation slots (Fund1 to Fund13) and the eight second-allocation
    ''' slots (Fund1_2 to Fund8_2) with labels of the form "&lt;fund name&gt; :&lt;percent&gt; %".
    ''' Only funds with a percentage above zero get a slot. Zero or negative percentages are skipped
    ''' and leave no gap. The order of the fund blocks below fixes the order in which funds appear
    ''' on the illustration.
    ''' </summary>
    Private Sub ArrangeFunds()

        ' All slots are cleared first. Placement decides which slot is free by testing for a
        ' zero-length string, so labels left over from an earlier call would shift every fund down
        ' or hide it.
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
        ' The eight second-allocation slots are cleared together with the main ones. Besides
        ' freeing them for the placement tests, this means every slot holds a string, never
        ' Nothing, when .Length is read in the suffix step at the end.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' The percentages are multiplied by 100 for display, so they are stored as fractions. A
        ' stored 0.25 prints as 25.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' The first fund is tested only for a positive value, since every slot is free after
            ' clearing. CStr applies no rounding and follows the current culture, so 0.125 prints
            ' as 12.5 with the regional decimal separator.
            Fund1 = "MultiCap Growth Fund :" & CStr(EbiInput.MultiCapGrowthPCT * 100)
        End If

        ' Bluechip goes to slot 1 only when MultiCap Growth took no slot, so the printed list has
        ' no blank line at the top.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' VB's And evaluates both sides, which does no harm here because Len has no side
            ' effect. Example: with MultiCap Growth at 0 and Bluechip at 0.5, Fund1 is still
            ' empty, so Fund1 becomes "Bluechip Fund :50".
            Fund1 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT * 100)
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' This branch is reached only when Bluechip is positive and Fund1 is already taken,
            ' and at this point only MultiCap Growth can have taken it.
            Fund2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT * 100)
        End If

        ' Worked example: MultiCap Growth 0, Bluechip 0.5, Opportunities 0.25. Bluechip took
        ' Fund1, so the all-empty test fails. The Fund2 test passes, giving Fund2 = "Opportunities
        ' Fund :25".
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)
        ElseIf EbiInput.OpportunityPCT > 0 Then
            ' The last branch writes Fund3 without testing it. It is reached only when Fund1 and
            ' Fund2 are both full.
            Fund3 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT * 100)
        End If


        ' Each fund after the first takes the lowest-numbered empty slot. Every block fills slots
        ' front to back with no gaps, so checking whether Fund2, then Fund3 and so on is empty is
        ' enough once the all-empty case has taken Fund1. A new fund block must keep this pattern
        ' and add one more slot check.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            ' Each block's closing branch writes its highest reachable slot untested. For Dynamic
            ' P/E that slot is Fund4, reached only when MultiCap Growth, Bluechip and
            ' Opportunities are all positive.
            Fund4 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT * 100)
        End If

        ' Example: MultiCap Growth 0.25, Dynamic P/E 0.25, MultiCap Balanced 0.5, all others zero.
        ' Growth takes Fund1 and Dynamic P/E takes Fund2. MultiCap Balanced fails the all-empty
        ' test and the Fund2 test, then passes the Fund3 test and becomes "MultiCap Balanced Fund
        ' :50".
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

        ' When all six funds so far are positive, Income fails every slot test and lands in Fund6,
        ' its highest reachable slot.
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

        ' Money Market is the seventh block, so its branches run from Fund1 to Fund7. Because the
        ' closing branch writes untested, a block that named one slot too few would overwrite a
        ' filled slot when all earlier funds are positive.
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

        ' The Highest NAV funds A, B and C follow Money Market. Their relative order here is the
        ' order they print in.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            ' Example: only Income 0.5 and Highest NAV Fund A 0.5 are positive. Income takes Fund1
            ' through its all-empty branch, so Highest NAV A fails that test here and stops at the
            ' Fund2 test, giving "Highest NAV Fund A :50".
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

        ' Highest NAV B needs branches for Fund1 to Fund9, because eight fund blocks come before
        ' it.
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

        ' Highest NAV C is the tenth block and the first that can reach Fund10.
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

        ' The Return Guarantee funds are placed after all the equity, debt and Highest NAV funds,
        ' so they appear near the end of the main list.
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            ' Return Guarantee Fund 5 chains eleven slot choices. Fund11 is written only when all
            ' ten earlier funds are positive, since each earlier block fills at most one slot.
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

        ' Example: RGF5 0.5 and RGF10 0.5, everything else zero. RGF5 takes Fund1 through its
        ' all-empty branch and RGF10 lands in Fund2, which prints as "Return Guarantee Fund 10 :50
        ' %" once the suffix step has run.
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

        ' The nth fund block in the list can reach at most slot n. That is why thirteen main slots
        ' cover the thirteen main-allocation funds, and a fund appended to either list needs its
        ' own extra slot.
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            ' The label reads Maximiser V for the MaximizerPCT value. As the last main block, it
            ' lands in Fund13 only when all thirteen main funds are positive.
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


        ' The second allocation is laid out on its own slots, independent of the main allocation.
        ' Its fund list is shorter, with no Highest NAV or Return Guarantee funds, which is why
        ' eight slots are enough.
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            ' As in the main list, the first second-allocation fund needs only a positive test,
            ' because the eight _2 slots were cleared at the top.
            Fund1_2 = "MultiCap Growth Fund :" & CStr(EbiInput.MultiCapGrowthPCT2 * 100)
        End If
        ' Same first-empty-slot rule as the main allocation, applied to the second set of slots.
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            ' The main-allocation slots play no part here. For example, Bluechip at 0.5 in both
            ' allocations, with MultiCap Growth positive only in the main one, ends up in Fund2 in
            ' the main list and in Fund1_2 here.
            Fund1_2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT2 * 100)
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & CStr(EbiInput.BluechipPCT2 * 100)
        End If

        ' Opportunities in the second allocation mirrors its main-list block and reaches at most
        ' Fund3_2.
        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & CStr(EbiInput.OpportunityPCT2 * 100)
        End If


        ' Dynamic P/E in the second allocation reaches Fund4_2 only when the three funds before it
        ' in this list are all positive.
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & CStr(EbiInput.DynamicPEPCT2 * 100)
        End If

        ' Example: Dynamic P/E 0.5 and MultiCap Balanced 0.5 in the second allocation, all others
        ' zero. Dynamic P/E takes Fund1_2, and MultiCap Balanced fails the all-empty test and
        ' takes Fund2_2.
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

        ' Income is the sixth block of the second allocation, so it can reach at most Fund6_2.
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

        ' Money Market is the seventh block of the second allocation and can reach Fund7_2.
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

        ' Maximiser V is the eighth block of the second allocation. Its chain reaches Fund8_2,
        ' which is written only when all seven earlier second-allocation funds are positive.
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

        ' The " %" suffix is added only after every fund has been placed, because the placement
        ' tests treat a zero-length slot as free. Slots left empty stay empty, so a report field
        ' bound to an unused slot prints nothing rather than a stray "%". For example, "Income
        ' Fund :" & CStr(0.25 * 100) & " %" gives "Income Fund :25 %".
        If Fund1.Length > 0 Then
            ' Each main slot is checked on its own, with no early exit at the first empty slot.
            ' Because slots fill front to back, every slot after an empty one is empty as well.
            Fund1 = Fund1 & " %"
        End If

        If Fund2.Length > 0 Then
            Fund2 = Fund2 & " %"
        End If

        If Fund3.Length > 0 Then
            Fund3 = Fund3 & " %"
        End If

        If Fund4.Length > 0 Then
            Fund4 = Fund4 & " %"
        End If

        If Fund5.Length > 0 Then
            Fund5 = Fund5 & " %"
        End If

        If Fund6.Length > 0 Then
            Fund6 = Fund6 & " %"
        End If

        If Fund7.Length > 0 Then
            Fund7 = Fund7 & " %"
        End If

        If Fund8.Length > 0 Then
            Fund8 = Fund8 & " %"
        End If

        If Fund9.Length > 0 Then
            Fund9 = Fund9 & " %"
        End If

        If Fund10.Length > 0 Then
            Fund10 = Fund10 & " %"
        End If

        If Fund11.Length > 0 Then
            Fund11 = Fund11 & " %"
        End If

        If Fund12.Length > 0 Then
            Fund12 = Fund12 & " %"
        End If

        If Fund13.Length > 0 Then
            ' Fund13 holds text only when all thirteen main funds are positive, in which case it
            ' carries Maximiser V.
            Fund13 = Fund13 & " %"
        End If

        ' The second-allocation slots get the same suffix rule, so their empty slots also print
        ' blank.
        If Fund1_2.Length > 0 Then
            Fund1_2 = Fund1_2 & " %"
        End If

        If Fund2_2.Length > 0 Then
            Fund2_2 = Fund2_2 & " %"
        End If

        If Fund3_2.Length > 0 Then
            Fund3_2 = Fund3_2 & " %"
        End If

        If Fund4_2.Length > 0 Then
            Fund4_2 = Fund4_2 & " %"
        End If

        If Fund5_2.Length > 0 Then
            Fund5_2 = Fund5_2 & " %"
        End If

        If Fund6_2.Length > 0 Then
            Fund6_2 = Fund6_2 & " %"
        End If

        If Fund7_2.Length > 0 Then
            Fund7_2 = Fund7_2 & " %"
        End If

        If Fund8_2.Length > 0 Then
            ' Fund8_2 holds text only when all eight second-allocation funds are positive, in
            ' which case it carries Maximiser V.
            Fund8_2 = Fund8_2 & " %"
        End If

    End Sub

End Class
