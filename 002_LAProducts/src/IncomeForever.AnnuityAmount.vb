' Converts a purchase price into an annuity amount for the IncomeForever product. It derives a
' term-based age and a spouse age-gap bucket from the inherited Gender, Age and EbiInput values.
' Those two numbers select factors from the SR_Tied_8 and SR_Tied_4 tables through
' EBIParameters.getValueLookUp. Size tiers built from the chosen factor then pick a discount, and
' the discount raises the rounded amount.
Option Strict Off
Option Explicit On

Imports LAProducts
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class IncomeForever
    Inherits Product

    Public Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal scenario As Integer) As Double
        Dim multiplier As Double
        Dim factor As Integer
        Dim ebiFactor As Double
        Dim selectedFactor As Double

        Dim ppRequired4 As Double
        Dim maxPP1x_4 As Double
        Dim maxPP2x_4 As Double
        Dim maxPP3x_4 As Double

        Dim ppRequired8 As Double
        Dim maxPP1x_8 As Double
        Dim maxPP2x_8 As Double
        Dim maxPP3x_8 As Double
        Dim purchasePriceFactor As Double

        Dim survivingSposeBenefitPercent As Double
        Dim eBi As New EBIParameters
        Dim upperAgeLimit As Integer
        Dim spousesAge As Integer

        Dim survivingSpouseAge As Integer
        Dim yearstouse As Long
        upperAgeLimit = 0
        factor = 0

        ' The age key is Term + Age for males and four less for others, never below 45.
        If UCase(Gender) = "MALE" Then
            upperAgeLimit = System.Math.Max(45, EbiInput.Term + EbiInput.Age)
        Else
            upperAgeLimit = System.Math.Max(45, EbiInput.Term + EbiInput.Age - 4)
        End If

        survivingSpouseAge = EbiInput.SpouseAge + 20

        spousesAge = 0

        ' Both branches add 20 to each side, so the gap is Age minus EbiInput.SpouseAge for males
        ' and the reverse otherwise.
        If UCase(Gender) = "MALE" Then
            spousesAge = (Age + 20) - survivingSpouseAge

        Else
            spousesAge = ((-1 * Age) - 20) + survivingSpouseAge

        End If
        yearstouse = 0
        ' The gap is bucketed to 0, 5, 10 or 15 years.
        If spousesAge <= 0 Then
            yearstouse = 0
        ElseIf spousesAge <= 5 Then
            yearstouse = 5
        ElseIf spousesAge <= 10 Then
            yearstouse = 10
        Else
            yearstouse = 15
        End If

        ' The factor maps buckets 0, 5, 10 and 15 to table columns 3, 5, 7 and 9.
        If yearstouse <= 0 Then
            factor = 3
        Else
            factor = CInt(4 + (yearstouse / 5) * 2 - 1)
        End If


        ebiFactor = eBi.getValueLookUp("SR_Tied_8", factor, upperAgeLimit)
        purchasePriceFactor = eBi.getValueLookUp("SR_Tied_4", factor, upperAgeLimit)

        ppRequired8 = (100.0 * ebiFactor) / 1000.0
        ' Each threshold is the price at which the next tier's divisor gives 24000, 48000 or
        ' 120000. For example, 24000 × f × 0.996 / 1000 = 23904 f/1000, and 23904 / (1 − 0.004) =
        ' 24000.
        maxPP1x_8 = (24000.0 * ebiFactor * 0.996) / 1000.0
        maxPP2x_8 = (48000.0 * ebiFactor * 0.994) / 1000.0
        maxPP3x_8 = (120000.0 * ebiFactor * 0.993) / 1000.0

        ppRequired4 = (100.0 * purchasePriceFactor) / 1000.0
        maxPP1x_4 = (24000.0 * purchasePriceFactor * 0.996) / 1000.0
        maxPP2x_4 = (48000.0 * purchasePriceFactor * 0.994) / 1000.0
        maxPP3x_4 = (120000.0 * purchasePriceFactor * 0.993) / 1000.0
        selectedFactor = 0.0
        survivingSposeBenefitPercent = 0.0

        If scenario = 8 Then
            ' Worked example with factor 10 and price 300: the first threshold is 239.04, so the
            ' rate is 0.004. The base is 30000, which becomes 30120.48 and rounds to 30120.
            multiplier = purchasePrice / ebiFactor * 1000.0
            If purchasePrice < maxPP1x_8 Then
                selectedFactor = 0.0
            ElseIf purchasePrice < maxPP2x_8 Then
                selectedFactor = 0.004
            ElseIf purchasePrice < maxPP3x_8 Then
                selectedFactor = 0.006
            Else
                selectedFactor = 0.007
            End If

            multiplier = Math.Round(multiplier / (1.0 - selectedFactor))
            calculateAnnuityAmount = multiplier

        ElseIf scenario = 4 Then
            multiplier = purchasePrice / purchasePriceFactor * 1000.0
            If purchasePrice < maxPP1x_4 Then
                selectedFactor = 0.0
            ElseIf purchasePrice < maxPP2x_4 Then
                selectedFactor = 0.004
            ElseIf purchasePrice < maxPP3x_4 Then
                selectedFactor = 0.006
            Else
                selectedFactor = 0.007
            End If
            multiplier = Math.Round(multiplier / (1.0 - selectedFactor))

            ' Any scenario other than 4 or 8 assigns nothing, so the function returns 0.
            calculateAnnuityAmount = multiplier
        Else

        End If
    End Function

End Class
