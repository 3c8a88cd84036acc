' Turns the fund percentages held on EbiInput into two outputs on the product: XML Fund elements
' in a fixed order in the Fund_allocation builder, and short display lines packed into Fund1 to
' Fund13 for the first person and Fund1_2 to Fund8_2 for the second. ArrangeFunds clears the
' slots, then walks the funds in a fixed order and puts each positive percentage into the first
' empty slot. As a result, filled slots always form an unbroken run starting at slot 1. Only the
' first person's funds reach the XML; the second person's are placed into slots only. Each
' percentage is multiplied by 100 for both outputs, and every filled slot gets a trailing " %" at
' the very end.
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

#Region " Fund Methods "

    ''' <summary>
    ''' Expects EbiInput to already hold the percentages. Fund_allocation is only appended to, never
    ''' cleared here, so each call adds one more FundAllocations block after whatever it already
    ''' held. All slot fields are reset first because the placement tests below treat a zero-length
    ''' string as a free slot. Leftover text from an earlier call would occupy slots and shift or
    ''' overwrite new entries.
    ''' </summary>
    Private Sub ArrangeFunds()

        ' July 2007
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
        ' The second person has eight slots, one for each fund in the shorter list placed in the
        ' second half of this method.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<FundAllocations>")

        ' MultiCap Growth
        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' MultiCap Growth is the first fund in the order, so when positive it always takes
            ' Fund1 without any free-slot test. Example: MultiCapGrowthPCT 0.25 gives "MultiCap
            ' Growth Fund :25", which becomes "MultiCap Growth Fund :25 %" after the suffix pass
            ' at the end.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100

            ' 05/02/2007 Open fund list
            Fund_allocation.Append("<Fund>")
            ' This fund's XML element is written only when its percentage is positive; every later
            ' fund's element is written unconditionally.
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            ' The Value holds the same number as the display slot, the percentage times 100, so
            ' 0.25 produces <Value>25</Value>.
            Fund_allocation.Append("<Value>" & EbiInput.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If

        ' Bluechip Fund
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' Fund1 is still empty here only when MultiCap Growth was zero or less, in which case
            ' Bluechip moves up to the first slot.
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' At most one fund comes before Bluechip, so Fund2 is the only other slot it can need.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        ' From here on, each fund's element is appended whatever its percentage, so a zero or
        ' negative allocation still yields a Fund element with that Value. This keeps the XML list
        ' in the same fixed order on every call.
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Opportunities Fund
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' Because every earlier fund took either the first free slot or none, filled slots are
            ' always a run from Fund1. So Fund1 and Fund2 both empty means nothing is placed yet,
            ' and the ElseIf chain simply finds the first empty slot. Example: MultiCap Growth 0,
            ' Bluechip 0.25 and Opportunities 0.75 put Bluechip in Fund1 and Opportunities in
            ' Fund2.
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            ' This branch runs only when Fund1 and Fund2 are both taken, which needs two positive
            ' funds before this one, so Fund3 is certain to be empty.
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.OpportunityPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Dynamic P/E Fund
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            ' Each ElseIf below tests just one slot, which is enough only because of the
            ' unbroken-run rule. Placing any fund somewhere other than the first free slot would
            ' make these single-slot tests pick the wrong place.
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            ' The n-th fund in the order can land no further down than slot n, so Dynamic P/E, the
            ' fourth, reaches Fund4 only when all three funds before it are positive.
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.DynamicPEPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' MultiCap Balanced Fund
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            ' Fifth fund, so at most the fifth slot; this branch runs only when all four earlier
            ' funds were placed.
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MultiCapBalPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Income Fund
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 Then
            ' Example: if Income is the only positive percentage, at 0.5, every slot is empty and
            ' Fund1 becomes "Income Fund :50".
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
            ' Income is the sixth fund, so Fund6 is the furthest it can go.
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Income Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.IncomePCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Money Market Fund
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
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
            ' Seventh fund, seventh slot at most; Fund7 is used only when all six earlier funds
            ' were positive.
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MoneyMarketPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund A
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            ' The Highest NAV and Return Guarantee funds exist only in the first person's list,
            ' which is why the first person needs thirteen slots and the second only eight.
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
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        ' Element names are fixed text, and only the Value part varies with the input.
        Fund_allocation.Append("<Name>Highest NAV Fund A</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVAPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund B
        If EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            ' Ninth fund; the first branch needs Fund1 through Fund8 empty, which by the run rule
            ' is the same as Fund1 being empty.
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
            ' Fund9 is written only when all eight funds before Highest NAV Fund B were positive.
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund B</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVBPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund C
        If EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And _
            Len(Fund9) = 0 Then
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
            ' Tenth fund, so the chain ends at Fund10.
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.HighNAVCPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 5
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And _
            Len(Fund9) = 0 And Len(Fund10) = 0 Then
            ' Return Guarantee Fund 5 is the eleventh fund; its chain runs one slot further than
            ' the previous fund's, up to Fund11.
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
            ' Fund11 is reached only when every one of the ten earlier funds was positive.
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.RGF5PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 10
        If EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And _
            Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            ' Twelfth fund; same first-free-slot search, now over Fund1 to Fund12.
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
            ' Fund12 is written only when all eleven earlier funds were positive.
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.RGF10PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Maximizer
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
            Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And _
            Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            ' The first test covers all thirteen slots, though by the run rule an empty Fund1
            ' already implies the rest are empty. The display label here reads "Maximiser V",
            ' while the XML name appended below is the longer "Maximiser V Fund :".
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
            ' Fund13 is written only when all twelve earlier funds were positive, the single case
            ' that needs the thirteenth slot.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        ' 05/02/2007 Open fund list
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & EbiInput.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        'Person2 ******************************************************************************************************************

        ' MultiCap Growth
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            ' The second person's funds follow the same first-free-slot rule over Fund1_2 to
            ' Fund8_2 but with a shorter list of eight funds. Nothing is appended to
            ' Fund_allocation for them.
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If

        ' Bluechip Fund
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            ' Bluechip moves to the first slot only when the second person's MultiCap Growth was
            ' zero or less.
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If

        ' Opportunities Fund
        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            ' Fund3_2 is reached only when both earlier second-person funds were positive, so it
            ' is certain to be free.
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If

        ' Dynamic P/E Fund
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            ' Fourth fund in this list, so the chain ends at Fund4_2.
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If

        ' MultiCap Balanced Fund
        If EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And _
        Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        ElseIf EbiInput.MultiCapBalPCT2 > 0 Then
            ' Fifth fund, at most the fifth slot; the single-slot ElseIf tests rely on the same
            ' unbroken-run rule as the first person's list.
            Fund5_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100
        End If

        ' Income Fund
        If EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And _
        Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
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
            ' Sixth fund; Fund6_2 is written only when all five earlier second-person funds were
            ' positive.
            Fund6_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100
        End If

        ' Money Market Fund
        If EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And _
        Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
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
            ' Money Market is the seventh fund here, so it reaches Fund7_2 only with every earlier
            ' second-person fund positive.
            Fund7_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100
        End If

        ' Maximizer
        If EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And _
            Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            ' Maximizer is the eighth fund in this list. Its first test checks slots 1 to 6, and
            ' the chain still goes on to Fund7_2 and Fund8_2. As above, an empty Fund1_2 already
            ' means all later slots are empty, so this gives the same result as checking all
            ' seven.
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
            ' Fund8_2 fills only when all seven earlier second-person funds are positive.
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If

        'End ******************************************************************************************************************

        ' 05/02/2007 Open fund list 
        Fund_allocation.Append("</FundAllocations>")

        ' Only non-empty slots get the " %" suffix, so unused slots stay zero-length and can still
        ' be tested for emptiness. Example: "Income Fund :50" becomes "Income Fund :50 %". This
        ' runs after all placement, so no label gets the suffix twice in one call.
        If Fund1.Length > 0 Then Fund1 = Fund1 & " %"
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
        ' Same suffix rule for the second person's eight slots; an empty Fund1_2 stays empty.
        If Fund1_2.Length > 0 Then Fund1_2 = Fund1_2 & " %"
        If Fund2_2.Length > 0 Then Fund2_2 = Fund2_2 & " %"
        If Fund3_2.Length > 0 Then Fund3_2 = Fund3_2 & " %"
        If Fund4_2.Length > 0 Then Fund4_2 = Fund4_2 & " %"
        If Fund5_2.Length > 0 Then Fund5_2 = Fund5_2 & " %"
        If Fund6_2.Length > 0 Then Fund6_2 = Fund6_2 & " %"
        If Fund7_2.Length > 0 Then Fund7_2 = Fund7_2 & " %"
        If Fund8_2.Length > 0 Then Fund8_2 = Fund8_2 & " %"

    End Sub

#End Region

End Class
