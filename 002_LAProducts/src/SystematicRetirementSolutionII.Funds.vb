Option Strict Off
Option Explicit On
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class SystematicRetirementSolutionII
    Inherits Product

#Region " Private Sub "

    ''' <summary>
    ''' Builds two ordered sets of display lines from the input shares. Fund1 to Fund13 hold the
    ''' first allocation and Fund1_2 to Fund8_2 hold the second, which is read from the PCT2 inputs.
    ''' Funds are always tested in the same fixed order, and a fund with a share of zero or less
    ''' gets no line. Each fund that is shown takes the lowest free slot, so the shown lines sit at
    ''' the top with no gaps. It also writes the first allocation as XML into Fund_allocation.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every slot must be cleared before placement starts. Each block below finds its slot by
        ' testing Len of earlier slots, so text left from an earlier call would push funds into
        ' lower slots. Clearing also keeps every slot from being Nothing, so the .Length checks at
        ' the end cannot fail.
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
        ' The _2 slots are cleared here as well, even though the second allocation is placed much
        ' later. Its blocks use the same Len tests, so text left from an earlier call would shift
        ' those lines too.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""
        ' This opens the root element, and the closing tag comes after all first-allocation
        ' blocks. Every Fund element appended in between lies inside it, so any new fund block
        ' must be added before the closing tag.
        Fund_allocation.Append("<FundAllocations>")
        ' The first fund in the order needs no slot test, because Fund1 was just cleared and a
        ' positive share always lands there. A share of zero, a negative share or NaN fails the >
        ' 0 test and leaves Fund1 empty.
        If EbiInput.MultiCapGrowthPCT > 0.0# Then
            ' Shares are stored as fractions and shown as percentages, for example 0.25 gives
            ' "MultiCap Growth Fund :25". The number is turned into text by VB's default Double
            ' conversion, so 0.125 shows as 12.5 and the decimal separator follows the current
            ' culture.
            Fund1 = "MultiCap Growth Fund :" & (EbiInput.MultiCapGrowthPCT * 100.0#)
            ' Each Fund element is built from literal text and the converted number, with Name
            ' before Value. Its text must stay in step with the display line if the figure format
            ' changes.
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            ' The XML Value holds the same percentage figure as the display line, not the raw
            ' fraction.
            Fund_allocation.Append("<Value>" & (EbiInput.MultiCapGrowthPCT * 100.0#) & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' This is the second fund in the order, so only the first slot can already be taken.
        If EbiInput.BluechipPCT > 0.0# And Len(Fund1) = 0 Then
            ' Fund1 is empty here only when MultiCap Growth had no positive share, so Bluechip
            ' moves up to the first line. Example: MultiCap 0 and Bluechip 0.3 give Fund1 =
            ' "Bluechip Fund :30".
            Fund1 = "Bluechip Fund :" & (EbiInput.BluechipPCT * 100.0#)
        ElseIf EbiInput.BluechipPCT > 0.0# Then
            ' This branch runs when Bluechip is positive and MultiCap Growth already holds Fund1.
            ' Example: MultiCap 0.5 and Bluechip 0.5 put MultiCap Growth in Fund1 and "Bluechip
            ' Fund :50" in Fund2.
            Fund2 = "Bluechip Fund :" & (EbiInput.BluechipPCT * 100.0#)
        End If
        ' The XML elements are appended in the same fixed order as the display tests. The document
        ' therefore lists funds in that order, whichever slots they took.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.BluechipPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Filled slots always form an unbroken run from Fund1 down. Because of that, each later
        ' branch only needs to test one slot: if Fund2 is empty, Fund1 must be the only filled
        ' slot. The k-th fund in the order can need at most slot k.
        If EbiInput.OpportunityPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' Both earlier slots being empty means neither MultiCap Growth nor Bluechip was shown,
            ' so Opportunities becomes the first line.
            Fund1 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100.0#)
        ElseIf EbiInput.OpportunityPCT > 0.0# And Len(Fund2) = 0 Then
            ' This branch runs when Fund1 is filled and Fund2 is empty, so exactly one of the two
            ' earlier funds was shown. Which one it was does not matter to this block.
            Fund2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100.0#)

        ElseIf EbiInput.OpportunityPCT > 0.0# Then
            ' This branch runs only when Fund1 and Fund2 are both filled, so slot 3 is the lowest
            ' free one. It is also the furthest down this fund can go.
            Fund3 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.OpportunityPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Example: MultiCap 0, Bluechip 0.4, Opportunities 0, Dynamic P/E 0.6. Bluechip takes
        ' Fund1, and the first test here fails because Fund1 is filled. Fund2 is empty, so Dynamic
        ' P/E takes Fund2, and Fund3 and Fund4 stay empty.
        If EbiInput.DynamicPEPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100.0#)

        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund2) = 0 Then
            ' Fund1 must be filled here, because the first branch failed while the share was
            ' positive and filled slots form an unbroken run. With Fund2 empty, exactly one
            ' earlier fund was shown.
            Fund2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100.0#)

        ElseIf EbiInput.DynamicPEPCT > 0.0# And Len(Fund3) = 0 Then
            ' Fund2 is filled and Fund3 is empty, so two of the three earlier funds were shown and
            ' Dynamic P/E becomes the third line.
            Fund3 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100.0#)

        ElseIf EbiInput.DynamicPEPCT > 0.0# Then
            ' All three earlier funds were shown, so Dynamic P/E takes Fund4, the highest slot it
            ' can need.
            Fund4 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100.0#)

        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.DynamicPEPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The first branch needs every earlier slot empty, and the later branches rely on the
        ' unbroken-run rule above. Changing the order of these blocks changes which line each fund
        ' lands on.
        If EbiInput.MultiCapBalPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            ' The first branch tests all four earlier slots. By the unbroken-run rule, testing
            ' Fund1 alone would give the same result, so the extra tests do not change the
            ' outcome.
            Fund1 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100.0#)

        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT > 0.0# Then
            ' Fund5 is reached only when all four earlier funds were shown. Example: a share of
            ' 0.2 for each of the first five funds fills Fund1 to Fund5 in order, with this one as
            ' "MultiCap Balanced Fund :20".
            Fund5 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MultiCapBalPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Example: only Opportunities 0.5 and Income 0.5 are positive. Opportunities took Fund1,
        ' so this first test fails. Fund2 is empty, so the next branch puts "Income Fund :50" in
        ' Fund2 and the later branches are skipped.
        If EbiInput.IncomePCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)

        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)

        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)

        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)

        ElseIf EbiInput.IncomePCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)

        ElseIf EbiInput.IncomePCT > 0.0# Then
            ' This branch runs only when all five earlier funds were shown. Fund6 is the furthest
            ' this fund can be placed.
            Fund6 = "Income Fund :" & (EbiInput.IncomePCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Income Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.IncomePCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' VB's And evaluates every operand, unlike AndAlso, so all the Len calls run even for a
        ' share of zero. The result is the same, because Len returns 0 for an empty slot and never
        ' changes a slot.
        If EbiInput.MoneyMarketPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT > 0.0# Then
            ' All six earlier funds were shown, so Money Market takes Fund7.
            Fund7 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MoneyMarketPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' From here on the first branch grows by one Len test per fund. It always covers every
        ' slot an earlier fund could have used, which is one fewer than this fund's own position
        ' in the order.
        If EbiInput.HighNAVAPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            Fund1 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)

        ElseIf EbiInput.HighNAVAPCT > 0.0# Then
            ' Fund8 is the highest slot for Highest NAV Fund A, reached only when all seven
            ' earlier shares are positive.
            Fund8 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund A</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVAPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Example: if only Income and Highest NAV Fund B are positive, Income sits in Fund1, so
        ' the first test fails on Fund1. The Fund2 branch then places Highest NAV Fund B second.
        If EbiInput.HighNAVBPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Fund1 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)

        ElseIf EbiInput.HighNAVBPCT > 0.0# Then
            ' All eight earlier funds were shown, so this fund becomes the ninth line.
            Fund9 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund B</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVBPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The ElseIf chain stops at the first branch whose slot is empty. A fund is therefore
        ' written to exactly one slot and never overwrites a filled one.
        If EbiInput.HighNAVCPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)

        ElseIf EbiInput.HighNAVCPCT > 0.0# Then
            ' Fund10 is used only when all nine earlier shares are positive.
            Fund10 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVCPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 5 is eleventh in the order, so its branches cover Fund1 to Fund11.
        If EbiInput.RGF5PCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            Fund1 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)

        ElseIf EbiInput.RGF5PCT > 0.0# Then
            ' This branch runs only when all ten earlier funds were shown.
            Fund11 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.RGF5PCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The same pattern applies with one more slot: this fund is twelfth in the order, so
        ' Fund12 is its highest possible slot.
        If EbiInput.RGF10PCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Fund1 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)

        ElseIf EbiInput.RGF10PCT > 0.0# Then
            ' All eleven earlier funds were shown, so Fund12 is the lowest free slot.
            Fund12 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.RGF10PCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' This first test also checks Fund13. Only this block ever writes Fund13, and it was
        ' cleared at the start, so that extra test is always true here and does not change the
        ' outcome.
        If EbiInput.MaximizerPCT > 0.0# And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)

        ElseIf EbiInput.MaximizerPCT > 0.0# Then
            ' This branch runs only when all twelve earlier shares are positive. After it, every
            ' first-allocation slot is filled, which is how thirteen slots hold all thirteen
            ' funds.
            Fund13 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100.0#)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MaximizerPCT * 100.0#) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The second allocation fills its own slots, starting again at Fund1_2, whatever the first
        ' allocation used. It has no XML output, and it lists no Highest NAV or Return Guarantee
        ' funds.
        If EbiInput.MultiCapGrowthPCT2 > 0.0# Then
            ' Fund1_2 was cleared at the start and no earlier block writes it, so the first fund
            ' of the second allocation needs no slot test.
            Fund1_2 = "MultiCap Growth Fund :" & (EbiInput.MultiCapGrowthPCT2 * 100.0#)
        End If

        ' The _2 blocks follow the same rules as the first set: fixed order, shares of zero or
        ' less left out, and each fund placed in the lowest free slot.
        If EbiInput.BluechipPCT2 > 0.0# And Len(Fund1_2) = 0 Then
            ' Example: MultiCapGrowthPCT2 0 and BluechipPCT2 1 give Fund1_2 = "Bluechip Fund
            ' :100". The first allocation's lines are not touched by any _2 block.
            Fund1_2 = "Bluechip Fund :" & (EbiInput.BluechipPCT2 * 100.0#)

        ElseIf EbiInput.BluechipPCT2 > 0.0# Then
            ' MultiCap Growth already holds Fund1_2, so Bluechip goes second.
            Fund2_2 = "Bluechip Fund :" & (EbiInput.BluechipPCT2 * 100.0#)

        End If

        If EbiInput.OpportunityPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100.0#)

        ElseIf EbiInput.OpportunityPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            ' Fund1_2 is filled and Fund2_2 is empty, so exactly one of the two earlier funds in
            ' the second allocation was shown.
            Fund2_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100.0#)

        ElseIf EbiInput.OpportunityPCT2 > 0.0# Then
            ' Both earlier second-allocation funds were shown, so Opportunities takes Fund3_2, its
            ' highest possible slot.
            Fund3_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100.0#)

        End If

        If EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100.0#)

        ElseIf EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100.0#)

        ElseIf EbiInput.DynamicPEPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100.0#)

        ElseIf EbiInput.DynamicPEPCT2 > 0.0# Then
            ' All three earlier funds in the second allocation were shown, so Dynamic P/E becomes
            ' the fourth line.
            Fund4_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100.0#)

        End If

        If EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100.0#)

        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100.0#)
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0# Then
            ' Fund5_2 is the highest slot MultiCap Balanced can need in the second allocation,
            ' reached only when the four earlier shares are all positive.
            Fund5_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100.0#)
        End If

        ' The second allocation has no Highest NAV or Return Guarantee blocks. After Income and
        ' Money Market comes Maximiser V, which is eighth in this order, so eight _2 slots are
        ' enough.
        If EbiInput.IncomePCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Fund1_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)

        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)

        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)

        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)

        ElseIf EbiInput.IncomePCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)

        ElseIf EbiInput.IncomePCT2 > 0.0# Then
            ' This branch runs only when all five earlier second-allocation shares are positive.
            Fund6_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100.0#)
        End If
        If EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)

        ElseIf EbiInput.MoneyMarketPCT2 > 0.0# Then
            ' Money Market is seventh in the second order, so Fund7_2 is its highest slot.
            Fund7_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100.0#)
        End If
        ' The first branch does not test Fund7_2. By the unbroken-run rule, Fund7_2 can only be
        ' filled once Fund1_2 to Fund6_2 are filled, so the outcome is the same.
        If EbiInput.MaximizerPCT2 > 0.0# And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)

        ElseIf EbiInput.MaximizerPCT2 > 0.0# Then
            ' Fund8_2 is filled only when all eight second-allocation shares are positive, which
            ' uses every _2 slot.
            Fund8_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100.0#)
        End If
        ' This closes the root element opened at the start of the method. Only the first
        ' allocation's funds are inside it.
        Fund_allocation.Append("</FundAllocations>")
        ' The percent sign is added only after every slot has been placed, and only to filled
        ' slots. An unused slot therefore stays an empty string with length 0. Example: "Bluechip
        ' Fund :40" becomes "Bluechip Fund :40 %".
        If Fund1.Length > 0 Then Fund1 = Fund1 & " %"
        ' Because an unused slot is never given the suffix, a length of 0 marks a slot with no
        ' line both before and after this step.
        If Fund2.Length > 0 Then Fund2 = Fund2 & " %"
        If Fund3.Length > 0 Then Fund3 = Fund3 & " %"
        If Fund4.Length > 0 Then Fund4 = Fund4 & " %"
        If Fund5.Length > 0 Then Fund5 = Fund5 & " %"
        If Fund6.Length > 0 Then Fund6 = Fund6 & " %"
        If Fund7.Length > 0 Then Fund7 = Fund7 & " %"
        If Fund8.Length > 0 Then Fund8 = Fund8 & " %"
        If Fund9.Length > 0 Then Fund9 = Fund9 & " %"
        If Fund10.Length > 0 Then Fund10 = Fund10 & " %"
        If Fund11.Length > 0 Then Fund11 = Fund11 & " %"
        If Fund12.Length > 0 Then Fund12 = Fund12 & " %"
        If Fund13.Length > 0 Then Fund13 = Fund13 & " %"
        ' The second allocation's lines get the same suffix, and its empty slots also stay at
        ' length 0.
        If Fund1_2.Length > 0 Then Fund1_2 = Fund1_2 & " %"
        If Fund2_2.Length > 0 Then Fund2_2 = Fund2_2 & " %"
        If Fund3_2.Length > 0 Then Fund3_2 = Fund3_2 & " %"
        If Fund4_2.Length > 0 Then Fund4_2 = Fund4_2 & " %"
        If Fund5_2.Length > 0 Then Fund5_2 = Fund5_2 & " %"
        If Fund6_2.Length > 0 Then Fund6_2 = Fund6_2 & " %"
        If Fund7_2.Length > 0 Then Fund7_2 = Fund7_2 & " %"
        ' Nothing in this method checks that an allocation's shares add up to 100. Each line shows
        ' its own share as converted, so a set of shares with a total other than 100 is shown
        ' unchanged.
        If Fund8_2.Length > 0 Then Fund8_2 = Fund8_2 & " %"
    End Sub
#End Region


End Class
