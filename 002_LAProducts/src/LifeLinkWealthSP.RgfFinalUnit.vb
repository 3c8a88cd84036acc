' Adds a Double-returning function to LifeLinkWealthSP that reports exceptions in a message box.
Partial Public Class LifeLinkWealthSP
    Inherits Product
    ''' <summary>
    ''' With no Return statement, this always returns zero, the Double default.
    ''' </summary>
    Function calculateRGF_Final_Unit() As Double
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
End Class
