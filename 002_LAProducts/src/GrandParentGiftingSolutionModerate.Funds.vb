' Turns the fund percentages held in EbiInput into two kinds of output. The first is an XML
' fragment of fund allocations appended to Fund_allocation. The second is a set of compact text
' slots, Fund1 to Fund13 and Fund1_2 to Fund8_2, each holding a "Name :percent %" label for a fund
' whose share is above zero. Funds are visited in a fixed order, and each positive one takes the
' lowest empty slot, so the filled slots always form an unbroken run starting at slot 1. Only the
' first set of percentages feeds the XML. The second set has no Highest NAV or Return Guarantee
' entries and fills only the _2 slots.
Option Strict Off
Option Explicit On
Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product


    ''' <summary>
    ''' Reads the first and second sets of percentages from EbiInput and scales each by 100 for
    ''' display, so 0.25 shows as 25. It returns nothing and writes only to shared fields: the label
    ''' slots and Fund_allocation. Callers read those fields afterward. The slots are reset here,
    ''' but Fund_allocation is only appended to. Before the call it must therefore be empty, or hold
    ''' only what should come before this block.
    ''' </summary>
    Private Sub ArrangeFunds()
        'Fund Split
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = "" : Fund6 = "" : Fund7 = "" : Fund8 = "" : Fund9 = "" : Fund10 = "" : Fund11 = "" : Fund12 = "" : Fund13 = ""
        Fund1_2 = "" : Fund2_2 = "" : Fund3_2 = "" : Fund4_2 = "" : Fund5_2 = "" : Fund6_2 = "" : Fund7_2 = "" : Fund8_2 = ""
        ' This opens the XML fragment. The matching close tag is appended only after the second
        ' set has been placed. Each Fund element carries a literal Name and a Value equal to the
        ' share times 100. The number is joined in with &, so VB's string conversion turns it into
        ' text and nothing is escaped.
        Fund_allocation.Append("<FundAllocations>")
        ' MultiCap Growth is first in the order, so when positive it always lands in Fund1 and
        ' needs no slot test. It is the only fund whose Fund element is written only when its
        ' share is above zero. Every later fund writes its element even at zero, so the fragment
        ' holds 12 Fund elements, or 13 when MultiCap Growth is positive.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            Fund_allocation.Append("<Value>" & EbiInput.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' Every fund below follows the same placement pattern. The first branch needs all earlier
        ' slots empty and takes Fund1. Each later branch takes the next slot if that slot is
        ' empty, and the last branch takes the slot numbered by the fund's position in the order.
        ' Filled slots always form a prefix, so an empty Fund1 means all slots are empty and these
        ' single-slot checks find the first gap. A zero or negative share matches no branch and
        ' leaves the slots untouched.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' This element sits outside the If, so Bluechip appears in the XML with Value 0 when its
        ' share is 0. MultiCap Growth above behaves differently.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Worked example: MultiCapGrowthPCT 0.4, BluechipPCT 0, OpportunityPCT 0.6. Fund1 already
        ' holds the MultiCap Growth label, so the first branch fails. Fund2 is still empty because
        ' Bluechip matched no branch, so Fund2 becomes "Opportunities Fund :60". The XML meanwhile
        ' gets MultiCap Growth 40, Bluechip 0 and Opportunities Fund 60, in that order.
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

        ' The order of XML elements is fixed by the order of the code and never compacts. The slot
        ' a label lands in depends on how many earlier funds were positive. If Dynamic P/E is the
        ' only positive fund among the first four, its label goes to Fund1, not Fund4.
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

        ' VB's And evaluates every operand, so all the Len calls run even after one fails. The
        ' result is the same as a short-circuit test. Fund5 is reachable only when all four
        ' earlier funds are positive.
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

        ' Income is the sixth fund in the order, so Fund6 is its deepest slot. Each fund in this
        ' chain reaches one slot further than the fund before it.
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

        ' The label and the XML Name share the fund name. The label joins the name to the number
        ' with " :" and gets " %" at the end of the method, while the XML keeps the bare number in
        ' Value.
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

        ' From here on, the first set holds funds that have no counterpart in the second set.
        ' Fund8 and the slots after it can only be reached in the first set, while the _2 slots
        ' stop at Fund8_2.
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

        ' The first branch for Highest NAV Fund B now tests eight slots. If every earlier fund
        ' were positive, the prefix would already reach Fund8 and this label would take Fund9.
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

        ' The display label is set first; the Fund element is written after the label block.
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

        ' The Return Guarantee funds are placed after the Highest NAV funds. Fund 5 can reach
        ' Fund11 and Fund 10 can reach Fund12. As with Highest NAV Fund C, each label block is
        ' followed by its Fund element.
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
        ' The Return Guarantee Fund 10 element follows the RGF5 element directly, so the two are
        ' adjacent in the XML whichever slots their labels took.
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

        ' The Maximiser test also checks Fund13. Only this block can fill Fund13, so that operand
        ' is always empty when reached and does not change the outcome. Fund13 is taken only when
        ' all twelve earlier funds in the first set are positive.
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
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        ' This is the last Fund element of the first set. It is written after the Maximiser label
        ' block, like the elements before it.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The same placement scheme now runs over the _2 slots using the PCT2 percentages. This
        ' part writes no XML, so Fund_allocation reflects only the first set. When
        ' MultiCapGrowthPCT2 is positive it always takes Fund1_2, because every _2 slot was reset
        ' above.
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If
        ' From here the second-set blocks match their first-set counterparts slot for slot.
        ' Bluechip goes to Fund2_2 only when Fund1_2 already holds MultiCap Growth.
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If
        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If
        ' As in the first set, MultiCap Balanced is fifth in the order, so Fund5_2 is its deepest
        ' slot.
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
        ' The second set has no Highest NAV or Return Guarantee funds, so after Income only Money
        ' Market and Maximiser V remain.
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

        ' Money Market reaches Fund7_2 only when all six earlier second-set funds are positive.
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

        ' Maximiser V is the eighth fund of the second set, so its deepest slot is Fund8_2. Its
        ' first branch tests only Fund1_2 through Fund6_2. Under the prefix rule, an empty Fund1_2
        ' already means every slot is empty, so the placement is the same.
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
        ' This closes the fragment. The second-set code appends nothing, so placing the tag here
        ' gives the same XML as placing it straight after the Maximiser element.
        Fund_allocation.Append("</FundAllocations>")


        ' The suffix pass runs after all placement, so the tests above only ever compared bare
        ' labels. Empty slots are skipped so that unused slots stay "" rather than holding a lone
        ' " %". For example, "MultiCap Growth Fund :40" becomes "MultiCap Growth Fund :40 %",
        ' while the XML Value stays 40 with no sign.
        If Fund1.Length > 0 Then
            Fund1 += " %" : End If
        If Fund2.Length > 0 Then
            Fund2 += " %" : End If
        If Fund3.Length > 0 Then
            Fund3 += " %" : End If
        If Fund4.Length > 0 Then
            Fund4 += " %" : End If
        If Fund5.Length > 0 Then
            Fund5 += " %" : End If
        If Fund6.Length > 0 Then
            Fund6 += " %" : End If
        If Fund7.Length > 0 Then
            Fund7 += " %" : End If
        If Fund8.Length > 0 Then
            Fund8 += " %" : End If
        If Fund9.Length > 0 Then
            Fund9 += " %" : End If
        If Fund10.Length > 0 Then
            Fund10 += " %" : End If
        If Fund11.Length > 0 Then
            Fund11 += " %" : End If
        If Fund12.Length > 0 Then
            Fund12 += " %" : End If
        If Fund13.Length > 0 Then
            Fund13 += " %" : End If
        ' This is the same suffix pass over the second-set slots. Fund1_2 through Fund8_2 cover
        ' every slot the second set can fill.
        If Fund1_2.Length > 0 Then
            Fund1_2 += " %" : End If
        If Fund2_2.Length > 0 Then
            Fund2_2 += " %" : End If
        If Fund3_2.Length > 0 Then
            Fund3_2 += " %" : End If
        If Fund4_2.Length > 0 Then
            Fund4_2 += " %" : End If
        If Fund5_2.Length > 0 Then
            Fund5_2 += " %" : End If
        If Fund6_2.Length > 0 Then
            Fund6_2 += " %" : End If
        If Fund7_2.Length > 0 Then
            Fund7_2 += " %" : End If
        If Fund8_2.Length > 0 Then
            Fund8_2 += " %" : End If

    End Sub
End Class
