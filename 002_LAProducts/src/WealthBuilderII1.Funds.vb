' Turns the fund allocation fractions read from EbiInput into display strings such as "Bluechip
' Fund :25 %". ArrangeFunds first blanks every slot. It then walks a fixed list of funds and
' writes each fund with a positive fraction into the lowest empty slot, so the chosen funds sit
' together from Fund1 (or Fund1_2) with no gaps. The first list of thirteen funds fills Fund1 to
' Fund13, and the second list of eight fills Fund1_2 to Fund8_2 from the values ending in 2. A
' closing pass adds the percent sign to each filled slot, and the slots keep the result of the
' latest call until it runs again.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class WealthBuilderII1
    Inherits Product

    ''' <summary>
    ''' Returns nothing; all output goes to the Fund and Fund_2 fields, and EbiInput must be set
    ''' before the call because every branch reads it. Each label is the fund name and " :" followed
    ''' by the fraction times 100, turned into text by &amp; using the current culture's number
    ''' format, so 0.25 becomes 25 and 0.125 becomes 12.5. A fraction of zero or below adds nothing.
    ''' The order of the tests, not the size of the fractions, decides which slot a fund gets.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' arrange the funds to display on reports 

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

        ' The second set of eight slots is cleared the same way; it is filled only from the values
        ' ending in 2 and never looks at the first set.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' The first fund in the list needs no slot search: after the reset Fund1 is always empty
        ' here, so a positive MultiCapGrowthPCT always lands in Fund1.
        If EbiInput.MultiCapGrowthPCT > 0.0 Then
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100.0
        End If
        ' Bluechip takes Fund1 only when MultiCap Growth was skipped; otherwise Fund1 is already
        ' used and Fund2, still empty after the reset, receives it.
        If EbiInput.BluechipPCT > 0.0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100.0
        ElseIf EbiInput.BluechipPCT > 0.0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100.0
        End If
        ' From here each fund follows the same pattern. The first test asks whether every earlier
        ' slot is empty and, if so, writes Fund1. The ElseIf chain then takes the first empty slot
        ' from Fund2 upward, and the last Else writes the slot whose number equals the fund's
        ' position in the list. Earlier funds only ever fill slots in order from Fund1, so at most
        ' position minus one slots can be in use and that last slot is free when reached.
        If EbiInput.OpportunityPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0
        ElseIf EbiInput.OpportunityPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0
        ElseIf EbiInput.OpportunityPCT > 0.0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100.0
        End If
        ' Example: with only Bluechip at 0.4 and Dynamic P/E at 0.6, Bluechip goes to Fund1 and
        ' Opportunities is skipped. Dynamic P/E then fails the all-empty test, finds Fund2 empty
        ' and becomes "Dynamic P/E Fund :60".
        If EbiInput.DynamicPEPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0
        ElseIf EbiInput.DynamicPEPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0
        ElseIf EbiInput.DynamicPEPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0
        ElseIf EbiInput.DynamicPEPCT > 0.0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100.0
        End If
        ' MultiCap Balanced is fifth in the list, so it can land anywhere from Fund1 to Fund5;
        ' Fund5 is reached only when all four funds before it are positive.
        If EbiInput.MultiCapBalPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0
        ElseIf EbiInput.MultiCapBalPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0
        ElseIf EbiInput.MultiCapBalPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0
        ElseIf EbiInput.MultiCapBalPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0
        ElseIf EbiInput.MultiCapBalPCT > 0.0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100.0
        End If
        ' Income, sixth, searches Fund1 to Fund6. Example: with MultiCap Growth, Bluechip and
        ' Income positive and the rest zero, Fund1 and Fund2 are taken and the test on Fund2
        ' fails. Fund3 is then found empty, so Income goes there.
        If EbiInput.IncomePCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        ElseIf EbiInput.IncomePCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        ElseIf EbiInput.IncomePCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        ElseIf EbiInput.IncomePCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        ElseIf EbiInput.IncomePCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        ElseIf EbiInput.IncomePCT > 0.0 Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100.0
        End If
        ' Money Market, seventh, can reach Fund7. No slot is written twice in one call: each
        ' branch checks that its slot is empty, except the final Else, whose slot the packing
        ' order keeps free.
        If EbiInput.MoneyMarketPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        ElseIf EbiInput.MoneyMarketPCT > 0.0 Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100.0
        End If
        ' The three Highest NAV funds follow Money Market in A, B, C order, each able to reach one
        ' slot further than the fund before it; A, eighth in the list, can reach Fund8.
        If EbiInput.HighNAVAPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            Fund1 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        ElseIf EbiInput.HighNAVAPCT > 0.0 Then
            Fund8 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100.0
        End If
        ' Highest NAV Fund B is ninth and may reach Fund9; its first test lists every slot up to
        ' Fund8 because it claims Fund1 only when nothing earlier was placed.
        If EbiInput.HighNAVBPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
            Fund1 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        ElseIf EbiInput.HighNAVBPCT > 0.0 Then
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100.0
        End If
        ' Highest NAV Fund C, tenth, may reach Fund10. Example: if only it and Income are
        ' positive, Income sits in Fund1 and C goes to Fund2.
        If EbiInput.HighNAVCPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
            Fund1 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund8) = 0 Then
            Fund8 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 And Len(Fund9) = 0 Then
            Fund9 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        ElseIf EbiInput.HighNAVCPCT > 0.0 Then
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100.0
        End If
        ' Return Guarantee Fund 5 is tested before Fund 10. When both are positive, the 5 label
        ' always takes the lower slot, whatever their fractions.
        If EbiInput.RGF5PCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
            Fund1 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        ElseIf EbiInput.RGF5PCT > 0.0 Then
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100.0
        End If
        ' Return Guarantee Fund 10, twelfth, can reach Fund12 when the eleven funds before it are
        ' all positive.
        If EbiInput.RGF10PCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
            Fund1 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund8) = 0 Then
            Fund8 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund9) = 0 Then
            Fund9 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund10) = 0 Then
            Fund10 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 And Len(Fund11) = 0 Then
            Fund11 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        ElseIf EbiInput.RGF10PCT > 0.0 Then
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100.0
        End If
        ' Maximiser V is the last of the thirteen and the only fund that can fill Fund13, which
        ' happens only when every fund in the list has a positive fraction. Its all-empty test
        ' also checks Fund13, which nothing earlier writes, so that check is always true here.
        If EbiInput.MaximizerPCT > 0.0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund2) = 0 Then
            Fund2 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund3) = 0 Then
            Fund3 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund4) = 0 Then
            Fund4 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund5) = 0 Then
            Fund5 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund6) = 0 Then
            Fund6 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund7) = 0 Then
            Fund7 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund8) = 0 Then
            Fund8 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund9) = 0 Then
            Fund9 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund10) = 0 Then
            Fund10 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund11) = 0 Then
            Fund11 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 And Len(Fund12) = 0 Then
            Fund12 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        ElseIf EbiInput.MaximizerPCT > 0.0 Then
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100.0
        End If

        ' The second list repeats the packing for the values ending in 2 with eight funds. The
        ' Highest NAV and Return Guarantee funds are not part of it, so Maximiser V comes straight
        ' after Money Market. A positive MultiCap Growth value again always takes Fund1_2.
        If EbiInput.MultiCapGrowthPCT2 > 0.0 Then
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100.0
        End If
        ' The second Bluechip value goes to Fund1_2 when the MultiCap Growth second value was
        ' skipped, otherwise to Fund2_2.
        If EbiInput.BluechipPCT2 > 0.0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100.0
        ElseIf EbiInput.BluechipPCT2 > 0.0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100.0
        End If
        If EbiInput.OpportunityPCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100.0
        ElseIf EbiInput.OpportunityPCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100.0
        ElseIf EbiInput.OpportunityPCT2 > 0.0 Then
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100.0
        End If
        If EbiInput.DynamicPEPCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100.0
        ElseIf EbiInput.DynamicPEPCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100.0
        ElseIf EbiInput.DynamicPEPCT2 > 0.0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100.0
        ElseIf EbiInput.DynamicPEPCT2 > 0.0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100.0
        End If
        If EbiInput.MultiCapBalPCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
            Fund1_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100.0
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100.0
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100.0
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100.0
        ElseIf EbiInput.MultiCapBalPCT2 > 0.0 Then
            Fund5_2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT2 * 100.0
        End If
        If EbiInput.IncomePCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
            Fund1_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        ElseIf EbiInput.IncomePCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        ElseIf EbiInput.IncomePCT2 > 0.0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        ElseIf EbiInput.IncomePCT2 > 0.0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        ElseIf EbiInput.IncomePCT2 > 0.0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        ElseIf EbiInput.IncomePCT2 > 0.0 Then
            Fund6_2 = "Income Fund :" & EbiInput.IncomePCT2 * 100.0
        End If
        If EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        ElseIf EbiInput.MoneyMarketPCT2 > 0.0 Then
            Fund7_2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT2 * 100.0
        End If
        ' Maximiser V is eighth in this list and reaches Fund8_2 only when all eight second-list
        ' values are positive. Its first test stops at Fund6_2, which gives the same outcome as
        ' also checking Fund7_2. Slots fill from Fund1_2 upward, so an empty Fund1_2 means every
        ' later slot is empty too.
        If EbiInput.MaximizerPCT2 > 0.0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
            Fund1_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund4_2) = 0 Then
            Fund4_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund5_2) = 0 Then
            Fund5_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund6_2) = 0 Then
            Fund6_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 And Len(Fund7_2) = 0 Then
            Fund7_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        ElseIf EbiInput.MaximizerPCT2 > 0.0 Then
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100.0
        End If
        ' The percent sign is added only after every fund is placed, so the Len checks above see
        ' just the bare labels. Only non-empty slots get it, so unused slots stay as empty strings
        ' rather than showing a lone " %". Example: "Income Fund :60" becomes "Income Fund :60 %".
        If Fund1.Length > 0 Then Fund1 &= " %"
        If Fund2.Length > 0 Then Fund2 &= " %"
        If Fund3.Length > 0 Then Fund3 &= " %"
        If Fund4.Length > 0 Then Fund4 &= " %"
        If Fund5.Length > 0 Then Fund5 &= " %"
        If Fund6.Length > 0 Then Fund6 &= " %"
        If Fund7.Length > 0 Then Fund7 &= " %"
        If Fund8.Length > 0 Then Fund8 &= " %"
        If Fund9.Length > 0 Then Fund9 &= " %"
        If Fund10.Length > 0 Then Fund10 &= " %"
        If Fund11.Length > 0 Then Fund11 &= " %"
        If Fund12.Length > 0 Then Fund12 &= " %"
        If Fund13.Length > 0 Then Fund13 &= " %"
        ' The second set gets the same suffix rule, applied to its eight slots separately from the
        ' thirteen above.
        If Fund1_2.Length > 0 Then Fund1_2 &= " %"
        If Fund2_2.Length > 0 Then Fund2_2 &= " %"
        If Fund3_2.Length > 0 Then Fund3_2 &= " %"
        If Fund4_2.Length > 0 Then Fund4_2 &= " %"
        If Fund5_2.Length > 0 Then Fund5_2 &= " %"
        If Fund6_2.Length > 0 Then Fund6_2 &= " %"
        If Fund7_2.Length > 0 Then Fund7_2 &= " %"
        If Fund8_2.Length > 0 Then Fund8_2 &= " %"
    End Sub

End Class
