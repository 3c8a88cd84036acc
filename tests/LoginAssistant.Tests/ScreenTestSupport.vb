' What the product-screen tests share: each test on a thread of its own, message boxes caught,
' controls found by name and single values read from TALMERO.MDB.
Friend Module ScreenTestSupport

    ' Every EBIParameters object opens binary.dat under a new file number that nothing closes, and
    ' Visual Basic counts file numbers per thread (255 at most). Each test therefore runs on a
    ' thread of its own, as one program session would.
    Friend Sub OnOwnThread(body As Action)
        Dim failure As Exception = Nothing
        Dim th As New Threading.Thread(Sub()
                                           Try
                                               body()
                                           Catch ex As Exception
                                               failure = ex
                                           End Try
                                       End Sub)
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        th.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Friend Function Ctl(p As Control, name As String) As Control
        Return p.Controls.Find(name, True)(0)
    End Function

    ' Reads one value from TALMERO.MDB through the library's own database class.
    Friend Function DbScalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function
End Module

' Closes every message box shown while it is alive and keeps "caption|text" of each.
Friend Class MessageCatcher
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly tmr As New Timer With {.Interval = 30}
    Public Sub New()
        AddHandler tmr.Tick, AddressOf Tick
        tmr.Start()
    End Sub
    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Seen.Add(f.Text & "|" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class
