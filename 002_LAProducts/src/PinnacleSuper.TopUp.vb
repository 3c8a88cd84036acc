' Handles the PINSUP generate button and reads per-year top-up figures from the top-up form. The
' click handler validates input and stops if a pop-up is shown. Otherwise it runs EBI_Generate and
' then CReport under a wait cursor.
Imports System
Imports System.Math
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class PinnacleSuper
    Inherits Product

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            ' When ShowPopUp returns True, focus goes to the product form's pop-up and nothing is
            ' generated.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("PINSUP")
            Cursor = Cursors.Default
        End If


    End Sub

    ''' <summary>
    ''' The key is built from the year, so YearNo 3 reads TopUpAmount3. A missing form or key gives
    ''' 0, and a non-numeric value makes Double.Parse throw.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpAmount = 0
        Else
            If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo)) Then
                TheTopUpAmount = Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If


    End Function
    ''' <summary>
    ''' Works like TheTopUpAmount but reads TopUpSumAssured keys, for example TopUpSumAssured1 for
    ''' year 1.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpSumAssured = 0
        Else
            If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
                TheTopUpSumAssured = Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo))
            End If
        End If
    End Function


End Class
