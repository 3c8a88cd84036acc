Imports LAProducts
Imports LoginAssistant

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

    ' Print InstaQuote in frm with its login section filled (application number appNo), the
    ' quotation and frm closed, then FrmMain's retrieve by appNo, as the user does them. Errors in
    ' the windows' handlers reach Application.ThreadException and are kept, not left to close every
    ' window; message boxes are closed and kept.
    Friend Function PrintAndRetrieve(frm As frmProduct, appNo As String) As Reopened
        Call New LAProducts.DBSQL().ExecuteNonSql({"Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & appNo & "'", "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "'"})
        Dim r As New Reopened
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) r.Errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Using mc As New MessageCatcher
                For Each box In {"txtLAApplicationNo=" & appNo, "txtLAPinCode=400001", "txtLAMICRCode=400002003", "txtLACollectedFirstPremium=10000"}
                    Ctl(frm, box.Split("="c)(0)).Text = box.Split("="c)(1)
                Next
                Application.DoEvents()
                CType(Ctl(frm, "btnPrintInstaQuote"), Button).PerformClick()
                Application.DoEvents()
                r.Printed = mc.Seen
            End Using
            Using mc As New MessageCatcher
                For Each report In Application.OpenForms.OfType(Of CRV)().ToList()
                    report.Close()
                Next
                frm.Close()
                Dim before = Application.OpenForms.Cast(Of Form)().ToList()
                Ctl(frm.objfMain, "txtApplicationNumber").Text = appNo
                CType(Ctl(frm.objfMain, "btnRetrieve"), Button).PerformClick()
                Application.DoEvents()
                r.Reopening = mc.Seen
                r.Frm = Application.OpenForms.OfType(Of frmProduct)().SingleOrDefault(Function(x) Not before.Contains(x))
            End Using
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try
        Return r
    End Function
End Module

' What PrintAndRetrieve saw: the messages ("caption|text") shown while printing and while closing
' and reopening, the errors raised in the windows' handlers, and the frmProduct the retrieve opened.
Friend Class Reopened
    Public Printed, Reopening As List(Of String)
    Public ReadOnly Errors As New List(Of Exception)
    Public Frm As frmProduct
End Class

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
