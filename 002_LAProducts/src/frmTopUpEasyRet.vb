''' <summary>
''' Dialog that collects up to ten top-up rows and returns them to its caller in a hashtable, each
''' row holding a year, an amount and a balanced/secured fund split. The Tag of btnTopUpAdd holds
''' the number of the last visible row and is the cursor every handler shares. Add checks that row,
''' fills the next row's year list and calls ShowTopUpControls to reveal it and advance the Tag.
''' Clear walks the Tag back down to 1, and Save reads rows 1 through the Tag. The caller should set
''' ProductTerm and PensionProduct before rows are added, since Add reads the term and row
''' visibility depends on the pension flag. After the dialog ends, SavedSuccessfully and
''' GetDesiredData carry a saved result, while CloseMe reports a cancel.
''' </summary>
Public Class frmTopUpEasyRet
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Filled only by Save, as a new table each time, so it stays Nothing if the dialog is
    ''' cancelled before any save.
    ''' </summary>
    Private htTopUp As Hashtable
    ''' <summary>
    ''' Policy term in years; Add offers top-up years only up to intTerm - 5, so it must be set
    ''' before rows are added.
    ''' </summary>
    Private intTerm As Integer
    Private dblAnnualPremium As Double
    ''' <summary>
    ''' Set only after all of Save's checks pass; read back through SavedSuccessfully.
    ''' </summary>
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Set by Cancel so the caller can tell a cancel from a save through CloseMe.
    ''' </summary>
    Private blnCloseMe As Boolean
    Private objDecreasePremium As frmIDDP

    Private blnPensionProduct As Boolean
    Private intAge As Integer
    Private sProductCode As String

    Public WriteOnly Property ProductTerm()
        Set(ByVal Value)
            intTerm = CInt(Value)
        End Set
    End Property
    Public WriteOnly Property AnnualPremium() As Double
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property
    Public Property CloseMe() As Boolean
        Get
            Return blnCloseMe
        End Get
        Set(ByVal Value As Boolean)
            blnCloseMe = Value
        End Set
    End Property
    Public ReadOnly Property SavedSuccessfully()
        Get
            Return blnDataSuccessfullySaved
        End Get
    End Property
    Public ReadOnly Property GetDesiredData() As Hashtable
        Get
            Return htTopUp
        End Get
    End Property
    Public Property Age()
        Get
            Return intAge
        End Get
        Set(ByVal Value)
            intAge = CInt(Value)
        End Set
    End Property
    Public Property ProductCode()
        Get
            Return sProductCode
        End Get
        Set(ByVal Value)
            sProductCode = CStr(Value)
        End Set
    End Property
    ''' <summary>
    ''' Only a True value changes the layout: it hides the sum assured labels and row 1's fund
    ''' boxes, while rows 2 to 10 read blnPensionProduct when ShowTopUpControls reveals them.
    ''' Setting False afterwards does not show them again.
    ''' </summary>
    Public WriteOnly Property PensionProduct() As Boolean
        Set(ByVal Value As Boolean)
            blnPensionProduct = Value
            If blnPensionProduct Then
                lblTopUpSumAssuredOption.Visible = False
                lblTopUpSumAssured.Visible = False
                txtBalancedFund1.Visible = False
                txtSecuredFund1.Visible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Maps a row number from 1 to 10 to that row's year combo; any other number matches no branch
    ''' and returns Nothing, so callers must keep the Tag in that range. The three functions below
    ''' map rows the same way for the amount, balanced fund and secured fund boxes.
    ''' </summary>
    Public Function GetRequiredTopUp_YearCombo(ByVal intCounter As Integer) As ComboBox
        If intCounter = 1 Then
            Return cmbTopUpYear1
        ElseIf intCounter = 2 Then
            Return cmbTopUpYear2
        ElseIf intCounter = 3 Then
            Return cmbTopUpYear3
        ElseIf intCounter = 4 Then
            Return cmbTopUpYear4
        ElseIf intCounter = 5 Then
            Return cmbTopUpYear5
        ElseIf intCounter = 6 Then
            Return cmbTopUpYear6
        ElseIf intCounter = 7 Then
            Return cmbTopUpYear7
        ElseIf intCounter = 8 Then
            Return cmbTopUpYear8
        ElseIf intCounter = 9 Then
            Return cmbTopUpYear9
        ElseIf intCounter = 10 Then
            Return cmbTopUpYear10
        End If
    End Function
    Public Function GetRequiredTopUp_AmountTextBox(ByVal intCounter As Integer) As TextBox
        If intCounter = 1 Then
            Return txtTopUpAmount1
        ElseIf intCounter = 2 Then
            Return txtTopUpAmount2
        ElseIf intCounter = 3 Then
            Return txtTopUpAmount3
        ElseIf intCounter = 4 Then
            Return txtTopUpAmount4
        ElseIf intCounter = 5 Then
            Return txtTopUpAmount5
        ElseIf intCounter = 6 Then
            Return txtTopUpAmount6
        ElseIf intCounter = 7 Then
            Return txtTopUpAmount7
        ElseIf intCounter = 8 Then
            Return txtTopUpAmount8
        ElseIf intCounter = 9 Then
            Return txtTopUpAmount9
        ElseIf intCounter = 10 Then
            Return txtTopUpAmount10
        End If
    End Function
    Public Function GetRequiredTopUp_BalancedFundTextBox(ByVal intCounter As Integer) As TextBox
        If intCounter = 1 Then
            Return txtBalancedFund1
        ElseIf intCounter = 2 Then
            Return txtBalancedFund2
        ElseIf intCounter = 3 Then
            Return txtBalancedFund3
        ElseIf intCounter = 4 Then
            Return txtBalancedFund4
        ElseIf intCounter = 5 Then
            Return txtBalancedFund5
        ElseIf intCounter = 6 Then
            Return txtBalancedFund6
        ElseIf intCounter = 7 Then
            Return txtBalancedFund7
        ElseIf intCounter = 8 Then
            Return txtBalancedFund8
        ElseIf intCounter = 9 Then
            Return txtBalancedFund9
        ElseIf intCounter = 10 Then
            Return txtBalancedFund10
        End If
    End Function
    Public Function GetRequiredTopUp_SecuredFundTextBox(ByVal intCounter As Integer) As TextBox
        If intCounter = 1 Then
            Return txtSecuredFund1
        ElseIf intCounter = 2 Then
            Return txtSecuredFund2
        ElseIf intCounter = 3 Then
            Return txtSecuredFund3
        ElseIf intCounter = 4 Then
            Return txtSecuredFund4
        ElseIf intCounter = 5 Then
            Return txtSecuredFund5
        ElseIf intCounter = 6 Then
            Return txtSecuredFund6
        ElseIf intCounter = 7 Then
            Return txtSecuredFund7
        ElseIf intCounter = 8 Then
            Return txtSecuredFund8
        ElseIf intCounter = 9 Then
            Return txtSecuredFund9
        ElseIf intCounter = 10 Then
            Return txtSecuredFund10
        End If
    End Function
    ''' <summary>
    ''' Reveals the row after the one named by the Tag and advances the Tag to it, keeping its fund
    ''' boxes hidden for a pension product. The Add button is then moved 5 pixels to the right of
    ''' the new row's secured fund box, so it sits beside the last row. Each test compares the Tag's
    ''' text with a number, so a Tag of "3" matches 3; with the Tag at 10 no branch matches and
    ''' nothing changes.
    ''' </summary>
    Private Sub ShowTopUpControls()
        If btnTopUpAdd.Tag.ToString = 1 Then
            btnTopUpAdd.Tag = 2
            cmbTopUpYear2.Visible = True
            txtTopUpAmount2.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund2.Visible = False
                txtSecuredFund2.Visible = False
            Else
                txtBalancedFund2.Visible = True
                txtSecuredFund2.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund2.Top
            btnTopUpAdd.Left = txtSecuredFund2.Left + txtSecuredFund2.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 2 Then
            btnTopUpAdd.Tag = 3
            cmbTopUpYear3.Visible = True
            txtTopUpAmount3.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund3.Visible = False
                txtSecuredFund3.Visible = False
            Else
                txtBalancedFund3.Visible = True
                txtSecuredFund3.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund3.Top
            btnTopUpAdd.Left = txtSecuredFund3.Left + txtSecuredFund3.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 3 Then
            btnTopUpAdd.Tag = 4
            cmbTopUpYear4.Visible = True
            txtTopUpAmount4.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund4.Visible = False
                txtSecuredFund4.Visible = False
            Else
                txtBalancedFund4.Visible = True
                txtSecuredFund4.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund4.Top
            btnTopUpAdd.Left = txtSecuredFund4.Left + txtSecuredFund4.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 4 Then
            btnTopUpAdd.Tag = 5
            cmbTopUpYear5.Visible = True
            txtTopUpAmount5.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund5.Visible = False
                txtSecuredFund5.Visible = False
            Else
                txtBalancedFund5.Visible = True
                txtSecuredFund5.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund5.Top
            btnTopUpAdd.Left = txtSecuredFund5.Left + txtSecuredFund5.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 5 Then
            btnTopUpAdd.Tag = 6
            cmbTopUpYear6.Visible = True
            txtTopUpAmount6.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund6.Visible = False
                txtSecuredFund6.Visible = False
            Else
                txtBalancedFund6.Visible = True
                txtSecuredFund6.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund6.Top
            btnTopUpAdd.Left = txtSecuredFund6.Left + txtSecuredFund6.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 6 Then
            btnTopUpAdd.Tag = 7
            cmbTopUpYear7.Visible = True
            txtTopUpAmount7.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund7.Visible = False
                txtSecuredFund7.Visible = False
            Else
                txtBalancedFund7.Visible = True
                txtSecuredFund7.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund7.Top
            btnTopUpAdd.Left = txtSecuredFund7.Left + txtSecuredFund7.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 7 Then
            btnTopUpAdd.Tag = 8
            cmbTopUpYear8.Visible = True
            txtTopUpAmount8.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund8.Visible = False
                txtSecuredFund8.Visible = False
            Else
                txtBalancedFund8.Visible = True
                txtSecuredFund8.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund8.Top
            btnTopUpAdd.Left = txtSecuredFund8.Left + txtSecuredFund8.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 8 Then
            btnTopUpAdd.Tag = 9
            cmbTopUpYear9.Visible = True
            txtTopUpAmount9.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund9.Visible = False
                txtSecuredFund9.Visible = False
            Else
                txtBalancedFund9.Visible = True
                txtSecuredFund9.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund9.Top
            btnTopUpAdd.Left = txtSecuredFund9.Left + txtSecuredFund9.Width + 5
        ElseIf btnTopUpAdd.Tag.ToString = 9 Then
            btnTopUpAdd.Tag = 10
            cmbTopUpYear10.Visible = True
            txtTopUpAmount10.Visible = True
            If blnPensionProduct = True Then
                txtBalancedFund10.Visible = False
                txtSecuredFund10.Visible = False
            Else
                txtBalancedFund10.Visible = True
                txtSecuredFund10.Visible = True
            End If
            btnTopUpAdd.Top = txtSecuredFund10.Top
            btnTopUpAdd.Left = txtSecuredFund10.Left + txtSecuredFund10.Width + 5
        End If
    End Sub
    ''' <summary>
    ''' Checks the last visible row before adding the next one, in the order amount, fund split,
    ''' then year limit; any failure shows a message, focuses the box at fault and leaves the rows
    ''' unchanged.
    ''' </summary>
    Private Sub btnTopUpAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpAdd.Click
        Dim intTopUpCounter As Integer
        Dim dblTopUpAmount As Double
        ' A blank or non-numeric amount fails TryParse and is treated like zero, so both get the
        ' same prompt.
        If Not Double.TryParse(GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text, dblTopUpAmount) OrElse dblTopUpAmount = 0 Then
            MessageBox.Show("Please Enter TopUp Amount not less than Rs.2000.")
            GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If
        ' Any nonzero amount below 2000, such as 1500 or a negative value, is refused here.
        If Double.Parse(GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text) < 2000 Then
            MessageBox.Show("Top-up can not less than Rs.2000.")
            GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If

        ' Together with the next check this requires balanced plus secured to be exactly 100: 60
        ' and 40 pass, 60 and 30 give 90 and stop here, and 70 and 40 give 110 and stop at the
        ' next check. The balanced text must parse as an Integer.
        If Integer.Parse(GetRequiredTopUp_BalancedFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text) + _
            GetRequiredTopUp_SecuredFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text <= 99 Then
            MessageBox.Show("Please choose Top-up Sum Assured Percentage 100%")
            GetRequiredTopUp_BalancedFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If
        If Integer.Parse(GetRequiredTopUp_BalancedFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text) + _
           GetRequiredTopUp_SecuredFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text >= 101 Then
            MessageBox.Show("Please choose Top-up Sum Assured Percentage 100%")
            GetRequiredTopUp_BalancedFundTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If


        ' Once a row's year is the last one offered (term - 5), no further row is added and focus moves to Save.
        If Integer.Parse(btnTopUpAdd.Tag) >= 1 And Integer.Parse(GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Text) = intTerm - 5 Then
            ' With a term of 20, a row whose year is 15 ends adding here.
            btnTopUpAdd.Enabled = False
            btnTopUpSave.Focus()
            Exit Sub
        End If
        ' The form has ten rows, so adding stops once the Tag reaches row 10.
        If Integer.Parse(btnTopUpAdd.Tag) = 10 Then
            btnTopUpAdd.Enabled = False
            btnTopUpSave.Focus()
            Exit Sub
        End If
        ' The next row's list is rebuilt before ShowTopUpControls advances the Tag, so Tag + 1
        ' still names the new row here. Its years run from the current row's year + 1 to term - 5,
        ' which keeps years rising: with year 7 and a term of 20 it holds 8 to 15, and index 0
        ' preselects 8.
        GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).Items.Clear()
        For intTopUpCounter = Integer.Parse(GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Text) + 1 To intTerm - 5
            GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).Items.Add(intTopUpCounter)
        Next
        GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).SelectedIndex = 0
        ShowTopUpControls()
        ' The Tag now names the new row, so focus lands on its year combo.
        GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Focus()
    End Sub
    Private Sub frmTopUpEasyRet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btnTopUpCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpCancel.Click
        blnCloseMe = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Removes every row above row 1, walking down from the Tag: each row's year list is emptied,
    ''' its boxes are set to 0 and hidden, and the Tag and the Add button follow it down. Row 1
    ''' stays visible; its amount and secured fund are reset to 0, but its year and balanced fund
    ''' keep their values. With the Tag already at 1 the loop does not run and only Add is
    ''' re-enabled.
    ''' </summary>
    Private Sub btnTopUpClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpClear.Click
        Dim i As Int16
        i = Integer.Parse(btnTopUpAdd.Tag)
        ' Add may have been disabled at the last year or at row 10, so it is re-enabled first.
        btnTopUpAdd.Enabled = True
        Do While i > 1
            GetRequiredTopUp_YearCombo(i).Items.Clear()
            GetRequiredTopUp_YearCombo(i).Visible = False
            GetRequiredTopUp_AmountTextBox(i).Text = 0
            GetRequiredTopUp_AmountTextBox(i).Visible = False
            GetRequiredTopUp_BalancedFundTextBox(i).Text = 0
            GetRequiredTopUp_BalancedFundTextBox(i).Visible = False
            GetRequiredTopUp_SecuredFundTextBox(i).Text = 0
            GetRequiredTopUp_SecuredFundTextBox(i).Visible = False
            i = i - 1
            ' The Tag is stored as text; the other handlers read it back through Integer.Parse or
            ' ToString.
            btnTopUpAdd.Tag = i.ToString
            GetRequiredTopUp_AmountTextBox(i).Text = 0
            GetRequiredTopUp_SecuredFundTextBox(i).Text = 0
            btnTopUpAdd.Top = GetRequiredTopUp_SecuredFundTextBox(i).Top
            btnTopUpAdd.Left = GetRequiredTopUp_SecuredFundTextBox(i).Left + GetRequiredTopUp_SecuredFundTextBox(i).Width + 5
        Loop
    End Sub
    ''' <summary>
    ''' Checks the rows, then copies rows 1 to the Tag into a new hashtable and ends the dialog with
    ''' OK.
    ''' </summary>
    Private Sub btnTopUpSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpSave.Click
        Dim strKey As String
        Dim i As Integer
        Dim intEditIndex As Integer
        intEditIndex = Integer.Parse(btnTopUpAdd.Tag)

        ' Every shown row is checked, because an earlier row can be edited after Add left it.
        For i = 1 To intEditIndex
            If Double.Parse(GetRequiredTopUp_AmountTextBox(i).Text) < 2000 Then
                MessageBox.Show("Top-up can not less than Rs.2000.")
                GetRequiredTopUp_AmountTextBox(i).Focus()
                Exit Sub
            End If
        Next
        ' Only the last row's fund split is tested here; each earlier row passed the exactly-100
        ' check in Add when the row after it was added.
        If Double.Parse(GetRequiredTopUp_BalancedFundTextBox(intEditIndex).Text) + _
            Double.Parse(GetRequiredTopUp_SecuredFundTextBox(intEditIndex).Text) > 100 Then
            MessageBox.Show("Fund value can not be greater than 100.")
            Exit Sub
        End If
        ' Keys are a field name plus the row's year text, so a row for year 8 gives TopUpYear8,
        ' TopUpAmount8, BalancedFund8 and SecuredFund8, each holding the box's text. Two rows with
        ' the same year share keys, so the later row overwrites the earlier one.
        htTopUp = New Hashtable
        For i = 1 To intEditIndex
            strKey = GetRequiredTopUp_YearCombo(i).Text
            htTopUp.Item("TopUpYear" & strKey) = GetRequiredTopUp_YearCombo(i).Text
            htTopUp.Item("TopUpAmount" & strKey) = GetRequiredTopUp_AmountTextBox(i).Text
            htTopUp.Item("BalancedFund" & strKey) = GetRequiredTopUp_BalancedFundTextBox(i).Text
            htTopUp.Item("SecuredFund" & strKey) = GetRequiredTopUp_SecuredFundTextBox(i).Text


        Next
        blnDataSuccessfullySaved = True
        ' The dialog ends through its DialogResult (the form stays), so the caller can still read
        ' GetDesiredData and SavedSuccessfully.
        Me.DialogResult = DialogResult.OK

    End Sub
    ''' <summary>
    ''' Handles text changes in the fifth row's secured fund box and takes no action.
    ''' </summary>
    Private Sub txtTopUpSumAssured5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSecuredFund5.TextChanged

    End Sub
End Class
