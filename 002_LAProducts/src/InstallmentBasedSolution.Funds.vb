' Turns the per-fund allocation fractions held on EbiInput into two groups of display strings and
' one XML fragment. ArrangeFunds first empties the thirteen Fund slots of the first group and the
' eight Fund_2 slots of the second. It then walks a fixed list of funds for each group and places
' every fund whose fraction is above zero into the next free slot, so the filled slots always form
' an unbroken run starting at slot 1. While walking the first group it also appends a Fund element
' for each fund to Fund_allocation inside a FundAllocations wrapper; MultiCap Growth gets one only
' when its fraction is positive, and the second group writes no XML. Finally it appends a percent
' sign to every filled slot, so the slot fields and Fund_allocation hold their finished values
' only after the method returns.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Math


Partial Public Class InstallmentBasedSolution
    Inherits Product
    ''' <summary>
    ''' Returns nothing: the results are left in Fund1 through Fund13, Fund1_2 through Fund8_2 and
    ''' Fund_allocation for other code to read.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every slot is reset first for two reasons. The placement tests below treat an empty slot
        ' as free, so leftovers from an earlier call would push funds into later slots. The Length
        ' checks at the end also call a member on each slot, which needs a string that is not
        ' Nothing.
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = ""
        Fund6 = "" : Fund7 = "" : Fund8 = "" : Fund9 = "" : Fund10 = ""
        Fund11 = "" : Fund12 = "" : Fund13 = "" : Fund1_2 = "" : Fund2_2 = ""
        Fund3_2 = "" : Fund4_2 = "" : Fund5_2 = "" : Fund6_2 = "" : Fund7_2 = ""
        Fund8_2 = ""

        ' Fund_allocation is not cleared here, so each call adds one more complete FundAllocations
        ' element after whatever Fund_allocation already holds.
        Fund_allocation.Append("<FundAllocations>")

        ' Fractions are scaled by 100 for display, so a MultiCapGrowthPCT of 0.25 gives the text
        ' MultiCap Growth Fund :25 and an XML Value of 25. Being first in the list, a positive
        ' fraction here can only land in Fund1. This is the only fund in the first group whose XML
        ' element sits behind the same positive test.
        If (EbiInput.MultiCapGrowthPCT > 0) Then
            Fund1 = "MultiCap Growth Fund :" & (EbiInput.MultiCapGrowthPCT * 100)
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            Fund_allocation.Append("<Value>" & (EbiInput.MultiCapGrowthPCT * 100) & "</Value>")
            Fund_allocation.Append("</Fund>")
        End If
        ' Bluechip takes Fund1 when MultiCap Growth left it empty, otherwise Fund2. A fraction of
        ' zero or below leaves both slots untouched.
        If (EbiInput.BluechipPCT > 0 And Len(Fund1) = 0) Then
            Fund1 = "Bluechip Fund :" & (EbiInput.BluechipPCT * 100)
        ElseIf (EbiInput.BluechipPCT > 0) Then
            Fund2 = "Bluechip Fund :" & (EbiInput.BluechipPCT * 100)
        End If
        ' This Fund element is written whether or not the fraction is positive, and so is the one
        ' for each later fund in the first group. A zero fraction therefore produces a Value of 0
        ' in the XML while leaving the slot fields unchanged.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.BluechipPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' From here on, the first branch fires only when every earlier slot is empty, and each
        ' later branch tests just one slot. That is enough because slots are always filled from
        ' Fund1 upward with no gaps, so the first empty slot found is the next free one. Example:
        ' MultiCap Growth 0, Bluechip 0.4 and Opportunity 0.6 give Fund1 = Bluechip Fund :40 and
        ' Fund2 = Opportunities Fund :60.
        If (EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0) Then
            Fund1 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100)
        ElseIf (EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100)
        ElseIf (EbiInput.OpportunityPCT > 0) Then
            Fund3 = "Opportunities Fund :" & (EbiInput.OpportunityPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.OpportunityPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The Nth fund in the list can use at most slot N, because at most N-1 funds before it
        ' have been placed. Dynamic P/E, fourth, therefore ends at Fund4, and the plain Else is
        ' taken only when Fund1 to Fund3 are all filled.
        If (EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0) Then
            Fund1 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100)
        ElseIf (EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100)
        ElseIf (EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100)
        ElseIf (EbiInput.DynamicPEPCT > 0) Then
            Fund4 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.DynamicPEPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' MultiCap Balanced is fifth, so its slots run up to Fund5. Example: with Bluechip 0.5 and
        ' Dynamic P/E 0.2 already in Fund1 and Fund2, a MultiCapBalPCT of 0.3 fails the all-empty
        ' test and the Fund2 test, then lands in Fund3 as MultiCap Balanced Fund :30.
        If (EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0) Then
            Fund1 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100)
        ElseIf (EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100)
        ElseIf (EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100)
        ElseIf (EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100)
        ElseIf (EbiInput.MultiCapBalPCT > 0) Then
            Fund5 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MultiCapBalPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Income is sixth and can reach Fund6. When none of the five earlier funds is positive, it
        ' takes Fund1 through the first branch.
        If (EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0) Then
            Fund1 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        ElseIf (EbiInput.IncomePCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        ElseIf (EbiInput.IncomePCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        ElseIf (EbiInput.IncomePCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        ElseIf (EbiInput.IncomePCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        ElseIf (EbiInput.IncomePCT > 0) Then
            Fund6 = "Income Fund :" & (EbiInput.IncomePCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Income Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.IncomePCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Money Market is seventh and reaches Fund7 only when all six earlier funds were positive
        ' and occupy Fund1 to Fund6.
        If (EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0) Then
            Fund1 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        ElseIf (EbiInput.MoneyMarketPCT > 0) Then
            Fund7 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MoneyMarketPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' The three Highest NAV funds follow as the eighth, ninth and tenth entries, each
        ' extending the chain by one slot; A can reach Fund8.
        If (EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0) Then
            Fund1 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        ElseIf (EbiInput.HighNAVAPCT > 0) Then
            Fund8 = "Highest NAV Fund A :" & (EbiInput.HighNAVAPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund A</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVAPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund B can reach Fund9. Its first branch needs Fund1 to Fund8 all empty,
        ' which holds only when none of the eight funds before it had a positive fraction.
        If (EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0) Then
            Fund1 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0 And Len(Fund8) = 0) Then
            Fund8 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        ElseIf (EbiInput.HighNAVBPCT > 0) Then
            Fund9 = "Highest NAV Fund B :" & (EbiInput.HighNAVBPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund B</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVBPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Highest NAV Fund C can reach Fund10 on the same terms: the all-empty test spans Fund1 to
        ' Fund9, then single-slot tests follow up to Fund9.
        If (EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0) Then
            Fund1 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund8) = 0) Then
            Fund8 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0 And Len(Fund9) = 0) Then
            Fund9 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        ElseIf (EbiInput.HighNAVCPCT > 0) Then
            Fund10 = "Highest NAV Fund C :" & (EbiInput.HighNAVCPCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.HighNAVCPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 5 is eleventh and can reach Fund11, taken only when the ten funds
        ' before it are all positive.
        If (EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0) Then
            Fund1 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund8) = 0) Then
            Fund8 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund9) = 0) Then
            Fund9 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0 And Len(Fund10) = 0) Then
            Fund10 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        ElseIf (EbiInput.RGF5PCT > 0) Then
            Fund11 = "Return Guarantee Fund 5 :" & (EbiInput.RGF5PCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.RGF5PCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Return Guarantee Fund 10 is twelfth and can reach Fund12.
        If (EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0) Then
            Fund1 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund8) = 0) Then
            Fund8 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund9) = 0) Then
            Fund9 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund10) = 0) Then
            Fund10 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0 And Len(Fund11) = 0) Then
            Fund11 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        ElseIf (EbiInput.RGF10PCT > 0) Then
            Fund12 = "Return Guarantee Fund 10 :" & (EbiInput.RGF10PCT * 100)
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.RGF10PCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")

        ' Maximiser V is the thirteenth and last fund of the first group, so with every fund
        ' positive it fills Fund13 and all thirteen slots are used. The first test also checks
        ' Fund13, which is always empty at this point, so it behaves like the tests above.
        If (EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And _
            Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And _
            Len(Fund12) = 0 And Len(Fund13) = 0) Then
            Fund1 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund2) = 0) Then
            Fund2 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund3) = 0) Then
            Fund3 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund4) = 0) Then
            Fund4 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund5) = 0) Then
            Fund5 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund6) = 0) Then
            Fund6 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund7) = 0) Then
            Fund7 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund8) = 0) Then
            Fund8 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund9) = 0) Then
            Fund9 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund10) = 0) Then
            Fund10 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund11) = 0) Then
            Fund11 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0 And Len(Fund12) = 0) Then
            Fund12 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        ElseIf (EbiInput.MaximizerPCT > 0) Then
            Fund13 = "Maximiser V :" & (EbiInput.MaximizerPCT * 100)
        End If
        ' The XML Name written here is the literal Maximiser V Fund : rather than the slot text
        ' Maximiser V, so anything matching fund names in Fund_allocation has to use this exact
        ' string.
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" & (EbiInput.MaximizerPCT * 100) & "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The second group repeats the placement with the PCT2 fractions into Fund1_2 to Fund8_2.
        ' It covers only eight funds, in the same relative order, with no Highest NAV or Return
        ' Guarantee entries and no XML. As the first of them, MultiCap Growth can only take
        ' Fund1_2.
        If (EbiInput.MultiCapGrowthPCT2 > 0) Then
            Fund1_2 = "MultiCap Growth Fund :" & (EbiInput.MultiCapGrowthPCT2 * 100)
        End If
        ' Bluechip takes Fund1_2 if it is still free, otherwise Fund2_2, exactly as in the first
        ' group.
        If (EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0) Then
            Fund1_2 = "Bluechip Fund :" & (EbiInput.BluechipPCT2 * 100)
        ElseIf (EbiInput.BluechipPCT2 > 0) Then
            Fund2_2 = "Bluechip Fund :" & (EbiInput.BluechipPCT2 * 100)
        End If

        ' Opportunities can reach Fund3_2. The first-group slots are never consulted, so the two
        ' groups are placed independently: a fund can sit in Fund3 and in Fund1_2 at the same
        ' time.
        If (EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0) Then
            Fund1_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100)
        ElseIf (EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100)
        ElseIf (EbiInput.OpportunityPCT2 > 0) Then
            Fund3_2 = "Opportunities Fund :" & (EbiInput.OpportunityPCT2 * 100)
        End If

        ' Dynamic P/E is fourth in this group and can reach Fund4_2.
        If (EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0) Then
            Fund1_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100)
        ElseIf (EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100)
        ElseIf (EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0) Then
            Fund3_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100)
        ElseIf (EbiInput.DynamicPEPCT2 > 0) Then
            Fund4_2 = "Dynamic P/E Fund :" & (EbiInput.DynamicPEPCT2 * 100)
        End If

        ' MultiCap Balanced is fifth and can reach Fund5_2, taken only when the four funds before
        ' it are all positive.
        If (EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0) Then
            Fund1_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100)
        ElseIf (EbiInput.MultiCapBalPCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100)
        ElseIf (EbiInput.MultiCapBalPCT2 > 0 And Len(Fund3_2) = 0) Then
            Fund3_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100)
        ElseIf (EbiInput.MultiCapBalPCT2 > 0 And Len(Fund4_2) = 0) Then
            Fund4_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100)
        ElseIf (EbiInput.MultiCapBalPCT2 > 0) Then
            Fund5_2 = "MultiCap Balanced Fund :" & (EbiInput.MultiCapBalPCT2 * 100)
        End If
        ' Income is sixth and can reach Fund6_2. Example: with only MultiCapBalPCT2 0.6 placed in
        ' Fund1_2, an IncomePCT2 of 0.4 lands in Fund2_2 as Income Fund :40.
        If (EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0) Then
            Fund1_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        ElseIf (EbiInput.IncomePCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        ElseIf (EbiInput.IncomePCT2 > 0 And Len(Fund3_2) = 0) Then
            Fund3_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        ElseIf (EbiInput.IncomePCT2 > 0 And Len(Fund4_2) = 0) Then
            Fund4_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        ElseIf (EbiInput.IncomePCT2 > 0 And Len(Fund5_2) = 0) Then
            Fund5_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        ElseIf (EbiInput.IncomePCT2 > 0) Then
            Fund6_2 = "Income Fund :" & (EbiInput.IncomePCT2 * 100)
        End If

        ' Money Market is seventh here too and reaches Fund7_2 only when the six funds before it
        ' are all positive.
        If (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And _
        Len(Fund6_2) = 0) Then
            Fund1_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund3_2) = 0) Then
            Fund3_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund4_2) = 0) Then
            Fund4_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund5_2) = 0) Then
            Fund5_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0 And Len(Fund6_2) = 0) Then
            Fund6_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        ElseIf (EbiInput.MoneyMarketPCT2 > 0) Then
            Fund7_2 = "Money Market Fund :" & (EbiInput.MoneyMarketPCT2 * 100)
        End If

        ' Maximiser V is eighth in this group, so it can reach Fund8_2. Its first test checks
        ' Fund1_2 to Fund6_2 but not Fund7_2. Fund7_2 can only be filled when Fund1_2 to Fund6_2
        ' all are, so an empty run up to Fund6_2 already implies Fund7_2 is empty.
        If (EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And _
            Len(Fund6_2) = 0) Then
            Fund1_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund2_2) = 0) Then
            Fund2_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund3_2) = 0) Then
            Fund3_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund4_2) = 0) Then
            Fund4_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund5_2) = 0) Then
            Fund5_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund6_2) = 0) Then
            Fund6_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0 And Len(Fund7_2) = 0) Then
            Fund7_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        ElseIf (EbiInput.MaximizerPCT2 > 0) Then
            Fund8_2 = "Maximiser V :" & (EbiInput.MaximizerPCT2 * 100)
        End If

        ' Closes the wrapper opened at the start. Only the first group appends Fund elements, so
        ' each call contributes twelve of them, or thirteen when MultiCapGrowthPCT is positive.
        Fund_allocation.Append("</FundAllocations>")
        ' The percent sign is added only after all placement and only to filled slots, because the
        ' placement tests depend on an empty slot having length zero. A placed slot ends up like
        ' Bluechip Fund :40 %, while unused slots stay empty strings.
        If Fund1.Length > 0 Then Fund1 += " %"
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
        If Fund13.Length > 0 Then Fund13 += " %"

        ' The same suffix is applied to the second group; Fund1_2 to Fund8_2 stay empty wherever
        ' no fund was placed.
        If Fund1_2.Length > 0 Then Fund1_2 += " %"
        If Fund2_2.Length > 0 Then Fund2_2 += " %"
        If Fund3_2.Length > 0 Then Fund3_2 += " %"
        If Fund4_2.Length > 0 Then Fund4_2 += " %"
        If Fund5_2.Length > 0 Then Fund5_2 += " %"
        If Fund6_2.Length > 0 Then Fund6_2 += " %"
        If Fund7_2.Length > 0 Then Fund7_2 += " %"
        If Fund8_2.Length > 0 Then Fund8_2 += " %"
    End Sub
End Class
