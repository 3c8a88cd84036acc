' Collects a withdrawal schedule on two panels and saves it as a Collection of clsWithDrawl
' objects in mvarcolnWD. The first panel has rows 6 to 30, each with a year and a percentage. The
' second panel has rows 4 to 13, each with a year and four fund amounts. The GetRequired*
' functions map a row number to that row's control, so the handlers can loop over rows by index.
' Each save handler rebuilds mvarcolnWD from scratch, sets blnDataSuccessfullySaved and hides the
' form, while cancel only hides it. Option Strict Off allows the late-bound Text access and the
' implicit string-to-number conversions used throughout.
Option Strict Off
Option Explicit On
Imports LAProducts
Partial Public Class frmWirhDrawal
	Inherits System.Windows.Forms.Form

#Region " Variables "
#End Region

#Region "Window Designer Declarations"
#End Region

#Region "Win Function"

    ''' <summary>
    ''' Accepts row numbers 4 to 13. Any other value falls through every branch and returns Nothing,
    ''' so a caller that uses the result directly would get a null-reference error.
    ''' </summary>
    Public Function GetRequiredPLG_PreserverTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
        If intCounter = 4 Then
            Return txtPLGPreserver4

        ElseIf intCounter = 5 Then
            Return txtPLGPreserver5
        ElseIf intCounter = 6 Then
            Return txtPLGPreserver6

        ElseIf intCounter = 7 Then
            Return txtPLGPreserver7

        ElseIf intCounter = 8 Then
            Return txtPLGPreserver8
        ElseIf intCounter = 9 Then
            Return txtPLGPreserver9
        ElseIf intCounter = 10 Then
            Return txtPLGPreserver10
        ElseIf intCounter = 11 Then
            Return txtPLGPreserver11

        ElseIf intCounter = 12 Then
            Return txtPLGPreserver12
        ElseIf intCounter = 13 Then
            Return txtPLGPreserver13

        End If
    End Function
    ''' <summary>
    ''' Accepts row numbers 6 to 30, the same range that btnICBSave_Click loops over. Any other
    ''' value returns Nothing.
    ''' </summary>
    Public Function GetRequiredPercentageCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
        If intCounter = 6 Then
            Return cmbICBPercentage6
        ElseIf intCounter = 7 Then
            Return cmbICBPercentage7
        ElseIf intCounter = 8 Then
            Return cmbICBPercentage8
        ElseIf intCounter = 9 Then
            Return cmbICBPercentage9
        ElseIf intCounter = 10 Then
            Return cmbICBPercentage10
        ElseIf intCounter = 11 Then
            Return cmbICBPercentage11
        ElseIf intCounter = 12 Then
            Return cmbICBPercentage12
        ElseIf intCounter = 13 Then
            Return cmbICBPercentage13
        ElseIf intCounter = 14 Then
            Return cmbICBPercentage14
        ElseIf intCounter = 15 Then
            Return cmbICBPercentage15
        ElseIf intCounter = 16 Then
            Return cmbICBPercentage16
        ElseIf intCounter = 17 Then
            Return cmbICBPercentage17
        ElseIf intCounter = 18 Then
            Return cmbICBPercentage18
        ElseIf intCounter = 19 Then
            Return cmbICBPercentage19
        ElseIf intCounter = 20 Then
            Return cmbICBPercentage20
        ElseIf intCounter = 21 Then
            Return cmbICBPercentage21
        ElseIf intCounter = 22 Then
            Return cmbICBPercentage22
        ElseIf intCounter = 23 Then
            Return cmbICBPercentage23
        ElseIf intCounter = 24 Then
            Return cmbICBPercentage24
        ElseIf intCounter = 25 Then
            Return cmbICBPercentage25
        ElseIf intCounter = 26 Then
            Return cmbICBPercentage26
        ElseIf intCounter = 27 Then
            Return cmbICBPercentage27
        ElseIf intCounter = 28 Then
            Return cmbICBPercentage28
        ElseIf intCounter = 29 Then
            Return cmbICBPercentage29
        ElseIf intCounter = 30 Then
            Return cmbICBPercentage30
        End If
    End Function

#End Region

