Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class PinnacleSuper
    Inherits Product

#Region "Class Functions"
    

    ''' <summary>
    ''' Fills Fund1..Fund13 for the first asset allocation model and Fund1_2..Fund8_2 for the second
    ''' with "name :percent %" text, one fund per slot, in a fixed fund order. Only a fund with a
    ''' share above zero gets a slot, so a zero or negative share is left off. If no fund has a
    ''' positive share, every slot stays empty.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every slot is cleared first because each placement below tests Len(...) = 0 to find the
        ' next free slot. A value left over from an earlier call would count as occupied and would
        ' print again.
        Fund1 = ""
        ' Fund2 through Fund13 give the first model one slot for each of the thirteen funds it can
        ' place, so even when every fund has a positive share, each placement still finds a slot.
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
        ' Fund13 is written only by the last branch of the Maximiser V block. That branch runs
        ' only when all twelve funds ahead of it in the sequence hold a positive share and so fill
        ' Fund1 through Fund12.
        Fund13 = ""
        ' The second model's slots are cleared too, even when it has no allocation, so an unused
        ' second model yields only empty strings.
        Fund1_2 = ""
        ' The second model has eight slots, one for each of the eight funds its block places.
        ' Fund8_2 is written only by the last Maximiser V branch, when all eight funds have a
        ' positive share.
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        ' Setting every slot to "" rather than leaving it unset also matters at the end of the
        ' method. The suffix step there calls .Length on each slot. Len() in the placement tests
        ' returns 0 for Nothing, but .Length on a Nothing string would throw.
        Fund8_2 = ""

        ' Shares are held as fractions and scaled by 100 for display, so 0.25 becomes "MultiCap
        ' Growth Fund :25". The & operator turns the number into text using the current culture's
        ' formatting, so any fractional digits and the decimal separator come through as the
        ' runtime writes them.
        If EbiInput.MultiCapGrowthPCT > 0 Then Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        ' Each fund takes the first empty slot, and slots fill from Fund1 upward without gaps. A
        ' fund's position therefore depends only on how many funds earlier in this sequence have a
        ' positive share. With only Bluechip 0.6 and Income 0.4, Fund1 = "Bluechip Fund :60" and
        ' Fund2 = "Income Fund :40".
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' Bluechip is second in the sequence, so it takes Fund1 only when MultiCap Growth had
            ' no positive share. For example, Bluechip 0.75 with no MultiCap Growth gives Fund1 =
            ' "Bluechip Fund :75".
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' This branch is reached when Fund1 already holds MultiCap Growth, the only fund that
            ' can fill it before this point, so Bluechip moves down to Fund2.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If

        ' Only the first branch checks every earlier slot; each later branch tests a single slot.
        ' That is enough because the filled slots always form an unbroken run from Fund1, so the
        ' first empty slot met in the chain is the first free one. Moving a block changes the
        ' printed order. Writing a slot outside this first-free pattern would break the run, and
        ' the single-slot tests would then skip or reuse slots.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' With Opportunities at 0.5 and neither earlier fund positive, both length tests pass,
            ' so Fund1 = "Opportunities Fund :50".
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            ' Here Fund1 is filled but Fund2 is not, so exactly one of the two earlier funds was
            ' placed, whichever it was.
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            ' Both earlier funds were placed and hold Fund1 and Fund2, so Opportunities is listed
            ' third.
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If

        ' A fund in position k of the sequence can land anywhere from slot 1 to slot k, which is
        ' why each block has one more branch than the one before it.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            ' Trace MultiCap Growth 0.25, Opportunities 0.25 and Dynamic P/E 0.5. Fund1 gets
            ' MultiCap Growth, Bluechip is skipped and Opportunities finds Fund2 free. Here Fund1
            ' is taken, so this branch fails and the chain moves on.
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            ' The ElseIf chain tries slots in ascending order and stops at the first free one,
            ' which keeps the filled run unbroken. If a later slot were tested before an earlier
            ' one, a fund could land past a free slot and leave a gap.
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            ' In the trace above, Fund2 holds Opportunities, so this branch sets Fund3 = "Dynamic
            ' P/E Fund :50".
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            ' Fund4 is the deepest slot this fund can reach. It is used only when MultiCap Growth,
            ' Bluechip and Opportunities all have a positive share.
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If

        ' MultiCap Balanced is fifth in the sequence, so its chain runs from Fund1 to Fund5. The
        ' first branch needs all four earlier slots empty, which happens only when none of the
        ' four earlier funds is positive.
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            ' Fund5 is used only when all four earlier funds hold positive shares and fill Fund1
            ' through Fund4.
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If

        ' For the Bluechip 0.6 and Income 0.4 case, Fund1 holds Bluechip, so this first test
        ' fails. The next branch then finds Fund2 free.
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
            ' Income falls to Fund6 only when all five funds before it in the sequence were
            ' placed.
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If

        ' Money Market is seventh, so it is the last fund whose chain ends at Fund7. Each fund
        ' after it extends the chain by one slot.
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
            ' This branch means all six earlier funds have positive shares and occupy Fund1
            ' through Fund6.
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If

        ' The Highest NAV and Return Guarantee funds are placed only for the first model; the
        ' second model's block below does not place them.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
            ' Highest NAV Fund A lands in Fund1 only when none of the seven funds before it has a
            ' positive share.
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
            ' Fund8 is reached only when all seven earlier funds were placed. This is the first
            ' slot that only the Highest NAV and later funds can fill.
            Fund8 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        End If

        ' Highest NAV Fund B is ninth, and its chain runs from Fund1 to Fund9 by the same
        ' first-free rule.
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
            ' Fund9 holds Highest NAV Fund B only when all eight funds ahead of it have positive
            ' shares.
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        End If

        ' Highest NAV Fund C is tenth, so its chain adds Fund10 as its deepest slot.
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
            ' Fund10 is used only when all nine earlier funds are positive.
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If

        ' Return Guarantee Fund 5 is eleventh in the first model's sequence, and its chain can
        ' reach Fund11.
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
            ' Fund11 is reached only when all ten earlier funds were placed.
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If

        ' Return Guarantee Fund 10 is twelfth, so it is the only fund that can write Fund12 before
        ' Maximiser V.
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
            ' Fund12 holds this fund only when all eleven earlier funds have positive shares.
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        End If

        ' Maximiser V is thirteenth and last. Its first branch also tests Fund13, but no earlier
        ' block writes Fund13 and the top of the method cleared it, so only Fund1 decides that
        ' branch.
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
            ' This branch fills Fund13, and only when every one of the twelve earlier funds is
            ' present.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If

        '/* Asset Allocation Model 2
        If EbiInput.MultiCapGrowthPCT2 > 0 Then Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        ' The second model repeats the same first-free-slot placement over its own Fund*_2 slots,
        ' driven by the ...PCT2 values. Its slots fill independently of the first model's, so the
        ' same fund can sit at different positions in the two lists.
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            ' Because this chain checks only the second model's slots, placements differ when the
            ' inputs differ. With MultiCap Growth 0.5 and Bluechip 0.5 in the first model but only
            ' Bluechip 1 in the second, Bluechip is Fund2 in one list and Fund1_2 = "Bluechip Fund
            ' :100" in the other.
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If

        ' Opportunities is third in this model as well, with the same three-way chain as in the
        ' first model.
        If EbiInput.OpportunityPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 Then
            Fund1_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        ElseIf EbiInput.OpportunityPCT2 > 0 Then
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If

        ' Dynamic P/E is fourth in the second model, and its chain reaches Fund4_2.
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If

        ' MultiCap Balanced is fifth in the second model, and its chain runs to Fund5_2.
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

        ' Income is sixth in the second model, and its chain runs to Fund6_2.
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

        ' Money Market is seventh, and it can reach Fund7_2 only when all six funds before it in
        ' this model are positive.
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

        ' Maximiser V comes straight after Money Market here, so it is eighth and can reach
        ' Fund8_2. Its first branch tests only up to Fund6_2. Since filled slots start at Fund1_2,
        ' an empty Fund1_2 means Fund7_2 is empty too, so the outcome is the same.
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
            ' Fund7_2 is free here when exactly six earlier funds were placed, so Money Market was
            ' not.
            Fund7_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        ElseIf EbiInput.MaximizerPCT2 > 0 Then
            ' This branch runs only when all seven earlier funds in the second model have positive
            ' shares and hold Fund1_2 through Fund7_2.
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If

        ' The " %" suffix is added only after all placement is done, and only to filled slots.
        ' Empty slots therefore stay "", and the length tests above see the bare "name :value"
        ' text. For example, "Income Fund :40" becomes "Income Fund :40 %".
        If Fund1.Length > 0 Then Fund1 += " %"
        ' The suffix is appended once per call. Because the top of the method resets every slot,
        ' calling it again does not stack a second " %" onto an existing entry.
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
        ' Fund13 gets the suffix only in the case where Maximiser V reached it, since no other
        ' code writes it.
        If Fund13.Length > 0 Then Fund13 += " %"
        ' The same suffix is added for the second model, and an unused slot never gains a lone "
        ' %".
        If Fund1_2.Length > 0 Then Fund1_2 += " %"
        ' Each slot is tested on its own, so the filled run from Fund1_2 upward all gains the
        ' suffix and the empty tail stays "".
        If Fund2_2.Length > 0 Then Fund2_2 += " %"
        If Fund3_2.Length > 0 Then Fund3_2 += " %"
        If Fund4_2.Length > 0 Then Fund4_2 += " %"
        If Fund5_2.Length > 0 Then Fund5_2 += " %"
        If Fund6_2.Length > 0 Then Fund6_2 += " %"
        If Fund7_2.Length > 0 Then Fund7_2 += " %"
        ' Nothing in this method checks that a model's shares add up to 1, so the printed figures
        ' are whatever the input holds. For example, shares of 0.5 and 0.75 print as "...:50 %"
        ' and "...:75 %".
        If Fund8_2.Length > 0 Then Fund8_2 += " %"

    End Sub
#End Region

End Class
