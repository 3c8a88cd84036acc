Imports System.IO
Imports LAProducts

''' <summary>
''' The helper screens: APC (FrmMain's APC button), the report viewer's export and mail, the top-up
''' and withdrawal screens a product opens. Message boxes are answered by a timer (ModalAnswerer) so
''' none stays open under Xvfb; the texts they showed are kept for the checks.
''' Shares the "Program" collection with ProgramTests so forms tests never run at the same time.
''' </summary>
<Collection("Program")>
Public Class ScreensTests

    ''' <summary>Closes each message box (and hands any other modal form to onDialog) while a click runs.</summary>
    Private Class ModalAnswerer
        Implements IDisposable
        ''' <summary>
        ''' Texts of the boxes in the order the timer closed them. Tests compare the whole array, so
        ''' an extra or unexpected box fails the assertion as surely as a wrong text.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the thread that created it, through that thread's message
        ''' loop. So it fires while a click's handler waits inside a modal box, because the modal
        ''' loop keeps pumping messages. Every 50 ms, each box open at that moment is read and
        ''' closed.
        ''' </summary>
        Private ReadOnly _timer As New System.Windows.Forms.Timer With {.Interval = 50}
        Private ReadOnly _onDialog As Action(Of Form)

        ''' <summary>
        ''' Without onDialog, modal forms other than message boxes are left open, and only message
        ''' boxes are answered.
        ''' </summary>
        Public Sub New(Optional ByVal onDialog As Action(Of Form) = Nothing)
            _onDialog = onDialog
            AddHandler _timer.Tick, AddressOf Tick
            ' Started in the constructor, so boxes are caught from the first line inside the Using
            ' block.
            _timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            ' The open forms are copied with ToList first, because closing a form removes it from
            ' Application.OpenForms while the loop is still going through it.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Matches any type whose name contains "MessageBox", a looser test than
                ' MessageCatcher's exact type name.
                If f.GetType().Name.Contains("MessageBox") Then
                    ' The box's text is in a private field of the runtime's message box form, read
                    ' here by reflection.
                    Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' Only the text is kept, not "caption|text" as MessageCatcher keeps it. If the
                    ' field is not found, the caption stands in.
                    Messages.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
                    f.Close()
                ElseIf f.Modal AndAlso _onDialog IsNot Nothing Then
                    _onDialog(f)
                End If
            Next
        End Sub

        ''' <summary>
        ''' After disposal nothing answers boxes any more, so a box shown later would block the test
        ''' thread.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Searches every level below parent and takes the first match. It throws if no control has
    ''' that name, or if the match is not of type T.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Show runs the form's Load before the fields are filled, so the values typed here replace
    ''' whatever Load put in. The policy number is left empty.
    ''' </summary>
    Private Shared Function OpenAPC() As frmAPC
        Dim frm As New frmAPC      ' as FrmMain's APC button does
        frm.Show()
        Find(Of TextBox)(frm, "txtName").Text = "Ravi Kumar"
        Find(Of TextBox)(frm, "txtPolicynumber").Text = ""
        Find(Of TextBox)(frm, "txtAppnumber").Text = "12345678"
        Return frm
    End Function

    ''' <summary>
    ''' Reads the whole APC table, ordered by row type and instalment. Tests use it both to check
    ''' the rows and to compare row counts before and after a click.
    ''' </summary>
    Private Shared Function ApcRows() As DataTable
        Dim ds As DataSet = New DBSQL().ExecuteSQLQuery("select RowType, DueNumber, Premium, DiscountAmount, TaxAmount, TotalAmount, TotalAmountPay, Name from APC order by RowType, DueNumber", DBSQL.ReturnType.DataSet)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Closes every open report viewer, including any opened by an earlier test.
    ''' </summary>
    Private Shared Sub CloseReports()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is CRV Then f.Close()
        Next
    End Sub

    <Fact>
    Public Sub APC_WritesTheDiscountedScheduleToTableAPC_AndShowsTheReport()
        Dim frm As frmAPC = OpenAPC()
        ' Load chose the first channel (Bluechip, as Common.B_OBTERO_SaleChannel is True), 7 pay:
        ' 6 further instalments of 50000.
        Dim before As New List(Of CRV)(Application.OpenForms.OfType(Of CRV)())
        Try
            ' The answerer only keeps generation from hanging on a box; its messages are not
            ' checked here.
            Using New ModalAnswerer()
                Find(Of Button)(frm, "btnGenerateEBI").PerformClick()
            End Using
            Dim rows As DataTable = ApcRows()
            ' Six rows, one for each further instalment, all of RowType 0.
            Assert.Equal(6, rows.Rows.Count)
            Dim total As Double = 0
            For n As Integer = 1 To 6
                Dim r As DataRow = rows.Rows(n - 1)
                ' Each instalment is discounted at 7% a year for n years. For n = 1: 50000 / 1.07
                ' = 46728.97, so the discount is 3271.03 and TotalAmount is 46728.97 + 772.5 =
                ' 47501.47.
                Dim present As Double = 50000 / 1.07 ^ n
                Assert.Equal(0, CInt(r("RowType")))
                Assert.Equal(50000 - present, CDbl(r("DiscountAmount")), 4)
                ' The tax is the same on every row, whatever the discount.
                Assert.Equal(772.5, CDbl(r("TaxAmount")), 4)
                Assert.Equal(present + 772.5, CDbl(r("TotalAmount")), 4)
                total += present + 772.5
            Next
            ' Only the first row's TotalAmountPay is checked. It must equal the sum of the six
            ' totals rounded to a whole number; Math.Round rounds halves to even by default.
            Assert.Equal(Math.Round(total, 0), CDbl(rows.Rows(0)("TotalAmountPay")))
            ' Single fails if the click opened no new viewer or more than one.
            Dim report As CRV = Application.OpenForms.OfType(Of CRV)().Except(before).Single()
            Dim viewer = Find(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(report, "CrystalReportViewer1")
            ' The first child control of the viewer shows text that names the loaded report.
            Assert.Contains("Report: APC", viewer.Controls(0).Text)
        Finally
            CloseReports()
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub APC_EmptyName_IsRefusedWithItsMessage_AndWritesNothing()
        Dim frm As frmAPC = OpenAPC()
        Try
            ' The name is cleared after OpenAPC, so every other field still holds valid values and
            ' only the name check can refuse.
            Find(Of TextBox)(frm, "txtName").Text = ""
            ' The row count and the viewer count are taken before the click, so later equality
            ' proves that nothing was written and no report opened.
            Dim before As Integer = ApcRows().Rows.Count
            Dim reports As Integer = Application.OpenForms.OfType(Of CRV)().Count()
            Using answer As New ModalAnswerer()
                Find(Of Button)(frm, "btnGenerateEBI").PerformClick()
                ' Exactly one box, so validation stops at the first failure and shows nothing
                ' else.
                Assert.Equal({"Please Enter Name"}, answer.Messages.ToArray())
            End Using
            Assert.Equal(before, ApcRows().Rows.Count)
            Assert.Equal(reports, Application.OpenForms.OfType(Of CRV)().Count())
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub APC_BluechipPremiumBelowTheSevenPayMinimum_IsRefusedAndSetToTheMinimum()
        Dim frm As frmAPC = OpenAPC()
        Try
            Find(Of TextBox)(frm, "txtPolicyIntallment").Text = "20000"
            Using answer As New ModalAnswerer()
                ' input_validation is called directly, without a click, so the refusal can be seen
                ' in its return value.
                Assert.False(frm.input_validation())
                Assert.Equal({"Please Enter Policy Premium greater than or equal to 25,000 for 7 pay"}, answer.Messages.ToArray())
            End Using
            ' Besides refusing, validation overwrites the premium with the minimum.
            Assert.Equal("25000", Find(Of TextBox)(frm, "txtPolicyIntallment").Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ReportViewer_ExportsTheQuotationAsPdf_AndMailsIt()
        Dim viewer As New CRV
        viewer.LoadPQSTRADReport()
        viewer.GeneratePQS("12345678", "Cash Advantage", False, "")
        ' The export is read back from this path in the working folder, so the PDF that the
        ' handler wrote is the one checked.
        Dim pdf As String = dbUtility.getWorkingFolderPath() & "exported.pdf"
        Dim outbox As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MailOutbox.txt")
        ' The outbox is deleted first, so text left by an earlier run cannot satisfy the mail
        ' assertions.
        If File.Exists(outbox) Then File.Delete(outbox)
        Dim mailForm As Form = Nothing
        Try
            Using answer As New ModalAnswerer(Sub(f As Form)
                                                  ' The mailForm guard makes the form be filled and
                                                  ' sent only once, although the timer hands it over
                                                  ' on every tick while it is open.
                                                  If mailForm Is Nothing Then
                                                      mailForm = f
                                                      Find(Of TextBox)(f, "txtTo").Text = "adviser@example.com"
                                                      Find(Of TextBox)(f, "txtCC").Text = "branch@example.com"
                                                      Find(Of TextBox)(f, "txtSub").Text = "Your quotation"
                                                      ' BeginInvoke lets Tick finish its pass before Send
                                                      ' runs. The box that Send shows is then closed by a
                                                      ' later tick.
                                                      f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "btnSend").PerformClick))
                                                  End If
                                              End Sub)
                ' The viewer's EMail button (hidden by CRV_Load) runs this handler.
                GetType(CRV).GetMethod("btnPDF_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(viewer, {viewer, EventArgs.Empty})
                ' One box only, with the success text spelled exactly as the code shows it.
                Assert.Equal({"Sucessfully Mailed"}, answer.Messages.ToArray())
            End Using
            Dim reader As New iTextSharp.text.pdf.PdfReader(pdf)
            ' Page 1's content is turned into text with ASCII, so the checks below look for these
            ' plain strings in the page's content.
            Dim content As String = Text.Encoding.ASCII.GetString(reader.GetPageContent(1))
            reader.Close()
            Assert.Contains("Report: PQSTRAD", content)
            Assert.Contains("G_Trad = True", content)
            Assert.Contains("ProdSeq [PQS_GTRAD.rpt] = 1", content)
            Assert.Contains("ApplicationNumber [PQS_GTRAD.rpt] = 12345678", content)
            ' Sending writes the message to MailOutbox.txt beside the test binaries. The
            ' recipient, the subject and the attachment's file name are checked in that text.
            Dim mail As String = File.ReadAllText(outbox)
            Assert.Contains("To: adviser@example.com", mail)
            Assert.Contains("Subject: Your quotation", mail)
            Assert.Contains("exported.pdf", mail)
            ' A ULIP quotation points its main report at the product's own position.
            viewer.LoadPQSULIP1Report()
            viewer.GeneratePQS("12345678", "Wealth Builder II", False, "")
            Dim shown As String = Find(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(viewer, "CrystalReportViewer1").Controls(0).Text
            ' A line break is appended to both texts, so "  ProdSeq = 1" matches only a whole
            ' line, even when it is the last one. A line reading "  ProdSeq = 10" would not match.
            Assert.Contains("  ProdSeq = 1" & Environment.NewLine, shown & Environment.NewLine)
        Finally
            viewer.Close()
        End Try
    End Sub

    Private Shared Function OpenTopUp() As frmTopUpNew
        ' As LifeTimePremier opens it: a 10-year term, year lists filled, shown as a dialog.
        Dim topUp As New frmTopUpNew
        ' CloseMe is set to False and the year list is filled by hand, as the comment above says
        ' the product does before showing the form.
        topUp.CloseMe = False
        topUp.ProductTerm = 10
        topUp.AnnualPremium = 50000
        topUp.PensionProduct = False
        For year As Integer = 1 To 10
            topUp.GetRequiredTopUp_YearCombo(1).Items.Add(year)
        Next
        ' Index 2 of the years 1 to 10 selects year 3 for row 1.
        topUp.GetRequiredTopUp_YearCombo(1).SelectedIndex = 2
        topUp.Show()
        Return topUp
    End Function

    <Fact>
    Public Sub TopUp_SaveKeepsEachYearsAmount_WithTheSumAssuredAddingUpOverTheRows()
        Dim topUp As frmTopUpNew = OpenTopUp()
        Try
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "5000"     ' year 3, option 500%
            Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
            ' Add opens row 2 at the year after row 1's, which is 4.
            Assert.Equal("4", topUp.GetRequiredTopUp_YearCombo(2).Text)
            topUp.GetRequiredTopUp_AmountTextBox(2).Text = "3000"     ' year 4, option 125%
            Find(Of Button)(topUp, "btnTopUpSave").PerformClick()
            Assert.True(CBool(topUp.SavedSuccessfully))
            Dim data As Hashtable = topUp.GetDesiredData
            Assert.Equal("5000", data("TopUpAmount3"))
            ' Sum assured accumulates over the rows. Year 3: 5000 × 500% = 25000. Year 4: 3000 ×
            ' 125% = 3750, added to 25000 to give 28750.
            Assert.Equal("25000", data("TopUpSumAssured3"))
            Assert.Equal("3000", data("TopUpAmount4"))
            Assert.Equal("28750", data("TopUpSumAssured4"))
        Finally
            topUp.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TopUp_ChangingRow1_UpdatesTheLaterRowsTotals()
        Dim topUp As frmTopUpNew = OpenTopUp()
        Try
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "5000"     ' year 3, option 500%
            Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
            topUp.GetRequiredTopUp_AmountTextBox(2).Text = "3000"     ' year 4, option 125%
            ' Row 1 is changed after row 2 exists. Save must recompute the later rows: 4000 × 500%
            ' = 20000, then 20000 + 3750 = 23750.
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "4000"
            Find(Of Button)(topUp, "btnTopUpSave").PerformClick()
            Assert.Equal("20000", topUp.GetDesiredData("TopUpSumAssured3"))
            Assert.Equal("23750", topUp.GetDesiredData("TopUpSumAssured4"))
        Finally
            topUp.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TopUp_AddAfterClear_ShowsRow2Again()
        Dim topUp As frmTopUpNew = OpenTopUp()
        Try
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "5000"
            Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
            ' Clear hides the added row. A new Add must show row 2 again with its year starting
            ' after row 1's.
            Find(Of Button)(topUp, "btnTopUpClear").PerformClick()
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "5000"
            Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
            Assert.True(topUp.GetRequiredTopUp_YearCombo(2).Visible)
            Assert.Equal("4", topUp.GetRequiredTopUp_YearCombo(2).Text)
        Finally
            topUp.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TopUp_AmountBelow2000_IsRefused()
        Dim topUp As frmTopUpNew = OpenTopUp()
        Try
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "1500"
            Using answer As New ModalAnswerer()
                Find(Of Button)(topUp, "btnTopUpSave").PerformClick()
                ' A top-up below the minimum stops Save with this one message.
                Assert.Equal({"Top-up can not less than Rs.2000."}, answer.Messages.ToArray())
            End Using
            Assert.False(CBool(topUp.SavedSuccessfully))
            ' After a refused save no data is handed back: GetDesiredData is Nothing.
            Assert.Null(topUp.GetDesiredData)
        Finally
            topUp.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EasyRetirementTopUp_AddNeedsTheFundSplitToMake100Percent()
        ' As EasyRetirement opens it: the term (15), year lists filled to term - 5.
        Dim topUp As New frmTopUpEasyRet
        topUp.CloseMe = False
        topUp.ProductTerm = 15
        topUp.PensionProduct = False
        ' Term 15 less 5 gives years 1 to 10. Index 0 selects year 1.
        For year As Integer = 1 To 10
            topUp.GetRequiredTopUp_YearCombo(1).Items.Add(year)
        Next
        topUp.GetRequiredTopUp_YearCombo(1).SelectedIndex = 0
        topUp.Show()
        Try
            topUp.GetRequiredTopUp_AmountTextBox(1).Text = "5000"
            topUp.GetRequiredTopUp_BalancedFundTextBox(1).Text = "60"
            topUp.GetRequiredTopUp_SecuredFundTextBox(1).Text = "30"
            ' The fund split is 60 + 30 = 90, which the check refuses. Add keeps row 2 hidden
            ' until the split reaches 100.
            Using answer As New ModalAnswerer()
                Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
                Assert.Equal({"Please choose Top-up Sum Assured Percentage 100%"}, answer.Messages.ToArray())
            End Using
            Assert.False(topUp.GetRequiredTopUp_YearCombo(2).Visible)
            ' 60 + 40 = 100, so Add now succeeds.
            topUp.GetRequiredTopUp_SecuredFundTextBox(1).Text = "40"
            Find(Of Button)(topUp, "btnTopUpAdd").PerformClick()
            Assert.True(topUp.GetRequiredTopUp_YearCombo(2).Visible)
            Assert.Equal("2", topUp.GetRequiredTopUp_YearCombo(2).Text)
            ' Row 2 offers the years after row 1's year 1, up to 10: that is 9 entries.
            Assert.Equal(9, topUp.GetRequiredTopUp_YearCombo(2).Items.Count)   ' years 2 to term - 5
        Finally
            topUp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Withdrawal rows start at index 4, whose list offers years 6 to 15. maximum caps how many
    ''' rows Add may open.
    ''' </summary>
    Private Shared Function OpenWithdrawal(ByVal maximum As Integer) As frmWirhDrawalNew
        ' As SmartkidNewULRP opens it: term, maximum number of withdrawals, first year list.
        Dim wd As New frmWirhDrawalNew
        wd.CloseMe = False
        wd.ProductTerm = 15
        wd.MaximumWithdrawal = maximum
        For year As Integer = 6 To 15
            wd.GetRequired_WithDrawalCombo(4).Items.Add(year)
        Next
        wd.GetRequired_WithDrawalCombo(4).SelectedIndex = 0
        wd.Show()
        Return wd
    End Function

    <Fact>
    Public Sub Withdrawal_SaveCollectsTheYearsAndAmounts_LeavingOutZeroRows()
        Dim wd As frmWirhDrawalNew = OpenWithdrawal(5)
        Try
            wd.GetRequired_WithdrawlAmountTextBox(4).Text = "10000"   ' year 6
            Find(Of Button)(wd, "btnPLGAdd").PerformClick()
            ' Row 5's list starts after row 4's year 6, so index 2 is year 9.
            wd.GetRequired_WithDrawalCombo(5).SelectedIndex = 2        ' years from 7: year 9
            wd.GetRequired_WithdrawlAmountTextBox(5).Text = "4000"
            Find(Of Button)(wd, "btnPLGAdd").PerformClick()
            ' Row 6 opens at year 10. An amount of 0 keeps that row out of the saved collection.
            wd.GetRequired_WithdrawlAmountTextBox(6).Text = "0"       ' year 10, left out
            Find(Of Button)(wd, "btnPLGSave").PerformClick()
            Assert.True(CBool(wd.SavedSuccessfully))
            Dim saved As Collection = wd.GetDesiredCollection
            Assert.Equal(2, saved.Count)
            ' Saved entries are keyed "0", "1" and so on, by position among the rows kept, and
            ' their fields are read late-bound.
            Assert.Equal(6, saved("0").iYearWD)
            Assert.Equal(10000, saved("0").iAmountWD)
            Assert.Equal(9, saved("1").iYearWD)
            Assert.Equal(4000, saved("1").iAmountWD)
        Finally
            wd.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Withdrawal_AddStopsAtTheProductsMaximumNumberOfWithdrawals()
        Dim wd As frmWirhDrawalNew = OpenWithdrawal(2)
        Try
            wd.GetRequired_WithdrawlAmountTextBox(4).Text = "5000"
            Find(Of Button)(wd, "btnPLGAdd").PerformClick()
            wd.GetRequired_WithdrawlAmountTextBox(5).Text = "5000"
            Using answer As New ModalAnswerer()
                ' The second Add reaches the maximum of 2. It shows the message, disables Add and
                ' leaves row 6 hidden.
                Find(Of Button)(wd, "btnPLGAdd").PerformClick()
                Assert.Equal({"Maximum of 2 withdrawals are allowed"}, answer.Messages.ToArray())
            End Using
            Assert.False(Find(Of Button)(wd, "btnPLGAdd").Enabled)
            Assert.False(wd.GetRequired_WithDrawalCombo(6).Visible)
        Finally
            wd.Close()
        End Try
    End Sub

    ' A product's own top-up and withdrawal buttons, frmProduct opened as FrmMain's product pick opens it:
    ' each dialog is answered by act (once), then frmProduct must take input again.
    Private Shared Sub ThroughProduct(productName As String, act As Action(Of Form), ParamArray buttons As String())
        ' Each run gets a thread of its own, for the file-number limit noted on OnOwnThread.
        ScreenTestSupport.OnOwnThread(Sub()
            Dim main As New LoginAssistant.FrmMain()
            Dim frm As New LoginAssistant.frmProduct With {.Tag = "New", .ProdType = "products"}
            ' Boxes shown while the product loads are closed. Their texts are not checked.
            Using New MessageCatcher
                main.Show()
                frm.LoadProduct(productName, 1, True, "")
                frm.objfMain = main
                frm.SetDefault()
                frm.Show()
            End Using
            ' The product's own control holds the top-up and withdrawal buttons that the loop
            ' clicks.
            Dim p = CType(frm.getObject(productName, "", ""), Product)
            ' Each dialog is answered once. The timer keeps handing the same form over while it
            ' stays open, and the form is compared by reference.
            Dim answered As New List(Of Form)
            Dim failure As Exception = Nothing
            Try
                Using New ModalAnswerer(Sub(f)
                                            If answered.Contains(f) Then Return
                                            answered.Add(f)
                                            Try
                                                act(f)
                                            Catch ex As Exception
                                                ' A failure inside act is kept, and the dialog is
                                                ' closed so that its modal call returns and
                                                ' PerformClick can end. The failure is then rethrown
                                                ' on the test thread.
                                                failure = ex
                                                f.Close()
                                            End Try
                                        End Sub)
                    For Each name In buttons
                        Find(Of Button)(p, name).PerformClick()
                        If failure IsNot Nothing Then Throw failure
                        ' Once each dialog is gone, the product form must be enabled again. The
                        ' button's name labels the failure.
                        Assert.True(frm.Enabled, name)
                    Next
                End Using
                ' Each button must have opened exactly one distinct dialog.
                Assert.Equal(buttons.Length, answered.Count)
            Finally
                ' Cleanup runs even when an assertion fails, so the next test on another thread
                ' starts from cleared login details.
                p.ClearLADetails()
                frm.Dispose()
                main.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub TopUpAndWithdrawal_SaveGivesFrmProductBack()
        ThroughProduct("SmartKid New ULRP", Sub(f)
                                                ' Any dialog that is not a top-up form is taken to
                                                ' be the withdrawal form, whose first row is index
                                                ' 4.
                                                If TypeOf f Is frmTopUpNew Then
                                                    CType(f, frmTopUpNew).GetRequiredTopUp_AmountTextBox(1).Text = "5000"
                                                    ' Save is posted rather than clicked, so act returns
                                                    ' to Tick before Save closes the dialog.
                                                    f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "btnTopUpSave").PerformClick))
                                                Else
                                                    CType(f, frmWirhDrawalNew).GetRequired_WithdrawlAmountTextBox(4).Text = "5000"
                                                    f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "btnPLGSave").PerformClick))
                                                End If
                                            End Sub, "btntopup", "btnWithDrawal")
    End Sub

    ' Easy Retirement RP at its default term 10: top-up years 1 to 5, Add offers 2 to 5, Save.
    <Fact>
    Public Sub EasyRetirementTopUp_Term10OffersYears1To5AndAdds()
        Dim added As New List(Of String)
        ' added collects what the dialog offered. It is checked only after ThroughProduct returns,
        ' once the thread has been joined.
        ThroughProduct("Easy Retirement RP", Sub(f)
                                                 Dim t = CType(f, frmTopUpEasyRet)
                                                 added.Add(t.GetRequiredTopUp_YearCombo(1).Items.Count.ToString())
                                                 t.GetRequiredTopUp_AmountTextBox(1).Text = "5000"
                                                 ' A split of 100 and 0 makes the fund total 100%, so
                                                 ' Add is not refused.
                                                 t.GetRequiredTopUp_BalancedFundTextBox(1).Text = "100"
                                                 t.GetRequiredTopUp_SecuredFundTextBox(1).Text = "0"
                                                 Find(Of Button)(f, "btnTopUpAdd").PerformClick()
                                                 added.AddRange(t.GetRequiredTopUp_YearCombo(2).Items.Cast(Of Object).Select(Function(o) o.ToString()))
                                                 ' The last year offered ends the rows: Add gives way to Save.
                                                 t.GetRequiredTopUp_YearCombo(2).SelectedIndex = 3
                                                 t.GetRequiredTopUp_AmountTextBox(2).Text = "5000"
                                                 t.GetRequiredTopUp_BalancedFundTextBox(2).Text = "100"
                                                 t.GetRequiredTopUp_SecuredFundTextBox(2).Text = "0"
                                                 Find(Of Button)(f, "btnTopUpAdd").PerformClick()
                                                 added.Add(Find(Of Button)(f, "btnTopUpAdd").Enabled.ToString())
                                                 f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "btnTopUpSave").PerformClick))
                                             End Sub, "btntopup")
        ' The expected values are 5 years in row 1, row 2 offering 2 to 5, and Add disabled after
        ' the last year.
        Assert.Equal({"5", "2", "3", "4", "5", "False"}, added.ToArray())
    End Sub

End Class
