''' <summary>
''' A dialog for entering up to ten year-by-year changes to an amount, each row holding a policy
''' year, an amount and an increase/decrease choice, with rows 2 to 11 revealed one at a time. The
''' caller sets ProductTerm, which caps both the years offered and how far rows can be added.
''' btnAdd_Click checks the current row, fills the next row's year list with later years and calls
''' ShowICBControls to reveal it, using btnAdd.Tag as the number of the last visible row.
''' btnSave_Click validates and rounds the visible rows, rebuilds the collection of clsIDDB objects
''' and hides the form, after which the caller can read SavedSuccessfully and GetDesiredCollection.
''' </summary>
Public Class frmIDDB
    ''' <summary>
    ''' Result of the last successful save; btnSave_Click swaps in a new Collection each time, so a
    ''' reference taken earlier keeps the old contents.
    ''' </summary>
    Private mvarcolnIDDB As New Collection
    Private intProductTerm As Integer
    Private dblAnnualPremium As Double
    ''' <summary>
    ''' Set only by btnSave_Click once every check passes; nothing in this form sets it back to
    ''' False.
    ''' </summary>
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Set by btnClear_Click after closing the form, and readable or settable through CloseMe.
    ''' </summary>
    Private blnCloseMe As Boolean
    Public ReadOnly Property GetDesiredCollection() As Collection
        Get
            Return Me.mvarcolnIDDB
        End Get
    End Property
    ''' <summary>
    ''' Last policy year that can be chosen: btnAdd_Click lists years up to this value and disables
    ''' Add once a row's year reaches it.
    ''' </summary>
    Public WriteOnly Property ProductTerm()
        Set(ByVal Value)
            intProductTerm = Value
        End Set
    End Property
    Public WriteOnly Property AnnualPremium() As Double
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property
    Public ReadOnly Property SavedSuccessfully()
        Get
            Return blnDataSuccessfullySaved
        End Get
    End Property
    Property CloseMe() As Boolean
        Get
            Return blnCloseMe
        End Get
        Set(ByVal Value As Boolean)
            blnCloseMe = Value
        End Set
    End Property

    ''' <summary>
    ''' Reveals the row after the one btnAdd.Tag names, moves the Add button 5 pixels to the right
    ''' of that row's rate combo, then advances Tag. For example Tag 4 shows row 5 and leaves Tag at
    ''' 5; at Tag 11 no branch matches, so nothing changes and row 11 is the last.
    ''' </summary>
    Private Sub ShowICBControls()
        If btnAdd.Tag.ToString = 2 Then
            btnAdd.Tag = 3
            cmbPolicyYearNo3.Visible = True
            txtAmount3.Visible = True
            cmbRate3.Visible = True
            btnAdd.Top = cmbRate3.Top
            btnAdd.Left = cmbRate3.Left + cmbRate3.Width + 5
        ElseIf btnAdd.Tag.ToString = 3 Then
            btnAdd.Tag = 4
            cmbPolicyYearNo4.Visible = True
            txtAmount4.Visible = True
            cmbRate4.Visible = True
            btnAdd.Top = cmbRate4.Top
            btnAdd.Left = cmbRate4.Left + cmbRate4.Width + 5
        ElseIf btnAdd.Tag.ToString = 4 Then
            btnAdd.Tag = 5
            cmbPolicyYearNo5.Visible = True
            txtAmount5.Visible = True
            cmbRate5.Visible = True
            btnAdd.Top = cmbRate5.Top
            btnAdd.Left = cmbRate5.Left + cmbRate5.Width + 5
        ElseIf btnAdd.Tag.ToString = 5 Then
            btnAdd.Tag = 6
            cmbPolicyYearNo6.Visible = True
            txtAmount6.Visible = True
            cmbRate6.Visible = True
            btnAdd.Top = cmbRate6.Top
            btnAdd.Left = cmbRate6.Left + cmbRate6.Width + 5
        ElseIf btnAdd.Tag.ToString = 6 Then
            btnAdd.Tag = 7
            cmbPolicyYearNo7.Visible = True
            txtAmount7.Visible = True
            cmbRate7.Visible = True
            btnAdd.Top = cmbRate7.Top
            btnAdd.Left = cmbRate7.Left + cmbRate7.Width + 5
        ElseIf btnAdd.Tag.ToString = 7 Then
            btnAdd.Tag = 8
            cmbPolicyYearNo8.Visible = True
            txtAmount8.Visible = True
            cmbRate8.Visible = True
            btnAdd.Top = cmbRate8.Top
            btnAdd.Left = cmbRate8.Left + cmbRate8.Width + 5
        ElseIf btnAdd.Tag.ToString = 8 Then
            btnAdd.Tag = 9
            cmbPolicyYearNo9.Visible = True
            txtAmount9.Visible = True
            cmbRate9.Visible = True
            btnAdd.Top = cmbRate9.Top
            btnAdd.Left = cmbRate9.Left + cmbRate9.Width + 5
        ElseIf btnAdd.Tag.ToString = 9 Then
            btnAdd.Tag = 10
            cmbPolicyYearNo10.Visible = True
            txtAmount10.Visible = True
            cmbRate10.Visible = True
            btnAdd.Top = cmbRate10.Top
            btnAdd.Left = cmbRate10.Left + cmbRate10.Width + 5
        ElseIf btnAdd.Tag.ToString = 10 Then
            btnAdd.Tag = 11
            cmbPolicyYearNo11.Visible = True
            txtAmount11.Visible = True
            cmbRate11.Visible = True
            btnAdd.Top = cmbRate11.Top
            btnAdd.Left = cmbRate11.Left + cmbRate11.Width + 5
        End If
    End Sub
    ''' <summary>
    ''' Maps a row number to that row's year combo; numbers outside 2 to 11 match no branch, so the
    ''' function returns Nothing. GetRequiredRate and GetRequiredAmount below use the same mapping
    ''' for the other two columns.
    ''' </summary>
    Public Function GetRequiredPolicyYearNoCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
        If intCounter = 2 Then
            Return cmbPolicyYearNo2
        ElseIf intCounter = 3 Then
            Return cmbPolicyYearNo3
        ElseIf intCounter = 4 Then
            Return cmbPolicyYearNo4
        ElseIf intCounter = 5 Then
            Return cmbPolicyYearNo5
        ElseIf intCounter = 6 Then
            Return cmbPolicyYearNo6
        ElseIf intCounter = 7 Then
            Return cmbPolicyYearNo7
        ElseIf intCounter = 8 Then
            Return cmbPolicyYearNo8
        ElseIf intCounter = 9 Then
            Return cmbPolicyYearNo9
        ElseIf intCounter = 10 Then
            Return cmbPolicyYearNo10
        ElseIf intCounter = 11 Then
            Return cmbPolicyYearNo11
        End If
    End Function
    Public Function GetRequiredRate(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
        If intCounter = 2 Then
            Return cmbRate2
        ElseIf intCounter = 3 Then
            Return cmbRate3
        ElseIf intCounter = 4 Then
            Return cmbRate4
        ElseIf intCounter = 5 Then
            Return cmbRate5
        ElseIf intCounter = 6 Then
            Return cmbRate6
        ElseIf intCounter = 7 Then
            Return cmbRate7
        ElseIf intCounter = 8 Then
            Return cmbRate8
        ElseIf intCounter = 9 Then
            Return cmbRate9
        ElseIf intCounter = 10 Then
            Return cmbRate10
        ElseIf intCounter = 11 Then
            Return cmbRate11
        End If
    End Function
    Public Function GetRequiredAmount(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
        If intCounter = 2 Then
            Return txtAmount2
        ElseIf intCounter = 3 Then
            Return txtAmount3
        ElseIf intCounter = 4 Then
            Return txtAmount4
        ElseIf intCounter = 5 Then
            Return txtAmount5
        ElseIf intCounter = 6 Then
            Return txtAmount6
        ElseIf intCounter = 7 Then
            Return txtAmount7
        ElseIf intCounter = 8 Then
            Return txtAmount8
        ElseIf intCounter = 9 Then
            Return txtAmount9
        ElseIf intCounter = 10 Then
            Return txtAmount10
        ElseIf intCounter = 11 Then
            Return txtAmount11
        End If
    End Function

    ''' <summary>
    ''' Hides without touching the saved flag or the collection, so both keep whatever the last save
    ''' left.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Closes the form and then raises CloseMe.
        Me.Close()
        blnCloseMe = True
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim intCounter2 As Integer

        ' Each check works on the row numbered by btnAdd.Tag, which is the last row revealed so
        ' far.
        If GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).SelectedIndex = -1 Then
            MessageBox.Show("Please select the Policy Year")
            GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()
            Exit Sub
        ElseIf GetRequiredAmount(Integer.Parse(btnAdd.Tag)).Text = "" Then
            MessageBox.Show("Please Enter the Amount")
            GetRequiredAmount(Integer.Parse(btnAdd.Tag)).Focus()
        ElseIf Integer.Parse(btnAdd.Tag) >= 11 Or Integer.Parse(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text) = intProductTerm Then
            btnAdd.Enabled = False
        Else
            ' The next row's year list holds only years after the current row's year, up to
            ' ProductTerm. With a term of 10 and year 4 selected, the next combo gets 5 through
            ' 10, which keeps the rows in rising year order.
            GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag) + 1).Items.Clear()
            For intCounter2 = Integer.Parse(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text) + 1 To intProductTerm
                GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag) + 1).Items.Add(intCounter2)
            Next intCounter2

            ' ShowICBControls advances Tag, so the Focus call below lands on the newly revealed
            ' row.
            Call ShowICBControls()
            GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()

        End If



    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim intAmountCounter As Integer
        Dim intArrayCounter As Integer
        Dim dblAmount As Double
        ''''''''''''Validation Start'''''''''''''''''''''
        For intCounter As Integer = 2 To 11
            ' Rows are scanned from 2 upward and the loop stops at the first hidden amount box,
            ' leaving intArrayCounter as the last visible row used by the duplicate, order and
            ' save passes below.
            If GetRequiredAmount(intCounter).Visible = True Then
                intArrayCounter = intCounter
                ' Text that is empty or not a number leaves dblAmount at 0, which the later checks
                ' treat as no amount entered.
                Double.TryParse(GetRequiredAmount(intCounter).Text, dblAmount)

                ' Amounts are signed; any non-zero value whose size is below 100000 is refused
                ' outright.
                If Math.Abs(dblAmount) < 100000 And dblAmount <> 0 Then
                    MessageBox.Show("Minimum Change has to be 100,000 and in multiples of 100,000 thereafter", "Validation", MessageBoxButtons.OK)
                    GetRequiredAmount(intCounter).Focus()
                    Exit Sub
                End If

                ' VB Mod keeps the sign of the dividend, so a negative amount gives a negative
                ' remainder. Remainders under 50000 in size round toward zero: 230000 gives 30000
                ' and becomes 200000.
                Dim dblModulus As Double = dblAmount Mod 100000
                If Math.Abs(dblModulus) > 0 And Math.Abs(dblModulus) < 50000 Then
                    If MessageBox.Show("Change has been rounded off to Rs. " & dblAmount - dblModulus & " Click OK to accept or Cancel to modify.", "Validation", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        dblAmount = dblAmount - dblModulus
                        ' Writing the rounded value back matters because the save loop re-parses
                        ' the text box rather than reusing dblAmount.
                        GetRequiredAmount(intCounter).Text = dblAmount.ToString
                        GetRequiredAmount(intCounter).Refresh()
                    Else
                        GetRequiredAmount(intCounter).Focus()
                        Exit Sub
                    End If
                ElseIf Math.Abs(dblModulus) >= 50000 Then
                    If MessageBox.Show("Change has been rounded off to Rs. " & dblAmount - dblModulus + 100000 * Math.Sign(dblModulus) & " Click OK to accept or Cancel to modify.", "Validation", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        dblAmount = dblAmount - dblModulus + 100000 * Math.Sign(dblModulus)
                        GetRequiredAmount(intCounter).Text = dblAmount.ToString
                        GetRequiredAmount(intCounter).Refresh()

                    Else
                        GetRequiredAmount(intCounter).Focus()
                        Exit Sub
                    End If

                End If

                ' A non-zero amount must have its year picked before the empty-row handling below
                ' is reached.
                If dblAmount <> 0 And GetRequiredPolicyYearNoCombo(intCounter).SelectedIndex = -1 Then
                    MessageBox.Show("Please Select Year")
                    GetRequiredPolicyYearNoCombo(intCounter).Focus()
                    Exit Sub
                End If
                ' A row with neither a year nor an amount has its year combo and amount box hidden
                ' and is taken off the count used by the checks below.
                If GetRequiredPolicyYearNoCombo(intCounter).SelectedIndex = -1 And dblAmount = 0 And GetRequiredPolicyYearNoCombo(intCounter).Visible = True Then
                    GetRequiredPolicyYearNoCombo(intCounter).Visible = False
                    GetRequiredAmount(intCounter).Visible = False
                    ' Because intArrayCounter is reassigned for every later visible row, this
                    ' decrease lasts only when the emptied row is the last visible one.
                    intArrayCounter = intArrayCounter - 1
                End If
                If GetRequiredPolicyYearNoCombo(intCounter).SelectedIndex = -1 And GetRequiredPolicyYearNoCombo(intCounter).Visible = True Then
                    MessageBox.Show("Please Select Year")
                    GetRequiredPolicyYearNoCombo(intCounter).Focus()
                    Exit Sub
                End If
                ' A visible row that has a year but whose amount is 0 or did not parse is rejected
                ' here.
                If dblAmount = 0 And GetRequiredAmount(intCounter).Visible = True Then
                    MessageBox.Show("Please Enter Amount")
                    GetRequiredAmount(intCounter).Focus()
                    Exit Sub
                End If
                ' A non-zero amount needs the increase/decrease choice, since that choice decides
                ' its sign when saved.
                If dblAmount <> 0 And GetRequiredRate(intCounter).SelectedIndex = -1 Then
                    MessageBox.Show("Please Select Increase/Decrease")
                    GetRequiredRate(intCounter).Focus()
                    Exit Sub
                End If

            Else
                Exit For
            End If
        Next intCounter
        ' Every pair of rows in the range is compared by trimmed year text, so two rows naming the
        ' same year stop the save.
        For intCounter2 As Integer = 2 To intArrayCounter
            For intCounter3 As Integer = 2 To intArrayCounter
                If GetRequiredPolicyYearNoCombo(intCounter2).Text.Trim = GetRequiredPolicyYearNoCombo(intCounter3).Text.Trim And intCounter3 <> intCounter2 Then
                    MessageBox.Show("Just one Increase/Decrease can be selected for a year")
                    GetRequiredPolicyYearNoCombo(intCounter2).Focus()
                    Exit Sub
                End If
            Next intCounter3
        Next intCounter2
        ' A row whose year is greater than that of any later row fails; with rows 2 to 4 holding
        ' years 3, 7 and 5, the 7 in row 3 against the 5 in row 4 triggers the message.
        For intCounter4 As Integer = 2 To intArrayCounter
            For intCounter5 As Integer = 2 To intArrayCounter
                If Double.Parse(GetRequiredPolicyYearNoCombo(intCounter4).Text.Trim) > Double.Parse(GetRequiredPolicyYearNoCombo(intCounter5).Text.Trim) And intCounter5 > intCounter4 Then
                    MessageBox.Show("Not proper sequence", "Validation", MessageBoxButtons.OK)
                    GetRequiredPolicyYearNoCombo(intCounter4).Focus()
                    Exit Sub
                End If
            Next intCounter5

        Next intCounter4

        ''''''''''''Validation End''''''''''''''''''''''''

        mvarcolnIDDB = New Collection()

        ' Rows with a zero amount are skipped, so the collection can hold fewer items than there
        ' are visible rows.
        For intAmountCounter = 2 To intArrayCounter
            Dim mvarIDDB As New clsIDDB
            If Double.Parse(GetRequiredAmount(intAmountCounter).Text) <> 0 Then
                With mvarIDDB
                    ' Index 0 is "Increase" and index 1 is "Decrease", matching the designer item
                    ' order. A decrease is stored as a negative amount. The checks above make sure
                    ' one of them is selected.
                    If GetRequiredRate(intAmountCounter).SelectedIndex = 0 Then
                        .dAmountIDDB = Double.Parse(GetRequiredAmount(intAmountCounter).Text)
                    ElseIf GetRequiredRate(intAmountCounter).SelectedIndex = 1 Then
                        .dAmountIDDB = Double.Parse(GetRequiredAmount(intAmountCounter).Text) * -1
                    End If
                    .iYearIDDB = GetRequiredPolicyYearNoCombo(intAmountCounter).Text
                End With
                If mvarcolnIDDB.Count = 0 Then  'Record not existing anyway
                    ' Each key starts from the value left in dblAmount by the last validated row
                    ' and goes up by 1 per item, so keys stay distinct: if that value was 300000,
                    ' the items are keyed "300000", "300001" and so on.
                    mvarcolnIDDB.Add(mvarIDDB, dblAmount.ToString.Trim)
                    dblAmount = dblAmount + 1
                Else
                    mvarcolnIDDB.Add(mvarIDDB, dblAmount.ToString.Trim)
                    dblAmount = dblAmount + 1
                End If
            End If
        Next

        ' The flag and Hide come only after every row is stored; any Exit Sub above leaves the
        ' form open and the flag unchanged.
        blnDataSuccessfullySaved = True
        Me.Hide()


    End Sub
End Class
