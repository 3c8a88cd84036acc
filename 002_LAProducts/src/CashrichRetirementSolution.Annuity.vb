' Turns a purchase price into a whole-number annuity amount using one of two rate tables. The
' method takes a lookup row from the gap between Age and EbiInput.SpouseAge and a column from age
' plus term. It reads a rate from SR_Tied_8 or SR_Tied_4 through EBIParameters, divides the price
' by that rate per thousand, and grosses the figure up by a stamp-duty tier. Gender, Age and
' EbiInput are read from the instance and never assigned here.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.io
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging

Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml.Drawing.Pictures
Imports DocumentFormat.OpenXml.Drawing
Imports System.Drawing

Partial Public Class CashrichRetirementSolution
	Inherits Product

#Region "Private variables used within Insurance Class"

#End Region

#Region "Public Methods"
    Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal scenario As Integer) As Double
        Dim result As Double
        Dim PT_7 As Double, PT_4 As Double
        Dim dbl7Pay1000 As Double, P2500 As Double, P5000 As Double, P10000 As Double
        Dim intPol_Term As Integer = 0
        Dim intChildAge As Integer
        Dim intParentAge As Integer
        Dim intPayDurCnt As Integer
        Dim dblFactor As Double
        Dim dblFactor7 As Double
        Dim oParameter As New EBIParameters
        Dim dblMaleAnnuityFactor As Double
        Dim dblMaleAnnuity4 As Double
        Dim dblMaleAnnuity7 As Double
        Dim byPayDur As Long
        intPayDurCnt = 0
        ' The column key is age plus term, less 4 when Gender is not MALE (compared
        ' case-insensitively), and never below 45.
        If UCase(Gender) = "MALE" Then
            intPol_Term = System.Math.Max(45, EbiInput.Term + EbiInput.Age)
        Else
            intPol_Term = System.Math.Max(45, EbiInput.Term + EbiInput.Age - 4)
        End If

        intChildAge = EbiInput.SpouseAge + 20
        intParentAge = 0
        ' The added 20 cancels out: both branches reduce to Age minus SpouseAge for MALE and
        ' SpouseAge minus Age otherwise.
        If UCase(Gender) = "MALE" Then
            intParentAge = (Age + 20) - intChildAge
        Else
            intParentAge = ((-1 * Age) - 20) + intChildAge
        End If
        ' The gap is bucketed up to 0, 5, 10 or 15, so a gap of 7 gives 10.
        byPayDur = 0
        If intParentAge <= 0 Then
            byPayDur = 0
        ElseIf intParentAge <= 5 Then
            byPayDur = 5
        ElseIf intParentAge <= 10 Then
            byPayDur = 10
        Else
            byPayDur = 15
        End If

        ' This gives the row index: 0 maps to 3, and 5, 10 and 15 map to 5, 7 and 9 (for 10, 4 +
        ' 2*2 - 1 = 7).
        If byPayDur <= 0 Then
            intPayDurCnt = 3
        Else
            intPayDurCnt = (4 + (byPayDur / 5) * 2) - 1
        End If

        PT_7 = oParameter.getValueLookUp("SR_Tied_8", intPayDurCnt, intPol_Term)
        PT_4 = oParameter.getValueLookUp("SR_Tied_4", intPayDurCnt, intPol_Term)

        dbl7Pay1000 = (100 * PT_7) / 1000
        ' Each threshold is the price whose grossed-up annuity equals 24000, 48000 or 120000 at
        ' that tier's duty. With PT_7 = 50 they come to 1195.2, 2385.6 and 5958.
        P2500 = ((24000 * PT_7 * 0.996) / 1000)
        P5000 = ((48000 * PT_7 * 0.994) / 1000)
        P10000 = ((120000 * PT_7 * 0.993) / 1000)

        dblMaleAnnuity4 = (100 * PT_4) / 1000
        ' These are the same three thresholds, built on the SR_Tied_4 rate for scenario 4.
        dblMaleAnnuity7 = (24000 * PT_4 * 0.996) / 1000
        dblFactor = ((48000 * PT_4 * 0.994) / 1000)
        dblFactor7 = ((120000 * PT_4 * 0.993) / 1000)

        Dim StampDuty As Double
        StampDuty = 0
        Dim Sevens As Double
        Sevens = 0
        ' Any scenario other than 8 or 4 leaves result at its default of 0.
        If scenario = 8 Then
            dblMaleAnnuityFactor = (purchasePrice / PT_7) * 1000
            'Stamp Duty Part

            If purchasePrice < P2500 Then
                StampDuty = 0
            ElseIf purchasePrice < P5000 Then
                StampDuty = (4 / 1000)
            ElseIf purchasePrice < P10000 Then
                StampDuty = (6 / 1000)
            Else
                StampDuty = (7 / 1000)
            End If

            ' Dividing by one minus the duty grosses the amount up. With PT_7 = 50, a price of
            ' 2000 falls in the 4/1000 tier, giving 40000 / 0.996 = 40160.64.
            dblMaleAnnuityFactor = dblMaleAnnuityFactor / (1 - StampDuty)
            ' Math.Round uses banker's rounding by default, so 40160.64 becomes 40161 and an exact
            ' .5 goes to the even whole number.
            dblMaleAnnuityFactor = System.Math.Round(dblMaleAnnuityFactor)
            result = dblMaleAnnuityFactor

        ElseIf scenario = 4 Then

            ' This mirrors scenario 8 but uses PT_4 and its thresholds.
            dblMaleAnnuityFactor = (purchasePrice / PT_4) * 1000
            'Stamp Duty Part

            If purchasePrice < dblMaleAnnuity7 Then
                StampDuty = 0
            ElseIf purchasePrice < dblFactor Then
                StampDuty = (4 / 1000)
            ElseIf purchasePrice < dblFactor7 Then
                StampDuty = (6 / 1000)
            Else
                StampDuty = (7 / 1000)
            End If

            dblMaleAnnuityFactor = dblMaleAnnuityFactor / (1 - StampDuty)

            dblMaleAnnuityFactor = System.Math.Round(dblMaleAnnuityFactor)

            result = dblMaleAnnuityFactor

        End If


        Return result
    End Function

#End Region

End Class
