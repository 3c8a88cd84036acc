Option Strict Off
Option Explicit On

Partial Public Class EliteAdvantage
    Inherits LAProducts.Product


    ''' <summary>
    ''' Builds the fund lines for the illustration. Fund1 to Fund13 belong to the first portfolio
    ''' section and Fund1_2 to Fund8_2 to the second. Each fund with a share above zero gets one
    ''' line, placed in the lowest free slot of its section. Funds are placed in the fixed order of
    ''' the If blocks below. Every slot is rebuilt from EbiInput on each call.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every slot is cleared first because an empty string is what marks a slot as free. A
        ' label left from an earlier run would stay on the illustration and would also push new
        ' funds into later slots. Clearing also means no slot is Nothing when .Length is read at
        ' the end.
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
        ' Section one has thirteen slots for thirteen funds, and the block in position k can place
        ' its fund no higher than slot k. So the slots never run out. Fund13 is written only when
        ' all thirteen shares are above zero, and then each fund sits in the slot matching its
        ' block's position.
        Fund13 = ""

        ' Section two is filled separately from section one, so the same fund can appear in both
        ' with different shares. Section two offers fewer funds, with no Highest NAV or Return
        ' Guarantee choices.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        ' Section two has eight slots for its eight funds, with the same limit. Fund8_2 can only
        ' be written by the last block, Maximiser V, when all eight section-two shares are above
        ' zero.
        Fund8_2 = ""
        ' A share of zero or less adds no line and takes no slot. This first fund needs no slot
        ' check because every slot was just cleared. Shares are fractions of one and the label
        ' shows them times 100. For example, 0.4 becomes "MultiCap Growth Fund :40", and the
        ' suffix step at the end turns it into "MultiCap Growth Fund :40 %". The number is turned
        ' into text in the current culture, so a share of 0.125 shows as 12.5 or 12,5 depending on
        ' the machine's decimal mark.
        If EbiInput.MultiCapGrowthPCT > 0.0# Then
            ' MultiCap Growth is tested first, so when chosen it always holds Fund1 and every
            ' later fund starts at Fund2 or beyond. Nothing here checks that the shares add up to
            ' one; each is shown as given.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        End If
        If EbiInput.BluechipPCT > 0.0# And Len(Fund1) = 0 Then
            ' Bluechip takes Fund1 only when MultiCap Growth was not chosen. With both at 0.5,
            ' Fund1 becomes "MultiCap Growth Fund :50" and Fund2 becomes "Bluechip Fund :50".
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0.0# Then
            ' No slot test is needed here, because only Fund1 can be taken at this point.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' From here on, each chain tests only the next slot in turn and not the ones before it.
        ' That is enough because slots always fill from Fund1 upward with no gaps. If Fund1 is
        ' empty, every slot is empty; otherwise the first empty slot found is the lowest free one.
        ' Any added step that empties or skips a slot out of order would send later funds to the
        ' wrong place.
        If EbiInput.OpportunityPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' Opportunities goes to Fund1 when neither earlier fund was chosen, to Fund2 when one
            ' was, and to Fund3 when both were. With only Bluechip at 0.3 and Opportunities at
            ' 0.7, the lines are "Bluechip Fund :30" in Fund1 and "Opportunities Fund :70" in
            ' Fund2.
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0.0# Then
            ' Fund3 is reached only when MultiCap Growth and Bluechip are both above zero.
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If

        ' The order of these blocks decides the order of lines on the illustration. Moving a block
        ' moves that fund's line relative to the others, in both sections.
        If EbiInput.DynamicPEPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            ' Dynamic P/E lands one slot past the number of earlier funds chosen, from Fund1 when
            ' none were chosen up to Fund4 when all three were.
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0.0# Then
            ' Fund4 is reached only when MultiCap Growth, Bluechip and Opportunities were all
            ' chosen.
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        If EbiInput.MultiCapBalPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            ' MultiCap Balanced is the fifth block and can reach Fund5, the first slot that no
            ' earlier block can fill.
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0.0# Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        ' Slot numbers follow how many funds were chosen, not which ones. For example, with only
        ' Bluechip at 0.6 and Income at 0.4, Bluechip takes Fund1 and Income takes Fund2, not
        ' Fund6.
        If EbiInput.IncomePCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            ' Income, the sixth block, can reach Fund6 at most. With MultiCap Growth at 0.5,
            ' Dynamic P/E at 0.25 and Income at 0.25, Growth takes Fund1, Dynamic P/E takes Fund2
            ' and Income lands in Fund3 as "Income Fund :25".
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0.0# Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If
        If EbiInput.MoneyMarketPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            ' Money Market is the last fund before the funds that section two does not offer. It
            ' can reach Fund7 at most.
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0.0# Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
        If EbiInput.HighNAVAPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            ' The three Highest NAV funds follow in A, B, C order. A can reach Fund8, B can reach
            ' Fund9 and C can reach Fund10.
            Fund1 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0.0# Then
            ' Fund8 is taken here only when all seven earlier funds have a share above zero.
            Fund8 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        End If
        If EbiInput.HighNAVBPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            ' Highest NAV Fund B always follows A when both are chosen, because A's block runs
            ' first and takes the lower slot.
            Fund1 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0.0# Then
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        End If
        If EbiInput.HighNAVCPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0.0# Then
            ' Fund10 is written here only when all nine earlier slots are full.
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If

        If EbiInput.RGF5PCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            ' Return Guarantee Fund 5 comes before Return Guarantee Fund 10. They can reach Fund11
            ' and Fund12 respectively.
            Fund1 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0.0# Then
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If
        If EbiInput.RGF10PCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            ' With only Return Guarantee Fund 5 at 0.6 and Return Guarantee Fund 10 at 0.4 chosen,
            ' they take Fund1 and Fund2 as "Return Guarantee Fund 5 :60" and "Return Guarantee
            ' Fund 10 :40".
            Fund1 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0.0# Then
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        End If
        If EbiInput.MaximizerPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            ' Maximiser V is placed last in section one, so when chosen its line always follows
            ' every other chosen fund.
            Fund1 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0.0# Then
            ' Fund13 is written only here, when all twelve earlier slots are full.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If


        'Part 2' Elite Advantage
        If EbiInput.MultiCapGrowthPCT2 > 0.0# Then
            ' From here only the PCT2 shares are read and the section-one shares play no part. A
            ' fund at 0 in one section can still be listed in the other.
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If
        If EbiInput.BluechipPCT2 > 0.0# And Len(Fund1_2) = 0 Then
            ' As in section one, Bluechip takes the first slot only when MultiCap Growth was not
            ' chosen for section two.
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0.0# Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If
        ' Section two uses the same no-gap placement as section one, but over its own slots. A
        ' fund placed in section one never takes a slot here.
        If EbiInput.OpportunityPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0.0# Then
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If

        If EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            ' Dynamic P/E in section two lands one slot past the number of section-two funds
            ' already placed, up to Fund4_2.
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0.0# Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If
        If EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# Then
            Fund5_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        End If
        If EbiInput.IncomePCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            ' With only MultiCap Growth at 0.2 and Income at 0.8 in section two, Growth takes
            ' Fund1_2 and Income takes Fund2_2 as "Income Fund :80".
            Fund1_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0.0# Then
            Fund6_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        End If
        If EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            ' Money Market can reach Fund7_2 at most, since it is the seventh section-two block.
            Fund1_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# Then
            Fund7_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        End If
        If EbiInput.MaximizerPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            ' Maximiser V comes straight after Money Market in this section because section two
            ' has no Highest NAV or Return Guarantee blocks. Its highest reachable slot is
            ' Fund8_2, not Fund13.
            Fund1_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0.0# Then
            ' Fund8_2 is written only here, when the seven earlier section-two slots are all full.
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If
        ' The " %" suffix is added only after every fund is placed, and only to filled slots. This
        ' way unused slots stay empty and print nothing on the illustration.
        If Fund1.Length > 0 Then
            ' A label here still ends in the bare share, such as "Income Fund :25", and becomes
            ' "Income Fund :25 %". Each slot gets the suffix exactly once per call, because every
            ' slot was emptied at the start.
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
            ' Fund13 is tested like the others, since it stays empty unless all thirteen
            ' section-one funds were chosen.
            Fund13 = Fund13 & " %"
        End If

        ' Section two gets the same suffix rule, so its empty slots also stay blank.
        If Fund1_2.Length > 0 Then
            ' Reading Length is fine here, because each section-two slot was set to an empty
            ' string at the start and is only ever assigned text.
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
            ' Fund8_2 is the last slot. After this every filled slot in both sections ends in "
            ' %".
            Fund8_2 = Fund8_2 & " %"
        End If
    End Sub
End Class
