' Turns the fund percentages held in EbiInput into two numbered lists of display text and an XML
' fragment of fund allocations. ArrangeFunds clears thirteen slots, Fund1 to Fund13, and eight
' slots, Fund1_2 to Fund8_2. It then visits the funds in a fixed order and puts each fund with a
' positive percentage into the lowest empty slot, so filled slots always run unbroken from slot 1.
' The first list reads the plain percentage properties, and the second reads those ending in 2,
' which cover eight of the thirteen funds. Only the first pass writes Fund elements into
' Fund_allocation, and every filled slot gets a " %" suffix at the end, so the fields hold
' finished text only after the method returns.
Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

    ''' <summary>
    ''' The fund blocks must stay in this order and stay sequential. Each block decides its slot
    ''' from which earlier slots are already filled, so moving a block or adding a fund changes the
    ''' slot numbers of the funds after it.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Each call resets every slot to empty first, because placement treats a non-empty slot as
        ' taken. A leftover value from an earlier call would push this call's funds into later
        ' slots.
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

        ' The second list has its own eight slots and is reset the same way, so it is filled
        ' independently of Fund1 to Fund13.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' Fund_allocation is appended to and not cleared here, so anything it already holds stays
        ' in front of this FundAllocations element. Calling the method twice on the same builder
        ' gives two blocks.
        Fund_allocation.Append("<FundAllocations>")

        ' MultiCap Growth is visited first, so when its percentage is positive it always lands in
        ' Fund1 without any slot check. It is the only fund in the first pass whose XML element is
        ' written only when the percentage is positive.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' Percentages are stored as fractions and scaled by 100 for display, so 0.25 is shown
            ' as 25. The label and the number are joined with " :" and no space after the colon.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            Fund_allocation.Append("<Value>" & EbiInput.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")

        End If

        ' Bluechip takes Fund1 when MultiCap Growth left it empty and Fund2 otherwise. For
        ' example, MultiCapGrowthPCT 0.3 and BluechipPCT 0.7 give Fund1 "MultiCap Growth Fund :30"
        ' and Fund2 "Bluechip Fund :70".
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' This element is written whether or not BluechipPCT is positive, so a zero percentage
        ' still produces a Fund element with value 0. The same holds for every later element
        ' except MultiCap Growth.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' This sets the pattern for every later block. The first branch needs all earlier slots
        ' empty. Each later branch tests only its own slot, which is enough because slots fill in
        ' order: the first empty slot is the one to use. Example: Growth 0, Bluechip 0.5,
        ' Opportunity 0.5 leaves Fund1 filled and Fund2 empty, so Opportunities goes to Fund2.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.OpportunityPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Dynamic P/E can go as far as Fund4. The final Else is reached only when Fund1 to Fund3
        ' are all filled, which needs all three earlier funds to be positive.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.DynamicPEPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' MultiCap Balanced follows the same first-free-slot rule across Fund1 to Fund5. It falls
        ' through to Fund5 only when all four funds before it hold positive percentages.
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MultiCapBalPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Income can land anywhere from Fund1 to Fund6. Example: only Bluechip 0.6 and Income 0.4
        ' positive gives Fund1 "Bluechip Fund :60" and Fund2 "Income Fund :40".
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

        ' Money Market reaches Fund7 only when all six earlier funds are positive. Otherwise it
        ' takes the first empty slot found by the ElseIf chain.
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
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MoneyMarketPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund A is the eighth fund in order, so its chain runs to Fund8, and each
        ' branch again tests only the one slot it would fill.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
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

        ' Highest NAV Fund B follows the same rule across Fund1 to Fund9, with Fund9 used only
        ' when all eight earlier funds are positive.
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

        ' This block and the two Return Guarantee blocks after it set only the text slots. They
        ' add no Fund element to Fund_allocation, so these three funds appear in the display lists
        ' but not in the XML fragment.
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

        ' Return Guarantee Fund 5 extends the chain to Fund11, using the same test that the
        ' previous slot is filled and this one is empty.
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

        ' Return Guarantee Fund 10 can take up to Fund12, the last slot before Maximiser V.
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

        ' The first branch also tests Fund13, but only this block can set Fund13, so that slot is
        ' always empty here and the extra test does not change which branch runs.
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
            ' Fund13 is used only when all twelve earlier funds have positive percentages, so with
            ' thirteen slots for thirteen funds no positive fund is dropped from the first list.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        ' Maximiser V is the last element of the first pass, and like the others after MultiCap
        ' Growth it is written even when its percentage is zero.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The second list repeats the placement rule using the percentage properties ending in 2.
        ' Its slots are separate, so a fund may sit at a different position in each list.
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If

        ' As in the first list, Bluechip goes to Fund1_2 unless MultiCap Growth already took it,
        ' and to Fund2_2 otherwise.
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If

        ' Opportunities takes the first empty slot among Fund1_2 to Fund3_2. Example: Growth2 0,
        ' Bluechip2 0.5, Opportunity2 0.5 gives Fund1_2 Bluechip and Fund2_2 Opportunities.
        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If

        ' Dynamic P/E in the second list runs to Fund4_2, which is reached only when the three
        ' funds before it are all positive.
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If

        ' MultiCap Balanced spans Fund1_2 to Fund5_2 under the same rule.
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

        ' Income spans Fund1_2 to Fund6_2, with each ElseIf again relying on the earlier slots
        ' being filled in order.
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

        ' Money Market is the seventh fund of the second list, so it reaches Fund7_2 only when all
        ' six before it are positive.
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

        ' The second list has no Highest NAV or Return Guarantee funds, so Maximiser V follows
        ' Money Market here. Its first branch tests Fund1_2 to Fund6_2 but not Fund7_2. Fund7_2
        ' can be filled only once Fund1_2 to Fund6_2 are filled, so the branch chosen is the same.
        ' Fund8_2 is reached only when all seven earlier funds are positive.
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
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If

        ' The closing tag is written after the first pass only, so the fragment lists at most the
        ' ten first-list funds that write elements. Nothing from the second list appears in it.
        Fund_allocation.Append("</FundAllocations>")

        ' The " %" suffix goes only on filled slots, so empty slots stay empty and a caller can
        ' test for zero length to skip them. For example "Income Fund :40" becomes "Income Fund
        ' :40 %". It has to come after placement, because placement decides which slots are taken
        ' from their length.
        If Fund1.Length > 0 Then
            Fund1 = Fund1 + " %"
        End If
        If Fund2.Length > 0 Then
            Fund2 = Fund2 + " %"
        End If
        If Fund3.Length > 0 Then
            Fund3 = Fund3 + " %"
        End If
        If Fund4.Length > 0 Then
            Fund4 = Fund4 + " %"
        End If
        If Fund5.Length > 0 Then
            Fund5 = Fund5 + " %"
        End If
        If Fund6.Length > 0 Then
            Fund6 = Fund6 + " %"
        End If
        If Fund7.Length > 0 Then
            Fund7 = Fund7 + " %"
        End If
        If Fund8.Length > 0 Then
            Fund8 = Fund8 + " %"
        End If
        If Fund9.Length > 0 Then
            Fund9 = Fund9 + " %"
        End If
        If Fund10.Length > 0 Then
            Fund10 = Fund10 + " %"
        End If
        If Fund11.Length > 0 Then
            Fund11 = Fund11 + " %"
        End If
        If Fund12.Length > 0 Then
            Fund12 = Fund12 + " %"
        End If
        If Fund13.Length > 0 Then
            Fund13 = Fund13 + " %"
        End If
        ' The second list gets the same suffix rule, slot by slot from Fund1_2 to Fund8_2.
        ' Unfilled slots are left as empty strings.
        If Fund1_2.Length > 0 Then
            Fund1_2 = Fund1_2 + " %"
        End If
        If Fund2_2.Length > 0 Then
            Fund2_2 = Fund2_2 + " %"
        End If
        If Fund3_2.Length > 0 Then
            Fund3_2 = Fund3_2 + " %"
        End If
        If Fund4_2.Length > 0 Then
            Fund4_2 = Fund4_2 + " %"
        End If
        If Fund5_2.Length > 0 Then
            Fund5_2 = Fund5_2 + " %"
        End If
        If Fund6_2.Length > 0 Then
            Fund6_2 = Fund6_2 + " %"
        End If
        If Fund7_2.Length > 0 Then
            Fund7_2 = Fund7_2 + " %"
        End If
        If Fund8_2.Length > 0 Then
            Fund8_2 = Fund8_2 + " %"
        End If
    End Sub

End Class
