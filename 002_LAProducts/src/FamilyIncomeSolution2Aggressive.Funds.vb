Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product
    ''' <summary>
    ''' Fills the display slots Fund1 to Fund13 for the first life and Fund1_2 to Fund8_2 for the
    ''' second. It also appends the first life's fund list to Fund_allocation as XML. Funds are
    ''' visited in a fixed order, and each fund with a share above zero takes the lowest empty slot.
    ''' Filled slots therefore always run from the first slot with no gaps, and they follow that
    ''' fixed order rather than the size of the shares.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' The slots are class fields, so they keep their values between calls. They must be
        ' cleared before placement starts because every placement test reads the length of earlier
        ' slots. A leftover label would make the next fund skip that slot and would leave a stale
        ' fund on the report.
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = "" : Fund6 = "" : Fund7 = "" : Fund8 = "" : Fund9 = ""
        ' The first life has thirteen candidate funds below, one per slot, so thirteen slots hold
        ' every fund even when all thirteen have a share above zero.
        Fund10 = "" : Fund11 = "" : Fund12 = "" : Fund13 = ""
        ' The second life has eight slots, one for each of the eight funds placed for it below.
        Fund1_2 = "" : Fund2_2 = "" : Fund3_2 = "" : Fund4_2 = "" : Fund5_2 = "" : Fund6_2 = "" : Fund7_2 = "" : Fund8_2 = ""
        ' Fund_allocation is appended to here and never cleared, so anything it already holds
        ' stays in front of the opening tag.
        Fund_allocation.Append("<FundAllocations>")
        ' Shares are fractions of one and are multiplied by 100 for display. The product is
        ' concatenated with no rounding or format string, so the label carries whatever digits the
        ' number has. A share of zero or below gives no label.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' Fund1 was just cleared, so this assignment never overwrites an earlier label within
            ' the same call.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
            ' Unlike every later first-life fund, MultiCap Growth writes its XML entry only inside
            ' the share test, so a share of zero or below leaves no entry for it.
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            ' The Value is the same share times 100 that the label shows, but without the " %"
            ' suffix, which is later added to the slot strings only.
            Fund_allocation.Append("<Value>" & EbiInput.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' MultiCap Growth is placed first, so it is the only fund that takes Fund1 without testing
        ' other slots. Each later fund first checks that all earlier slots are empty. If they are
        ' not, it falls through to the next empty slot.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' Reached when MultiCap Growth had no share, which leaves Fund1 empty.
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' Fund1 is filled here, and only MultiCap Growth can have filled it, so Fund2 must
            ' still be empty and is taken without a test.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' This entry is written whatever the share, so a fund that was not chosen still appears
        ' with a Value of 0. The label test above does not guard it.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        ' For example, a share of 0.25 is written as <Value>25</Value>, and a share of 0 as
        ' <Value>0</Value>.
        Fund_allocation.Append("<Value>" & EbiInput.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Example: with 0.25 in Bluechip and 0.75 in Opportunities and nothing else, Bluechip
        ' takes Fund1. Opportunities then fails the all-empty test, finds Fund2 empty, and takes
        ' it. Fund3 onward stay empty.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' Fund1 and Fund2 both empty means neither earlier fund had a share.
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            ' Fund1 filled but Fund2 empty means exactly one earlier fund was placed, so Fund2 is
            ' the lowest free slot.
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            ' Both earlier funds are placed, filling Fund1 and Fund2. With only two funds ahead,
            ' Fund3 is always empty here, so it needs no test.
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        ' Each later fund repeats this four-line entry after its placement block, so the XML
        ' entries follow the same fixed visiting order as the slots.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.OpportunityPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Each ElseIf tests only one slot. That is enough because slots fill without gaps. Once
        ' Fund1 is taken, an empty Fund2 is always the lowest free slot, an empty Fund3 with Fund2
        ' taken is the next, and so on.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            ' Fund1 is taken only when none of the three earlier funds had a share.
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            ' Three funds come before Dynamic P/E, so when Fund2 and Fund3 are both taken, Fund4
            ' is always empty. The last branch for each fund relies on this and writes its slot
            ' without a test.
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.DynamicPEPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The all-empty test checks every slot an earlier fund could have reached, here Fund1 to
        ' Fund4.
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            ' Fund5 is taken only when all four earlier funds have shares.
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MultiCapBalPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Example: shares of 0.5 Opportunities, 0.3 Income and 0.2 Money Market. Opportunities
        ' took Fund1 earlier. Income fails this all-empty test because Fund1 is filled, then finds
        ' Fund2 empty and takes it.
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Income Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.IncomePCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Continuing the example, Money Market fails the all-empty test, finds Fund2 taken by
        ' Income, and takes Fund3. The report shows Opportunities, Income and Money Market in that
        ' order, whatever the sizes of their shares.
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            ' Fund7 is reached only when all six earlier funds have shares.
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MoneyMarketPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund A is the eighth fund, so its all-empty test covers Fund1 to Fund7 and
        ' its last branch writes Fund8.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            ' Example: if only the three Highest NAV funds have shares, A takes Fund1 here. B then
            ' fails its all-empty test and takes Fund2, and C skips the filled Fund2 and takes
            ' Fund3.
            Fund1 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        ElseIf EbiInput.HighNAVAPCT > 0 Then
            Fund8 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund A</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVAPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Same pattern for the ninth fund: slots Fund1 to Fund8 are tested, and Fund9 is the
        ' fallback.
        If EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Fund1 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        ElseIf EbiInput.HighNAVBPCT > 0 Then
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund B</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVBPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Tenth fund: Fund10 is the fallback when all nine earlier funds have shares.
        If EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        ElseIf EbiInput.HighNAVCPCT > 0 Then
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVCPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Eleventh fund: Return Guarantee Fund 5 lands in Fund11 only when all ten earlier funds
        ' have shares.
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            Fund1 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        ElseIf EbiInput.RGF5PCT > 0 Then
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.RGF5PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Twelfth fund: the all-empty test covers Fund1 to Fund11, and Fund12 is the fallback.
        If EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Fund1 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        ElseIf EbiInput.RGF10PCT > 0 Then
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.RGF10PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' This all-empty test also checks Fund12 and Fund13. Only twelve funds come before, so
        ' Fund13 is always empty here. Fund12 is empty whenever Fund1 is, since slots fill without
        ' gaps, so neither extra test changes the result.
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 Then
            ' Fund13 is reached only when all twelve earlier funds have shares, and no other fund
            ' ever writes it.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        ' With this entry, the XML holds one Fund element for each of the twelve funds after
        ' MultiCap Growth, whatever their shares. MultiCap Growth appears only when its share is
        ' above zero.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Second-life placement follows the same lowest-empty-slot rule, using the *PCT2 shares
        ' and the _2 slots. Its fund set has no Highest NAV or Return Guarantee funds. It writes
        ' nothing to Fund_allocation, so the XML list covers the first life only.
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            ' Fund1_2 was cleared at the start, so second-life placement always begins with all
            ' eight slots empty.
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            ' Only MultiCap Growth can have filled Fund1_2, so Fund2_2 is free.
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If

        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            ' With two funds ahead, Fund3_2 is always empty when both Fund1_2 and Fund2_2 are
            ' taken.
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If

        ' Each second-life check reads only the _2 slots, so first-life placement never shifts
        ' where a second-life fund lands.
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If

        If EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 Then
            Fund5_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        End If

        ' Example: second-life shares of 0.4 Bluechip and 0.6 Income. Bluechip takes Fund1_2.
        ' Income fails the all-empty test, finds Fund2_2 empty, and takes it.
        If EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Fund1_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        ElseIf EbiInput.IncomePCT2 > 0 Then
            Fund6_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        End If

        ' Money Market is the seventh second-life fund, so Fund7_2 is its fallback.
        If EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        ElseIf EbiInput.MoneyMarketPCT2 > 0 Then
            Fund7_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        End If

        ' The all-empty test here stops at Fund6_2 and does not check Fund7_2. Slots fill without
        ' gaps, so Fund7_2 cannot be filled while Fund1_2 is empty, and the result is the same.
        If EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 Then
            ' Seven funds come before Maximiser V for the second life, so Fund8_2, the last of the
            ' eight second-life slots, is written only when all seven have shares.
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If
        ' The closing tag is appended once, after the last first-life entry. Nothing more is added
        ' to Fund_allocation after it.
        Fund_allocation.Append("</FundAllocations>")
        ' The " %" suffix is added only after every slot has been placed, because placement treats
        ' any non-empty slot as taken. Adding it only to non-empty slots keeps unused slots as
        ' empty strings, so the report can tell a used slot by its length. For example, a Bluechip
        ' share of 0.25 ends up as "Bluechip Fund :25 %", followed by any decimals the product
        ' keeps.
        If Fund1.Length > 0 Then Fund1 += " %"
        ' An unused slot is "" with length 0, so it gains nothing and stays empty.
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
        ' Fund13 can hold only the Maximiser V label, so it is suffixed only when all thirteen
        ' first-life funds have shares.
        If Fund13.Length > 0 Then Fund13 += " %"
        ' The second life's eight slots get the same suffix under the same rule, so its unused
        ' slots also stay empty.
        If Fund1_2.Length > 0 Then Fund1_2 += " %"
        If Fund2_2.Length > 0 Then Fund2_2 += " %"
        If Fund3_2.Length > 0 Then Fund3_2 += " %"
        If Fund4_2.Length > 0 Then Fund4_2 += " %"
        If Fund5_2.Length > 0 Then Fund5_2 += " %"
        If Fund6_2.Length > 0 Then Fund6_2 += " %"
        If Fund7_2.Length > 0 Then Fund7_2 += " %"
        ' Likewise, Fund8_2 can hold only Maximiser V, so it is suffixed only when all eight
        ' second-life funds have shares.
        If Fund8_2.Length > 0 Then Fund8_2 += " %"

    End Sub
End Class
