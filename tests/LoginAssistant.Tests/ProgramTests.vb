Imports LAProducts
Imports LoginAssistant

' The program: FrmMain (start, lists, picks, retrieve) and frmProduct (proposer details, product
' list bookkeeping, login section, EBI, quotation, save and load), driven as a user drives them.
' The expiry check keeps FrmMain's lists disabled (binary.dat's ValidDate is in 2015), so the
' product jobs start as FrmMain's handlers do: frmProduct made, LoadProduct, SetDefault, Show.
' Controls are reached through the forms' Controls, as the product screens reach them.
<Collection("Program")>
Public Class ProgramTests
    Implements IDisposable

    ' Closes the message boxes the code raises (they block under Xvfb) and keeps their texts.
    Private Class MessageBoxes
        Implements IDisposable
        ''' <summary>
        ''' Each closed box's text is appended in the order the boxes were closed. Tests clear the
        ''' list just before an action, so that an exact-sequence assert sees only the messages that
        ''' action raised.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ' The button the box is answered with (closing it otherwise answers Cancel).
        Public Answer As DialogResult = DialogResult.None
        ''' <summary>
        ''' The timer's Tick runs on the thread that created it, and only while that thread pumps
        ''' messages. That happens inside a modal box's own loop or in Application.DoEvents. So an
        ''' instance has to be made on the same thread as the code that raises the boxes.
        ''' </summary>
        Private ReadOnly tmr As New Timer With {.Interval = 50}

        ''' <summary>
        ''' Polling starts at once, so a box raised by any later call on this thread is closed
        ''' within about 50 ms.
        ''' </summary>
        Public Sub New()
            AddHandler tmr.Tick, AddressOf CloseBoxes
            tmr.Start()
        End Sub

        ''' <summary>
        ''' Handles one box per tick. Exit For leaves the loop right after Close, because closing
        ''' takes the form out of Application.OpenForms while it is being enumerated. A second box
        ''' open at the same time is handled on the next tick.
        ''' </summary>
        Private Sub CloseBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                ' Matched by type name, since MessageBoxForm is the WinForms implementation's
                ' internal class for MessageBox.Show. Its message is read from the private field
                ' msgbox_text through reflection.
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(CStr(fi.GetValue(f)))
                    ' The result is set before Close so that the pending MessageBox.Show call
                    ' returns it. The delete test sets OK so that its confirmation question is
                    ' answered yes and the delete goes ahead.
                    If Answer <> DialogResult.None Then f.DialogResult = Answer
                    f.Close()
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Stops the polling once a test has finished. OnOwnThread calls this on the worker thread
        ''' that owns the timer, after every window has been closed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so this clears the shared error list
    ''' before every test. OwnErrors then sees only errors raised since this test began. The
    ''' "Program" collection keeps these tests from running in parallel, so the clearing does not
    ''' race with another test of the collection.
    ''' </summary>
    Public Sub New()
        Errors.Clear()
    End Sub

    ''' <summary>
    ''' Nothing to release per test; the windows and the box closer are cleaned up inside
    ''' OnOwnThread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ' Each test runs on an STA thread of its own, with its windows, its message-box closer and its
    ' own VB file numbers (binary.dat is opened through them, and they belong to a thread).
    Private Shared Sub OnOwnThread(body As Action(Of MessageBoxes))
        ' Written on the worker and read only after Join, which makes the worker's write visible
        ' to the calling thread.
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(
            Sub()
                ' Made inside the worker so its timer ticks on the worker's message loop, which is
                ' the loop on which the program's boxes block.
                Dim boxes As New MessageBoxes()
                Try
                    ' Any assert failure or program exception thrown here is caught below instead
                    ' of ending the thread, so that the cleanup always runs.
                    body(boxes)
                Catch ex As Exception
                    ' Kept for rethrowing on the test runner's thread. An exception left unhandled
                    ' on a worker thread would not fail the test and could end the process.
                    failure = ex
                Finally
                    ' A failed test may leave windows open; FrmMain goes last.
                    For Each f In Application.OpenForms.Cast(Of Form)().OrderBy(Function(x) If(TypeOf x Is FrmMain, 1, 0)).ToList()
                        ' ToList takes a snapshot first, because each Close removes a form from
                        ' OpenForms. FrmMain is given key 1 and the others 0, so the stable
                        ' OrderBy closes the product windows before it. Closing a product window
                        ' acts on FrmMain, as the combo test shows when FrmMain becomes visible
                        ' again.
                        Try
                            f.Close()
                        Catch ex As Exception
                            ' A window whose closing handlers throw is disposed instead, so that
                            ' no window survives into the next test.
                            f.Dispose()
                        End Try
                    Next
                    ' Stopped last, so that boxes raised by the closes above are still answered.
                    boxes.Dispose()
                End Try
            End Sub)
        ' WinForms windows and dialogs need a single-threaded apartment. SetApartmentState must
        ' come before Start, because the apartment can no longer be set once the thread is
        ' running.
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        ' Blocks the runner's thread until the test body and its cleanup have finished, so tests
        ' in the collection never overlap.
        worker.Join()
        ' ExceptionDispatchInfo rethrows the worker's exception with its own stack trace kept.
        ' xUnit then reports the failing assert or program line rather than this line.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Errors inside event handlers would open Mono's error dialog; they are kept for the asserts.
    Private Shared ReadOnly Errors As New List(Of Exception)
    ''' <summary>
    ''' Registered once for the AppDomain by the shared constructor. Application.ThreadException
    ''' receives exceptions escaping handlers run by a message loop, so a failing handler is
    ''' recorded instead of raising the runtime's error dialog. The handler adds to a plain List,
    ''' and the serial collection keeps those adds from overlapping.
    ''' </summary>
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(sender, e) Errors.Add(e.Exception)
    End Sub

    ' The errors raised in the program's own code (the first frame outside the runtimes is in
    ' LoginAssistant); a product screen's own faults are its group's tests'.
    Private Shared Function OwnErrors() As List(Of Exception)
        ' The stack trace is split on line feeds and each frame is trimmed. Frames of the Visual
        ' Basic runtime and of System are skipped, and the error counts only if the first
        ' remaining frame starts with "at LoginAssistant". For example, a conversion error raised
        ' in Microsoft.VisualBasic but called from a LoginAssistant handler counts; one whose
        ' first other frame is in LAProducts does not.
        Return Errors.Where(Function(ex) ex.StackTrace.Split(Chr(10)).Select(Function(l) l.Trim()).
                                First(Function(l) Not l.StartsWith("at Microsoft.VisualBasic") AndAlso Not l.StartsWith("at System.")).
                                StartsWith("at LoginAssistant")).ToList()
    End Function

    ''' <summary>
    ''' Find with searchAllChildren True searches nested containers, such as group boxes and the
    ''' product screens inside the window. The first match is taken. A name with no match makes the
    ''' index 0 throw, so a renamed control fails the test at that lookup. The owner passed in
    ''' decides whose control is meant where the window and a product use the same name.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs one query through the program's own data layer with its ReturnType.Scaler mode and
    ''' hands back the raw value. Callers convert it with CInt, CStr, CDbl or CBool.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    ' The window of that kind the program opened since 'before' was taken (other tests' windows may
    ' still be about).
    Private Shared Function NewWindow(Of T As Form)(before As List(Of Form)) As T
        ' Compares by reference against the snapshot. SingleOrDefault returns Nothing when no new
        ' window of that type opened, and throws when more than one did, so a double open also
        ' fails the test.
        Return Application.OpenForms.OfType(Of T)().Where(Function(f) Not before.Contains(f)).SingleOrDefault()
    End Function

    ''' <summary>
    ''' A snapshot taken before an action, so that NewWindow can tell which windows the action
    ''' opened.
    ''' </summary>
    Private Shared Function Forms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().ToList()
    End Function

    ' FrmMain as submod.Main opens it: its load fills the lists and resets the Product table.
    Private Shared Function OpenMain() As FrmMain
        ' Made the way the start makes it, but shown without a message loop of its own. The test
        ' thread's DoEvents calls run its queued messages.
        Dim main As New FrmMain()
        main.Show()
        ' Lets the messages queued by Show run before the caller inspects the lists or picks from
        ' them.
        Application.DoEvents()
        Return main
    End Function

    ' frmProduct as FrmMain's product pick opens it.
    Private Shared Function OpenProduct(main As FrmMain, productName As String, Optional prodType As String = "products") As frmProduct
        Dim frm As New frmProduct()
        ' "New" marks a fresh application; the retrieve path gives the window "Edit" instead, as
        ' the saved-application test checks. ProdType picks between a product ("products") and a
        ' solution ("combo") and is set before LoadProduct.
        frm.Tag = "New"
        frm.ProdType = prodType
        frm.LoadProduct(productName, 1, True, "")
        ' FrmMain is handed over before SetDefault and Show, so that the window's defaults and its
        ' closing can reach it.
        frm.objfMain = main
        frm.SetDefault()
        frm.Show()
        ' Lets the load and the first product's set-up finish before the caller reads or changes
        ' controls.
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub FrmMainLoad_ShowsDatesExpiryAndFillsBothListsFromProductTable()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Try
                ' ToLongDateString follows the current culture, so the expected text is formatted
                ' the same way as the title.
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
                ' ShowOrder splits the table between the two lists: rows below 3000 fill the
                ' product list and rows at 3000 or above fill the solution list. Each count
                ' compares the whole list, headers included, with the matching rows.
                Assert.Equal(CInt(Scalar("select count(*) from Product where Products=True and ShowOrder < 3000")), products.Items.Count)
                Assert.Equal(CInt(Scalar("select count(*) from Product where Products=True and ShowOrder >= 3000")), combos.Items.Count)
                Assert.Contains("OBTERO Prudential Retirement Income Solution", combos.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                ' The load releases every product. No row is left marked as loaded or holding a
                ' sequence, whatever an earlier test left behind.
                Assert.Equal(0, CInt(Scalar("select count(*) from Product where ProductAlreadyLoaded = True or ProductSequence <> 0")))
            Finally
                main.Close()
            End Try
                    End Sub)
    End Sub

    ' FrmMain's own pick handlers (the lists are disabled by the expiry check, so the pick is set
    ' from here): frmProduct opens with the picked product and FrmMain hides.
    Private Shared Function Pick(main As FrmMain, list As String, text As String) As frmProduct
        ' The text is looked up with IndexOf, so a misspelt name yields -1. Then nothing is
        ' picked, and the NewWindow result checked by the caller is expected to be Nothing.
        Dim combo = Ctl(Of ComboBox)(main, list)
        Dim before = Forms()
        ' Assigning SelectedIndex raises FrmMain's selection handler, which opens the product
        ' window and hides FrmMain.
        combo.SelectedIndex = combo.Items.IndexOf(text)
        Application.DoEvents()
        Return NewWindow(Of frmProduct)(before)
    End Function

    <Fact>
    Public Sub ProductPick_OpensFrmProductWithThatProductAndDefaults()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = Pick(main, "cmbProduct", "OBTERO Pru Cash Advantage")
            Try
                Assert.False(main.Visible)
                ' The name is the Product table's name, without the list's display prefix.
                Dim ca = frm.getObject("Cash Advantage", "", "")
                Assert.IsType(Of LAProducts.CashAdvantage)(ca)
                ' The product screen sits directly on the window, not inside a container, which
                ' the layout arithmetic in the add test relies on.
                Assert.Same(frm, ca.Parent)
                Assert.Equal("SAMPLE", Ctl(Of TextBox)(frm, "txtPDFirstName").Text)
                ' The window's default first name is copied into the product as well as into its
                ' own box.
                Assert.Equal("SAMPLE", ca.FirstName)
                Assert.True(Ctl(Of Button)(frm, "btnAddProduct").Visible)
                ' The first product takes sequence 1 and is marked as loaded.
                Assert.Equal(1, CInt(Scalar("select ProductSequence from Product where ProductName = 'Cash Advantage' and ProductAlreadyLoaded = True")))
                Assert.DoesNotContain("Login Assistant Unable to Load This Product", Boxes.Texts)
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    ' Structure.mdb's ChangeStucture flag set, the start runs the verifier (stubs/VerifyDataBase) and
    ' clears the flag, so the next start skips it.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Start_OpensFrmMainAfterTheOneInstanceAndStructureChecks(flagSet As Boolean)
        ' Structure.mdb is opened here as an SQLite database, with write-ahead logging so that the
        ' program's own connection can use the file while this one stays open. The same command
        ' object is reused inside the test body to read the flag back after the start.
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Structure.mdb") & ";Journal Mode=WAL"), cmd = cn.CreateCommand()
            cn.Open()
            ' The ? is a positional parameter, filled from flagSet by the parameter added next, so
            ' both theory cases begin from a known flag.
            cmd.CommandText = "update ChangeStucture set Change = ?"
            cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter(DbType.Boolean, flagSet))
            cmd.ExecuteNonQuery()
            ' Cleared because the select that follows has no placeholder.
            cmd.Parameters.Clear()
            cmd.CommandText = "select Change from ChangeStucture"
        OnOwnThread(Sub(Boxes)
            Dim title As String = Nothing
            ' Windows already open are left alone; only the FrmMain the start opens is recorded
            ' and closed.
            Dim before = Application.OpenForms.Cast(Of Form)().ToList()
            ' Ticks on this thread while the start runs. It takes the new FrmMain's title and
            ' closes it, and closing that window lets the start return to this test.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is FrmMain AndAlso Not before.Contains(f) Then
                                           title = f.Text
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            ' Counted before the start, because the program's one-instance check sees the same
            ' processes. A second runner copy of this name changes which outcome is expected.
            Dim others = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
            ' The program's entry point, submod.Main.
            GetType(FrmMain).Assembly.EntryPoint.Invoke(Nothing, Nothing)
            ' Stopped once the start has returned, so it cannot close a later window.
            t.Stop()
            If others Then
                ' Another copy of the runner is open: the start stops at the one-instance message.
                Assert.Contains("Another Instance of this Application is already running", Boxes.Texts)
                ' The start stopped at the message before ever showing FrmMain, so the timer never
                ' saw one.
                Assert.Null(title)
            Else
                ' The verifier ran if the flag was set; the flag is clear and FrmMain opens.
                Assert.StartsWith("Login Assistant (Version will expire on", title)
                Assert.Empty(Boxes.Texts)
                ' Read with the command kept open above, so the read sees what the start wrote to
                ' the file. The flag ends up false in both cases: left clear, or cleared after the
                ' verifier ran.
                Assert.False(CBool(cmd.ExecuteScalar()))
            End If
            Assert.Empty(OwnErrors())
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ComboPick_OpensTheSolutionWithoutAddingControls()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = Pick(main, "cmbCombo", "OBTERO Prudential Retirement Income Solution")
            Try
                Assert.False(main.Visible)
                ' Asked for by its name in the Product table, the solution comes back as the
                ' ForeverIncome screen.
                Assert.IsType(Of LAProducts.ForeverIncome)(frm.getObject("Retirement Income Solution", "", ""))
                ' A solution window offers no Add or combo button, and no attachment question,
                ' since the solution stands alone.
                Assert.False(Ctl(Of Button)(frm, "btnAddProduct").Visible)
                Assert.False(Ctl(Of Button)(frm, "btnCombo").Visible)
                Assert.False(Ctl(Of GroupBox)(frm, "gbIsIcareII").Visible)
                ' The solution takes sequence 1, the same as a first product.
                Assert.Equal(1, CInt(Scalar("select ProductSequence from Product where ProductName = 'Retirement Income Solution' and ProductAlreadyLoaded = True")))
                Assert.Empty(OwnErrors())
                ' Closing the product window shows FrmMain again with its lists back at the top.
                frm.Close()
                Assert.True(main.Visible)
                ' Closing the product window returns FrmMain's solution list to its top entry, so
                ' the same pick can be made again.
                Assert.Equal(0, Ctl(Of ComboBox)(main, "cmbCombo").SelectedIndex)
            Finally
                main.Close()
            End Try
                    End Sub)
    End Sub

    ' Adds a product the way the Add button does.
    Private Shared Sub AddProduct(frm As frmProduct, productName As String)
        ' The list is the window's own product list, which holds only the products not yet on the
        ' window.
        Dim list = Ctl(Of ComboBox)(frm, "cmbProduct")
        list.SelectedIndex = list.Items.IndexOf(productName)
        ' PerformClick raises the button's Click as a user click would. DoEvents then lets the
        ' layout and the handlers finish before the caller measures.
        Ctl(Of Button)(frm, "btnAddProduct").PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub AddProduct_PlacesItUnderTheFirstAndKeepsTheProductList()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                Dim list = Ctl(Of ComboBox)(frm, "cmbProduct")
                ' The first product is taken off the window's list once it is on the window, so it
                ' cannot be added twice.
                Assert.DoesNotContain("Cash Advantage", list.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                AddProduct(frm, "Future Secure")
                Dim ca As Control = frm.getObject("Cash Advantage", "", "")
                Dim fs As Control = frm.getObject("Future Secure", "", "")
                Assert.Same(frm, fs.Parent)
                ' The second product starts below the first product plus the attachment group's
                ' height. For example, a first product at Top 200 and 400 high, with a 40-high
                ' group, puts the second at 640.
                Assert.Equal(ca.Top + ca.Height + Ctl(Of GroupBox)(frm, "gbIsIcareII").Height, fs.Top)
                ' The lower section GPBelow moves so that it starts exactly where the last product
                ' ends.
                Assert.Equal(fs.Top + fs.Height, Ctl(Of GroupBox)(frm, "GPBelow").Top)
                ' Each added product takes the next sequence, here 2 after the first product's 1.
                Assert.Equal(2, CInt(Scalar("select ProductSequence from Product where ProductName = 'Future Secure' and ProductAlreadyLoaded = True")))
                Assert.DoesNotContain("Future Secure", list.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                ' The added product has its Delete button; the first one has none.
                Assert.True(fs.Controls.Find("btnDelete", True)(0).Visible)
                ' Only the first product keeps its Delete button hidden, so the window always
                ' keeps at least one product.
                Assert.False(ca.Controls.Find("btnDelete", True)(0).Visible)
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
            ' Closing the window releases every product again.
            Assert.Equal(0, CInt(Scalar("select count(*) from Product where ProductAlreadyLoaded = True")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ProposerDetails_ReachEveryLoadedProduct()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                AddProduct(frm, "Future Secure")
                Dim products = {frm.getObject("Cash Advantage", "", ""), frm.getObject("Future Secure", "", "")}
                ' Each change to the window's proposer boxes is passed on to every loaded product,
                ' including one added before the change.
                Ctl(Of TextBox)(frm, "txtPDFirstName").Text = "RAVI"
                Ctl(Of TextBox)(frm, "txtPDLastName").Text = "KUMAR"
                ' Index 1 of the gender list is "Female" and index 1 of the marital list is
                ' "Married", as the loop below expects.
                Ctl(Of ComboBox)(frm, "cmbPDGender").SelectedIndex = 1
                Ctl(Of ComboBox)(frm, "cmbPDMaritalStatus").SelectedIndex = 1
                Ctl(Of CheckBox)(frm, "chkPDStaff").Checked = True
                ' Born on this day 40 years ago: 40 by either age rule.
                Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = Date.Today.Day - 1
                Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = Date.Today.Month - 1
                Dim year = Ctl(Of ComboBox)(frm, "cmbPDYear")
                ' The year is looked up by its Integer value, so this finds it only if the year
                ' list holds Integers rather than strings.
                year.SelectedIndex = year.Items.IndexOf(Date.Today.Year - 40)
                Application.DoEvents()
                ' The window computes the age itself; each product must carry the same figure.
                Dim age = CInt(Ctl(Of TextBox)(frm, "txtPDCurrentAge").Text)
                Assert.Equal(40, age)
                For Each p In products
                    Assert.Equal("RAVI", p.FirstName)
                    Assert.Equal("KUMAR", p.LastName)
                    Assert.Equal("Female", p.Gender)
                    Assert.Equal("Married", p.MaritalStatus)
                    Assert.True(CBool(p.Staff))
                    Assert.Equal(age, CInt(p.Age))
                    ' DateOfBirth comes back as a date built from the three lists, so its year is
                    ' the picked year.
                    Assert.Equal(Date.Today.Year - 40, CDate(p.DateOfBirth).Year)
                Next
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DeleteProduct_MovesTheRestUpAndFreesItsRow()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                AddProduct(frm, "Future Secure")
                AddProduct(frm, "Guaranteed Savings Insurance Plan")
                Dim fs As Control = frm.getObject("Future Secure", "", "")
                Dim gsip As Control = frm.getObject("Guaranteed Savings Insurance Plan", "", "")
                Dim top = fs.Top
                ' OK answers the delete confirmation yes, and it stays set for every box after it
                ' in this test.
                Boxes.Answer = DialogResult.OK
                ' Called directly, as the product's Delete button would call it, with the name of
                ' the product to remove.
                frm.SetControlsAfterDeleteButton("Future Secure")
                Assert.Contains("Are You Sure You Want To Delete This Product", Boxes.Texts)
                Assert.True(fs.IsDisposed)
                Assert.False(gsip.IsDisposed)
                ' The product below takes the deleted one's place; its Top becomes exactly the
                ' deleted one's old Top.
                Assert.Equal(top, gsip.Top)
                Assert.Equal(0, CInt(Scalar("select count(*) from Product where ProductName = 'Future Secure' and (ProductAlreadyLoaded = True or ProductSequence <> 0)")))
                ' The products after the deleted one are renumbered, so the third one moves to
                ' sequence 2.
                Assert.Equal(2, CInt(Scalar("select ProductSequence from Product where ProductName = 'Guaranteed Savings Insurance Plan'")))
                ' A deleted product goes back on the window's list so that it can be added again.
                Assert.Contains("Future Secure", Ctl(Of ComboBox)(frm, "cmbProduct").Items.Cast(Of Object).Select(Function(o) CStr(o)))
                ' Added again, it gets a fresh screen in the freed slot.
                AddProduct(frm, "Future Secure")
                Dim fs2 As Control = frm.getObject("Future Secure", "", "")
                Assert.NotSame(fs, fs2)
                ' The re-added product gets a new screen and the next free sequence, 3, behind the
                ' two still loaded.
                Assert.Equal(3, CInt(Scalar("select ProductSequence from Product where ProductName = 'Future Secure' and ProductAlreadyLoaded = True")))
                ' With a Diabetes product last after the delete, only the other Diabetes products are
                ' offered, as after adding it.
                AddProduct(frm, "Diabetes Care")
                frm.SetControlsAfterDeleteButton("Future Secure")
                ' After the delete, the Diabetes product is last, and the list is narrowed to the
                ' other Diabetes products just as adding it narrowed it. The list is sorted before
                ' comparing because its order is not what is being tested.
                Assert.Equal({"Diabetes Assure", "Diabetes Care Active"}, Ctl(Of ComboBox)(frm, "cmbProduct").Items.Cast(Of Object).Select(Function(o) CStr(o)).OrderBy(Function(n) n))
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
            ' Deleting the only product offers every product again.
            main = OpenMain()
            frm = OpenProduct(main, "Cash Advantage")
            Try
                ' With the only product deleted, no restriction applies, so the list offers every
                ' product again, including the deleted one.
                frm.SetControlsAfterDeleteButton("Cash Advantage")
                Dim offered = Ctl(Of ComboBox)(frm, "cmbProduct").Items.Cast(Of Object).Select(Function(o) CStr(o)).ToList()
                Assert.Contains("Cash Advantage", offered)
                Assert.Contains("Diabetes Care", offered)
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub GetObject_HandsOutAProductForEveryNameOfTheProductTable()
        OnOwnThread(Sub(Boxes)
            ' Filled on the inner worker and read only after Join, which makes every entry visible
            ' here. All failures are then reported at once instead of stopping at the first one.
            Dim failed As New List(Of String)
            ' On a thread of its own: making ~90 product screens takes many of binary.dat's file
            ' numbers, which belong to the thread that opens them.
            Dim worker As New Threading.Thread(
                Sub()
                    ' Made and disposed on the inner worker, so every product screen it creates
                    ' belongs to that thread.
                    Dim frm As New frmProduct()
                    Try
                        ' Every row of the Product table is tried, header rows included, through
                        ' the same data layer the program uses.
                        Dim ds = CType(New LAProducts.DBSQL().ExecuteSQLQuery("select ProductName, Type from Product", LAProducts.DBSQL.ReturnType.DataSet), DataSet)
                        For Each r As DataRow In ds.Tables(0).Rows
                            Dim name = CStr(r(0))
                            Dim tableName As String = Nothing
                            Try
                                ' tableName is passed ByRef and receives the name the product's
                                ' rows are stored under.
                                Dim product = frm.getObject(name, "", tableName)
                                If CStr(r(1)) = "HEADER" Then
                                    ' HEADER rows are list headings, not products, so getObject
                                    ' must hand back Nothing for them.
                                    If product IsNot Nothing Then failed.Add(name)
                                ElseIf Not (TypeOf product Is Product AndAlso tableName = name AndAlso product Is frm.getObject(name, "", "")) Then
                                    ' Not a product, another name, or a new screen on the second ask.
                                    failed.Add(name)
                                End If
                            Catch ex As Exception
                                ' A product screen that cannot be made (its own fault) is named here.
                                failed.Add(name & ": " & If(ex.InnerException, ex).Message)
                            End Try
                        Next
                        ' The names the saved rows and lists use for some products.
                        Dim pinnacle As String = Nothing
                        ' Both spellings must reach one screen, and the spaced spelling must
                        ' report "PinnacleII" as its table name.
                        If frm.getObject("PinnacleII", "", "") IsNot frm.getObject("Pinnacle II", "", pinnacle) OrElse pinnacle <> "PinnacleII" Then failed.Add("Pinnacle II")
                        Dim report As String = Nothing
                        ' Here the second argument is the ByRef one; it receives the product's
                        ' report name.
                        frm.getObject("Savings Suraksha", report, "")
                        If report <> "SS" Then failed.Add("Savings Suraksha report " & report)
                        ' A name that is not a product, such as the window's own list, gets
                        ' Nothing and no screen.
                        If frm.getObject("cmbProduct", "", "") IsNot Nothing Then failed.Add("cmbProduct")
                    Finally
                        frm.Dispose()
                    End Try
                End Sub)
            worker.SetApartmentState(Threading.ApartmentState.STA)
            worker.Start()
            worker.Join()
            ' Checked after Join on the thread that owns the asserts, so that one failure list
            ' covers every name.
            Assert.Empty(failed)
                    End Sub)
    End Sub

    ' The login section filled the way the adviser fills it.
    Private Shared Sub FillLoginSection(frm As frmProduct, appNo As String)
        ' Each value passes Validate_LA: an application number of 8 to 15 digits, a 6-character
        ' pin and a 9-character MICR code, neither starting with 0, and a collected premium.
        Ctl(Of TextBox)(frm, "txtLAApplicationNo").Text = appNo
        Ctl(Of TextBox)(frm, "txtLAPinCode").Text = "400001"
        Ctl(Of TextBox)(frm, "txtLAMICRCode").Text = "400229001"
        Ctl(Of TextBox)(frm, "txtLACollectedFirstPremium").Text = "10000"
        ' Lets the handlers that follow these text changes run before Validate_LA or the products
        ' read them.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ValidateLA_ChecksTheLoginSectionInOrder()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                Boxes.Texts.Clear()
                ' Each call is compared with a one-element array, which shows that the check stops
                ' at the first failing field and shows exactly one message. The order is number,
                ' length, MICR, pin, then premium.
                Assert.False(frm.Validate_LA())
                Assert.Equal({"Please Enter the Application Number"}, Boxes.Texts)
                ' Seven digits is one short of the eight-digit minimum, so the length message is
                ' shown.
                FillLoginSection(frm, "1234567")
                Boxes.Texts.Clear()
                Assert.False(frm.Validate_LA())
                Assert.Equal({"Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits"}, Boxes.Texts)
                FillLoginSection(frm, "12345678")
                ' Filling the number opens the proofs and copies the section into the product.
                Assert.True(Ctl(Of ComboBox)(frm, "cmbLAAddressProof").Enabled)
                Assert.Equal("12345678", frm.getObject("Cash Advantage", "", "").AppNo)
                ' Nine characters, but starting with 0, so it is refused.
                Ctl(Of TextBox)(frm, "txtLAMICRCode").Text = "012345678"
                Boxes.Texts.Clear()
                Assert.False(frm.Validate_LA())
                Assert.Equal({"MICR code should be of 9 characters and should not start with 0"}, Boxes.Texts)
                ' An empty MICR code is accepted, since the next call fails on the pin code
                ' instead.
                Ctl(Of TextBox)(frm, "txtLAMICRCode").Text = ""
                ' Five characters, one short of the six required.
                Ctl(Of TextBox)(frm, "txtLAPinCode").Text = "40001"
                Boxes.Texts.Clear()
                Assert.False(frm.Validate_LA())
                Assert.Equal({"Pincode should be of 6 characters and should not start with 0"}, Boxes.Texts)
                Ctl(Of TextBox)(frm, "txtLAPinCode").Text = "400001"
                Ctl(Of TextBox)(frm, "txtLACollectedFirstPremium").Text = ""
                Boxes.Texts.Clear()
                Assert.False(frm.Validate_LA())
                Assert.Equal({"Please Enter the Collected First Premium Deposit"}, Boxes.Texts)
                Ctl(Of TextBox)(frm, "txtLACollectedFirstPremium").Text = "50000"
                Boxes.Texts.Clear()
                ' With every field filled and valid, the check passes without any message.
                Assert.True(frm.Validate_LA())
                Assert.Empty(Boxes.Texts)
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub ValidateBasicInput_NeedsANameAndADayOfTheMonth()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                Boxes.Texts.Clear()
                ' Right after opening, no first name has been entered, so the basic check refuses.
                Assert.False(frm.ValidateBasicInput())
                Ctl(Of TextBox)(frm, "txtPDFirstName").Text = "  "
                Assert.True(frm.ValidateBasicInput())
                Assert.Equal({"Please Enter a First Name"}, Boxes.Texts)
                Ctl(Of TextBox)(frm, "txtPDFirstName").Text = "RAVI"
                ' 30 February: the date lists refuse it at once and the basic check again.
                Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = 1
                Boxes.Texts.Clear()
                ' The day list's own handler refuses the impossible date as soon as it is picked.
                Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = 29
                Assert.Contains("Date of Birth is Invalid", Boxes.Texts)
                Boxes.Texts.Clear()
                Assert.True(frm.ValidateBasicInput())
                Assert.Equal({"In Date of Birth, The Day is not present on this month Please Select Another Day"}, Boxes.Texts)
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub NameCheck_AllowsLettersAndSpacesOnly()
        OnOwnThread(Sub(Boxes)
            ' Never shown: the name check needs only the box and runs without a window handle or
            ' message loop.
            Dim frm As New frmProduct()
            Try
                ' The handler is private, so it is called by reflection with the box as sender,
                ' just as the Validated event would pass it.
                Dim check = GetType(frmProduct).GetMethod("txtName_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim name = Ctl(Of TextBox)(frm, "txtPDFirstName")
                name.Text = "  RAVI KUMAR"
                check.Invoke(frm, {name, EventArgs.Empty})
                ' Leading spaces are trimmed and the space inside the name is kept.
                Assert.Equal("RAVI KUMAR", name.Text)
                Assert.Empty(Boxes.Texts)
                ' A digit breaks the letters-and-spaces rule, so exactly one message is shown.
                name.Text = "RAVI2"
                check.Invoke(frm, {name, EventArgs.Empty})
                Assert.Equal({"Name Can contain [a-z],[A-Z] and white space"}, Boxes.Texts)
            Finally
                frm.Dispose()
            End Try
                    End Sub)
    End Sub

    ' Keys typed into the proposer's name boxes: letters and spaces go in, a digit is refused.
    <Fact>
    Public Sub NameBoxes_TakeTypedLettersAndRefuseDigits()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                For Each box In {"txtPDFirstName", "txtPDLastName"}
                    Dim name = Ctl(Of TextBox)(frm, box)
                    name.Text = ""
                    ' Each key as the keyboard hands it to the box: a WM_CHAR message.
                    For Each key In "RAVI 7KUMAR"
                        ' 0x102 is WM_CHAR, carrying the character code in wParam. Reading Handle
                        ' creates the box's window handle if there is none yet.
                        Dim m = Message.Create(name.Handle, &H102, New IntPtr(AscW(key)), IntPtr.Zero)
                        ' WndProc is protected, so it is reached by reflection. The message then
                        ' passes through the box's key handling as a typed key would, including
                        ' any KeyPress handler that refuses it.
                        GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(name, {m})
                    Next
                    Application.DoEvents()
                    ' The space goes in and the 7 is dropped, so the typed text comes out without
                    ' the digit.
                    Assert.Equal("RAVI KUMAR", name.Text)
                Next
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub Retrieve_ChecksTheNumberLengthAndSaysWhenNothingIsSaved()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Try
                Dim number = Ctl(Of TextBox)(main, "txtApplicationNumber")
                Dim retrieve = Ctl(Of Button)(main, "btnRetrieve")
                number.Text = "1234567"
                ' Seven digits leave the Retrieve button disabled, so no message can come from it.
                Assert.False(retrieve.Enabled)
                ' Sixteen digits enable the button but fail the 15-digit maximum when it is
                ' clicked.
                number.Text = "1234567890123456"
                retrieve.PerformClick()
                Assert.Equal({"Please Enter A valid Application Number (Minimum 8 Digits & Maximum 15 Digits)"}, Boxes.Texts)
                Boxes.Texts.Clear()
                ' A number of valid length that has no saved rows gets the no-data message.
                number.Text = "99999998"
                retrieve.PerformClick()
                Assert.Equal({"No Data Available for the Given Application Form Number"}, Boxes.Texts)
                Assert.Empty(OwnErrors())
            Finally
                main.Close()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub SavedApplication_OpensAgainByItsNumberWithItsProducts()
        OnOwnThread(Sub(Boxes)
            ' An application saved earlier: the applicant and two products in their sequence.
            Dim db As New LAProducts.DBSQL()
            ' The statements use the data layer's Access-style SQL (Delete *, #date# literals).
            ' The earlier rows of this number are deleted first so that a rerun inserts them only
            ' once.
            db.ExecuteNonSql({"Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='20150611'",
                              "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='20150611'",
                              "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('20150611','06/11/2015','ANIL','SHAH',#03/15/1980#,'Female',35,'Passport','Married','No','No','Yes')",
                              "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,PROD_SEQUENCE,APPLICATION_NUMBER,PROD_NAME,MODEOFPAYMENT,BASEPLANSUMASSURED,PRODUCTTERM,ECSCITY_UI,ADDRESS_PROOF,IDENTITY_PROOF,INCOME_PROOF,MICR_CODE,PIN_CODE,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,EBI_PROOF,HT_WT,NOM_AP,POLICY_COMMENCE_DATE,T_AMOUNTOFCOVER,T_COVERAGETERM,T_COVERAGETILLAGE,ADBR_SA,ABR_SA,CIR_SA,T_ADBR_COVERAGE_TILL_AGE,T_ABR_COVERAGE_TILL_AGE,T_CIR_COVERAGE_TILL_AGE,SALESCHANNEL,PAN,BASEPREMIUM,CHILDAGEATENTRY) values(1,'20150611',1,'20150611','Future Secure','Yearly',300000,15,'','','','','400229001','400001',10000,'Cash','Submitted','Submitted','Submitted',#06/11/2015#,0,0,0,0,0,0,0,0,0,'Agency','No',20000,0)",
                              "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,PROD_SEQUENCE,APPLICATION_NUMBER,PROD_NAME,MODEOFPAYMENT,BASEPLANSUMASSURED,PRODUCTTERM,ECSCITY_UI,ADDRESS_PROOF,IDENTITY_PROOF,INCOME_PROOF,MICR_CODE,PIN_CODE,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,EBI_PROOF,HT_WT,NOM_AP,POLICY_COMMENCE_DATE,T_AMOUNTOFCOVER,T_COVERAGETERM,T_COVERAGETILLAGE,ADBR_SA,ABR_SA,CIR_SA,T_ADBR_COVERAGE_TILL_AGE,T_ABR_COVERAGE_TILL_AGE,T_CIR_COVERAGE_TILL_AGE,SALESCHANNEL,PAN,BASEPREMIUM,CHILDAGEATENTRY) values(1,'20150611',2,'20150612','Guaranteed Savings Insurance Plan','Yearly',500000,20,'','','','','400229001','400001',10000,'Cash','Submitted','Submitted','Submitted',#06/11/2015#,0,0,0,0,0,0,0,0,0,'Agency','No',20000,0)",
                              ""})
            Dim main = OpenMain()
            Dim opened As frmProduct = Nothing
            Try
                Ctl(Of TextBox)(main, "txtApplicationNumber").Text = "20150611"
                Dim before = Forms()
                ' The retrieve opens the saved application in a new product window and hides
                ' FrmMain.
                Ctl(Of Button)(main, "btnRetrieve").PerformClick()
                Application.DoEvents()
                opened = NewWindow(Of frmProduct)(before)
                Assert.False(main.Visible)
                ' "Edit" marks a window opened from saved rows, unlike "New" for a fresh pick.
                Assert.Equal("Edit", opened.Tag)
                Assert.Equal("ANIL", Ctl(Of TextBox)(opened, "txtPDFirstName").Text)
                Assert.Equal("SHAH", Ctl(Of TextBox)(opened, "txtPDLastName").Text)
                Assert.Equal("Female", Ctl(Of ComboBox)(opened, "cmbPDGender").Text)
                Assert.Equal("1980", Ctl(Of ComboBox)(opened, "cmbPDYear").Text)
                ' The saved distance-market value comes back as the ticked box.
                Assert.True(Ctl(Of CheckBox)(opened, "chkPDDistanceMarket").Checked)
                Dim fs As Product = opened.getObject("Future Secure", "", "")
                Dim gsip As Product = opened.getObject("Guaranteed Savings Insurance Plan", "", "")
                Assert.Same(opened, fs.Parent)
                Assert.Same(opened, gsip.Parent)
                ' PROD_SEQUENCE decides the layout: sequence 1 is placed above sequence 2.
                Assert.True(fs.Top < gsip.Top)
                Assert.Equal("ANIL", gsip.FirstName)
                ' Each product is handed its own saved row to load from.
                Assert.Equal("20150611", fs.strApplicationNumber_ForLoad)
                Assert.Equal("20150612", gsip.strApplicationNumber_ForLoad)
                ' The second saved product is marked loaded with sequence 2, as if it had been
                ' added.
                Assert.Equal(2, CInt(Scalar("select ProductSequence from Product where ProductName = 'Guaranteed Savings Insurance Plan' and ProductAlreadyLoaded = True")))
                Assert.Empty(OwnErrors())
            Finally
                If opened IsNot Nothing Then opened.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub

    ' A product picked as FrmMain picks it, the proposer (40 today) and the one entry the product
    ' asks for filled.
    Private Shared Function OpenFilled(main As FrmMain, productName As String, prodType As String, box As String, entry As String) As frmProduct
        Dim frm = OpenProduct(main, productName, prodType)
        Ctl(Of TextBox)(frm, "txtPDFirstName").Text = "MEERA"
        ' Day and month indexes are the day and month minus 1, so the proposer is 40 years old
        ' today.
        Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = Date.Today.Day - 1
        Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = Date.Today.Month - 1
        Dim year = Ctl(Of ComboBox)(frm, "cmbPDYear")
        year.SelectedIndex = year.Items.IndexOf(Date.Today.Year - 40)
        ' An empty box name means the product needs no entry beyond the proposer.
        If box <> "" Then Ctl(Of TextBox)(frm, box).Text = entry
        Return frm
    End Function

    ' That product printed by Print InstaQuote and retrieved by its number (ScreenTestSupport's
    ' PrintAndRetrieve). Returns the frmProduct the retrieve opened.
    Private Shared Function PrintInstaQuote(main As FrmMain, productName As String, prodType As String, box As String, entry As String, appNo As String) As frmProduct
        ' Only the window the retrieve opened is returned; the printed and reopening messages are
        ' not needed by these callers.
        Return PrintAndRetrieve(OpenFilled(main, productName, prodType, box, entry), appNo).Frm
    End Function

    ' Saved by Print InstaQuote and retrieved by its number, the product comes back on its own
    ' screen, once: no Delete button on the only product, first in the Product table.
    <Theory>
    <InlineData("Family Income Solution Aggressive", "combo", GetType(FamilyIncomeSolutionAggressive), "txtFRDGrowth", "100")>
    <InlineData("Family Income Solution Moderate", "combo", GetType(FamilyIncomeSolutionModerate), "", "")>
    <InlineData("Family Income Solution Conservative", "combo", GetType(FamilyIncomeSolutionConservative), "", "")>
    <InlineData("Family Income Solution II - Aggressive", "combo", GetType(FamilyIncomeSolution2Aggressive), "txtFRDGrowth", "100")>
    <InlineData("Family Income Solution II - Conservative", "combo", GetType(FamilyIncomeSolution2Conservative), "", "")>
    <InlineData("Grand Parent Gifting Solution - Aggressive", "combo", GetType(GrandParentGiftingSolutionAggressive), "txtFRDGrowth", "100")>
    <InlineData("Grand Parent Gifting Solution - Moderate", "combo", GetType(GrandParentGiftingSolutionModerate), "txtFRDGrowth", "100")>
    <InlineData("Grand Parent Gifting Solution - Conservative", "combo", GetType(GrandParentGiftingSolutionConservative), "", "")>
    <InlineData("Wealth Protection Solution Conservative", "combo", GetType(GrandParentSolutionConservative), "", "")>
    <InlineData("Income Plan", "products", GetType(IncomePlan), "", "")>
    <InlineData("Systematic Income Solution", "combo", GetType(MultipleWealthBuilder), "", "")>
    <InlineData("Shubh Vivah Solution", "combo", GetType(ShubhVivahSolution), "txtChildName", "RAHUL")>
    <InlineData("Money Back Solution", "combo", GetType(MoneyBackSolution), "", "")>
    <InlineData("Young Genius", "combo", GetType(YoungGenius), "", "")>
    <InlineData("Systematic Retirement Solution II", "combo", GetType(SystematicRetirementSolutionII), "", "")>
    <InlineData("Tax Free Income Solution", "combo", GetType(TaxFreeIncomeSolution), "", "")>
    <InlineData("Retirement Income Solution II", "combo", GetType(RetirmentSolutionII), "", "")>
    <InlineData("Retirement Income Solution IV", "combo", GetType(RetirementIncomeSolutionIV), "txtPODModalPremium", "50000")>
    <InlineData("Installment Based Savings Solution", "combo", GetType(InstallmentBasedSolution), "txtFRDBalance", "100")>
    <InlineData("Income Forever Solution", "combo", GetType(IncomeForever), "", "")>
    <InlineData("Cash Rich Retirement Solution", "combo", GetType(CashrichRetirementSolution), "TxtBalancedFund", "100")>
    Public Sub PrintInstaQuote_SavedProductOpensAgainOnItsOwnScreenOnce(productName As String, prodType As String, screen As Type, box As String, entry As String)
        OnOwnThread(Sub(Boxes)
            ' Assert.Single over the product controls placed directly on the window shows that the
            ' product was loaded once, not once from the retrieve and again from its saved row.
            Dim product = Assert.Single(PrintInstaQuote(OpenMain(), productName, prodType, box, entry, "20150613").Controls.OfType(Of Product)())
            ' The exact screen type is checked, so a name mapped to a similar screen fails.
            Assert.IsType(screen, product)
            ' As the only product, it keeps its Delete button hidden.
            Assert.False(product.Controls.Find("btnDelete", True)(0).Visible)
            Assert.Equal(1, CInt(Scalar("select ProductSequence from Product where ProductName = '" & productName & "' and ProductAlreadyLoaded = True")))
                    End Sub)
    End Sub

    ' Saved with good input and retrieved by its number, the product shows its saved value and
    ' raises none of its own checks (only the window's date check runs while it loads).
    <Theory>
    <InlineData("Crorepati Solution", "combo", "", "", "cmbPODTermofIllustration")>
    <InlineData("LoanProtect", "products", "txtOutstandLoanAmt", "600000", "txtOutstandLoanAmt")>
    Public Sub PrintInstaQuote_SavedProductOpensAgainWithoutItsChecks(productName As String, prodType As String, box As String, entry As String, shown As String)
        OnOwnThread(Sub(Boxes)
            Dim frm = OpenFilled(OpenMain(), productName, prodType, box, entry)
            ' Read before the print, so that the retrieve has to bring back the same value.
            Dim saved = Ctl(Of Control)(frm, shown).Text
            Dim again = PrintAndRetrieve(frm, "20150615")
            ' Only messages ending in "|Invalid Birth Date" may appear while reopening; any
            ' message from the product's own checks fails the test.
            Assert.Empty(again.Reopening.Where(Function(t) Not t.EndsWith("|Invalid Birth Date")))
            Assert.Equal(saved, Ctl(Of Control)(again.Frm, shown).Text)
            ' The age the product receives from the reopened window is still 40.
            Assert.Equal(40, CInt(CType(again.Frm.getObject(productName, "", ""), Product).Age))
                    End Sub)
    End Sub

    ' The rules engine's answer is saved with both plans of Young Genius: the decision columns and
    ' each plan's total first premium in PQS_BRE_DETAILS.
    <Fact>
    Public Sub PrintInstaQuote_YoungGeniusSavesTheRulesEngineDecision()
        OnOwnThread(Sub(Boxes)
            PrintInstaQuote(OpenMain(), "Young Genius", "combo", "", "", "20150614")
            Assert.Equal("ACCEPTED", CStr(Scalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='20150614'")))
            ' Only the product rows with an ACCEPTED decision are counted, by their application
            ' numbers. Both plans must have a 'Total First Premium' row.
            Assert.Equal(2, CInt(Scalar("select count(*) from PQS_BRE_DETAILS where Comment='Total First Premium' and APPLICATION_NO in (select APPLICATION_NUMBER from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='20150614' and Decision='ACCEPTED')")))
                    End Sub)
    End Sub


    ' These products save under their screen's title, not the Product table's name; retrieved,
    ' each loads the row FrmMain's retrieve hands it: its application number, the login section
    ' and, saved Half-Yearly, the pay mode (modeBox).
    <Theory>
    <InlineData("Family Income Solution Aggressive", "txtFRDGrowth", "100", "cmbPaymentMode")>
    <InlineData("Family Income Solution Moderate", "", "", "cmbPaymentMode")>
    <InlineData("Family Income Solution Conservative", "", "", "cmbPaymentMode")>
    <InlineData("Family Income Solution II - Aggressive", "txtFRDGrowth", "100", "cmbPaymentMode")>
    <InlineData("Family Income Solution II - Conservative", "", "", "cmbPaymentMode")>
    <InlineData("Grand Parent Gifting Solution - Aggressive", "txtFRDGrowth", "100", "cmbPaymentMode")>
    <InlineData("Grand Parent Gifting Solution - Moderate", "txtFRDGrowth", "100", "cmbPaymentMode")>
    <InlineData("Grand Parent Gifting Solution - Conservative", "", "", "cmbPaymentMode")>
    <InlineData("Wealth Protection Solution Conservative", "", "", "cmbPaymentMode")>
    <InlineData("Systematic Income Solution", "", "", "cmbPODPaymentMode")>
    <InlineData("Tax Free Income Solution", "", "", "cmbPODPaymentMode")>
    Public Sub PrintInstaQuote_ProductSavedUnderItsTitleReopensWithItsSavedRow(productName As String, box As String, entry As String, modeBox As String)
        OnOwnThread(Sub(Boxes)
            Dim frm = OpenFilled(OpenMain(), productName, "combo", box, entry)
            ' Set through Text, not an index, so the reopened list must show the same entry.
            If modeBox <> "" Then Ctl(Of ComboBox)(frm, modeBox).Text = "Half-Yearly"
            ' The retrieved product is found under its Product table name, even though it was
            ' saved under its screen's title.
            Dim p As Product = PrintAndRetrieve(frm, "20150615").Frm.getObject(productName, "", "")
            If modeBox <> "" Then Assert.Equal("Half-Yearly", Ctl(Of ComboBox)(p, modeBox).Text)
            ' AppNo and MicrCode come back from the login section of the product's own saved row.
            Assert.Equal("20150615", CStr(p.AppNo))
            Assert.Equal("400002003", CStr(p.MicrCode))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ComboEBI_ComputesEveryLoadedProductAndShowsTheCombinedIllustration()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                AddProduct(frm, "Future Secure")
                Boxes.Texts.Clear()
                Dim before = Forms()
                ' The combo button works out each product's premium and opens one combined
                ' illustration.
                Ctl(Of Button)(frm, "btnCombo").PerformClick()
                Application.DoEvents()
                ' That message would mean the combined run failed for one of the products.
                Assert.DoesNotContain("Please Contact Administrator", Boxes.Texts)
                ' Each product put its premium into Combo; the first one is in combo mode.
                Assert.Equal(2, CInt(Scalar("select count(*) from Combo")))
                ' Product.Combo is read through the type, so it holds the combo flag shared by
                ' every product.
                Assert.True(CBool(Product.Combo))
                ' The combined illustration is a new report viewer window, found by comparing
                ' against the snapshot.
                Dim report = NewWindow(Of CRV)(before)
                Assert.NotNull(report)
                report.Close()
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub


    <Fact>
    Public Sub ICareIIAttachment_JoinsTheBaseProductAndLeavesAgain()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                Dim ca As Product = frm.getObject("Cash Advantage", "", "")
                ' Index 1 answers yes, and the attachment screen is made and placed at once.
                Ctl(Of ComboBox)(frm, "cmbIsIcareii").SelectedIndex = 1
                Application.DoEvents()
                Dim attachment As Product = frm.getObject("iCare II-attachment", "", "")
                Assert.Same(frm, attachment.Parent)
                Assert.True(CBool(ca.IsIcareII))
                ' The attachment starts exactly at the bottom of the question's group box.
                Assert.Equal(Ctl(Of GroupBox)(frm, "gbIsIcareII").Bottom, attachment.Top)
                ' The attachment takes the same proposer age as its base product.
                Assert.Equal(CInt(ca.Age), CInt(attachment.Age))
                ' The window's own buttons take over from the base product's.
                Assert.True(Ctl(Of Button)(frm, "btnGenerateEBI").Visible)
                ' While the attachment is present, the base product's own EBI button is hidden, so
                ' only the window's button generates.
                Assert.False(ca.Controls.Find("btnGenerateEBI", True)(0).Visible)
                ' Answering No takes the attachment away again.
                Ctl(Of ComboBox)(frm, "cmbIsIcareii").SelectedIndex = 0
                Assert.True(attachment.IsDisposed)
                Assert.False(CBool(ca.IsIcareII))
                Assert.Empty(OwnErrors())
            Finally
                frm.Close()
                main.Close()
            End Try
                    End Sub)
    End Sub


    <Fact>
    Public Sub PrintInstaQuote_SavesTheApplicationShowsTheQuotationAndOpensAgain()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            Try
                AddProduct(frm, "Future Secure")
                Ctl(Of TextBox)(frm, "txtPDFirstName").Text = "MEERA"
                FillLoginSection(frm, "20150612")
                Boxes.Texts.Clear()
                Dim before = Forms()
                ' One click writes the combo rows, saves the applicant and both products under the
                ' number, and opens the quotation.
                Ctl(Of Button)(frm, "btnPrintInstaQuote").PerformClick()
                Application.DoEvents()
                ' Both products in Combo, the applicant and both products saved under the number.
                Assert.Equal(2, CInt(Scalar("select count(*) from Combo")))
                Assert.Equal("MEERA", CStr(Scalar("select FIRST_NAME from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '20150612'")))
                Assert.Equal(2, CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '20150612'")))
                Dim report = NewWindow(Of CRV)(before)
                Assert.NotNull(report)
                ' Closed so that only the product window remains to be closed before the retrieve.
                report.Close()
                Assert.Empty(OwnErrors())
                ' Opened again by its number, the saved application comes back with both products.
                frm.Close()
                Ctl(Of TextBox)(main, "txtApplicationNumber").Text = "20150612"
                Dim beforeRetrieve = Forms()
                Ctl(Of Button)(main, "btnRetrieve").PerformClick()
                Application.DoEvents()
                ' The retrieve opens a new window; both saved products must be back on it.
                Dim opened = NewWindow(Of frmProduct)(beforeRetrieve)
                Assert.Equal("MEERA", Ctl(Of TextBox)(opened, "txtPDFirstName").Text)
                Assert.Same(opened, opened.getObject("Cash Advantage", "", "").Parent)
                Assert.Same(opened, opened.getObject("Future Secure", "", "").Parent)
                opened.Close()
            Finally
                main.Close()
            End Try
                    End Sub)
    End Sub

    ' Saved for a man (the gender list's first entry, which no index change hands on), the
    ' application opens again with his details in the window and in both products, and their values.
    <Fact>
    Public Sub SavedApplicationOfAMan_OpensAgainWithHisDetailsAndTheProductValues()
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            ' No Try/Finally here: any windows left open are closed by OnOwnThread's cleanup.
            AddProduct(frm, "LoanProtect")
            ' The gender list is left on its first entry, so the saved gender comes only from the
            ' default and not from any change event.
            Ctl(Of ComboBox)(frm, "cmbPDMaritalStatus").SelectedIndex = 1
            Ctl(Of ComboBox)(frm, "cmbPDAgeProof").SelectedIndex = 3
            ' Indexes 14 and 5 give day 15 and June, which the month list shows as "6" after the
            ' reload.
            Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = 14
            Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = 5
            Dim year = Ctl(Of ComboBox)(frm, "cmbPDYear")
            year.SelectedIndex = year.Items.IndexOf(Date.Today.Year - 40)
            ' A modal premium of 40000 is entered; the screen derives the 400000 sum assured
            ' checked after the reload, ten times the premium here.
            Ctl(Of TextBox)(frm.getObject("Cash Advantage", "", ""), "txtPODModalPremium").Text = "40000"
            Ctl(Of TextBox)(frm.getObject("LoanProtect", "", ""), "txtOutstandLoanAmt").Text = "600000"
            FillLoginSection(frm, "12345678")
            Ctl(Of Button)(frm, "btnPrintInstaQuote").PerformClick()
            Application.DoEvents()
            ' Two product rows show that both products were saved under the number.
            Assert.Equal(2, CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '12345678'")))
            frm.Close()
            Ctl(Of TextBox)(main, "txtApplicationNumber").Text = "12345678"
            Dim before = Forms()
            Ctl(Of Button)(main, "btnRetrieve").PerformClick()
            Application.DoEvents()
            frm = NewWindow(Of frmProduct)(before)
            Assert.Equal(CStr(Date.Today.Year - 40), Ctl(Of ComboBox)(frm, "cmbPDYear").Text)
            Assert.Equal("6", Ctl(Of ComboBox)(frm, "cmbPDMonth").Text)
            For Each p As Product In {frm.getObject("Cash Advantage", "", ""), frm.getObject("LoanProtect", "", "")}
                Assert.Equal("Male", p.Gender)
                Assert.Equal("Married", p.MaritalStatus)
                ' Age proof index 3 is chosen on the window, and every product must carry that
                ' same item.
                Assert.Equal(Ctl(Of ComboBox)(frm, "cmbPDAgeProof").Items(3), p.AgeProof)
                Assert.Equal(New Date(Date.Today.Year - 40, 6, 15), CDate(p.DateOfBirth))
            Next
            ' The derived sum assured is saved and shown again, not worked out afresh from an
            ' empty premium.
            Assert.Equal("400000", Ctl(Of TextBox)(frm.getObject("Cash Advantage", "", ""), "txtPODSumAssured").Text)
            Assert.Equal("600000", Ctl(Of TextBox)(frm.getObject("LoanProtect", "", ""), "txtOutstandLoanAmt").Text)
            Assert.Empty(OwnErrors())
                    End Sub)
    End Sub

    ' Products added for a proposer of 30 or 40 raise no message and hold his details (a window
    ' takes three besides the first).
    <Theory>
    <InlineData(30, "Cash Bak|Save N Protect|Future Secure")>
    <InlineData(30, "Smart Life|Crisis Cover|Shubh Life")>
    <InlineData(30, "LoanProtect|Guaranteed Wealth Protector")>
    <InlineData(40, "Cash Bak|Save N Protect|Future Secure")>
    <InlineData(40, "Smart Life|Crisis Cover|Shubh Life")>
    <InlineData(40, "LoanProtect|Guaranteed Wealth Protector")>
    Public Sub AddedProducts_TakeTheProposerWithoutAMessage(age As Integer, names As String)
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            ' Only the marital status is changed; the gender stays at its default first entry,
            ' which is "Male".
            Ctl(Of ComboBox)(frm, "cmbPDMaritalStatus").SelectedIndex = 1
            Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = Date.Today.Day - 1
            Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = Date.Today.Month - 1
            Dim year = Ctl(Of ComboBox)(frm, "cmbPDYear")
            year.SelectedIndex = year.Items.IndexOf(Date.Today.Year - age)
            Application.DoEvents()
            ' Cleared after the proposer is entered, so that only messages raised by the adds are
            ' counted.
            Boxes.Texts.Clear()
            For Each name In names.Split("|"c)
                AddProduct(frm, name)
                Dim p As Product = frm.getObject(name, "", "")
                ' Each new product takes the proposer's age, gender and marital status as it is
                ' added.
                Assert.Equal(age, CInt(p.Age))
                Assert.Equal("Male", p.Gender)
                Assert.Equal("Married", p.MaritalStatus)
            Next
            ' Any age or eligibility message raised while adding fails the test.
            Assert.Empty(Boxes.Texts)
            Assert.Empty(OwnErrors())
                    End Sub)
    End Sub

    ' A product's own quotation on a new window, before any application number is typed.
    <Theory>
    <InlineData("Cash Bak")>
    <InlineData("iProtect")>
    <InlineData("Health Protector")>
    Public Sub GenerateQPE_WorksBeforeAnApplicationNumberIsTyped(productName As String)
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, productName)
            ' No login section is filled, so the quotation must not depend on an application
            ' number.
            Boxes.Texts.Clear()
            Dim before = Forms()
            ' The quote button is the product's own, found inside the product screen rather than
            ' on the window.
            CType(Ctl(Of Control)(frm.getObject(productName, "", ""), "btnGenerateQPE"), Button).PerformClick()
            Application.DoEvents()
            ' The quotation opens in a new report viewer window.
            Assert.NotNull(NewWindow(Of CRV)(before))
            Assert.Empty(Boxes.Texts)
                    End Sub)
    End Sub

    ' A product added to Cash Advantage holds the window's login section: its own quotation writes
    ' its rows and shows the report.
    <Theory>
    <InlineData("Cash Bak")>
    <InlineData("Health Protector")>
    <InlineData("iProtect")>
    <InlineData("LifeStage WealthII")>
    Public Sub AddedProduct_GenerateQPE_WritesItsRowsAndShowsTheReport(productName As String)
        OnOwnThread(Sub(Boxes)
            Dim main = OpenMain()
            Dim frm = OpenProduct(main, "Cash Advantage")
            ' The login section is filled before the add, so the added product has to take it over
            ' from the window.
            FillLoginSection(frm, "20150615")
            AddProduct(frm, productName)
            Boxes.Texts.Clear()
            Dim before = Forms()
            CType(Ctl(Of Control)(frm.getObject(productName, "", ""), "btnGenerateQPE"), Button).PerformClick()
            Application.DoEvents()
            ' Exactly one product row and one customer row in the quote tables: the quote just
            ' made.
            Assert.Equal(1, CInt(Scalar("select count(*) from QPE_LA_PRODUCT_DETAILS")))
            Assert.Equal(1, CInt(Scalar("select count(*) from QPE_LA_CUSTOMER_DETAILS")))
            ' The product's quotation report opens in a new viewer window.
            Assert.NotNull(NewWindow(Of CRV)(before))
            Assert.Empty(Boxes.Texts)
                    End Sub)
    End Sub

End Class
