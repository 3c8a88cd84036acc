' Converts a purchase price into an annuity amount using one of two rate tables, selected by
' scenario 8 or 4. The insured's term and the age gap to the spouse choose the table cell. The
' rate found there gives both the base amount and three purchase-price tier thresholds. Higher
' tiers divide in a small uplift before rounding.
Imports LAProducts.EBIUtil

Partial Public Class CashrichWealthSolution
    Inherits Product

    ''' <summary>
    ''' To calculate annuity amount based on purchase price and scenario selection.
    ''' </summary>
    ''' <param name="purchasePrice">Purchase price </param>
    ''' <param name="scenario">Scenario selection</param>
    ''' <returns>Annuity amount</returns>
    Public Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal scenario As Integer) As Double

        Dim generalInputs = New EBIParameters
        Dim interestFactor, factor, annuityRate8, annuityRate4 As Double
        Dim annuityFactor8 As Double
        Dim lowLevel8, firstTierValue8, secondTierValue8, thirdTierValue8 As Double
        Dim annuityFactor4 As Double
        Dim lowLevel4, firstTierValue4, secondTierValue4, thirdTierValue4 As Double
        Dim baseAge, years, shortfall, term As Integer
        Dim edcRate As Long

        term = 0
        shortfall = 0

        ' For a female the term is four years shorter before the floor of 45 applies. For example,
        ' Term 20 and Age 30 give 50 for a male and 46 for a female, while Term 10 and Age 30 give
        ' 45 for either.
        If UCase(Gender) = "MALE" Then
            term = Math.Max(45, CInt(EbiInput.Term + EbiInput.Age))
        Else
            term = Math.Max(45, CInt(EbiInput.Term + EbiInput.Age - 4))
        End If
        ' The +20 cancels out, so years is Age minus SpouseAge for a male and SpouseAge minus Age
        ' otherwise.
        baseAge = EbiInput.SpouseAge + 20
        years = 0
        If UCase(Gender) = "MALE" Then
            years = Age + 20 - baseAge
        Else
            years = -1 * (Age + 20 - baseAge)
        End If
        edcRate = 0
        ' Gaps of zero or less fall in band 0, 1 to 5 in band 5, 6 to 10 in band 10, and above 10
        ' in band 15.
        If years <= 0 Then
            edcRate = 0
        ElseIf years <= 5 Then
            edcRate = 5
        ElseIf years <= 10 Then
            edcRate = 10
        Else
            edcRate = 15
        End If
        ' This maps bands 0, 5, 10 and 15 to shortfall 3, 5, 7 and 9.
        If edcRate <= 0 Then
            shortfall = 3
        Else
            shortfall = 4 + (edcRate / 5) * 2 - 1
        End If

        annuityRate8 = generalInputs.getValueLookUp("SR_Tied_8", shortfall, term)
        annuityRate4 = generalInputs.getValueLookUp("SR_Tied_4", shortfall, term)

        lowLevel8 = (100 * annuityRate8 / 1000)
        ' Each threshold is the price for 24000, 48000 or 120000 of annuity at this rate, less
        ' 0.4%, 0.6% or 0.7%.
        firstTierValue8 = (24000 * annuityRate8 * 0.996 / 1000)
        secondTierValue8 = (48000 * annuityRate8 * 0.994 / 1000)
        thirdTierValue8 = (120000 * annuityRate8 * 0.993 / 1000)

        lowLevel4 = (100 * annuityRate4 / 1000)
        firstTierValue4 = (24000 * annuityRate4 * 0.996 / 1000)
        secondTierValue4 = (48000 * annuityRate4 * 0.994 / 1000)
        thirdTierValue4 = (120000 * annuityRate4 * 0.993 / 1000)

        interestFactor = 0
        factor = 0
        If scenario = 8 Then
            ' With a rate of 50 and a price of 3000, the base is 60000 and the price falls in the
            ' 0.006 tier, so 60000 / 0.994 rounds to 60362.
            annuityFactor8 = purchasePrice / annuityRate8 * 1000
            If purchasePrice < firstTierValue8 Then
                interestFactor = 0
            ElseIf purchasePrice < secondTierValue8 Then
                interestFactor = 0.004
            ElseIf purchasePrice < thirdTierValue8 Then
                interestFactor = 0.006
            Else
                interestFactor = 0.007
            End If
            ' Math.Round here rounds halves to the nearest even number.
            annuityFactor8 = Math.Round(annuityFactor8 / (1 - interestFactor))
            calculateAnnuityAmount = annuityFactor8
        ElseIf scenario = 4 Then
            annuityFactor4 = purchasePrice / annuityRate4 * 1000
            If purchasePrice < firstTierValue4 Then
                interestFactor = 0
            ElseIf purchasePrice < secondTierValue4 Then
                interestFactor = 0.004
            ElseIf purchasePrice < thirdTierValue4 Then
                interestFactor = 0.006
            Else
                interestFactor = 0.007
            End If
            annuityFactor4 = Math.Round(annuityFactor4 / (1 - interestFactor))
            calculateAnnuityAmount = annuityFactor4
        Else
            'Do Nothing...
        End If

    End Function

End Class
