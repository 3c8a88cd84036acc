' Generates the WBII illustration from a button click, and reads per-year top-up amount and sum
' assured from the top-up form.
Partial Public Class WealthBuilderII : Inherits Product

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Product.Combo = False
        If ValidateInputData() Then
            ' When a popup is needed, focus moves to it and this click generates nothing.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("WBII")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up "TopUpAmount" plus the year (year 3 gives "TopUpAmount3"). Returns 0 when there is
    ''' no top-up form or the value is Nothing, and Double.Parse throws on non-numeric text.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_WB) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo)) Then
                Return Double.Parse(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup and zero fallbacks, using the "TopUpSumAssured" prefix.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_WB) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo)) Then
                Return Double.Parse(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo))
            End If
        End If
    End Function

End Class
