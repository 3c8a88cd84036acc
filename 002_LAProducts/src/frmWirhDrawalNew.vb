''' <summary>
''' Collects up to ten planned withdrawals, each a year and an amount, on rows numbered 4 to 13, and
''' hands them back as a Collection of clsWithDrawl objects. The Add button's Tag holds the number
''' of the last visible row, and it is the state shared by all the code here: Add reads it to
''' validate and open the next row, Clear steps it back to 4, Save reads it to know how many rows to
''' check, and the two lookup functions turn a row number into its controls. ProductTerm and
''' MaximumWithdrawal must be set before Add is clicked, because Add reads both. Afterwards the
''' caller reads GetDesiredCollection, SavedSuccessfully and CloseMe.
''' </summary>
Public Class frmWirhDrawalNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled only by Save, and replaced by a new instance on each save, so it stays empty until
    ''' the first successful save.
    ''' </summary>
    Private mvarcolnWD As New Collection
    ''' <summary>
    ''' Sets the last year offered in a new row's year list, and when a row's chosen year equals it,
    ''' Add stops opening rows.
    ''' </summary>
    Private intTerm As Integer
    ''' <summary>
    ''' Becomes True only at the end of Save, after every row has passed its checks.
    ''' </summary>
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Set by Cancel; the caller can also set or clear it through CloseMe.
    ''' </summary>
    Private blnCloseMe As Boolean
    ''' <summary>
    ''' This is held as text. It is used in arithmetic in btnPLGAdd_Click and in the message shown
    ''' there.
    ''' </summary>
    Private intMaxWithdrawal As String

    ''' <summary>
    ''' Returns the field's current instance, so it should be read after the dialog closes, once
    ''' Save has built the final collection.
    ''' </summary>
    Public ReadOnly Property GetDesiredCollection() As Collection
        Get
            Return mvarcolnWD
        End Get
    End Property

    ''' <summary>
    ''' Value is untyped, so it is converted to Integer when stored in intTerm.
    ''' </summary>
    Public WriteOnly Property ProductTerm()
        Set(ByVal Value)
            intTerm = Value
        End Set
    End Property

    ''' <summary>
    ''' Value is converted to text when stored, so a value of 3 is held as "3".
    ''' </summary>
    Public WriteOnly Property MaximumWithdrawal()
        Set(ByVal Value)
            intMaxWithdrawal = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays False if the dialog ends through Cancel or before any save.
    ''' </summary>
    Public ReadOnly Property SavedSuccessfully()
        Get
            Return blnDataSuccessfullySaved
        End Get
    End Property

    Public Property CloseMe() As Boolean
        Get
            Return blnCloseMe
        End Get
        Set(ByVal Value As Boolean)
            blnCloseMe = Value
        End Set
    End Property

    Private Sub ShowPLGControls()
        ' Each call reveals one more row, moves the Tag on by one and puts Add beside the new row.
        ' When the Tag is 13, nothing happens.
        If btnPLGAdd.Tag.ToString() = 4 Then
            btnPLGAdd.Tag = 5
            cmbWithDrawalYear5.Visible = True
            txtWithdrawlAmount5.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount5.Top
            ' Add goes on the same line as the new amount box, 5 pixels to its right, so it always
            ' sits beside the last open row.
            btnPLGAdd.Left = txtWithdrawlAmount5.Left + txtWithdrawlAmount5.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 5 Then
            btnPLGAdd.Tag = 6
            cmbWithDrawalYear6.Visible = True
            txtWithdrawlAmount6.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount6.Top
            btnPLGAdd.Left = txtWithdrawlAmount6.Left + txtWithdrawlAmount6.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 6 Then
            btnPLGAdd.Tag = 7
            cmbWithDrawalYear7.Visible = True
            txtWithdrawlAmount7.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount7.Top
            btnPLGAdd.Left = txtWithdrawlAmount7.Left + txtWithdrawlAmount7.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 7 Then
            btnPLGAdd.Tag = 8
            cmbWithDrawalYear8.Visible = True
            txtWithdrawlAmount8.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount8.Top
            btnPLGAdd.Left = txtWithdrawlAmount8.Left + txtWithdrawlAmount8.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 8 Then
            btnPLGAdd.Tag = 9
            cmbWithDrawalYear9.Visible = True
            txtWithdrawlAmount9.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount9.Top
            btnPLGAdd.Left = txtWithdrawlAmount9.Left + txtWithdrawlAmount9.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 9 Then
            btnPLGAdd.Tag = 10
            cmbWithDrawalYear10.Visible = True
            txtWithdrawlAmount10.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount10.Top
            btnPLGAdd.Left = txtWithdrawlAmount10.Left + txtWithdrawlAmount10.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 10 Then
            btnPLGAdd.Tag = 11
            cmbWithDrawalYear11.Visible = True
            txtWithdrawlAmount11.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount11.Top
            btnPLGAdd.Left = txtWithdrawlAmount11.Left + txtWithdrawlAmount11.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 11 Then
            btnPLGAdd.Tag = 12
            cmbWithDrawalYear12.Visible = True
            txtWithdrawlAmount12.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount12.Top
            btnPLGAdd.Left = txtWithdrawlAmount12.Left + txtWithdrawlAmount12.Width + 5
        ElseIf btnPLGAdd.Tag.ToString() = 12 Then
            btnPLGAdd.Tag = 13
            cmbWithDrawalYear13.Visible = True
            txtWithdrawlAmount13.Visible = True
            btnPLGAdd.Top = txtWithdrawlAmount13.Top
            btnPLGAdd.Left = txtWithdrawlAmount13.Left + txtWithdrawlAmount13.Width + 5
        End If
    End Sub

    Public Function GetRequired_WithDrawalCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
        ' Only 4 to 13 map to a control. Any other value returns Nothing.
        If intCounter = 4 Then
            Return cmbWithDrawalYear4
        ElseIf intCounter = 5 Then
            Return cmbWithDrawalYear5
        ElseIf intCounter = 6 Then
            Return cmbWithDrawalYear6
        ElseIf intCounter = 7 Then
            Return cmbWithDrawalYear7
        ElseIf intCounter = 8 Then
            Return cmbWithDrawalYear8
        ElseIf intCounter = 9 Then
            Return cmbWithDrawalYear9
        ElseIf intCounter = 10 Then
            Return cmbWithDrawalYear10
        ElseIf intCounter = 11 Then
            Return cmbWithDrawalYear11
        ElseIf intCounter = 12 Then
            Return cmbWithDrawalYear12
        ElseIf intCounter = 13 Then
            Return cmbWithDrawalYear13
        End If
    End Function

    ''' <summary>
    ''' Uses the same numbering as GetRequired_WithDrawalCombo, so one row number gives a matching
    ''' year list and amount box, and any value outside 4 to 13 returns Nothing.
    ''' </summary>
    Public Function GetRequired_WithdrawlAmountTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
        If intCounter = 4 Then
            Return txtWithdrawlAmount4
        ElseIf intCounter = 5 Then
            Return txtWithdrawlAmount5
        ElseIf intCounter = 6 Then
            Return txtWithdrawlAmount6
        ElseIf intCounter = 7 Then
            Return txtWithdrawlAmount7
        ElseIf intCounter = 8 Then
            Return txtWithdrawlAmount8
        ElseIf intCounter = 9 Then
            Return txtWithdrawlAmount9
        ElseIf intCounter = 10 Then
            Return txtWithdrawlAmount10
        ElseIf intCounter = 11 Then
            Return txtWithdrawlAmount11
        ElseIf intCounter = 12 Then
            Return txtWithdrawlAmount12
        ElseIf intCounter = 13 Then
            Return txtWithdrawlAmount13
        End If
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLGCancel.Click
        blnCloseMe = True
        ' Ending the dialog through its DialogResult keeps the form alive, so the caller can still
        ' read CloseMe and the other properties.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLGClear.Click
        ' The Tag is parsed as a number, and Int16 is enough for the range 4 to 13.
        Dim intCounter As Int16 = Integer.Parse(btnPLGAdd.Tag)
        ' Rows above 4 are hidden and their year lists emptied, one at a time. The Tag and the Add
        ' button step back with each row, ending at row 4.
        Do While (intCounter > 4)
            ' The list is emptied so the next Add refills it from the year chosen in the row
            ' above.
            GetRequired_WithDrawalCombo(intCounter).Items.Clear()
            GetRequired_WithDrawalCombo(intCounter).Visible = False
            GetRequired_WithdrawlAmountTextBox(intCounter).Text = 0
            GetRequired_WithdrawlAmountTextBox(intCounter).Visible = False
            intCounter = intCounter - 1
            btnPLGAdd.Tag = intCounter.ToString()
            ' After the step back, Add is placed beside the row that is now the last visible one.
            btnPLGAdd.Top = GetRequired_WithdrawlAmountTextBox(intCounter).Top
            btnPLGAdd.Left = GetRequired_WithdrawlAmountTextBox(intCounter).Left + GetRequired_WithdrawlAmountTextBox(intCounter).Width + 5
        Loop
        ' Row 4 stays visible but its amount goes back to 0.
        GetRequired_WithdrawlAmountTextBox(intCounter).Text = 0
        ' Add is enabled again here because it may have been disabled on reaching the term or the
        ' maximum count.
        btnPLGAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' The checks run in order and the first that fails stops the click, so only a row with a year
    ''' and an amount of at least 2000 can open the next row.
    ''' </summary>
    Private Sub btnPLGAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLGAdd.Click
        Dim intYear As Integer
        Dim intCounter As Integer
        If GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag)).Text = "" Then
            MessageBox.Show("Please select the Withdrawl Year")
            GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag)).Focus()
        ElseIf GetRequired_WithdrawlAmountTextBox(Integer.Parse(btnPLGAdd.Tag)).Text = "" Then
            MessageBox.Show("Please Enter your Withdrawl Amount")
            GetRequired_WithdrawlAmountTextBox(Integer.Parse(btnPLGAdd.Tag)).Focus()
        ElseIf GetRequired_WithdrawlAmountTextBox(Integer.Parse(btnPLGAdd.Tag)).Text < 2000 Then
            MessageBox.Show("Minimum Withdrawl Amount is Rs. 2000")
            GetRequired_WithdrawlAmountTextBox(Integer.Parse(btnPLGAdd.Tag)).Focus()
        ElseIf (Integer.Parse(btnPLGAdd.Tag) >= 4 And Integer.Parse(GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag)).Text) = intTerm) Then
            btnPLGAdd.Enabled = False
        ElseIf (Integer.Parse(btnPLGAdd.Tag) = 13 Or Integer.Parse(btnPLGAdd.Tag) = 4 + intMaxWithdrawal - 1) Then
            MessageBox.Show("Maximum of " & intMaxWithdrawal & " withdrawals are allowed")
            btnPLGAdd.Enabled = False
        Else
            ' The next row's list is emptied before it is refilled, so years left from an earlier
            ' pass do not remain.
            GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag) + 1).Items.Clear()
            ' The next row only offers years after the one chosen here, up to the term, so years
            ' rise from row to row. For example, year 3 with a term of 6 offers 4, 5 and 6.
            intYear = Integer.Parse(GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag)).Text) + 1
            For intCounter = intYear To intTerm
                GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag) + 1).Items.Add(intCounter)
            Next
            ' The earliest year left is selected by default, so the new row never starts with an
            ' empty year.
            GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag) + 1).SelectedIndex = 0
            Call ShowPLGControls()
            ' ShowPLGControls has already moved the Tag on, so focus goes to the new row.
            GetRequired_WithDrawalCombo(Integer.Parse(btnPLGAdd.Tag)).Focus()
        End If
    End Sub

    ''' <summary>
    ''' Save works in two passes: every row is checked first, so a failed check leaves the earlier
    ''' collection and the saved flag untouched.
    ''' </summary>
    Private Sub btnPLGSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLGSave.Click

        Dim iCount As Double
        Dim objWithDrawl As LAProducts.clsWithDrawl

        Dim iCounter As Integer
        Dim intLimit As Integer

        ' Only rows up to the Tag are open, so the rows beyond it are never read.
        intLimit = Integer.Parse(btnPLGAdd.Tag)

        For iCounter = 4 To intLimit
            ' A row whose amount is 0 skips both checks, so an unused open row does not block the
            ' save.
            If Integer.Parse(GetRequired_WithdrawlAmountTextBox(iCounter).Text) <> 0 Then
                If GetRequired_WithDrawalCombo(iCounter).Text = "" Then
                    MessageBox.Show("Please select the Withdrawl Year")
                    GetRequired_WithDrawalCombo(iCounter).Focus()
                    Exit Sub
                ElseIf Integer.Parse(GetRequired_WithdrawlAmountTextBox(iCounter).Text) < 2000 Then
                    MessageBox.Show("Minimum Withdrawl Amount is Rs. 2000")
                    GetRequired_WithdrawlAmountTextBox(iCounter).Focus()
                    Exit Sub
                End If
            End If
        Next

        ' The collection is rebuilt on every save, so saving twice never duplicates entries. A
        ' reference taken from GetDesiredCollection before this point keeps the old contents.
        mvarcolnWD = New Collection

        For iCounter = 4 To intLimit
            ' A new object is created on each pass, but it is added only for a row with a nonzero
            ' amount.
            objWithDrawl = New LAProducts.clsWithDrawl
            ' Rows whose amount is 0 are left out.
            If Integer.Parse(GetRequired_WithdrawlAmountTextBox(iCounter).Text) <> 0 Then
                With objWithDrawl
                    .iAmountWD = Integer.Parse(GetRequired_WithdrawlAmountTextBox(iCounter).Text)
                    .iYearWD = Integer.Parse(GetRequired_WithDrawalCombo(iCounter).Text)
                End With
                ' Keys run "0", "1", "2" over the kept entries only, so a skipped row leaves no
                ' gap.
                mvarcolnWD.Add(objWithDrawl, Convert.ToString(iCount), Nothing, Nothing)
                iCount = iCount + 1
            End If
        Next
        blnDataSuccessfullySaved = True
        ' Setting OK ends the modal dialog and leaves the form available, so the caller can still
        ' read the collection.
        Me.DialogResult = DialogResult.OK
    End Sub


    ''' <summary>
    ''' One handler serves all ten amount boxes.
    ''' </summary>
    Private Sub txtWithdrawlAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWithdrawlAmount13.KeyPress, txtWithdrawlAmount10.KeyPress, txtWithdrawlAmount11.KeyPress, txtWithdrawlAmount12.KeyPress, txtWithdrawlAmount4.KeyPress, txtWithdrawlAmount5.KeyPress, txtWithdrawlAmount6.KeyPress, txtWithdrawlAmount7.KeyPress, txtWithdrawlAmount8.KeyPress, txtWithdrawlAmount9.KeyPress
        ' The typed character's code is passed to onlynumber, whose result decides whether the key
        ' is kept.
        Dim iAsciCode As Integer = Asc(e.KeyChar)
        ' A True result suppresses the key.
        e.Handled = onlynumber(iAsciCode)
    End Sub

    Private Sub txtWithdrawlAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWithdrawlAmount13.TextChanged, txtWithdrawlAmount10.TextChanged, txtWithdrawlAmount11.TextChanged, txtWithdrawlAmount12.TextChanged, txtWithdrawlAmount4.TextChanged, txtWithdrawlAmount5.TextChanged, txtWithdrawlAmount6.TextChanged, txtWithdrawlAmount7.TextChanged, txtWithdrawlAmount8.TextChanged, txtWithdrawlAmount9.TextChanged
        ' An emptied box becomes "0", so Integer.Parse in Save and Clear never sees empty text.
        If Equals(sender.Text, String.Empty) Then
            ' Setting the text raises TextChanged again, but the text is no longer empty, so the
            ' handler does not loop.
            sender.Text = 0
        End If
    End Sub

End Class
