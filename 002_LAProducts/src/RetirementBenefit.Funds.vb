' Turns the fund split held in EbiInput_PinSup into two kinds of output: numbered label slots and
' an XML fragment. ArrangeFunds first empties the thirteen first-set slots, Fund1 to Fund13, and
' the eight second-set slots, Fund1_2 to Fund8_2. It then walks the funds in a fixed order and
' puts each positive share into the lowest empty slot as "name :number", where number is the share
' times 100. For the first set only, it also appends a <FundAllocations> block to the shared
' Fund_allocation builder. Last, each filled slot gets a " %" suffix, so the slots and the builder
' hold their final text only once the method has returned.
Imports System.Text.StringBuilder
Imports LAProducts.SharedFunctions
Imports System.Math
Partial Public Class RetirementBenefit
    Inherits Product

#Region "Private Sub ArrangeFunds()"
    ''' <summary>
    ''' Placement works because slots fill from the bottom with no gaps. Each fund's first branch
    ''' needs every earlier slot empty, and each later branch tests only one slot, so the first
    ''' empty slot always wins. The fund checked k-th can reach at most slot k, which is why
    ''' thirteen first-set slots and eight second-set slots are enough and no positive share is ever
    ''' dropped. Slot order follows the checking order, not the size of the share.
    ''' </summary>
    Private Sub ArrangeFunds()
        '****COMMENTS :  To arrange the allocations in order on the AI201 form *****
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

        ' The second set has its own eight slots, one for each fund it checks, and is filled
        ' independently of Fund1 to Fund13.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' Fund_allocation is only appended to in this method, never cleared. Each call therefore
        ' adds one more complete <FundAllocations> block after whatever the builder already holds.
        Fund_allocation.Append("<FundAllocations>")
        ' MultiCap Growth is checked first, so when its share is positive it always takes Fund1.
        ' It is also the only fund whose XML entry is written only for a positive share.
        If EbiInput_PinSup.MultiCapGrowthPCT > 0 Then
            ' Multiplying by 100 turns the stored share into the number shown; for example, 0.25
            ' gives "MultiCap Growth Fund :25". The " %" is added at the end of the method, not
            ' here.
            Fund1 = "MultiCap Growth Fund :" & EbiInput_PinSup.MultiCapGrowthPCT * 100
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>" & "MultiCap Growth Fund" & "</Name>")
            ' The Value text is the same share times 100 used in the slot label, with no percent
            ' sign.
            Fund_allocation.Append("<Value>" & EbiInput_PinSup.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' Bluechip goes to Fund1 when MultiCap Growth left it empty, and otherwise to Fund2. A
        ' zero or negative share takes no slot.
        If EbiInput_PinSup.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT * 100
        ElseIf EbiInput_PinSup.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT * 100
        End If
        ' These appends sit outside the If. A Bluechip entry is therefore written whatever the
        ' share, and a zero share shows as <Value>0</Value>. The same holds for every fund after
        ' this one.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Bluechip Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Worked case: MultiCap Growth 0.3, Bluechip 0, Opportunities 0.5. Fund1 already holds
        ' MultiCap Growth and Fund2 is still empty, so the second branch puts "Opportunities Fund
        ' :50" in Fund2.
        If EbiInput_PinSup.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT * 100
        ElseIf EbiInput_PinSup.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT * 100
        ElseIf EbiInput_PinSup.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Opportunities Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.OpportunityPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The first branch needs all earlier slots empty. Because slots fill without gaps, testing
        ' only Fund2 in the next branch is enough once Fund1 is taken. Continuing the example,
        ' Dynamic P/E at 0.2 finds Fund1 and Fund2 taken and lands in Fund3 as "Dynamic P/E Fund
        ' :20".
        If EbiInput_PinSup.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Dynamic P/E Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.DynamicPEPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' From here each block adds one more ElseIf, because the fund checked k-th needs slot k
        ' when every fund before it is positive. MultiCap Balanced is fifth, so it can reach
        ' Fund5.
        If EbiInput_PinSup.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "MultiCap Balanced Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.MultiCapBalPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Income, the sixth fund, can land anywhere from Fund1 to Fund6. It reaches Fund6 only
        ' when the five funds before it all hold positive shares.
        If EbiInput_PinSup.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        ElseIf EbiInput_PinSup.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        ElseIf EbiInput_PinSup.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        ElseIf EbiInput_PinSup.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        ElseIf EbiInput_PinSup.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        ElseIf EbiInput_PinSup.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & EbiInput_PinSup.IncomePCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Income Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.IncomePCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Money Market, the seventh fund, reaches Fund7 only when all six earlier funds are
        ' positive. Otherwise it takes the lowest free slot below that.
        If EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Money Market Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.MoneyMarketPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The three Highest NAV funds follow, each with its own slot and its own XML entry. They
        ' are checked only in the first set and have no second-set counterpart.
        If EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            Fund1 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        ElseIf EbiInput_PinSup.HighNAVAPCT > 0 Then
            Fund8 = "Highest NAV Fund A :" & EbiInput_PinSup.HighNAVAPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Highest NAV Fund A" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.HighNAVAPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Highest NAV Fund B is ninth in the checking order, so its chain runs to Fund9.
        If EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Fund1 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100

        ElseIf EbiInput_PinSup.HighNAVBPCT > 0 Then
            ' Fund9 is reached only when all eight funds checked before this one are positive.
            Fund9 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Highest NAV Fund B" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.HighNAVBPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund C is tenth, so its chain extends to Fund10.
        If EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        ElseIf EbiInput_PinSup.HighNAVCPCT > 0 Then
            Fund10 = "Highest NAV Fund C :" & EbiInput_PinSup.HighNAVCPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Highest NAV Fund C" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.HighNAVCPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The two Return Guarantee funds come next, eleventh and twelfth. Like the Highest NAV
        ' funds, they are checked only in the first set.
        If EbiInput_PinSup.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            Fund1 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        ElseIf EbiInput_PinSup.RGF5PCT > 0 Then
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput_PinSup.RGF5PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Return Guarantee Fund 5" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.RGF5PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Return Guarantee Fund 10 is twelfth, so it is the first fund that can reach Fund12.
        If EbiInput_PinSup.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Fund1 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        ElseIf EbiInput_PinSup.RGF10PCT > 0 Then
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput_PinSup.RGF10PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Return Guarantee Fund 10" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.RGF10PCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Maximiser V is the thirteenth and last first-set fund, so it is the only one that can
        ' reach Fund13. Its first branch also tests Fund13, which nothing earlier sets, so that
        ' test always passes.
        If EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        ElseIf EbiInput_PinSup.MaximizerPCT > 0 Then
            Fund13 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT * 100
        End If
        ' The Maximiser entry closes the run of Fund elements. When MultiCap Growth is zero or
        ' below, the block holds twelve Fund elements; otherwise it holds thirteen.
        Fund_allocation.Append("<Fund>")
        ' The XML name here is "Maximiser V Fund " with a trailing space, while the slot label
        ' above is "Maximiser V". Anything matching by name must use each text exactly as it
        ' stands.
        Fund_allocation.Append("<Name>" & "Maximiser V Fund " & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        'Code below added on 19/03/2008
        '2nd set of fund_allocation entries - for the 2nd RG's Fund allocations
        If EbiInput_PinSup.MultiCapGrowthPCT2 > 0 Then
            ' The second set reads the ...PCT2 fields and follows the same first-empty-slot rule.
            ' It writes nothing to Fund_allocation, so the XML block describes only the first set.
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput_PinSup.MultiCapGrowthPCT2 * 100
        End If
        ' As in the first set, Bluechip takes Fund1_2 only when MultiCap Growth left it empty, and
        ' otherwise takes Fund2_2.
        If EbiInput_PinSup.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT2 * 100
        ElseIf EbiInput_PinSup.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT2 * 100
        End If
        If EbiInput_PinSup.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT2 * 100
        ElseIf EbiInput_PinSup.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT2 * 100
        ElseIf EbiInput_PinSup.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & EbiInput_PinSup.OpportunityPCT2 * 100
        End If
        ' Dynamic P/E is fourth in the second set, so its chain ends at Fund4_2.
        If EbiInput_PinSup.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT2 * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT2 * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT2 * 100
        ElseIf EbiInput_PinSup.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput_PinSup.DynamicPEPCT2 * 100
        End If
        If EbiInput_PinSup.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT2 * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT2 * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT2 * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT2 * 100
        ElseIf EbiInput_PinSup.MultiCapBalPCT2 > 0 Then
            Fund5_2 = "MultiCap Balanced Fund :" & EbiInput_PinSup.MultiCapBalPCT2 * 100
        End If
        ' Income is sixth in the second set. Fund6_2 is used only when the five funds before it
        ' are all positive.
        If EbiInput_PinSup.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Fund1_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        ElseIf EbiInput_PinSup.IncomePCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        ElseIf EbiInput_PinSup.IncomePCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        ElseIf EbiInput_PinSup.IncomePCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        ElseIf EbiInput_PinSup.IncomePCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        ElseIf EbiInput_PinSup.IncomePCT2 > 0 Then
            Fund6_2 = "Income Fund :" & EbiInput_PinSup.IncomePCT2 * 100
        End If
        ' Money Market is seventh here and can reach Fund7_2. The Highest NAV and Return Guarantee
        ' funds are skipped in this set, so Maximiser V follows directly.
        If EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        ElseIf EbiInput_PinSup.MoneyMarketPCT2 > 0 Then
            Fund7_2 = "Money Market Fund :" & EbiInput_PinSup.MoneyMarketPCT2 * 100
        End If
        ' Maximiser V is the eighth second-set fund, so it may need Fund8_2. Its first branch does
        ' not test Fund7_2, but with gap-free filling an empty Fund1_2 means every later slot is
        ' empty too, so the result is the same.
        If EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        ElseIf EbiInput_PinSup.MaximizerPCT2 > 0 Then
            Fund8_2 = "Maximiser V :" & EbiInput_PinSup.MaximizerPCT2 * 100
        End If


        ''''''''''' till here
        Fund_allocation.Append("</FundAllocations>")

        ' The " %" suffix is added only to filled slots, so an unused slot stays an empty string
        ' and can still be recognised by its zero length. For example, "Opportunities Fund :50"
        ' becomes "Opportunities Fund :50 %".
        If Fund1.Length > 0 Then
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

        ' Fund13 can be filled only by Maximiser V, when all thirteen first-set shares are
        ' positive.
        If Fund13.Length > 0 Then
            Fund13 = Fund13 & " %"
        End If

        ' The second-set slots get the same suffix under the same rule, so an empty Fund1_2 to
        ' Fund8_2 stays empty.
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
            Fund8_2 = Fund8_2 & " %"
        End If

    End Sub
#End Region

End Class
