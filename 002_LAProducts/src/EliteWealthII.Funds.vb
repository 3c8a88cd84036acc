Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class EliteWealthII
    Inherits Product


#Region " Private Methods"

    ''' <summary>
    ''' Builds the fund lines shown on the illustration: Fund1 to Fund13 for the first fund set, and
    ''' Fund1_2 to Fund8_2 for the second. Each fund whose share is above zero gets one line of the
    ''' form "name :percent", and " %" is appended at the end. A share of 0.4 in BluechipPCT becomes
    ''' "Bluechip Fund :40 %". Funds are tested in a fixed order, so that order, not the size of the
    ''' share, decides which line a fund lands on. Lines for funds that are not chosen are left as
    ''' empty strings.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every line is cleared first because the placement below treats an empty string as a free
        ' line. Text left from an earlier call would make a line look taken, pushing funds down or
        ' leaving funds that are no longer chosen on the report. The Length checks at the end also
        ' need no line to be Nothing.
        Fund1 = ""
        ' Fund1 to Fund13 hold the first set. That set tests thirteen funds and has thirteen
        ' lines, so the k-th fund in the order finds at most k-1 lines taken and always has a free
        ' line at or before line k. No fund of this set is ever dropped for lack of a line.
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
        ' Fund1_2 to Fund8_2 hold the second set, which tests eight funds: the first set's list
        ' without the three Highest NAV funds and the two Return Guarantee funds. Its shares come
        ' from the fields ending in PCT2. The two sets never write to each other's lines, so a
        ' choice in one never moves a line in the other.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""

        ' All lines are empty at this point, so the first fund needs no free-line test and always
        ' takes Fund1 when chosen.
        If EbiInput.MultiCapGrowthPCT > 0 Then Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        ' Each fund goes to the lowest empty line. Bluechip is second in the order, so at most it
        ' needs Fund2. With MultiCap Growth at 0.6 and Bluechip at 0.4, Bluechip lands on Fund2;
        ' with MultiCap Growth at zero, Bluechip takes Fund1.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' The share times 100 is not rounded. The & operator turns it into text using the
            ' current culture, so fractional results keep their decimals and the culture's
            ' separator. For example, 0.125 gives "12.5" under a culture that uses a point.
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' Reached only when Fund1 is taken, and by this point only MultiCap Growth can have
            ' taken it. Fund2 is therefore certainly free and needs no test.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' From here on the placement keeps one rule: the filled lines always form an unbroken run
        ' starting at Fund1. Under it, a first condition that asks for Fund1 and every later line
        ' to be empty is true exactly when Fund1 is empty. The first ElseIf that finds its line
        ' empty hits the line just after the run. Trace: MultiCap Growth 0, Bluechip 0.5 and
        ' Opportunities 0.5 put Bluechip on Fund1. Opportunities then fails its first test, finds
        ' Fund2 empty and takes Fund2.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        ' Every later block has the same shape for the k-th fund. A first branch covers the case
        ' where no line is filled yet, ElseIf tests run from Fund2 up to line k-1, and a last
        ' branch writes line k unchecked. Adding a fund means a new block with one more ElseIf.
        ' Inserting one in the middle of the order moves every fund after it down by a line
        ' whenever it is chosen.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        ' Shares of zero or below produce no line at all, and nothing here checks that the shares
        ' of a set add up to 1. Example: with Opportunities at 0.5 and MultiCap Balanced at 0.5
        ' and nothing else chosen, Fund1 becomes "Opportunities Fund :50 %" and Fund2 becomes
        ' "MultiCap Balanced Fund :50 %".
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 Then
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
        ' Worked case: Bluechip 0.3 and Income 0.7, with every other share zero. Bluechip takes
        ' Fund1 through its first branch. For Income the first condition fails on Fund1 and the
        ' Fund2 test succeeds. After the suffix pass the lines read "Bluechip Fund :30 %" and
        ' "Income Fund :70 %".
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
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
            ' Fund6 is written only when the five funds before Income in the order are all chosen.
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If
        ' Money Market is seventh in the order, so its chain ends at Fund7.
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 Then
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
        ' The three Highest NAV funds are each tested as a separate fund with its own share, and
        ' they take eighth, ninth and tenth place in the order. They are read only for the first
        ' set, so none of them ever appears on Fund1_2 to Fund8_2.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 Then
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
            ' Fund8 is reached here only when all seven funds from MultiCap Growth to Money Market
            ' are chosen.
            Fund8 = "Highest NAV Fund A :" & EbiInput.HighNAVAPCT * 100
        End If
        If EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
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
            ' Reached only when Fund1 to Fund8 are all taken by the eight funds tested before
            ' Highest NAV Fund B.
            Fund9 = "Highest NAV Fund B :" & EbiInput.HighNAVBPCT * 100
        End If
        If EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 _
        And Len(Fund8) = 0 And Len(Fund9) = 0 Then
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
            ' Fund10 is filled here only when the nine funds ahead of Highest NAV Fund C are all
            ' chosen.
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If
        ' Return Guarantee Fund 5 and Return Guarantee Fund 10 are separate funds with their own
        ' shares. The number belongs to the label, so "Return Guarantee Fund 5 :30 %" means a 30
        ' percent share.
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 _
        And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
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
            ' Return Guarantee Fund 5 is eleventh in the order. This last branch writes Fund11
            ' only when the ten funds before it are all chosen.
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If
        ' Return Guarantee Fund 10 is twelfth in the order, so its first condition tests eleven
        ' lines and its chain reaches Fund12 at most.
        If EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 _
        And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 _
        And Len(Fund11) = 0 Then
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
        ' Maximiser V is last in the first set. Its first condition also tests Fund13, which no
        ' earlier block can fill, so it still holds exactly when Fund1 is empty.
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 _
        And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 _
        And Len(Fund6) = 0 And Len(Fund7) = 0 _
        And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 _
        And Len(Fund11) = 0 And Len(Fund12) = 0 _
        And Len(Fund13) = 0 Then
            Fund1 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        ElseIf EbiInput.MaximizerPCT > 0 And Len(Fund2) = 0 Then
            ' Because the order rules, a small share can sit above a large one. Maximiser at 0.9
            ' with MultiCap Growth at 0.1 gives "MultiCap Growth Fund :10 %" on Fund1 and
            ' "Maximiser V :90 %" on Fund2.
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
            ' This is the only statement that can fill Fund13, and it runs only when all twelve
            ' earlier funds of the set are chosen.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        ' The second set starts here. It uses the same order and placement rules as the first set,
        ' but it reads the PCT2 shares and writes the _2 lines. As the first line of its set,
        ' Fund1_2 is empty here because of the clearing at the top.
        If EbiInput.MultiCapGrowthPCT2 > 0 Then Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        ' Only the second set's own lines are tested, so Bluechip lands on Fund1_2 whenever the
        ' second-set MultiCap Growth share is zero, whatever the first set holds.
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
            ' Reached when Fund1_2 and Fund2_2 are taken by the second set's MultiCap Growth and
            ' Bluechip.
            Fund3_2 = "Opportunities Fund :" & EbiInput.OpportunityPCT2 * 100
        End If
        If EbiInput.DynamicPEPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 _
        And Len(Fund3_2) = 0 Then
            Fund1_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund2_2) = 0 Then
            Fund2_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 And Len(Fund3_2) = 0 Then
            Fund3_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        ElseIf EbiInput.DynamicPEPCT2 > 0 Then
            Fund4_2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT2 * 100
        End If
        ' Example: second-set shares of 0.25 for Dynamic P/E and 0.75 for MultiCap Balanced, with
        ' nothing else chosen. Dynamic P/E takes Fund1_2. MultiCap Balanced fails its first test
        ' and lands on Fund2_2, giving "Dynamic P/E Fund :25 %" and "MultiCap Balanced Fund :75
        ' %".
        If EbiInput.MultiCapBalPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 _
        And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 Then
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
        If EbiInput.IncomePCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 _
        And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 Then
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
        ' Money Market is seventh in this set too, so its chain ends at Fund7_2, just as the first
        ' set's chain ends at Fund7.
        If EbiInput.MoneyMarketPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 _
        And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 _
        And Len(Fund6_2) = 0 Then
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
        ' Here Maximiser V comes right after Money Market as the eighth and last fund of the set.
        ' Its first condition tests only Fund1_2 to Fund6_2, which under the run rule still holds
        ' exactly when Fund1_2 is empty.
        If EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 _
        And Len(Fund3_2) = 0 And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 _
        And Len(Fund6_2) = 0 Then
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
            ' Fund8_2 is written only when all seven earlier funds of the second set are chosen.
            ' No other statement fills it.
            Fund8_2 = "Maximiser V :" & EbiInput.MaximizerPCT2 * 100
        End If

        ' The " %" suffix is added only after all placement is done, and only to filled lines, so
        ' unused lines stay empty instead of showing a lone "%". Length would fail on Nothing, but
        ' every line was set to "" at the top, so none is Nothing here.
        If Fund1.Length > 0 Then Fund1 &= " %"
        ' Under the run rule, the filled lines are exactly Fund1 up to the number of chosen funds,
        ' so the suffix lands on an unbroken run of lines.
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
        ' Fund13 is non-empty only when all thirteen first-set funds have shares above zero.
        If Fund13.Length > 0 Then Fund13 &= " %"

        ' The second set's lines get the same suffix rule. Only the eight lines this set uses are
        ' touched here.
        If Fund1_2.Length > 0 Then Fund1_2 &= " %"
        ' After this pass, each filled second-set line reads the label, a space, a colon, the
        ' number, a space and the percent sign. The space before the colon is part of each label
        ' string.
        If Fund2_2.Length > 0 Then Fund2_2 &= " %"
        If Fund3_2.Length > 0 Then Fund3_2 &= " %"
        If Fund4_2.Length > 0 Then Fund4_2 &= " %"
        If Fund5_2.Length > 0 Then Fund5_2 &= " %"
        If Fund6_2.Length > 0 Then Fund6_2 &= " %"
        If Fund7_2.Length > 0 Then Fund7_2 &= " %"
        ' Fund8_2 can only hold Maximiser V, because that is the one fund whose chain reaches it.
        If Fund8_2.Length > 0 Then Fund8_2 &= " %"

    End Sub

#End Region

End Class
