' Lays out a policy's fund split for display by turning the share fractions held in
' EbiInput_PinSup into two sets of text slots and one XML fragment. ArrangeFunds first blanks
' every slot. It then walks a first set of thirteen funds in a fixed order, writing each fund with
' a positive share into the lowest empty slot among Fund1..Fund13 and appending a <Fund> element
' to Fund_allocation. Next it walks a second set of eight funds into Fund1_2..Fund8_2 without
' touching the XML, closes the fragment, and adds a percent sign to every filled slot. The slots
' and the builder are class members, so their contents outlast the call.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class ShubhVivahSolution : Inherits Product

#Region "Private Functions"

    ''' <summary>
    ''' Slots are filled in code order, not by size of share, and the filled slots always form an
    ''' unbroken run starting at the first slot: each positive fund takes the slot just after the
    ''' last filled one. Example: MultiCap Growth 0, Bluechip 0.4, Opportunities 0 and Dynamic P/E
    ''' 0.6 give Fund1 = "Bluechip Fund :40" and Fund2 = "Dynamic P/E Fund :60". The end of the
    ''' method turns these into "Bluechip Fund :40 %" and "Dynamic P/E Fund :60 %".
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every slot is reset to an empty string rather than Nothing, because each later check
        ' treats Len(...) = 0 as free and the suffix step at the end calls .Length directly. A
        ' slot still holding text from an earlier call would otherwise block its position.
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
        ' The second set has eight slots, one per fund in that set, and it is reset here too so
        ' that both sets start empty on every call.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""
        ' Fund_allocation is only appended to and is not cleared here, so each call adds one
        ' complete <FundAllocations> block after whatever the builder already holds. Only
        ' first-set funds produce elements inside it.
        Fund_allocation.Append("<FundAllocations>")

        ' As the first fund in the order, this one needs no slot search: every slot is empty at
        ' this point, so a positive share always lands in Fund1. It is also the only fund whose
        ' <Fund> element is written inside the If, so a zero or negative MultiCap Growth share
        ' leaves no element in the XML.
        If EbiInput_PinSup.MultiCapGrowthPCT > 0 Then
            ' Shares are held as fractions and shown multiplied by 100, so 0.25 becomes "MultiCap
            ' Growth Fund :25"; the " %" is added only at the end of the method.
            Fund1 = "MultiCap Growth Fund :" & EbiInput_PinSup.MultiCapGrowthPCT * 100
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>" & "MultiCap Growth Fund" & "</Name>")
            Fund_allocation.Append("<Value>" & EbiInput_PinSup.MultiCapGrowthPCT * 100 & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' Bluechip is second in the order, so Fund1 is the only slot that can already be taken. If
        ' Fund1 is empty the share goes there, otherwise it goes to Fund2. A share of zero or less
        ' matches neither branch and leaves both slots unchanged.
        If EbiInput_PinSup.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT * 100
        ElseIf EbiInput_PinSup.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput_PinSup.BluechipPCT * 100
        End If
        ' From here on, each fund's <Fund> element is appended after its If block whatever the
        ' share is. The XML therefore always lists Bluechip and every later first-set fund, with a
        ' value of 0 when the share is 0 and with negative values passed through as they are.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Bluechip Fund" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.BluechipPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Each first branch tests that all earlier slots are empty and then uses Fund1; each
        ' ElseIf then tests one slot in turn. Because filled slots always form a run from Fund1,
        ' the first empty slot found is the one right after that run. The last unguarded branch is
        ' reached only when every earlier slot is full.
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

        ' Trace with Fund1 and Fund2 already filled: the first branch fails on Fund1, the Fund2
        ' branch fails, and the Fund3 test succeeds, so Dynamic P/E becomes the third entry. Fund4
        ' is used only when all three earlier funds had positive shares.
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

        ' MultiCap Balanced is fifth in the order, so it can reach at most Fund5. The same pattern
        ' widens by one slot for each later fund.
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
        ' And does not short-circuit in VB, so every Len test in these long conditions is
        ' evaluated even when the share test fails. That has no side effect here, because each
        ' operand only reads a string length.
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
        ' Money Market is the last fund that appears in both sets; the second set below repeats
        ' this same chain against Fund1_2..Fund7_2.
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
        ' The three Highest NAV funds and the two Return Guarantee funds appear only in the first
        ' set. That is why the first set needs thirteen slots while the second needs eight.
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
        ' Example: with only Income in Fund1 and Highest NAV Fund A in Fund2 filled before it, a
        ' positive Highest NAV Fund B fails the all-empty test and the Fund2 test, then lands in
        ' Fund3.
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
            Fund9 = "Highest NAV Fund B :" & EbiInput_PinSup.HighNAVBPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>" & "Highest NAV Fund B" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.HighNAVBPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Highest NAV Fund C is tenth in the order, so its unguarded last branch writes Fund10,
        ' reached only when all nine earlier funds were positive.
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
        ' Return Guarantee Fund 5 is eleventh in the order; its final branch fills Fund11 only
        ' when all ten earlier funds had positive shares.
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
        ' Return Guarantee Fund 10 is twelfth in the order; Fund12 is reached only when all eleven
        ' earlier first-set funds were positive.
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
        ' The Maximiser check is last in the first set. Its first branch requires all of
        ' Fund1..Fund13 to be empty before it uses Fund1. Once Fund1..Fund11 are full it takes
        ' Fund12, or Fund13 when Fund12 is full too.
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
        Fund_allocation.Append("<Fund>")
        ' The element name is written as "Maximiser V Fund :", which differs from the slot text
        ' "Maximiser V :" used above, so anything matching on XML names must use this exact
        ' string.
        Fund_allocation.Append("<Name>" & "Maximiser V Fund :" & "</Name>")
        Fund_allocation.Append("<Value>" & EbiInput_PinSup.MaximizerPCT * 100 & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The second set reads the PCT2 shares and fills only the _2 slots. It appends nothing to
        ' Fund_allocation, so the XML describes the first set alone. Fund1_2 needs no emptiness
        ' check because all _2 slots were just reset.
        If EbiInput_PinSup.MultiCapGrowthPCT2 > 0 Then
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput_PinSup.MultiCapGrowthPCT2 * 100
        End If
        ' The same placement rule holds in this shorter order: the next positive fund takes the
        ' slot right after the last filled _2 slot.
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
        If EbiInput_PinSup.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            ' This block tests only the _2 slots, so how full the first set is has no effect on
            ' where a second-set fund lands.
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
        ' Money Market can reach at most Fund7_2, which leaves Fund8_2 for Maximiser V alone when
        ' all eight second-set funds are positive.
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
        ' Maximiser V is the last fund in the second set. Its first branch checks only
        ' Fund1_2..Fund6_2; when those are full it takes Fund7_2, or Fund8_2 when Fund7_2 is full too.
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

        ' The closing tag is appended after the second set but before the suffix step. The XML
        ' values therefore stay plain numbers such as 25 and never carry the " %" added below.
        Fund_allocation.Append("</FundAllocations>")
        ' Only filled slots get the suffix, so empty slots stay empty strings and can still be
        ' tested by length. For example, "Bluechip Fund :40" becomes "Bluechip Fund :40 %".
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
        ' The second-set slots follow the same suffix rule as the first, so a blank _2 slot stays
        ' blank.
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
