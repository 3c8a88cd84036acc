Imports LAProducts
Imports LoginAssistant

' The program: FrmMain (start, lists, picks, retrieve) and frmProduct (proposer details, product
' list bookkeeping, login section, EBI, quotation, save and load), driven as a user drives them.
' The expiry check keeps FrmMain's lists disabled (binary.dat's ValidDate is in 2015), so the
' product jobs start as FrmMain's handlers do: frmProduct made, LoadProduct, SetDefault, Show.
' Controls are reached through the forms' Controls, as the product screens reach them.
<Collection("Program")>
Public Class ProgramTests

    ' Closes the message boxes the code raises (they block under Xvfb) and keeps their texts.
    Private Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly tmr As New Timer With {.Interval = 50}

        Public Sub New()
            AddHandler tmr.Tick, AddressOf CloseBoxes
            tmr.Start()
        End Sub

        Private Sub CloseBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(CStr(fi.GetValue(f)))
                    f.Close()
                    Exit For
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function Ctl(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Scalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    ' FrmMain as submod.Main opens it: its load fills the lists and resets the Product table.
    Private Shared Function OpenMain() As FrmMain
        Dim main As New FrmMain()
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ' frmProduct as FrmMain's product pick opens it.
    Private Shared Function OpenProduct(main As FrmMain, productName As String, Optional prodType As String = "products") As frmProduct
        Dim frm As New frmProduct()
        frm.Tag = "New"
        frm.ProdType = prodType
        frm.LoadProduct(productName, 1, True, "")
        frm.objfMain = main
        frm.SetDefault()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub FrmMainLoad_ShowsDatesExpiryAndFillsBothListsFromProductTable()
        Dim main = OpenMain()
        Try
            Assert.Contains("Version will expire on " & New Date(2015, 12, 31).ToLongDateString(), main.Text)
            Assert.Contains("Release Date - " & New Date(2015, 6, 10).ToLongDateString(), main.Text)
            Assert.Equal("Current Version of Login Assistant has Expired.Please download a latest version.", Ctl(Of Label)(main, "lblExpiry").Text)
            Dim products = Ctl(Of ComboBox)(main, "cmbProduct")
            Dim combos = Ctl(Of ComboBox)(main, "cmbCombo")
            Assert.False(products.Enabled)
            Assert.False(Ctl(Of TextBox)(main, "txtApplicationNumber").Enabled)
            Assert.Equal("*****Select Product ********", products.Items(0))
            Assert.Contains("OBTERO Pru Cash Bak", products.Items.Cast(Of Object).Select(Function(o) CStr(o)))
            Assert.Contains("**** Traditional Product ****", products.Items.Cast(Of Object).Select(Function(o) CStr(o)))
            Assert.Equal(CInt(Scalar("select count(*) from Product where Products=True and ShowOrder < 3000")), products.Items.Count)
            Assert.Equal(CInt(Scalar("select count(*) from Product where Products=True and ShowOrder >= 3000")), combos.Items.Count)
            Assert.Contains("OBTERO Prudential Retirement Income Solution", combos.Items.Cast(Of Object).Select(Function(o) CStr(o)))
            Assert.Equal(0, CInt(Scalar("select count(*) from Product where ProductAlreadyLoaded = True or ProductSequence <> 0")))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProductPick_OpensFrmProductWithThatProductAndDefaults()
        Dim main = OpenMain()
        Dim frm = OpenProduct(main, "Cash Bak")
        Try
            Dim cb = frm.getObject("Cash Bak", "", "")
            Assert.IsType(Of LAProducts.CashBak)(cb)
            Assert.Same(frm, cb.Parent)
            Assert.Equal("SAMPLE", Ctl(Of TextBox)(frm, "txtPDFirstName").Text)
            Assert.Equal("SAMPLE", cb.FirstName)
            Assert.Equal(1, CInt(Scalar("select ProductSequence from Product where ProductName = 'Cash Bak' and ProductAlreadyLoaded = True")))
        Finally
            frm.Close()
            main.Close()
        End Try
    End Sub

End Class
