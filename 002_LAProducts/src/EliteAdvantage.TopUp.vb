' Handles the generate button and reads per-year top-up amounts and sums assured from the top-up
' form by key.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class EliteAdvantage
    Inherits LAProducts.Product

    'generate button pressed
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            ' A True result sends focus to the product form's combo pop-up instead of generating.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor

                ' Generation runs before CReport("EW") builds the report.
                EBI_Generate()

                CReport("EW")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpAmount = 0
        Else
            ' The key is the prefix plus the year, so year 3 reads "TopUpAmount3"; a missing value
            ' leaves the function's default return of 0.
            If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo)) Then
                TheTopUpAmount = Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If
    End Function

    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpSumAssured = 0
        Else
            ' Non-numeric text under this key makes Double.Parse throw.
            If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
                TheTopUpSumAssured = Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo))
            End If
        End If
    End Function
End Class
