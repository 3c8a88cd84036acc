Option Strict Off
Option Explicit On

Partial Public Class GrandParentGiftingSolutionAggressive
	Inherits Product

#Region " Data Validation Members "

    ''' <summary>
    ''' Builds the display labels for both investment phases and the XML list of first-phase
    ''' allocations. Phase one fills Fund1 to Fund13 and phase two fills Fund1_2 to Fund8_2, one
    ''' label per fund with a share above zero, in the fixed order of the fund blocks below. Each
    ''' share is a fraction multiplied by 100, so an Income Fund share of 0.4 becomes "Income Fund
    ''' :40 %" once the suffix is added at the end.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' Every label is cleared first because each placement below treats an empty string as a
        ' free slot. A label left from an earlier call would count as occupied and push this
        ' call's funds into later slots.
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
        ' The thirteen phase-one slots match the thirteen phase-one funds below. A fund that is
        ' nth in block order can land no later than slot n, because at most n-1 funds come before
        ' it. So Fund13 is reached only when every phase-one share is positive.
        Fund13 = ""

        ' Phase two has eight funds and eight slots and follows the same placement rule. Its
        ' labels are a separate set, so the slot a fund takes in phase one has no effect on the
        ' slot it takes in phase two.
        Fund1_2 = ""
        Fund2_2 = ""
        Fund3_2 = ""
        Fund4_2 = ""
        Fund5_2 = ""
        Fund6_2 = ""
        Fund7_2 = ""
        Fund8_2 = ""
        ' Only phase one contributes entries to this list. The phase-two blocks below set labels
        ' and append nothing, and the closing tag comes after them, so any new phase-one entry has
        ' to be appended before that closing tag.
        Fund_allocation.Append("<FundAllocations>")
        ' A share of zero or less gives no label, so a fund left out of the mix never takes a
        ' slot. Here the XML entry is written only inside the same test.
        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' The number follows the colon with no space. A share of 0.25 gives "MultiCap Growth
            ' Fund :25" here, and "MultiCap Growth Fund :25 %" once the suffix pass at the end has
            ' run.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
            Fund_allocation.Append("<Fund>")
            Fund_allocation.Append("<Name>MultiCap Growth Fund</Name>")
            ' CStr formats with the current culture, so a fractional percentage such as 12.5 takes
            ' that culture's decimal separator in the XML. The & concatenation in the labels
            ' converts the number the same way.
            Fund_allocation.Append("<Value>" + CStr(EbiInput.MultiCapGrowthPCT * 100) + "</Value>")
            ' Bluechip and the eleven fund blocks after it append their entries unconditionally.
            ' So the finished list holds 12 entries when the MultiCap Growth share is zero or
            ' less, and 13 when it is positive.
            Fund_allocation.Append("</Fund>")
        End If
        ' Only MultiCap Growth can have taken Fund1 before this point, so an empty Fund1 means no
        ' label has been placed yet.
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            ' With MultiCap Growth at 0 and Bluechip at 0.3, this branch runs and Bluechip becomes
            ' the first label, "Bluechip Fund :30".
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            ' This branch is reached only when Fund1 already holds MultiCap Growth, so Bluechip
            ' never sits later than the second label.
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        ' This entry is written whatever Bluechip's share is, so a zero share still appears in the
        ' XML with a Value of 0.
        Fund_allocation.Append("<Fund>")
        ' Entries go into the list in the fixed block order, not in slot order. Bluechip's entry
        ' therefore comes right after MultiCap Growth's, when that entry exists, whether or not a
        ' Bluechip label was placed.
        Fund_allocation.Append("<Name>Bluechip Fund</Name>")
        ' CStr turns the number into text before the + operator. Under Option Strict Off, +
        ' between a string and a number is treated as numeric addition. A string such as "<Value>"
        ' cannot be converted to a number, so without CStr the call would throw an invalid cast
        ' exception.
        Fund_allocation.Append("<Value>" + CStr(EbiInput.BluechipPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Slots are filled from Fund1 upward with no gaps, so the filled slots always form an
        ' unbroken run starting at Fund1. That is why the first branch tests every earlier slot,
        ' while each later branch tests only its own slot: the first empty one it meets is the
        ' next free position. With MultiCap Growth at 0.6 and Bluechip at 0, this fund lands in
        ' Fund2.
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            ' Slots fill without gaps, so an empty Fund1 already means an empty Fund2. The extra
            ' Fund2 test here does not change which branch runs, and the same holds for the longer
            ' first tests in later blocks.
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            ' Fund3 is as far as this fund can go. It lands there only when MultiCap Growth and
            ' Bluechip both hold a slot.
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Opportunities Fund</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.OpportunityPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        ' Take MultiCap Growth 0.5, Bluechip 0, Opportunities 0.2 and Dynamic P/E 0.3. Fund1 and
        ' Fund2 are already taken, so this first test fails and so does the Fund2 branch. The
        ' Fund3 branch then places "Dynamic P/E Fund :30" third.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            ' Fund4 is reached only when all three earlier phase-one shares are positive.
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Dynamic P/E Fund</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.DynamicPEPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            ' The fifth fund in block order can sit no later than Fund5. Each block repeats this
            ' pattern with one more branch and one more possible slot than the block before it. A
            ' new fund block would need the same shape, one branch per earlier slot.
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>MultiCap Balanced Fund</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.MultiCapBalPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        ' With only MultiCap Growth placed, an Income share of 0.4 fails this first test at Fund1
        ' and passes the Fund2 test. It becomes "Income Fund :40" in Fund2, the example worked in
        ' the summary.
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
        Fund_allocation.Append("<Value>" + CStr(EbiInput.IncomePCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            ' Take Income at 0.5 and Money Market at 0.5, with every other share zero. Income took
            ' Fund1, so this first test fails at Fund1 and the Fund2 test passes, giving "Money
            ' Market Fund :50" in Fund2.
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
            ' Money Market is the seventh phase-one fund, so Fund7 is its last possible slot.
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Money Market Fund</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.MoneyMarketPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        ' The Highest NAV and Return Guarantee blocks have no phase-two share. These funds appear
        ' only in the Fund1 to Fund13 labels and in the XML list, never in the phase-two labels.
        If EbiInput.HighNAVAPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 Then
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
        Fund_allocation.Append("<Value>" + CStr(EbiInput.HighNAVAPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")

        ' A zero Highest NAV Fund B share skips every branch and leaves the filled run exactly as
        ' Highest NAV Fund A left it. The next positive fund therefore still takes the very next
        ' slot, with no gap.
        If EbiInput.HighNAVBPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 Then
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
        Fund_allocation.Append("<Value>" + CStr(EbiInput.HighNAVBPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        If EbiInput.HighNAVCPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 Then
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
            ' Fund10 is reached only when all nine earlier phase-one shares are positive. This is
            ' the tenth fund block, so that is the furthest it can reach.
            Fund10 = "Highest NAV Fund C :" & EbiInput.HighNAVCPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Highest NAV Fund C</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.HighNAVCPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        If EbiInput.RGF5PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
        Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 Then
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
            ' Fund11 needs all ten earlier phase-one shares to be positive.
            Fund11 = "Return Guarantee Fund 5 :" & EbiInput.RGF5PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 5</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.RGF5PCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        If EbiInput.RGF10PCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
     Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 Then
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
            ' Fund12 needs all eleven earlier phase-one shares to be positive.
            Fund12 = "Return Guarantee Fund 10 :" & EbiInput.RGF10PCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        Fund_allocation.Append("<Name>Return Guarantee Fund 10</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.RGF10PCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        ' This first test checks every slot through Fund13, Fund13 itself included, although no
        ' earlier fund can reach it. Like the other first tests, it comes down to whether Fund1 is
        ' empty.
        If EbiInput.MaximizerPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And _
      Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 And Len(Fund7) = 0 And Len(Fund8) = 0 And Len(Fund9) = 0 And Len(Fund10) = 0 And Len(Fund11) = 0 And Len(Fund12) = 0 And Len(Fund13) = 0 Then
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
            ' Maximiser is the last of the thirteen phase-one funds. It lands in Fund13 only when
            ' all twelve earlier shares are positive.
            Fund13 = "Maximiser V :" & EbiInput.MaximizerPCT * 100
        End If
        Fund_allocation.Append("<Fund>")
        ' The XML name is "Maximiser V Fund :", trailing colon included. It differs from the label
        ' text "Maximiser V :". Anything that reads this list by fund name has to match this exact
        ' string.
        Fund_allocation.Append("<Name>Maximiser V Fund :</Name>")
        Fund_allocation.Append("<Value>" + CStr(EbiInput.MaximizerPCT * 100) + "</Value>")
        Fund_allocation.Append("</Fund>")
        '=================================================
        If EbiInput.MultiCapGrowthPCT2 > 0 Then
            ' Phase two starts its own run at Fund1_2. It reads only the second-phase shares, so a
            ' fund sitting in Fund3 for phase one can still take Fund1_2 here.
            Fund1_2 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT2 * 100
        End If
        If EbiInput.BluechipPCT2 > 0 And Len(Fund1_2) = 0 Then
            Fund1_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        ElseIf EbiInput.BluechipPCT2 > 0 Then
            Fund2_2 = "Bluechip Fund :" & EbiInput.BluechipPCT2 * 100
        End If
        ' With phase-two shares MultiCap Growth 0, Bluechip 0.5 and Opportunities 0.5, Bluechip
        ' has taken Fund1_2. This first test fails, and the second branch puts "Opportunities Fund
        ' :50" in Fund2_2.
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

        ' Income is the sixth phase-two fund, so Fund6_2 is its last possible slot. It lands there
        ' only when all five earlier phase-two shares are positive.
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
        ' Money Market comes seventh in phase two, as it does in phase one. It can reach Fund7_2
        ' only if all six earlier phase-two shares are positive.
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
        ' Maximiser directly follows Money Market in phase two, because the Highest NAV and Return
        ' Guarantee funds have no phase-two share. As the eighth phase-two fund, its first test
        ' covers slots up to Fund6_2. Its last branch reaches Fund8_2 only when all seven earlier
        ' phase-two shares are positive.
        If EbiInput.MaximizerPCT2 > 0 And Len(Fund1_2) = 0 And Len(Fund2_2) = 0 And Len(Fund3_2) = 0 _
         And Len(Fund4_2) = 0 And Len(Fund5_2) = 0 And Len(Fund6_2) = 0 Then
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
        ' The list closes here, after all placement. It holds the phase-one entries only.
        Fund_allocation.Append("</FundAllocations>")

        ' The percent sign is added only after all placement, and only to filled slots, so an
        ' empty slot stays empty rather than showing " %" on its own.
        If Fund1.Length > 0 Then
            ' The .Length checks depend on the clearing at the top having set every slot to a
            ' string. No slot is Nothing by this point, and .Length would throw on Nothing,
            ' whereas the Len calls above return 0 for it.
            Fund1 = Fund1 + " %"
        End If

        ' Slots fill without gaps, so the suffix goes onto an unbroken run from Fund1 to the last
        ' filled slot. Every slot after that run stays an empty string.
        If Fund2.Length > 0 Then
            Fund2 = Fund2 + " %"
        End If

        If Fund3.Length > 0 Then
            Fund3 = Fund3 + " %"
        End If

        If Fund4.Length > 0 Then
            Fund4 = Fund4 + " %"
        End If

        If Fund5.Length > 0 Then
            Fund5 = Fund5 + " %"
        End If

        If Fund6.Length > 0 Then
            Fund6 = Fund6 + " %"
        End If

        If Fund7.Length > 0 Then
            Fund7 = Fund7 + " %"
        End If

        If Fund8.Length > 0 Then
            Fund8 = Fund8 + " %"
        End If

        If Fund9.Length > 0 Then
            Fund9 = Fund9 + " %"
        End If

        If Fund10.Length > 0 Then
            Fund10 = Fund10 + " %"
        End If

        If Fund11.Length > 0 Then
            Fund11 = Fund11 + " %"
        End If

        If Fund12.Length > 0 Then
            Fund12 = Fund12 + " %"
        End If

        If Fund13.Length > 0 Then
            Fund13 = Fund13 + " %"
        End If

        ' Phase-two labels get the same suffix. With four positive phase-two shares, Fund1_2 to
        ' Fund4_2 end in " %" and Fund5_2 to Fund8_2 remain empty.
        If Fund1_2.Length > 0 Then
            Fund1_2 = Fund1_2 + " %"
        End If

        If Fund2_2.Length > 0 Then
            Fund2_2 = Fund2_2 + " %"
        End If

        If Fund3_2.Length > 0 Then
            Fund3_2 = Fund3_2 + " %"
        End If

        If Fund4_2.Length > 0 Then
            Fund4_2 = Fund4_2 + " %"
        End If

        If Fund5_2.Length > 0 Then
            Fund5_2 = Fund5_2 + " %"
        End If

        If Fund6_2.Length > 0 Then
            Fund6_2 = Fund6_2 + " %"
        End If

        If Fund7_2.Length > 0 Then
            Fund7_2 = Fund7_2 + " %"
        End If

        If Fund8_2.Length > 0 Then
            Fund8_2 = Fund8_2 + " %"
        End If

    End Sub

#End Region

End Class
