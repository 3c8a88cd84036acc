' Handles the generate button and reads per-year top-up figures from the top-up form. A click
' checks the input first, then either hands focus to the product form's pop-up or generates the
' EBI and its report. The top-up readers return 0 when the form or a year's value is absent.
Partial Public Class EliteWealthII : Inherits Product

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            ' When ShowPopUp returns True, generation is skipped.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                ' The report is created only after EBI_Generate returns.
                CReport("EWII")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            Return 0
        End If
        ' The key joins the field name and year, so year 3 reads "TopUpAmount3". Double.Parse
        ' throws on non-numeric text.
        If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo)) Then
            Return Double.Parse(CStr(frmtopup_PINSUP.GetDesiredData("TopUpAmount" & YearNo)))
        End If
        Return 0
    End Function

    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            Return 0
        End If
        ' This uses the same lookup as TheTopUpAmount, for example "TopUpSumAssured3" for year 3.
        If Not IsNothing(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            Return Double.Parse(CStr(frmtopup_PINSUP.GetDesiredData("TopUpSumAssured" & YearNo)))
        End If
        Return 0
    End Function

End Class