#Region "Event Procedures"

    ''' <summary>
    ''' Shared by both panels. It only hides the form and leaves blnDataSuccessfullySaved as it was,
    ''' so a caller checking that flag can treat this as a cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnICBCancel.Click, btnPLGCancel.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Validates the percentage panel, then rebuilds mvarcolnWD with one entry per row from 6 up to
    ''' the last visible row.
    ''' </summary>
    Private Sub btnICBSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnICBSave.Click
        Dim sng As Double
        Dim intCounter As Integer
        Dim clsWD As clsWithDrawl
        Dim intCount As Integer
        ' The collection is replaced before validation runs, so a failed validation still leaves
        ' mvarcolnWD empty.
        mvarcolnWD = New Collection
        ' Only visible rows are checked. intCounter ends as the highest visible row number, and
        ' sng ends as that row's percentage.
        For intCount = 6 To 30
            If Me.GetRequiredWithDrawalCombo(intCount).Visible = True Then
                intCounter = intCount
                If Me.GetRequiredWithDrawalCombo(intCount).Text = "" Then
                    MessageBox.Show("Please select the Withdrawl Year")
                    GetRequiredWithDrawalCombo(intCount).Focus()
                    Exit Sub
                End If
                If Me.GetRequiredPercentageCombo(intCount).Text = "" Then
                    MessageBox.Show("Please select the Withdrawl Percentage")
                    GetRequiredPercentageCombo(intCount).Focus()
                    Exit Sub
                End If
                ' With Option Strict Off, the combo text is converted implicitly to Double here.
                sng = Me.GetRequiredPercentageCombo(intCount).Text
            End If
        Next
        ' If no row was visible, intCounter stays 0, this loop does not run, and an empty
        ' collection is still marked as saved.
        For intCount = 6 To intCounter
            clsWD = New clsWithDrawl
            With clsWD
                .iYearWD = CInt(GetRequiredWithDrawalCombo(intCount).Text)
                ' The percentage text is assigned without an explicit conversion and relies on
                ' implicit conversion to the property's type.
                .iAmountWD = Me.GetRequiredPercentageCombo(intCount).Text
            End With
            'STR-Collection is implemented instead of Class collection
            If mvarcolnWD.Count = 0 Then
                ' The keys start from the last visible row's percentage and go up by one per row.
                ' For example, if that percentage is 10 and rows 6 to 8 are saved, the keys are
                ' "10", "11" and "12". Both branches of the If do the same thing.
                mvarcolnWD.Add(clsWD, CStr(sng))
                sng = sng + 1
            Else
                mvarcolnWD.Add(clsWD, CStr(sng))
                sng = sng + 1
            End If

        Next
        ' This flag is the signal that a caller can read after the form hides to know that
        ' mvarcolnWD holds fresh data.
        blnDataSuccessfullySaved = True
        Me.Hide()
    End Sub
    Private Sub btnClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnICBClear.Click, btnPLGClear.Click
        ' Close runs before blnCloseMe is set, so any code triggered during closing still sees the
        ' old flag value.
        Me.Close()
        blnCloseMe = True
    End Sub
    ''' <summary>
    ''' btnPLGAdd.Tag holds the number of the current last row. After checking that row, this
    ''' handler fills the next row's year list and reveals it through ShowPLGControls.
    ''' </summary>
    Private Sub btnPLGAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPLGAdd.Click
        If GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag)).Text = "" Then
            MessageBox.Show("Please select the Withdrawl Year")
            Me.GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag)).Focus()
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, so the message appears only when all four
        ' fund amounts are zero. It does not check that they add up to 100.
        If Val(GetRequiredPLG_GrowthTextBox(CInt(btnPLGAdd.Tag)).Text) = 0 And Val(GetRequiredPLG_BalanceTextBox(CInt(btnPLGAdd.Tag)).Text) = 0 And Val(GetRequiredPLG_ProtecterTextBox(CInt(btnPLGAdd.Tag)).Text) = 0 And Val(GetRequiredPLG_PreserverTextBox(CInt(btnPLGAdd.Tag)).Text) = 0 Then
            MessageBox.Show("Please Enter a sum of 100%")
            GetRequiredPLG_GrowthTextBox(CInt(btnPLGAdd.Tag)).Focus()
            Exit Sub
        End If
        ' No more rows can be added once the selected year reaches intTerm, because no later years
        ' would be left to offer.
        If CInt(btnPLGAdd.Tag) >= 4 And CInt(GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag)).Text) = intTerm Then
            btnPLGAdd.Enabled = False
            Exit Sub
        End If
        ' Row 13 is the last row that has controls, so the button is disabled there.
        If CInt(btnPLGAdd.Tag) = 13 Then
            btnPLGAdd.Enabled = False
            Exit Sub
        End If
        Dim intCount As Integer
        Me.GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag) + 1).Items.Clear()
        ' The next row offers only years after the current row's year. For example, if the year is
        ' 3 and intTerm is 10, the next combo lists 4 through 10, and index 0 preselects 4.
        For intCount = CInt(GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag)).Text) + 1 To intTerm
            Me.GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag) + 1).Items.Add(intCount)
        Next
        GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag) + 1).SelectedIndex = 0
        ShowPLGControls()
        GetRequiredPLG_WithDrawalCombo(CInt(btnPLGAdd.Tag)).Focus()
    End Sub
    ''' <summary>
    ''' Walks rows 4 up to the row in btnPLGAdd.Tag. For each row it adds one entry per fund whose
    ''' amount is nonzero, so a row produces between zero and four entries.
    ''' </summary>
    Private Sub btnPLGSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPLGSave.Click
        ' sng starts at 0, so the keys run "0", "1", "2" and so on in the order entries are added.
        ' For example, row 4 with Growth 60 and Balance 40 gives "0" for Maximiser and "1" for
        ' Balancer.
        Dim sng As Double
        Dim clsWD As clsWithDrawl
        Dim intCount As Integer
        Dim intYearIndex As Integer = btnPLGAdd.Tag
        mvarcolnWD = New Collection
        For intCount = 4 To intYearIndex
            clsWD = New clsWithDrawl
            ' CInt on the text depends on txtPLG_TextChanged having turned empty boxes into "0". A
            ' box left empty would make the conversion fail.
            If Not (CInt(GetRequiredPLG_GrowthTextBox(intCount).Text) = 0) Then
                With clsWD
                    .iAmountWD = CInt(GetRequiredPLG_GrowthTextBox(intCount).Text)
                    .iYearWD = CInt(GetRequiredPLG_WithDrawalCombo(intCount).Text)
                    .sTypeWD = "Maximiser"
                End With
                If mvarcolnWD.Count = 0 Then
                    mvarcolnWD.Add(clsWD, CStr(sng))
                    sng = sng + 1
                Else
                    mvarcolnWD.Add(clsWD, CStr(sng))
                    sng = sng + 1
                End If
            End If
            ' A new object is created before each fund check so that entries already added are not
            ' changed later.
            clsWD = New clsWithDrawl
            If Not (CInt(GetRequiredPLG_BalanceTextBox(intCount).Text) = 0) Then
                With clsWD
                    .iAmountWD = CInt(GetRequiredPLG_BalanceTextBox(intCount).Text)
                    .iYearWD = CInt(GetRequiredPLG_WithDrawalCombo(intCount).Text)
                    .sTypeWD = "Balancer"
                End With
                mvarcolnWD.Add(clsWD, CStr(sng))
                sng = sng + 1
            End If
            clsWD = New clsWithDrawl
            If Not (CInt(GetRequiredPLG_ProtecterTextBox(intCount).Text) = 0) Then
                With clsWD
                    .iAmountWD = CInt(GetRequiredPLG_ProtecterTextBox(intCount).Text)
                    .iYearWD = CInt(GetRequiredPLG_WithDrawalCombo(intCount).Text)
                    .sTypeWD = "Protector"
                End With
                mvarcolnWD.Add(clsWD, CStr(sng))
                sng = sng + 1
            End If
            clsWD = New clsWithDrawl
            If Not (CInt(GetRequiredPLG_PreserverTextBox(intCount).Text) = 0) Then
                With clsWD
                    .iAmountWD = CInt(GetRequiredPLG_PreserverTextBox(intCount).Text)
                    .iYearWD = CInt(GetRequiredPLG_WithDrawalCombo(intCount).Text)
                    .sTypeWD = "Preserver"
                End With
                mvarcolnWD.Add(clsWD, CStr(sng))
                sng = sng + 1
            End If
        Next
        blnDataSuccessfullySaved = True
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Common.onlynumber decides whether the key press is filtered out. Setting Handled to True
    ''' stops WinForms from inserting the character into the box.
    ''' </summary>
    Private Sub txtPLG_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPLGGrowth4.KeyPress, txtPLGGrowth5.KeyPress, txtPLGGrowth6.KeyPress, txtPLGGrowth7.KeyPress, txtPLGGrowth8.KeyPress, txtPLGGrowth9.KeyPress, txtPLGGrowth10.KeyPress, txtPLGGrowth11.KeyPress, txtPLGGrowth12.KeyPress, txtPLGGrowth13.KeyPress, txtPLGBalance4.KeyPress, txtPLGBalance5.KeyPress, txtPLGBalance6.KeyPress, txtPLGBalance7.KeyPress, txtPLGBalance8.KeyPress, txtPLGBalance9.KeyPress, txtPLGBalance10.KeyPress, txtPLGBalance11.KeyPress, txtPLGBalance12.KeyPress, txtPLGBalance13.KeyPress, txtPLGProtecter4.KeyPress, txtPLGProtecter5.KeyPress, txtPLGProtecter6.KeyPress, txtPLGProtecter7.KeyPress, txtPLGProtecter8.KeyPress, txtPLGProtecter9.KeyPress, txtPLGProtecter10.KeyPress, txtPLGProtecter11.KeyPress, txtPLGProtecter12.KeyPress, txtPLGProtecter13.KeyPress, txtPLGPreserver13.KeyPress, txtPLGPreserver12.KeyPress, txtPLGPreserver11.KeyPress, txtPLGPreserver10.KeyPress, txtPLGPreserver9.KeyPress, txtPLGPreserver8.KeyPress, txtPLGPreserver7.KeyPress, txtPLGPreserver6.KeyPress, txtPLGPreserver5.KeyPress, txtPLGPreserver4.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        eventArgs.Handled = Common.onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' eventSender is late-bound here, which works because Option Strict is Off. Clearing a box
    ''' resets it to "0". Setting the text raises TextChanged again, but the text is then "0", so
    ''' the handler does not loop.
    ''' </summary>
    Private Sub txtPLG_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPLGGrowth4.TextChanged, txtPLGGrowth5.TextChanged, txtPLGGrowth6.TextChanged, txtPLGGrowth7.TextChanged, txtPLGGrowth8.TextChanged, txtPLGGrowth9.TextChanged, txtPLGGrowth10.TextChanged, txtPLGGrowth11.TextChanged, txtPLGGrowth12.TextChanged, txtPLGGrowth13.TextChanged, txtPLGBalance4.TextChanged, txtPLGBalance5.TextChanged, txtPLGBalance6.TextChanged, txtPLGBalance7.TextChanged, txtPLGBalance8.TextChanged, txtPLGBalance9.TextChanged, txtPLGBalance10.TextChanged, txtPLGBalance11.TextChanged, txtPLGBalance12.TextChanged, txtPLGBalance13.TextChanged, txtPLGProtecter4.TextChanged, txtPLGProtecter5.TextChanged, txtPLGProtecter6.TextChanged, txtPLGProtecter7.TextChanged, txtPLGProtecter8.TextChanged, txtPLGProtecter9.TextChanged, txtPLGProtecter10.TextChanged, txtPLGProtecter11.TextChanged, txtPLGProtecter12.TextChanged, txtPLGProtecter13.TextChanged, txtPLGPreserver13.TextChanged, txtPLGPreserver12.TextChanged, txtPLGPreserver11.TextChanged, txtPLGPreserver10.TextChanged, txtPLGPreserver9.TextChanged, txtPLGPreserver8.TextChanged, txtPLGPreserver7.TextChanged, txtPLGPreserver6.TextChanged, txtPLGPreserver5.TextChanged, txtPLGPreserver4.TextChanged
        If Object.Equals(eventSender.Text, String.Empty) Then
            ' Assigning the integer 0 stores the text "0", which keeps the Val and CInt reads in
            ' the add and save handlers working.
            eventSender.Text = 0
        End If
    End Sub
    Private Sub GPICBWithDrawal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GPICBWithDrawal.Enter
    End Sub
#End Region

End Class
