' Turns the fund shares held in EbiInput into two ordered sets of display strings and one XML fund
' list. ArrangeFunds first blanks thirteen primary slots (Fund1 to Fund13) and eight secondary
' slots (Fund1_2 to Fund8_2). It then walks the funds in a fixed order and puts each fund with a
' positive share into the next free slot as a "Name :percent" string, so the filled slots always
' run unbroken from the first. In the same pass it writes a <FundAllocations> block to
' Fund_allocation for the primary set only, and it ends by adding " %" to every filled slot.
Imports System.Math

Partial Public Class GrandParentSolutionConservative
    Inherits Product
#Region "Private Methods"

    ''' <summary>
    ''' Expects EbiInput and Fund_allocation to be set before the call. Shares are treated as
    ''' fractions and multiplied by 100, so 0.25 shows as 25. Fund_allocation is only appended to
    ''' here and never cleared, so a second call adds another &lt;FundAllocations&gt; block after
    ''' whatever it already holds. Worked example with Bluechip 0.4, Income 0.6 and every other
    ''' primary share 0: Fund1 becomes "Bluechip Fund :40 %", Fund2 becomes "Income Fund :60 %", and
    ''' Fund3 to Fund13 stay "".
    ''' </summary>
    Private Sub ArrangeFunds()

        ' Every slot is reset first for two reasons. The placement tests below find a free slot by
        ' Len() = 0, so values left from an earlier call would push funds down or leave stale
        ' entries. The " %" step at the end calls .Length, which needs each slot to be a real
        ' string and not Nothing.
        Me.Fund1 = ""
        Me.Fund2 = ""
        Me.Fund3 = ""
        Me.Fund4 = ""
        Me.Fund5 = ""
        Me.Fund6 = ""
        Me.Fund7 = ""
        Me.Fund8 = ""
        Me.Fund9 = ""
        Me.Fund10 = ""
        Me.Fund11 = ""
        Me.Fund12 = ""
        Me.Fund13 = ""
        ' There are eight secondary slots, one for each fund in the secondary sequence, which has
        ' no Highest NAV or Return Guarantee funds.
        Me.Fund1_2 = ""
        Me.Fund2_2 = ""
        Me.Fund3_2 = ""
        Me.Fund4_2 = ""
        Me.Fund5_2 = ""
        Me.Fund6_2 = ""
        Me.Fund7_2 = ""
        Me.Fund8_2 = ""

        ' Every primary <Fund> entry is appended between this opening tag and the closing tag. The
        ' closing tag is written only after the secondary set has been placed.
        Me.Fund_allocation.Append("<FundAllocations>")

        ' MultiCap Growth comes first in the order, so a positive share always lands in Fund1. Its
        ' XML entry is written only when the share is positive. The later funds append their
        ' entries whatever their share, so a zero MultiCap Growth share is absent from the XML
        ' while a zero Bluechip share appears as <Value>0</Value>.
        If Me.EbiInput.MultiCapGrowthPCT > 0 Then
            ' CStr turns the scaled share into text using the current culture. A share of 0.25
            ' gives "MultiCap Growth Fund :25", and a fractional result takes the culture's
            ' decimal separator.
            Me.Fund1 = "MultiCap Growth Fund :" & CStr(Me.EbiInput.MultiCapGrowthPCT * 100)
            Me.Fund_allocation.Append("<Fund>")
            Me.Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.MultiCapGrowthPCT * 100) & "</Value>")
            Me.Fund_allocation.Append("</Fund>")
        End If
        ' Bluechip can only land in Fund1 or Fund2. It goes to Fund2 only when MultiCap Growth
        ' already took Fund1.
        If Me.EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Me.Fund1 = "Bluechip Fund :" & Me.EbiInput.BluechipPCT * 100
        ElseIf Me.EbiInput.BluechipPCT > 0 Then
            Me.Fund2 = "Bluechip Fund :" & Me.EbiInput.BluechipPCT * 100
        End If
        ' This XML entry sits outside the If, so it is written on every call. A zero share gives
        ' <Value>0</Value>, and a negative share is written with its sign even though no slot is
        ' filled for it.
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.BluechipPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")
        ' This is the pattern every later fund repeats. The first branch needs all earlier slots
        ' empty. Each following branch tests only one slot, which works because slots fill without
        ' gaps: if Fund1 is taken and Fund2 is empty, Fund2 is the next free one. Example with
        ' MultiCap Growth 0, Bluechip 0.3 and Opportunities 0.7: Bluechip takes Fund1 and
        ' Opportunities takes Fund2.
        If Me.EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Me.Fund1 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT * 100
        ElseIf Me.EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT * 100
        ElseIf Me.EbiInput.OpportunityPCT > 0 Then
            ' Reached only when both earlier funds were positive and filled Fund1 and Fund2.
            Me.Fund3 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.OpportunityPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Each fund can reach one more slot than the fund before it. The fund at position k in the
        ' order has slots 1 to k open, and its final Else writes slot k only when all k-1 earlier
        ' funds had positive shares. With thirteen primary funds and thirteen slots, a positive
        ' share always finds a slot.
        If Me.EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Me.Fund1 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT * 100
        ElseIf Me.EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT * 100
        ElseIf Me.EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT * 100
        ElseIf Me.EbiInput.DynamicPEPCT > 0 Then
            ' Dynamic P/E reaches Fund4 only when MultiCap Growth, Bluechip and Opportunities are
            ' all positive.
            Me.Fund4 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.DynamicPEPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Zero shares leave no gaps. For example, with Opportunities 0.5, MultiCap Balanced 0.5
        ' and all others 0, Opportunities takes Fund1 and MultiCap Balanced takes Fund2, not
        ' Fund5.
        If Me.EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Me.Fund1 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT * 100
        ElseIf Me.EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT * 100
        ElseIf Me.EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT * 100
        ElseIf Me.EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT * 100
        ElseIf Me.EbiInput.MultiCapBalPCT > 0 Then
            Me.Fund5 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.MultiCapBalPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Here the number is joined with & directly rather than through CStr. Both convert with
        ' the current culture, so a share of 0.125 reads "12.5" or "12,5" depending on the
        ' culture. Income can reach Fund1 to Fund6.
        If Me.EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Me.Fund1 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        ElseIf Me.EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        ElseIf Me.EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        ElseIf Me.EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        ElseIf Me.EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        ElseIf Me.EbiInput.IncomePCT > 0 Then
            Me.Fund6 = "Income Fund :" & Me.EbiInput.IncomePCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Income Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.IncomePCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")


        ' Money Market can reach Fund1 to Fund7. The long first condition is only true when no
        ' earlier fund in the order had a positive share.
        If Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Me.Fund1 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        ElseIf Me.EbiInput.MoneyMarketPCT > 0 Then
            Me.Fund7 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.MoneyMarketPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' The three Highest NAV funds appear only in the primary set. Highest NAV Fund A can reach
        ' Fund1 to Fund8.
        If Me.EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            Me.Fund1 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        ElseIf Me.EbiInput.HighNAVAPCT > 0 Then
            Me.Fund8 = "Highest NAV Fund A :" & Me.EbiInput.HighNAVAPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Highest NAV Fund A</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.HighNAVAPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund B can reach Fund1 to Fund9. It takes Fund9 only when all eight funds
        ' before it are positive.
        If Me.EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Me.Fund1 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 And Len(Fund8) = 0 Then
            Me.Fund8 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        ElseIf Me.EbiInput.HighNAVBPCT > 0 Then
            Me.Fund9 = "Highest NAV Fund B :" & Me.EbiInput.HighNAVBPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Highest NAV Fund B</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.HighNAVBPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund C can reach Fund1 to Fund10.
        If Me.EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Me.Fund1 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund8) = 0 Then
            Me.Fund8 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 And Len(Fund9) = 0 Then
            Me.Fund9 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        ElseIf Me.EbiInput.HighNAVCPCT > 0 Then
            Me.Fund10 = "Highest NAV Fund C :" & Me.EbiInput.HighNAVCPCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.HighNAVCPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Return Guarantee
        If Me.EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            ' The Return Guarantee funds exist only in the primary set. Return Guarantee Fund 5
            ' takes Fund1 only when none of the ten funds before it had a positive share, and it
            ' can reach Fund11 at most.
            Me.Fund1 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund8) = 0 Then
            Me.Fund8 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund9) = 0 Then
            Me.Fund9 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 And Len(Fund10) = 0 Then
            Me.Fund10 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        ElseIf Me.EbiInput.RGF5PCT > 0 Then
            Me.Fund11 = "Return Guarantee Fund 5 :" & Me.EbiInput.RGF5PCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.RGF5PCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 10 can reach Fund1 to Fund12, and it reaches Fund12 only when
        ' every earlier primary fund is positive.
        If Me.EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Me.Fund1 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund8) = 0 Then
            Me.Fund8 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund9) = 0 Then
            Me.Fund9 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund10) = 0 Then
            Me.Fund10 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 And Len(Fund11) = 0 Then
            Me.Fund11 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        ElseIf Me.EbiInput.RGF10PCT > 0 Then
            Me.Fund12 = "Return Guarantee Fund 10 :" & Me.EbiInput.RGF10PCT * 100
        End If
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.RGF10PCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")

        ' The first test also checks Fund13. Only this block can write Fund13, so that slot is
        ' still empty at this point. The last branch fills Fund13 when all twelve earlier primary
        ' funds are positive.
        If Me.EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Me.Fund1 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund2) = 0 Then
            Me.Fund2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund3) = 0 Then
            Me.Fund3 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund4) = 0 Then
            Me.Fund4 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund5) = 0 Then
            Me.Fund5 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund6) = 0 Then
            Me.Fund6 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund7) = 0 Then
            Me.Fund7 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund8) = 0 Then
            Me.Fund8 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund9) = 0 Then
            Me.Fund9 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund10) = 0 Then
            Me.Fund10 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund11) = 0 Then
            Me.Fund11 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 And Len(Fund12) = 0 Then
            Me.Fund12 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        ElseIf Me.EbiInput.MaximizerPCT > 0 Then
            Me.Fund13 = "Maximiser V :" & Me.EbiInput.MaximizerPCT * 100
        End If
        ' This block closes the primary XML list. The XML now holds twelve entries, or thirteen
        ' when MultiCap Growth is positive, and appears in the same fixed order as the slots.
        Me.Fund_allocation.Append("<Fund>")
        Me.Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Me.Fund_allocation.Append("<Value>" & CStr(Me.EbiInput.MaximizerPCT * 100) & "</Value>")
        Me.Fund_allocation.Append("</Fund>")


        ' The secondary set uses the *PCT2 shares and follows the same next-free-slot rule over
        ' Fund1_2 to Fund8_2. The order is MultiCap Growth, Bluechip, Opportunities, Dynamic P/E,
        ' MultiCap Balanced, Income, Money Market, Maximiser V. None of these funds is written to
        ' Fund_allocation.
        If Me.EbiInput.MultiCapGrowthPCT2 > 0 Then
            Me.Fund1_2 = "MultiCap Growth Fund :" & Me.EbiInput.MultiCapGrowthPCT2 * 100
        End If
        ' Bluechip's secondary share goes to Fund2_2 only when MultiCap Growth's secondary share
        ' already filled Fund1_2.
        If Me.EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Me.Fund1_2 = "Bluechip Fund :" & Me.EbiInput.BluechipPCT2 * 100
        ElseIf Me.EbiInput.BluechipPCT2 > 0 Then
            Me.Fund2_2 = "Bluechip Fund :" & Me.EbiInput.BluechipPCT2 * 100
        End If
        If Me.EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Me.Fund1_2 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT2 * 100
        ElseIf Me.EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT2 * 100
        ElseIf Me.EbiInput.OpportunityPCT2 > 0 Then
            Me.Fund3_2 = "Opportunities Fund :" & Me.EbiInput.OpportunityPCT2 * 100
        End If
        ' The same growth rule holds here. The k-th secondary fund can reach Fund1_2 to Fundk_2,
        ' so Dynamic P/E reaches Fund4_2 only when the three secondary funds before it are
        ' positive.
        If Me.EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Me.Fund1_2 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT2 * 100
        ElseIf Me.EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT2 * 100
        ElseIf Me.EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Me.Fund3_2 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT2 * 100
        ElseIf Me.EbiInput.DynamicPEPCT2 > 0 Then
            Me.Fund4_2 = "Dynamic P/E Fund :" & Me.EbiInput.DynamicPEPCT2 * 100
        End If
        If Me.EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Me.Fund1_2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT2 * 100
        ElseIf Me.EbiInput.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT2 * 100
        ElseIf Me.EbiInput.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0 Then
            Me.Fund3_2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT2 * 100
        ElseIf Me.EbiInput.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0 Then
            Me.Fund4_2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT2 * 100
        ElseIf Me.EbiInput.MultiCapBalPCT2 > 0 Then
            Me.Fund5_2 = "MultiCap Balanced Fund :" & Me.EbiInput.MultiCapBalPCT2 * 100
        End If
        ' Secondary Income can reach Fund1_2 to Fund6_2.
        If Me.EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Me.Fund1_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        ElseIf Me.EbiInput.IncomePCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        ElseIf Me.EbiInput.IncomePCT2 > 0 And Len(Fund3_2) = 0 Then
            Me.Fund3_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        ElseIf Me.EbiInput.IncomePCT2 > 0 And Len(Fund4_2) = 0 Then
            Me.Fund4_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        ElseIf Me.EbiInput.IncomePCT2 > 0 And Len(Fund5_2) = 0 Then
            Me.Fund5_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        ElseIf Me.EbiInput.IncomePCT2 > 0 Then
            Me.Fund6_2 = "Income Fund :" & Me.EbiInput.IncomePCT2 * 100
        End If
        ' Secondary Money Market can reach Fund1_2 to Fund7_2.
        If Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Me.Fund1_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund3_2) = 0 Then
            Me.Fund3_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund4_2) = 0 Then
            Me.Fund4_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund5_2) = 0 Then
            Me.Fund5_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 And Len(Fund6_2) = 0 Then
            Me.Fund6_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        ElseIf Me.EbiInput.MoneyMarketPCT2 > 0 Then
            Me.Fund7_2 = "Money Market Fund :" & Me.EbiInput.MoneyMarketPCT2 * 100
        End If
        ' The first test checks only Fund1_2 to Fund6_2, not Fund7_2. It still picks the same
        ' cases, because Fund7_2 can only be filled when the six slots before it are. Example with
        ' Income 0.2, Money Market 0.3 and Maximiser V 0.5 (all secondary): the slots become
        ' Fund1_2 Income, Fund2_2 Money Market and Fund3_2 Maximiser V.
        If Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Me.Fund1_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund2_2) = 0 Then
            Me.Fund2_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund3_2) = 0 Then
            Me.Fund3_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund4_2) = 0 Then
            Me.Fund4_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund5_2) = 0 Then
            Me.Fund5_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund6_2) = 0 Then
            Me.Fund6_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 And Len(Fund7_2) = 0 Then
            Me.Fund7_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        ElseIf Me.EbiInput.MaximizerPCT2 > 0 Then
            Me.Fund8_2 = "Maximiser V :" & Me.EbiInput.MaximizerPCT2 * 100
        End If

        ' Closes the single block opened before any fund was placed. The result has no whitespace,
        ' in the form
        ' <FundAllocations><Fund><Name>…</Name><Value>…</Value></Fund>…</FundAllocations>.
        Me.Fund_allocation.Append("</FundAllocations>")

        ' The suffix is added only after all placement and only to filled slots. Empty slots stay
        ' "", so a caller can still spot an unused slot by its zero length. For example, "Bluechip
        ' Fund :40" becomes "Bluechip Fund :40 %".
        If Me.Fund1.Length > 0 Then Me.Fund1 += " %"
        If Me.Fund2.Length > 0 Then Me.Fund2 += " %"
        If Me.Fund3.Length > 0 Then Me.Fund3 += " %"
        If Me.Fund4.Length > 0 Then Me.Fund4 += " %"
        If Me.Fund5.Length > 0 Then Me.Fund5 += " %"
        If Me.Fund6.Length > 0 Then Me.Fund6 += " %"
        If Me.Fund7.Length > 0 Then Me.Fund7 += " %"
        If Me.Fund8.Length > 0 Then Me.Fund8 += " %"
        If Me.Fund9.Length > 0 Then Me.Fund9 += " %"
        If Me.Fund10.Length > 0 Then Me.Fund10 += " %"
        If Me.Fund11.Length > 0 Then Me.Fund11 += " %"
        If Me.Fund12.Length > 0 Then Me.Fund12 += " %"
        If Me.Fund13.Length > 0 Then Me.Fund13 += " %"

        ' The secondary slots get the same suffix rule, and unused ones stay empty strings.
        If Me.Fund1_2.Length > 0 Then Me.Fund1_2 += " %"
        If Me.Fund2_2.Length > 0 Then Me.Fund2_2 += " %"
        If Me.Fund3_2.Length > 0 Then Me.Fund3_2 += " %"
        If Me.Fund4_2.Length > 0 Then Me.Fund4_2 += " %"
        If Me.Fund5_2.Length > 0 Then Me.Fund5_2 += " %"
        If Me.Fund6_2.Length > 0 Then Me.Fund6_2 += " %"
        If Me.Fund7_2.Length > 0 Then Me.Fund7_2 += " %"
        If Me.Fund8_2.Length > 0 Then Me.Fund8_2 += " %"

    End Sub

#End Region

End Class
