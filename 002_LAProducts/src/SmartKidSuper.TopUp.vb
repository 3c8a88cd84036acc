Partial Public Class SmartKidSuper
    Inherits Product


    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        Combo = False  'is not a combo code

        If ValidateInputData() = True Then
            ' Bundled plans go to the bundle window, and no report is produced here.
            If ShowPopUp() = True Then
                'show  ComboShowPopUp.
                objFrmProduct.ComboShowPopUpFocus()
            Else

                Me.Cursor = Cursors.WaitCursor  'so that user know processing going on which may require some time'

                EBI_Generate()   'calling generate ebi base procedure
                CReport("SKS") 'genarate ebi report'

                Me.Cursor = Cursors.Default

            End If

        End If

    End Sub

    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double

        ' Until the top-up window exists, every year counts as zero top-up.
        If IsNothing(frmtopup_WB) Then
            Return 0
        End If

        ' A year with no entry falls past the If, and Visual Basic then returns 0 for a Double.
        ' Non-numeric text makes Double.Parse throw.
        If Not IsNothing(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo)) Then

            Return Double.Parse(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo))

        End If

    End Function

    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_WB) Then
            Return 0
        End If

        If Not IsNothing(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo)) Then

            Return Double.Parse(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo))

        End If

    End Function

End Class
