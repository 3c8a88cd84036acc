Imports LAProducts

' Product screens of group 1 (A to E). Each product control is hosted on a form as frmProduct
' hosts it; message boxes are caught and closed so a refused input can be checked by its text.
Public Class ProductsGroup1Tests

    ' Stands in for frmProduct where a product calls back into it (late bound).
    Public Class HostStub
        Public Tag As Object
        Public Function ValidateBasicInput() As Boolean
            Return False
        End Function
        Public Sub UpdateLADataINALLPRODUCT()
        End Sub
        Public Sub UpdatePayMode()
        End Sub
        Public Sub ComboShowPopUpFocus()
        End Sub
        Public Sub SetControlsAfterDeleteButton(ByVal name As String)
        End Sub
    End Class

    ' Closes every message box shown while it is alive and keeps "caption|text" of each.
    Private Class MessageCatcher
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

    Private Shared Function Host(p As Product, age As Integer, gender As String) As Form
        Dim f As New Form
        p.Age = age
        p.Gender = gender
        p.DateOfBirth = Date.Today.AddYears(-age)
        p.FirstName = "Test"
        p.LastName = "Person"
        CallByName(p, "objFrmProduct", CallType.Let, New HostStub)
        f.Controls.Add(p)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Ctl(p As Control, name As String) As Control
        Return p.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub CashAdvantage_Loads()
        Dim p As New CashAdvantage
        Dim f = Host(p, 30, "Male")
        Try
            Assert.Equal("30000", Ctl(p, "txtPODModalPremium").Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Reads one value from TALMERO.MDB through the library's own database class.
    Private Shared Function DbScalar(sql As String) As Object
        Return New DBSQL().ExecuteSQLQuery(sql, DBSQL.ReturnType.Scaler)
    End Function

    <Fact>
    Public Sub CashAdvantage_MaturityBenefitAndIllustration()
        Dim p As New CashAdvantage
        Dim f = Host(p, 30, "Male")
        Try
            Using mc As New MessageCatcher
                Assert.True(p.ValidateInputData())
                Assert.Empty(mc.Seen)
            End Using
            ' 5 pay, SA multiple 7: ages under 45 read the age-45 row of CADV_GMB6 (522500 per
            ' 100000 of annual premium), so 30000 a year gives 156750; the monthly cash benefit is 1%.
            Assert.Equal("156750", Ctl(p, "txtMaturityBenefit").Text)
            Assert.Equal("1568", Ctl(p, "txtCashBenefit").Text)
            p.EBI_Generate()
            Assert.Equal(15, CInt(DbScalar("select count(*) from CA")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CashAdvantage_RefusesAgeAboveSixty()
        Dim p As New CashAdvantage
        Dim f = Host(p, 30, "Male")
        Try
            Using mc As New MessageCatcher
                p.Age = 61
                Assert.False(p.ValidateInputData())
                Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Maximum age should be 60"))
            End Using
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
