' Collects up to ten yearly top-up rows and returns them to the caller as a Hashtable. Each row
' has a year, an amount and, for non-pension products, a sum-assured percentage and a running
' sum-assured total. btnTopUpAdd.Tag holds the count of rows shown. Add checks the last row, fills
' the next row's year list and calls ShowTopUpControls to reveal that row, while Clear walks the
' count back down. The four GetRequiredTopUp_ functions turn a row number into that row's control,
' so Add, Clear and Save can loop over rows. The caller sets ProductTerm, PensionProduct, Age and
' ProductCode before showing the form, then reads SavedSuccessfully and GetDesiredData.
Option Strict Off
Option Explicit On 
Partial Public Class frmTopUpNew
    ''' <summary>
    ''' Built only by Save, so it stays Nothing until a save gets past validation. Each key is a
    ''' field name followed by the row's year text, for example "TopUpAmount5".
    ''' </summary>
    Private htTopUp As Hashtable
    ''' <summary>
    ''' The last year that can be offered. Add fills year lists up to it and stops adding rows once
    ''' the last row's year reaches it.
    ''' </summary>
    Private intTerm As Integer
    Private dblAnnualPremium As Double
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Set only by Cancel and read back by the caller through CloseMe.
    ''' </summary>
    Private blnCloseMe As Boolean
    Private objDecreasePremium As frmIDDP
    ''' <summary>
    ''' When true, the sum-assured controls stay hidden and Save writes only the year and amount
    ''' keys.
    ''' </summary>
    Private blnPensionProduct As Boolean
    Private intAge As Integer
    Private sProductCode As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The Object value is converted to Integer on assignment, which Option Strict Off permits. It
    ''' must be set before Add is used, because Add reads intTerm to build the next year list.
    ''' </summary>
    Public WriteOnly Property ProductTerm() As Object
        Set(ByVal Value As Object)
            intTerm = Value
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

    ''' <summary>
    ''' False until Save passes validation, and nothing in this form sets it back to false. The
    ''' caller should check it before reading GetDesiredData.
    ''' </summary>
    Public ReadOnly Property SavedSuccessfully
        Get
            Return blnDataSuccessfullySaved
        End Get
    End Property

    Public ReadOnly Property GetDesiredData() As Hashtable
        Get
            Return htTopUp
        End Get

    End Property
    ''' <summary>
    ''' Untyped (Object) property. Add compares it numerically with 7 through late binding.
    ''' </summary>
    Public Property Age()
        Get
            Return intAge
        End Get
        Set(ByVal Value)
            intAge = Value
        End Set
    End Property

    Public Property ProductCode()
        Get
            Return sProductCode
        End Get
        Set(ByVal Value)
            sProductCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Hides row 1's sum-assured controls at once, because row 1 is visible from the start. Rows 2
    ''' to 10 get the same treatment later, when ShowTopUpControls reveals them. This setter only
    ''' hides controls, so setting false after true does not show them again.
    ''' </summary>
    Public WriteOnly Property PensionProduct() As Boolean
        Set(ByVal Value As Boolean)

            blnPensionProduct = Value
            If blnPensionProduct = True Then
                lblTopUpSumAssuredOption.Visible = False
                lblTopUpSumAssured.Visible = False
                cmbTopUpSumAssuredOption1.Visible = False
                txtTopUpSumAssured1.Visible = False
            End If

        End Set
    End Property
    ''' <summary>
    ''' Maps a row number from 1 to 10 to that row's year combo. Any other number falls through and
    ''' the function returns Nothing, so callers must keep the row count within 1 to 10.
    ''' </summary>
    Public Function GetRequiredTopUp_YearCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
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
    ''' <summary>
    ''' Same mapping for the amount boxes. Add and Save read the entered top-up from these, and
    ''' Clear resets them.
    ''' </summary>
    Public Function GetRequiredTopUp_AmountTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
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
    ''' <summary>
    ''' Same mapping for the percentage combos. The U76 rule in Add reads the selected text, which
    ''' must be exactly "125".
    ''' </summary>
    Public Function GetRequiredTopUp_SumAssuredOptionComboBox(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
        If intCounter = 1 Then
            Return cmbTopUpSumAssuredOption1
        ElseIf intCounter = 2 Then
            Return cmbTopUpSumAssuredOption2
        ElseIf intCounter = 3 Then
            Return cmbTopUpSumAssuredOption3
        ElseIf intCounter = 4 Then
            Return cmbTopUpSumAssuredOption4
        ElseIf intCounter = 5 Then
            Return cmbTopUpSumAssuredOption5
        ElseIf intCounter = 6 Then
            Return cmbTopUpSumAssuredOption6
        ElseIf intCounter = 7 Then
            Return cmbTopUpSumAssuredOption7
        ElseIf intCounter = 8 Then
            Return cmbTopUpSumAssuredOption8
        ElseIf intCounter = 9 Then
            Return cmbTopUpSumAssuredOption9
        ElseIf intCounter = 10 Then
            Return cmbTopUpSumAssuredOption10

        End If
    End Function

    ''' <summary>
    ''' Same mapping for the running sum-assured boxes. Clear also reads their position to place the
    ''' Add button.
    ''' </summary>
    Public Function GetRequiredTopUp_SumAssuredAmountTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
        If intCounter = 1 Then
            Return txtTopUpSumAssured1
        ElseIf intCounter = 2 Then
            Return txtTopUpSumAssured2
        ElseIf intCounter = 3 Then
            Return txtTopUpSumAssured3
        ElseIf intCounter = 4 Then
            Return txtTopUpSumAssured4
        ElseIf intCounter = 5 Then
            Return txtTopUpSumAssured5
        ElseIf intCounter = 6 Then
            Return txtTopUpSumAssured6
        ElseIf intCounter = 7 Then
            Return txtTopUpSumAssured7
        ElseIf intCounter = 8 Then
            Return txtTopUpSumAssured8
        ElseIf intCounter = 9 Then
            Return txtTopUpSumAssured9
        ElseIf intCounter = 10 Then
            Return txtTopUpSumAssured10

        End If
    End Function

    ''' <summary>
    ''' Reads the current row count from the Tag, raises it by one and reveals the matching row. For
    ''' example, Tag 3 becomes 4 and row 4 appears, with Add moved 5 pixels to the right of
    ''' txtTopUpSumAssured4. A non-pension row gets option index 0 selected, and that selection
    ''' fires its handler, which computes the row's total. No branch exists for Tag 10, so at 10
    ''' nothing changes; Add exits before calling this at 10.
    ''' </summary>
    Private Sub ShowTopUpControls()
        If CDbl(btnTopUpAdd.Tag.ToString) = 1 Then
            btnTopUpAdd.Tag = 2
            cmbTopUpYear2.Visible = True
            txtTopUpAmount2.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption2.Visible = False
                txtTopUpSumAssured2.Visible = False
            Else
                cmbTopUpSumAssuredOption2.Visible = True
                cmbTopUpSumAssuredOption2.SelectedIndex = 0
                txtTopUpSumAssured2.Visible = True
            End If
            ' The button is placed against the sum-assured box even when that box is hidden for
            ' pension products, so the button's position is the same either way.
            btnTopUpAdd.Top = txtTopUpSumAssured2.Top
            btnTopUpAdd.Left = txtTopUpSumAssured2.Left + txtTopUpSumAssured2.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 2 Then
            btnTopUpAdd.Tag = 3
            cmbTopUpYear3.Visible = True
            txtTopUpAmount3.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption3.Visible = False
                txtTopUpSumAssured3.Visible = False
            Else
                cmbTopUpSumAssuredOption3.Visible = True
                cmbTopUpSumAssuredOption3.SelectedIndex = 0
                txtTopUpSumAssured3.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured3.Top
            btnTopUpAdd.Left = txtTopUpSumAssured3.Left + txtTopUpSumAssured3.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 3 Then
            btnTopUpAdd.Tag = 4
            cmbTopUpYear4.Visible = True
            txtTopUpAmount4.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption4.Visible = False
                txtTopUpSumAssured4.Visible = False
            Else
                cmbTopUpSumAssuredOption4.Visible = True
                cmbTopUpSumAssuredOption4.SelectedIndex = 0
                txtTopUpSumAssured4.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured4.Top
            btnTopUpAdd.Left = txtTopUpSumAssured4.Left + txtTopUpSumAssured4.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 4 Then
            btnTopUpAdd.Tag = 5
            cmbTopUpYear5.Visible = True
            txtTopUpAmount5.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption5.Visible = False
                txtTopUpSumAssured5.Visible = False
            Else
                cmbTopUpSumAssuredOption5.Visible = True
                cmbTopUpSumAssuredOption5.SelectedIndex = 0
                txtTopUpSumAssured5.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured5.Top
            btnTopUpAdd.Left = txtTopUpSumAssured5.Left + txtTopUpSumAssured5.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 5 Then
            btnTopUpAdd.Tag = 6
            cmbTopUpYear6.Visible = True
            txtTopUpAmount6.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption6.Visible = False
                txtTopUpSumAssured6.Visible = False
            Else
                cmbTopUpSumAssuredOption6.Visible = True
                cmbTopUpSumAssuredOption6.SelectedIndex = 0
                txtTopUpSumAssured6.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured6.Top
            btnTopUpAdd.Left = txtTopUpSumAssured6.Left + txtTopUpSumAssured6.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 6 Then
            btnTopUpAdd.Tag = 7
            cmbTopUpYear7.Visible = True
            txtTopUpAmount7.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption7.Visible = False
                txtTopUpSumAssured7.Visible = False
            Else
                cmbTopUpSumAssuredOption7.Visible = True
                cmbTopUpSumAssuredOption7.SelectedIndex = 0
                txtTopUpSumAssured7.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured7.Top
            btnTopUpAdd.Left = txtTopUpSumAssured7.Left + txtTopUpSumAssured7.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 7 Then
            btnTopUpAdd.Tag = 8
            cmbTopUpYear8.Visible = True
            txtTopUpAmount8.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption8.Visible = False
                txtTopUpSumAssured8.Visible = False
            Else
                cmbTopUpSumAssuredOption8.Visible = True
                cmbTopUpSumAssuredOption8.SelectedIndex = 0
                txtTopUpSumAssured8.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured8.Top
            btnTopUpAdd.Left = txtTopUpSumAssured8.Left + txtTopUpSumAssured8.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 8 Then
            btnTopUpAdd.Tag = 9
            cmbTopUpYear9.Visible = True
            txtTopUpAmount9.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption9.Visible = False
                txtTopUpSumAssured9.Visible = False
            Else
                cmbTopUpSumAssuredOption9.Visible = True
                cmbTopUpSumAssuredOption9.SelectedIndex = 0
                txtTopUpSumAssured9.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured9.Top
            btnTopUpAdd.Left = txtTopUpSumAssured9.Left + txtTopUpSumAssured9.Width + 5
        ElseIf CDbl(btnTopUpAdd.Tag.ToString) = 9 Then
            btnTopUpAdd.Tag = 10
            cmbTopUpYear10.Visible = True
            txtTopUpAmount10.Visible = True
            If blnPensionProduct = True Then
                cmbTopUpSumAssuredOption10.Visible = False
                txtTopUpSumAssured10.Visible = False
            Else
                cmbTopUpSumAssuredOption10.Visible = True
                cmbTopUpSumAssuredOption10.SelectedIndex = 0
                txtTopUpSumAssured10.Visible = True
            End If
            btnTopUpAdd.Top = txtTopUpSumAssured10.Top
            btnTopUpAdd.Left = txtTopUpSumAssured10.Left + txtTopUpSumAssured10.Width + 5

        End If

    End Sub

    ''' <summary>
    ''' Checks only the last shown row (Tag): the amount must be filled in, nonzero and at least
    ''' 2000, and product "U76" with Age below 7 requires option "125". If the row's year equals the
    ''' term, or the form already has ten rows, Add disables itself and moves focus to Save.
    ''' Otherwise it refills the next row's year list with the years after the current one, up to
    ''' the term, and reveals that row.
    ''' </summary>
    Private Sub btnTopUpAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpAdd.Click

        ' OrElse tests the empty string first, so the numeric comparison with 0 never sees "".
        ' Under Option Strict Off, text such as "0" or "0.00" is converted and counts as zero.
        If GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text = "" OrElse GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text = 0 Then
            MessageBox.Show("Please Enter TopUp Amount not less than Rs.2000.")
            GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If
        If Double.Parse(GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Text) < 2000 Then
            MessageBox.Show("Top-up can not less than Rs.2000.")
            GetRequiredTopUp_AmountTextBox(Integer.Parse(btnTopUpAdd.Tag)).Focus()
            Exit Sub
        End If
        ' With And, all three tests are evaluated every time, including the late-bound Age < 7.
        If sProductCode = "U76" And Age < 7 And GetRequiredTopUp_SumAssuredOptionComboBox(Integer.Parse(btnTopUpAdd.Tag)).Text <> "125" Then
            MessageBox.Show("Please choose Top-up Sum Assured Percentage 125")
            Exit Sub
        End If
        ' When the last row already sits on the final year, no later year is left for another row.
        ' Clear is the only code here that enables the button again.
        If Integer.Parse(btnTopUpAdd.Tag) >= 1 And Integer.Parse(GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Text) = intTerm Then
            btnTopUpAdd.Enabled = False
            btnTopUpSave.Focus()
            Exit Sub
        End If
        If Integer.Parse(btnTopUpAdd.Tag) = 10 Then
            btnTopUpAdd.Enabled = False
            btnTopUpSave.Focus()
            Exit Sub
        Else
            ' Emptying the next row's list first means repeated Adds, for example after a Clear,
            ' never stack duplicate years.
            GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).Items.Clear()
        End If
        Dim intIndex, intLastYear As Integer
        ' Example: with term 15 and the current row on year 5, the next row is offered years 6 to
        ' 15, and year 6 is selected.
        intLastYear = Integer.Parse(GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Text) + 1
        For intIndex = intLastYear To intTerm
            GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).Items.Add(intIndex)
        Next
        ' This runs before ShowTopUpControls, which still reads the old Tag. So Tag + 1 here and
        ' the row revealed there are the same row.
        GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag) + 1).SelectedIndex = 0
        ShowTopUpControls()
        ' ShowTopUpControls has already raised the Tag, so this line focuses the year combo of the
        ' row just revealed.
        GetRequiredTopUp_YearCombo(Integer.Parse(btnTopUpAdd.Tag)).Focus()
    End Sub

    ''' <summary>
    ''' Row 1 defaults to the second percentage option when more than one exists, otherwise to the
    ''' first. Later rows always start at index 0 in ShowTopUpControls.
    ''' </summary>
    Private Sub frmTopUpNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If cmbTopUpSumAssuredOption1.Items.Count > 1 Then
            cmbTopUpSumAssuredOption1.SelectedIndex = 1
        Else
            cmbTopUpSumAssuredOption1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Row 1's total is its own cover only: amount times percentage divided by 100. For example,
    ''' 2000 at 125 gives 2500. The row 2 handler listens to txtTopUpSumAssured1.TextChanged, so
    ''' every change here ripples down the rows.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption1.SelectedIndexChanged, txtTopUpAmount1.TextChanged
        If txtTopUpAmount1.Text <> "" And cmbTopUpSumAssuredOption1.Text <> "" Then
            ' This runs on every keystroke in the amount box, because TextChanged is one of the
            ' events it handles.
            txtTopUpSumAssured1.Text = (Double.Parse(txtTopUpAmount1.Text) * (Double.Parse(cmbTopUpSumAssuredOption1.Text) / 100)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Each later row adds its own cover to the total shown on the row above. For example, 5000 at
    ''' option 500 is 25000, and with 2500 above it the row shows 27500. This handler runs when
    ''' this row's amount or option, or the total on the row above, changes.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption2.SelectedIndexChanged, txtTopUpAmount2.TextChanged, txtTopUpSumAssured1.TextChanged
        If txtTopUpAmount2.Text <> "" And cmbTopUpSumAssuredOption2.Text <> "" Then
            txtTopUpSumAssured2.Text = (Double.Parse(txtTopUpAmount2.Text) * (Double.Parse(cmbTopUpSumAssuredOption2.Text) / 100) + Double.Parse(txtTopUpSumAssured1.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Same running-total rule as row 2, built on row 2's total. A change in an upper row passes
    ''' from handler to handler as long as each row below has both an amount and a percentage. A row
    ''' with an empty amount or percentage leaves its total unchanged, so the change stops there.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption3.SelectedIndexChanged, txtTopUpAmount3.TextChanged, txtTopUpSumAssured2.TextChanged
        If txtTopUpAmount3.Text <> "" And cmbTopUpSumAssuredOption3.Text <> "" Then
            txtTopUpSumAssured3.Text = (Double.Parse(txtTopUpAmount3.Text) * (Double.Parse(cmbTopUpSumAssuredOption3.Text) / 100) + Double.Parse(txtTopUpSumAssured2.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 4 adds its cover to row 3's total. For example, a row 3 total of 7500 plus 4000 at 125
    ''' (5000) gives 12500.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption4.SelectedIndexChanged, txtTopUpAmount4.TextChanged, txtTopUpSumAssured3.TextChanged
        If txtTopUpAmount4.Text <> "" And cmbTopUpSumAssuredOption4.Text <> "" Then
            txtTopUpSumAssured4.Text = (Double.Parse(txtTopUpAmount4.Text) * (Double.Parse(cmbTopUpSumAssuredOption4.Text) / 100) + Double.Parse(txtTopUpSumAssured3.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 5's total is recomputed whenever row 4's total text changes, including when Clear sets
    ''' it to 0.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption5.SelectedIndexChanged, txtTopUpAmount5.TextChanged, txtTopUpSumAssured4.TextChanged
        If txtTopUpAmount5.Text <> "" And cmbTopUpSumAssuredOption5.Text <> "" Then
            txtTopUpSumAssured5.Text = (Double.Parse(txtTopUpAmount5.Text) * (Double.Parse(cmbTopUpSumAssuredOption5.Text) / 100) + Double.Parse(txtTopUpSumAssured4.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 6 follows the same rule, built on row 5's total.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption6.SelectedIndexChanged, txtTopUpAmount6.TextChanged, txtTopUpSumAssured5.TextChanged
        If txtTopUpAmount6.Text <> "" And cmbTopUpSumAssuredOption6.Text <> "" Then
            txtTopUpSumAssured6.Text = (Double.Parse(txtTopUpAmount6.Text) * (Double.Parse(cmbTopUpSumAssuredOption6.Text) / 100) + Double.Parse(txtTopUpSumAssured5.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 7 follows the same rule, built on row 6's total.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption7.SelectedIndexChanged, txtTopUpAmount7.TextChanged, txtTopUpSumAssured6.TextChanged
        If txtTopUpAmount7.Text <> "" And cmbTopUpSumAssuredOption7.Text <> "" Then
            txtTopUpSumAssured7.Text = (Double.Parse(txtTopUpAmount7.Text) * (Double.Parse(cmbTopUpSumAssuredOption7.Text) / 100) + Double.Parse(txtTopUpSumAssured6.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 8 follows the same rule, built on row 7's total.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption8.SelectedIndexChanged, txtTopUpAmount8.TextChanged, txtTopUpSumAssured7.TextChanged
        If txtTopUpAmount8.Text <> "" And cmbTopUpSumAssuredOption8.Text <> "" Then
            txtTopUpSumAssured8.Text = (Double.Parse(txtTopUpAmount8.Text) * (Double.Parse(cmbTopUpSumAssuredOption8.Text) / 100) + Double.Parse(txtTopUpSumAssured7.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 9 follows the same rule, built on row 8's total.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption9.SelectedIndexChanged, txtTopUpAmount9.TextChanged, txtTopUpSumAssured8.TextChanged
        If txtTopUpAmount9.Text <> "" And cmbTopUpSumAssuredOption9.Text <> "" Then
            txtTopUpSumAssured9.Text = (Double.Parse(txtTopUpAmount9.Text) * (Double.Parse(cmbTopUpSumAssuredOption9.Text) / 100) + Double.Parse(txtTopUpSumAssured8.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Row 10 ends the chain: no handler listens to txtTopUpSumAssured10, so its total changes
    ''' nothing else.
    ''' </summary>
    Private Sub cmbTopUpSumAssuredOption10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTopUpSumAssuredOption10.SelectedIndexChanged, txtTopUpAmount10.TextChanged, txtTopUpSumAssured9.TextChanged
        If txtTopUpAmount10.Text <> "" And cmbTopUpSumAssuredOption10.Text <> "" Then
            txtTopUpSumAssured10.Text = (Double.Parse(txtTopUpAmount10.Text) * (Double.Parse(cmbTopUpSumAssuredOption10.Text) / 100) + Double.Parse(txtTopUpSumAssured9.Text)).ToString
        End If
    End Sub

    ''' <summary>
    ''' Sets the close flag before closing. htTopUp is not built and SavedSuccessfully keeps its
    ''' earlier value.
    ''' </summary>
    Private Sub btnTopUpCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpCancel.Click
        blnCloseMe = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks back from the last shown row to row 2. Each step hides the row, resets its amount and
    ''' total to "0" and its percentage to index 0, lowers the Tag, moves Add beside the row now
    ''' last and empties the hidden row's year list. Example: Tag 3 hides row 3, then row 2, and
    ''' ends with Tag "1". With Tag 1 the loop does not run and the only effect is enabling Add.
    ''' </summary>
    Private Sub btnTopUpClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpClear.Click
        ' Int16 is wide enough here, since the count stays between 1 and 10.
        Dim intTopUpCounter As Int16
        intTopUpCounter = Integer.Parse(btnTopUpAdd.Tag)

        While intTopUpCounter > 1
            GetRequiredTopUp_YearCombo(intTopUpCounter).Visible = False

            ' Assigning 0 to Text stores "0" under Option Strict Off. The change fires the
            ' TextChanged handlers, so the totals below are recomputed.
            GetRequiredTopUp_AmountTextBox(intTopUpCounter).Text = 0
            GetRequiredTopUp_AmountTextBox(intTopUpCounter).Visible = False

            GetRequiredTopUp_SumAssuredOptionComboBox(intTopUpCounter).SelectedIndex = 0
            GetRequiredTopUp_SumAssuredOptionComboBox(intTopUpCounter).Visible = False

            GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Text = 0
            GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Visible = False

            intTopUpCounter = intTopUpCounter - 1
            btnTopUpAdd.Tag = intTopUpCounter.ToString

            ' Each step also resets the row that is now last, so row 1's amount and total end as
            ' "0". Save then rejects that amount until a new one of at least 2000 is entered.
            GetRequiredTopUp_AmountTextBox(intTopUpCounter).Text = 0
            GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Text = 0
            btnTopUpAdd.Top = GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Top
            btnTopUpAdd.Left = GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Left + GetRequiredTopUp_SumAssuredAmountTextBox(intTopUpCounter).Width + 5
            ' Empties the year list of the row just hidden, so the next Add refills it from the
            ' year of the row now last.
            GetRequiredTopUp_YearCombo(intTopUpCounter + 1).Items.Clear()

        End While
        ' Runs whether or not the loop did anything, undoing a disable caused by reaching the term
        ' or row 10.
        btnTopUpAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' Works in two passes: first every shown row must hold an amount of at least 2000, and only
    ''' then is the result table built. A failed check focuses the offending box and leaves htTopUp
    ''' and SavedSuccessfully unchanged.
    ''' </summary>
    Private Sub btnTopUpSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUpSave.Click
        Dim intCounter, intTopUpCount As Integer
        intTopUpCount = Integer.Parse(btnTopUpAdd.Tag)
        Dim strYear As String
        Dim dblAmount As Double
        ' Every shown row is checked here, because an earlier row can be edited after Add moved
        ' past it.
        For intCounter = 1 To intTopUpCount
            ' TryParse fails on empty or non-numeric text, so those cases get the same message as
            ' amounts below 2000.
            If Not Double.TryParse(GetRequiredTopUp_AmountTextBox(intCounter).Text, dblAmount) OrElse dblAmount < 2000 Then
                MessageBox.Show("Top-up can not less than Rs.2000.")
                GetRequiredTopUp_AmountTextBox(intCounter).Focus()
                Exit Sub
            End If
        Next
        ' A new table on each save means keys from rows removed by Clear do not carry over into
        ' the result.
        htTopUp = New Hashtable
        For intCounter = 1 To intTopUpCount
            ' The year text is the key suffix, for example rows on years 3 and 7 give "TopUpYear3"
            ' and "TopUpYear7". Add offers each new row only years after the previous row's, so
            ' suffixes differ between rows; if two rows did share a year, the later row would
            ' overwrite the earlier row's keys.
            strYear = GetRequiredTopUp_YearCombo(intCounter).Text
            htTopUp("TopUpYear" & strYear) = GetRequiredTopUp_YearCombo(intCounter).Text
            htTopUp("TopUpAmount" & strYear) = GetRequiredTopUp_AmountTextBox(intCounter).Text

            ' For pension products the percentage and total keys are left out entirely, not stored
            ' as empty values.
            If Not blnPensionProduct Then
                htTopUp("TopUpSumAssuredOption" & strYear) = GetRequiredTopUp_SumAssuredOptionComboBox(intCounter).Text
                htTopUp("TopUpSumAssured" & strYear) = GetRequiredTopUp_SumAssuredAmountTextBox(intCounter).Text
            End If
        Next

        ' The flag is set before DialogResult, so it already reads true when the caller's
        ' ShowDialog returns OK.
        blnDataSuccessfullySaved = True
        ' The dialog ends through its DialogResult (the form stays, so the caller can still read
        ' GetDesiredData and SavedSuccessfully); a Hide leaves the caller's forms disabled under Mono.
        Me.DialogResult = DialogResult.OK

    End Sub


End Class
