''' <summary>
''' Collects premium decrease entries, at most one per policy year, in rows numbered 2 to 11 (each a
''' year combo, an amount textbox and a rate combo), and hands them back as a Collection of clsIDDP
''' objects. btnAdd.Tag holds the number of the last revealed row. btnAdd_Click validates that row,
''' fills the next row's year list and calls ShowICBControls to reveal it. The three GetRequired
''' functions map a row number to its controls. btnSave_Click checks every visible row for amount
''' range, rounding, completeness, unique years and ascending order, then rebuilds the collection
''' that the host reads through GetDesiredCollection and SavedSuccessfully.
''' </summary>
Public Class frmIDDP
    Inherits System.Windows.Forms.Form

#Region ".....Declaration....."
    ''' <summary>
    ''' Result of the last successful save; btnSave_Click replaces it with a new Collection each
    ''' time, so earlier entries never survive a resave.
    ''' </summary>
    Private mvarcolnIDDP As New Collection
    ''' <summary>
    ''' Last policy year allowed; it bounds the year lists built in btnAdd_Click and the top-up
    ''' window in CheckTopUp, so it must be set before the user adds rows.
    ''' </summary>
    Private intPaymentTerm As Integer
    ''' <summary>
    ''' Upper limit for any decrease amount, and the base for the 75 percent minimum in years 2 and
    ''' 3.
    ''' </summary>
    Private dblAnnualPremium As Double
    ''' <summary>
    ''' Set to True only at the end of a fully validated save; nothing here sets it back to False.
    ''' </summary>
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Set by btnClear_Click after the form closes, so the host can tell a close apart from a
    ''' Cancel, which only hides.
    ''' </summary>
    Private blnCloseMe As Boolean
    Private strProductName As String
    ''' <summary>
    ''' Top-up form consulted by CheckTopUp; when it is Nothing the top-up check always passes.
    ''' </summary>
    Private objTopUp As frmTopUpNew

#End Region

#Region ".....Property....."
    Public Property TopUP() As frmTopUpNew
        Get
            TopUP = objTopUp
        End Get
        Set(ByVal Value As frmTopUpNew)
            objTopUp = Value
        End Set
    End Property

    ''' <summary>
    ''' Untyped, so it holds an Object; frmIDDP_Load reads it, so it must be set before the form is
    ''' first shown for the rate combos to be hidden.
    ''' </summary>
    Public Property SetProductName()
        Get
            SetProductName = strProductName
        End Get
        Set(ByVal Value)
            strProductName = Value
        End Set
    End Property

    ''' <summary>
    ''' Only meaningful after SavedSuccessfully is True; before that it is the empty collection
    ''' created with the form.
    ''' </summary>
    Public ReadOnly Property GetDesiredCollection() As Collection
        Get
            GetDesiredCollection = mvarcolnIDDP
        End Get
    End Property

    Public WriteOnly Property PaymentTerm()
        Set(ByVal Value)
            intPaymentTerm = Value
        End Set
    End Property

    Public WriteOnly Property AnnualPremium() As Double
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property

    Public ReadOnly Property SavedSuccessfully()
        Get
            SavedSuccessfully = blnDataSuccessfullySaved
        End Get
    End Property

    Public Property CloseMe() As Boolean
        Get
            CloseMe = blnCloseMe
        End Get
        Set(ByVal Value As Boolean)
            blnCloseMe = Value
        End Set
    End Property


#End Region

#Region ".....Private Routine....."
    ''' <summary>
    ''' Reveals the row after the one in btnAdd.Tag, advances the tag and moves btnAdd to the right
    ''' of that row's rate combo, 5 pixels past its edge. The button is placed by the rate combo
    ''' even when that combo stays hidden for the pension product. A tag of 11 or any unlisted value
    ''' matches no branch, so nothing changes.
    ''' </summary>
    Private Sub ShowICBControls()
        ' Tag is an Object; comparing its string with a number relies on late-bound conversion, so
        ' "2" and 2 both match.
        If btnAdd.Tag.ToString = 2 Then
            btnAdd.Tag = 3
            cmbPolicyYearNo3.Visible = True
            txtAmount3.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate3.Visible = True
            End If
            btnAdd.Top = cmbRate3.Top
            btnAdd.Left = cmbRate3.Left + cmbRate3.Width + 5
        ElseIf btnAdd.Tag.ToString = 3 Then
            btnAdd.Tag = 4
            cmbPolicyYearNo4.Visible = True
            txtAmount4.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate4.Visible = True
            End If

            btnAdd.Top = cmbRate4.Top
            btnAdd.Left = cmbRate4.Left + cmbRate4.Width + 5
        ElseIf btnAdd.Tag.ToString = 4 Then
            btnAdd.Tag = 5
            cmbPolicyYearNo5.Visible = True
            txtAmount5.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate5.Visible = True
            End If
            btnAdd.Top = cmbRate5.Top
            btnAdd.Left = cmbRate5.Left + cmbRate5.Width + 5
        ElseIf btnAdd.Tag.ToString = 5 Then
            btnAdd.Tag = 6
            cmbPolicyYearNo6.Visible = True
            txtAmount6.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate6.Visible = True
            End If
            btnAdd.Top = cmbRate6.Top
            btnAdd.Left = cmbRate6.Left + cmbRate6.Width + 5
        ElseIf btnAdd.Tag.ToString = 6 Then
            btnAdd.Tag = 7
            cmbPolicyYearNo7.Visible = True
            txtAmount7.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate7.Visible = True
            End If
            btnAdd.Top = cmbRate7.Top
            btnAdd.Left = cmbRate7.Left + cmbRate7.Width + 5
        ElseIf btnAdd.Tag.ToString = 7 Then
            btnAdd.Tag = 8
            cmbPolicyYearNo8.Visible = True
            txtAmount8.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate8.Visible = True
            End If
            btnAdd.Top = cmbRate8.Top
            btnAdd.Left = cmbRate8.Left + cmbRate8.Width + 5
        ElseIf btnAdd.Tag.ToString = 8 Then
            btnAdd.Tag = 9
            cmbPolicyYearNo9.Visible = True
            txtAmount9.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate9.Visible = True
            End If
            btnAdd.Top = cmbRate9.Top
            btnAdd.Left = cmbRate9.Left + cmbRate9.Width + 5
        ElseIf btnAdd.Tag.ToString = 9 Then
            btnAdd.Tag = 10
            cmbPolicyYearNo10.Visible = True
            txtAmount10.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate10.Visible = True
            End If
            btnAdd.Top = cmbRate10.Top
            btnAdd.Left = cmbRate10.Left + cmbRate10.Width + 5
        ElseIf btnAdd.Tag.ToString = 10 Then
            btnAdd.Tag = 11
            cmbPolicyYearNo11.Visible = True
            txtAmount11.Visible = True
            If strProductName <> "Premier Life Pension" Then
                cmbRate11.Visible = True
            End If
            btnAdd.Top = cmbRate11.Top
            btnAdd.Left = cmbRate11.Left + cmbRate11.Width + 5
        End If
    End Sub
#End Region

#Region ".....Functions....."
    ''' <summary>
    ''' Returns the year combo for row 2 to 11, or Nothing for any other number, in which case
    ''' callers that use the result at once will fail.
    ''' </summary>
    Function GetRequiredPolicyYearNoCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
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
        Return Nothing
    End Function

    ''' <summary>
    ''' Same row mapping as GetRequiredPolicyYearNoCombo, for the amount textboxes.
    ''' </summary>
    Function GetRequiredAmount(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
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
        Return Nothing
    End Function

    ''' <summary>
    ''' Same row mapping, for the increase or decrease choice combos.
    ''' </summary>
    Function GetRequiredRate(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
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
        Return Nothing
    End Function

#End Region

#Region ".....Constructors....."
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region


#Region ".....Control Events....."


    ''' <summary>
    ''' Hides instead of closing, so the entered rows and the last saved collection stay available
    ''' if the host shows the form again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        ' blnCloseMe is set after Close returns, so it is still False while the form's closing
        ' events run.
        Me.Close()
        blnCloseMe = True
    End Sub

    ''' <summary>
    ''' Validates the current row in order (year, amount, then rate unless this is the pension
    ''' product) and stops at the first gap. If the selected year already equals the payment term,
    ''' no later year exists, so Add is disabled instead of revealing another row.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim intCounter As Integer
        If GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).SelectedIndex = -1 Then
            MessageBox.Show("Please select the Policy Year")
            GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()
        ElseIf GetRequiredAmount(Integer.Parse(btnAdd.Tag)).Text = "" Then
            MessageBox.Show("Please Enter the Amount")
            GetRequiredAmount(Integer.Parse(btnAdd.Tag)).Focus()
        ElseIf strProductName <> "Premier Life Pension" And GetRequiredRate(Integer.Parse(btnAdd.Tag)).SelectedIndex = -1 Then
            MessageBox.Show("Please Select")
            GetRequiredRate(Integer.Parse(btnAdd.Tag)).Focus()
        ElseIf Integer.Parse(btnAdd.Tag) >= 2 And Integer.Parse(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text) = intPaymentTerm Then
            btnAdd.Enabled = False
        Else
            ' For the pension product, a row cannot be followed by another if its year falls in a
            ' top-up window; see CheckTopUp.
            If strProductName = "Premier Life Pension" Then
                If CheckTopUp(Integer.Parse(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text)) Then
                    MessageBox.Show("Decrease in premium not allowed if top-up has been done.", "", MessageBoxButtons.OK)
                    GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()
                    Exit Sub
                End If
            End If

            ' Row 11 is the last, so no next list is built. Otherwise the next row offers only
            ' years after this one; for example, year 3 with a payment term of 5 gives the choices
            ' 4 and 5. This keeps years ascending as rows are added.
            If Integer.Parse(btnAdd.Tag) < 11 Then
                GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag) + 1).Items.Clear()
                For intCounter = Integer.Parse(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text) + 1 To intPaymentTerm
                    GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag) + 1).Items.Add(intCounter)
                Next
            End If
            ShowICBControls()
            GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks visible rows from 2 upward, stops at the first hidden amount box, then checks years
    ''' for duplicates and order before rebuilding mvarcolnIDDP and hiding the form. Any failing
    ''' check shows a message, focuses the control and exits without changing the saved collection.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim intCounter1 As Integer
        Dim dblAmount As Double
        Dim intRemainder As Integer
        Dim blnOption As Boolean
        Dim clsIDDPObj As clsIDDP
        ' Declared As Object, so getValueForSArray is bound at run time.
        Dim objBuyBackRate As Object = New EBIParameters
        Dim dblMinIDDP1 As Double
        Dim dblMinIDDP2 As Double
        Dim intLastSelectedIndex As Integer

        If strProductName = "Premier Life Pension" Then
            ' Val yields 0 for empty text, and CheckTopUp returns False for year 0, so an
            ' unselected row does not block here.
            blnOption = CheckTopUp(CInt(Val(GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Text)))
            If blnOption Then
                MessageBox.Show("Decrease in premium not allowed if top-up has been done.", "", MessageBoxButtons.OK)
                GetRequiredPolicyYearNoCombo(Integer.Parse(btnAdd.Tag)).Focus()
                Exit Sub
            End If
        End If


        ' intLastSelectedIndex ends as the last visible row, less one if that row is blank and
        ' gets hidden below.
        For intCounter1 = 2 To 11
            If GetRequiredAmount(intCounter1).Visible Then
                intLastSelectedIndex = intCounter1
                ' Double.Parse does not fail on a cleared box because txtDP_TextChanged turns
                ' empty text into 0.
                dblAmount = Double.Parse(GetRequiredAmount(intCounter1).Text)
                If (strProductName) <> "Premier Life Pension" Then
                    ' The minimum comes from the parameters under the key for a term of 3, or
                    ' under the other key for any other term; the maximum is always the annual
                    ' premium.
                    dblMinIDDP1 = IIf(intPaymentTerm = 3, objBuyBackRate.getValueForSArray("PRLG_MinPremium3", 0), objBuyBackRate.getValueForSArray("PRLG_MinPremium5", 0))
                    dblMinIDDP2 = dblAnnualPremium
                Else
                    dblMinIDDP1 = IIf(intPaymentTerm = 3, objBuyBackRate.getValueForSArray("PRLP_MinPremium3", 0), objBuyBackRate.getValueForSArray("PRLP_MinPremium5", 0))
                    dblMinIDDP2 = dblAnnualPremium
                End If
                ' In policy years 2 and 3 the minimum is raised to at least 75 percent of the
                ' annual premium. For example, a parameter of 10000 and a premium of 20000 give a
                ' minimum of 15000 and a maximum of 20000.
                If GetRequiredPolicyYearNoCombo(intCounter1).Text = "2" Or GetRequiredPolicyYearNoCombo(intCounter1).Text = "3" Then
                    dblMinIDDP1 = Math.Max(dblMinIDDP1, dblAnnualPremium * 0.75)
                End If
                ' Zero is exempt from the range so that empty rows can reach the blank-row
                ' handling further down.
                If (Math.Abs(dblAmount) < dblMinIDDP1 _
                Or Math.Abs(dblAmount) > dblMinIDDP2) _
                And dblAmount <> 0 Then
                    MessageBox.Show("Decrease Amount has to be greater than " & dblMinIDDP1 & " and less than " & dblMinIDDP2, "Validation", MessageBoxButtons.OK)
                    GetRequiredAmount(intCounter1).Focus()
                    Exit Sub
                End If

                ' Mod on the Double is stored into an Integer. Remainders below 50 round down to
                ' the hundred and 50 or more round up, each only if the user accepts. For example,
                ' 1234 leaves 34 and becomes 1200; 1275 leaves 75 and becomes 1300.
                intRemainder = dblAmount Mod 100
                If System.Math.Abs(intRemainder) > 0 And System.Math.Abs(intRemainder) < 50 Then
                    blnOption = MessageBox.Show("Premium has been rounded off to Rs. " & dblAmount - intRemainder & " Click OK to accept or Cancel to modify.", "Validation", MessageBoxButtons.OKCancel) = DialogResult.OK
                    If blnOption Then
                        dblAmount = dblAmount - intRemainder
                        GetRequiredAmount(intCounter1).Text = dblAmount.ToString
                        GetRequiredAmount(intCounter1).Refresh()
                    Else
                        GetRequiredAmount(intCounter1).Focus()
                        Exit Sub
                    End If
                ElseIf intRemainder >= 50 Then
                    blnOption = MessageBox.Show("Premium has been rounded off to Rs. " & dblAmount - intRemainder + 100 & " Click OK to accept or Cancel to modify.", "Validation", MessageBoxButtons.OKCancel) = DialogResult.OK
                    If blnOption Then
                        dblAmount = dblAmount - intRemainder + 100
                        GetRequiredAmount(intCounter1).Text = dblAmount.ToString
                        GetRequiredAmount(intCounter1).Refresh()
                    Else
                        GetRequiredAmount(intCounter1).Focus()
                        Exit Sub
                    End If
                End If


                ' Each later branch is reached only when the earlier ones fail, so a nonzero
                ' amount is checked first for a year and then for a rate.
                If dblAmount <> 0 And GetRequiredPolicyYearNoCombo(intCounter1).SelectedIndex = -1 Then
                    MessageBox.Show("Please Select Year")
                    GetRequiredPolicyYearNoCombo(intCounter1).Focus()
                    Exit Sub
                ElseIf dblAmount <> 0 And GetRequiredRate(intCounter1).SelectedIndex = -1 And strProductName <> "Premier Life Pension" Then
                    MessageBox.Show("Please Select Increase/Decrease")
                    GetRequiredRate(intCounter1).Focus()
                    Exit Sub
                ElseIf GetRequiredPolicyYearNoCombo(intCounter1).SelectedIndex = -1 And dblAmount = 0 And GetRequiredRate(intCounter1).SelectedIndex = -1 And GetRequiredPolicyYearNoCombo(intCounter1).Visible = True And GetRequiredRate(intCounter1).Visible = True Then
                    GetRequiredPolicyYearNoCombo(intCounter1).Visible = False
                    GetRequiredRate(intCounter1).Visible = False
                    GetRequiredAmount(intCounter1).Visible = False
                    btnAdd.Visible = False
                    intLastSelectedIndex = intLastSelectedIndex - 1
                ElseIf GetRequiredPolicyYearNoCombo(intCounter1).SelectedIndex = -1 And GetRequiredPolicyYearNoCombo(intCounter1).Visible = True Then
                    MessageBox.Show("Please Select Year")
                    GetRequiredPolicyYearNoCombo(intCounter1).Focus()
                    Exit Sub
                ElseIf dblAmount = 0 And GetRequiredAmount(intCounter1).Visible = True Then
                    MessageBox.Show("Please Enter Amount")
                    GetRequiredAmount(intCounter1).Focus()
                    Exit Sub
                End If
            Else
                Exit For
            End If
        Next

        Dim intTemp As Integer, intTemp1 As Integer
        Dim intTemp2 As Integer, intTemp3 As Integer

        ' Compares every pair of rows up to the last used one, so two rows showing the same year
        ' text are rejected.
        For intTemp = 2 To intLastSelectedIndex
            For intTemp1 = 2 To intLastSelectedIndex
                If (GetRequiredPolicyYearNoCombo(intTemp).Text = GetRequiredPolicyYearNoCombo(intTemp1).Text) And (intTemp1 <> intTemp) Then
                    MsgBox("Just one Increase/Decrease can be selected for a year")
                    GetRequiredPolicyYearNoCombo(intTemp).Focus()
                    Exit Sub
                End If
            Next
        Next

        ' Each row is compared with every later row; an earlier row with a higher year fails. With
        ' duplicates already rejected, the years must rise strictly from row to row.
        For intTemp2 = 2 To intLastSelectedIndex
            For intTemp3 = intTemp2 To intLastSelectedIndex
                If (Val(GetRequiredPolicyYearNoCombo(intTemp2).Text) > Val(GetRequiredPolicyYearNoCombo(intTemp3).Text)) And intTemp3 <> intTemp2 Then
                    MsgBox("Not proper sequence", MsgBoxStyle.OkOnly, "Validation")
                    GetRequiredPolicyYearNoCombo(intTemp2).Focus()
                    Exit Sub
                End If
            Next
        Next

        ' Rows with a zero amount are skipped, so the collection can hold fewer items than there
        ' are rows.
        mvarcolnIDDP = New Collection
        For intCounter1 = 2 To intLastSelectedIndex
            clsIDDPObj = New clsIDDP
            If Double.Parse(GetRequiredAmount(intCounter1).Text) <> 0 Then
                With clsIDDPObj
                    If (strProductName) = "Premier Life Pension" Then
                        .dAmountIDDP = Double.Parse(GetRequiredAmount(intCounter1).Text)
                    Else
                        ' Both choices store the amount as a negative number; a rate text matching
                        ' neither leaves dAmountIDDP unassigned here.
                        If GetRequiredRate(intCounter1).Text = "Maintain original SA" Then
                            .dAmountIDDP = Double.Parse(GetRequiredAmount(intCounter1).Text) * -1
                        ElseIf GetRequiredRate(intCounter1).Text = "Reduce SA proportionately" Then
                            .dAmountIDDP = Double.Parse(GetRequiredAmount(intCounter1).Text) * -1
                        End If
                    End If
                    .iYearIDDP = CInt(GetRequiredPolicyYearNoCombo(intCounter1).Text)
                    ' For the pension product the rate combos are hidden, so this is usually -1.
                    .iSAIDDP = GetRequiredRate(intCounter1).SelectedIndex
                End With
                ' The key starts from dblAmount as left by the validation loop and goes up by 1
                ' after each add, so keys within one save differ.
                If mvarcolnIDDP.Count = 0 Then
                    mvarcolnIDDP.Add(clsIDDPObj, dblAmount.ToString.Trim())
                    dblAmount += 1
                Else
                    mvarcolnIDDP.Add(clsIDDPObj, dblAmount.ToString.Trim)
                    dblAmount += 1
                End If
            End If

        Next

        blnDataSuccessfullySaved = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs once, when the form is first shown. ShowICBControls skips the rate combos for later
    ''' rows of the same product.
    ''' </summary>
    Private Sub frmIDDP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If strProductName = "Premier Life Pension" Then
            cmbRate2.Visible = False
            cmbRate3.Visible = False
            cmbRate4.Visible = False
            cmbRate5.Visible = False
            cmbRate6.Visible = False
            cmbRate7.Visible = False
            cmbRate8.Visible = False
            cmbRate9.Visible = False
            cmbRate10.Visible = False
            cmbRate11.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' True only when a top-up form is set, its data is not empty, the year is not 0, and the entry
    ''' stored under "TopUpYear" plus the year lies between that year and the payment term,
    ''' inclusive. For example, year 3 with a stored value of 4 and a term of 5 gives True. A stored
    ''' value of 6 gives False.
    ''' </summary>
    Private Function CheckTopUp(ByVal v_Year As Integer) As Boolean
        Dim intCounter As Integer = 0
        Dim blnFound As Boolean
        If IsNothing(objTopUp) Then
            Return False
        End If
        If objTopUp.GetDesiredData.Count <> 0 And v_Year <> 0 Then
            blnFound = False
            ' Uses the top-up form's GetDesiredData; how it treats a key that is not present is
            ' decided there.
            If Not IsNothing(objTopUp.GetDesiredData.Item("TopUpYear" & v_Year)) Then
                If v_Year <= objTopUp.GetDesiredData.Item("TopUpYear" & v_Year) And objTopUp.GetDesiredData.Item("TopUpYear" & v_Year) <= intPaymentTerm Then
                    blnFound = True
                Else : blnFound = False
                End If
            End If
            If blnFound Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Sub txtDP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount2.KeyPress, txtAmount3.KeyPress, txtAmount4.KeyPress, txtAmount5.KeyPress, txtAmount6.KeyPress, txtAmount7.KeyPress, txtAmount8.KeyPress, txtAmount9.KeyPress, txtAmount10.KeyPress, txtAmount11.KeyPress
        Dim intKeyAscii As Integer
        intKeyAscii = Asc(e.KeyChar)
        ' The keystroke is dropped whenever Common.onlynumber returns True for its character code.
        e.Handled = Common.onlynumber(intKeyAscii)

    End Sub

    Private Sub txtDP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount2.TextChanged, txtAmount3.TextChanged, txtAmount4.TextChanged, txtAmount5.TextChanged, txtAmount6.TextChanged, txtAmount7.TextChanged, txtAmount8.TextChanged, txtAmount9.TextChanged, txtAmount10.TextChanged, txtAmount11.TextChanged
        ' Sender is used late-bound. Setting 0 writes the text "0", so an amount box is never left
        ' empty and btnSave_Click can parse it.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

#End Region

End Class
