' Starts EBI report generation and reads per-year top-up values from the top-up form, yielding
' zero when the form or a year's value is absent.
Partial Public Class EliteLifeII
    Inherits LAProducts.Product
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            ' A pending pop-up returns focus to the product form instead of generating.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("ELII")
                ' The cursor is reset only if generation and reporting finish without throwing.
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            Return 0
        End If
        ' Year 3 reads key "TopUpAmount3"; with no value, the function ends without Return and
        ' yields Double's default 0.
        If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo)) Then
            Return Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo))
        End If
    End Function
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            Return 0
        End If
        If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            Return Double.Parse(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo))
        End If
    End Function

End Class
