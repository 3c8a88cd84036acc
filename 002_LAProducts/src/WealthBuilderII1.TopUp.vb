' Reads one policy year's top-up sum assured from the top-up form, giving zero when the form or
' that year's entry is absent.
option explicit on

Partial Public Class WealthBuilderII1
    Inherits Product

#Region "Sum Assured Calculations"
    'This function gets the top-up sum assured for a given year
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_WB) = True Then
            TheTopUpSumAssured = 0
        Else
            ' The key is the prefix plus the year, so year 3 reads "TopUpSumAssured3"; a missing
            ' entry leaves the result at its default of 0.
            If IsNothing(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo)) = False Then
                ' Double.Parse throws if the stored value isn't numeric text.
                TheTopUpSumAssured = Double.Parse(CStr(frmtopup_WB.GetDesiredData("TopUpSumAssured" & YearNo)))
            End If
        End If
    End Function
#End Region

End Class
