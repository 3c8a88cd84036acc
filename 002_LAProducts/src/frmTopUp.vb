' Collects a schedule of policy top-ups as up to ten rows, each holding a year picked from a combo
' box and an amount for each of four fund columns, and returns it as a Collection of clsTopUp
' objects. ProductTerm, AnnualPremium, Portfolio and optionally DecreasePremium should be set
' before Add or Save is clicked, because their checks and the visible columns depend on them.
' btnPLPAdd.Tag holds the number of the newest visible row. Add checks that row, fills the next
' row's year list and reveals that row through ShowPLPControls. Save checks the rows and rebuilds
' the collection. The owner then reads GetDesiredCollection, SavedSuccessfully and CloseMe.
#Region "Options "
Option Explicit On 
#End Region

#Region "Imports"
Imports System.Math
Imports System.Windows.Forms.Form
Imports System.Windows.Forms.Control
#End Region

Public Class frmTopUp
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region


#Region " Class Level Variables "
    ''' <summary>
    ''' Replaced with a new Collection on every Save that passes the checks, so it holds only the
    ''' latest saved schedule, keyed "0", "1", "2" and so on in the order the entries were added.
    ''' </summary>
    Private mvarcolnTopUp As New Collection
    Private strWhatToShow As String
    ''' <summary>
    ''' Last year that can be chosen for a top-up. It bounds the years offered to the next row and
    ''' the years CheckPremiumDecrease will consider.
    ''' </summary>
    Private intTerm As Integer
    ''' <summary>
    ''' Premium the policy had before any decrease; CheckPremiumDecrease compares the decreased
    ''' premium against it.
    ''' </summary>
    Private dblAnnualPremium As Double
    ''' <summary>
    ''' Becomes True only in btnPLPSave_Click after every check passes; nothing in this class sets
    ''' it back to False.
    ''' </summary>
    Private blnDataSuccessfullySaved As Boolean
    ''' <summary>
    ''' Read by the owner to decide whether to discard this form instance; only the Clear button
    ''' sets it here.
    ''' </summary>
    Private blnCloseMe As Boolean
    ''' <summary>
    ''' Form whose collection lists premium decreases. When it is Nothing, the decrease check is
    ''' skipped and top-ups are never refused for that reason.
    ''' </summary>
    Private objDecreasePremium As frmIDDP
    ''' <summary>
    ''' Kept so ShowPLPControls can tell, for rows 2 to 10, whether to reveal the three extra fund
    ''' columns.
    ''' </summary>
    Private strPortfolio As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' Lets the owner hand in the decrease form. Its collection entries are read late-bound through
    ''' iYearIDDP and dAmountIDDP in CheckPremiumDecrease.
    ''' </summary>
    Public Property DecreasePremium() As frmIDDP
        Get
            Return objDecreasePremium
        End Get
        Set(ByVal Value As frmIDDP)
            objDecreasePremium = Value
        End Set
    End Property

    'Property to pass the portfolio type to the form
    Public WriteOnly Property Portfolio() As String
        Set(ByVal Value As String)
            strPortfolio = Value
            ' Exact string match. Only row 1's controls are toggled here; later rows get their
            ' extra columns from ShowPLPControls, which checks the same value, so the two places
            ' must stay in step.
            If Value = "Lifecycle Based" Then
                lblPLPGrowth.Text = "Amount"
                lblPLPBalance.Visible = False
                lblPLPProtecter.Visible = False
                lblPLPPreserver.Visible = False
                txtPLPBalance1.Visible = False
                txtPLPProtecter1.Visible = False
                txtPLPPreserver1.Visible = False
            Else
                lblPLPGrowth.Text = "Flexi Growth / Maximiser"
                lblPLPBalance.Visible = True
                lblPLPProtecter.Visible = True
                lblPLPPreserver.Visible = True
                txtPLPBalance1.Visible = True
                txtPLPProtecter1.Visible = True
                txtPLPPreserver1.Visible = True
            End If


        End Set
    End Property

    ''' <summary>
    ''' Returns the field itself, so a later Save replaces what a fresh call returns, while an
    ''' earlier reference still points to the old collection.
    ''' </summary>
    ReadOnly Property GetDesiredCollection() As Collection
        Get
            Return mvarcolnTopUp
        End Get
    End Property

    WriteOnly Property ProductTerm() As Object
        Set(ByVal Value As Object)
            ' CInt accepts a number or a numeric string, e.g. "10" gives 10, and raises an error
            ' for text that cannot convert.
            intTerm = CInt(Value)
        End Set
    End Property

    WriteOnly Property AnnualPremium() As Double
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' Boxes the Boolean as Object, so callers get True or False but have to convert it themselves
    ''' under strict typing.
    ''' </summary>
    ReadOnly Property SavedSuccessfully() As Object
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

#End Region

    ''' <summary>
    ''' Maps a row number 1 to 10 to that row's year combo box. Any other number leaves the result
    ''' Nothing, so callers must stay inside that range.
    ''' </summary>
    Public Function GetRequiredPLP_WithDrawalCombo(ByVal intCounter As Integer) As ComboBox

        If intCounter = 1 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear1
        ElseIf intCounter = 2 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear2
        ElseIf intCounter = 3 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear3
        ElseIf intCounter = 4 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear4
        ElseIf intCounter = 5 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear5
        ElseIf intCounter = 6 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear6
        ElseIf intCounter = 7 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear7
        ElseIf intCounter = 8 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear8
        ElseIf intCounter = 9 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear9
        ElseIf intCounter = 10 Then
            GetRequiredPLP_WithDrawalCombo = cmbPLPWithDrawalYear10
        End If

    End Function

    ''' <summary>
    ''' Same 1-to-10 mapping for the first fund column, which is labelled Amount for the Lifecycle
    ''' Based portfolio. Out-of-range numbers yield Nothing.
    ''' </summary>
    Public Function GetRequiredPLP_GrowthTextBox(ByVal intCounter As Integer) As TextBox

        If intCounter = 1 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth1
        ElseIf intCounter = 2 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth2
        ElseIf intCounter = 3 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth3
        ElseIf intCounter = 4 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth4
        ElseIf intCounter = 5 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth5
        ElseIf intCounter = 6 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth6
        ElseIf intCounter = 7 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth7
        ElseIf intCounter = 8 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth8
        ElseIf intCounter = 9 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth9
        ElseIf intCounter = 10 Then
            GetRequiredPLP_GrowthTextBox = txtPLPGrowth10
        End If

    End Function

    ''' <summary>
    ''' Same 1-to-10 mapping for the second fund column; out-of-range numbers yield Nothing.
    ''' </summary>
    Public Function GetRequiredPLP_BalanceTextBox(ByVal intCounter As Integer) As TextBox

        If intCounter = 1 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance1
        ElseIf intCounter = 2 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance2
        ElseIf intCounter = 3 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance3
        ElseIf intCounter = 4 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance4
        ElseIf intCounter = 5 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance5
        ElseIf intCounter = 6 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance6
        ElseIf intCounter = 7 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance7
        ElseIf intCounter = 8 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance8
        ElseIf intCounter = 9 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance9
        ElseIf intCounter = 10 Then
            GetRequiredPLP_BalanceTextBox = txtPLPBalance10
        End If

    End Function

    ''' <summary>
    ''' Same 1-to-10 mapping for the third fund column; out-of-range numbers yield Nothing.
    ''' </summary>
    Public Function GetRequiredPLP_ProtecterTextBox(ByVal intCounter As Integer) As TextBox

        If intCounter = 1 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter1
        ElseIf intCounter = 2 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter2
        ElseIf intCounter = 3 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter3
        ElseIf intCounter = 4 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter4
        ElseIf intCounter = 5 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter5
        ElseIf intCounter = 6 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter6
        ElseIf intCounter = 7 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter7
        ElseIf intCounter = 8 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter8
        ElseIf intCounter = 9 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter9
        ElseIf intCounter = 10 Then
            GetRequiredPLP_ProtecterTextBox = txtPLPProtecter10
        End If

    End Function

    ''' <summary>
    ''' Same 1-to-10 mapping for the fourth fund column. Its box's position also anchors the Add
    ''' button in ShowPLPControls.
    ''' </summary>
    Public Function GetRequiredPLP_PreserverTextBox(ByVal intCounter As Integer) As TextBox

        If intCounter = 1 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver1
        ElseIf intCounter = 2 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver2
        ElseIf intCounter = 3 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver3
        ElseIf intCounter = 4 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver4
        ElseIf intCounter = 5 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver5
        ElseIf intCounter = 6 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver6
        ElseIf intCounter = 7 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver7
        ElseIf intCounter = 8 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver8
        ElseIf intCounter = 9 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver9
        ElseIf intCounter = 10 Then
            GetRequiredPLP_PreserverTextBox = txtPLPPreserver10
        End If

    End Function

    ''' <summary>
    ''' Moves the form from n visible rows to n+1. It raises Tag from n to n+1, reveals row n+1's
    ''' combo and first amount box, reveals the other three boxes unless the portfolio is Lifecycle
    ''' Based, and puts the Add button beside the new row. With Tag 9 or above nothing changes.
    ''' </summary>
    Private Sub ShowPLPControls()
        ' Tag's string form is compared to a number, so VB converts it: a Tag of "1" or 1 both
        ' match.
        If btnPLPAdd.Tag.ToString() = 1 Then
            btnPLPAdd.Tag = 2
            cmbPLPWithDrawalYear2.Visible = True
            txtPLPGrowth2.Visible = True

            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance2.Visible = True
                txtPLPProtecter2.Visible = True
                txtPLPPreserver2.Visible = True
            End If
            ' The button is lined up with the new row's last box and placed 5 pixels to its right,
            ' so it always sits after the newest row. For example, a box at Left 300 with Width 60
            ' puts the button at Left 365.
            btnPLPAdd.Top = txtPLPPreserver2.Top
            btnPLPAdd.Left = txtPLPPreserver2.Left + txtPLPPreserver2.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 2 Then

            btnPLPAdd.Tag = 3
            cmbPLPWithDrawalYear3.Visible = True
            txtPLPGrowth3.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance3.Visible = True
                txtPLPProtecter3.Visible = True
                txtPLPPreserver3.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver3.Top
            btnPLPAdd.Left = txtPLPPreserver3.Left + txtPLPPreserver3.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 3 Then

            btnPLPAdd.Tag = 4
            cmbPLPWithDrawalYear4.Visible = True
            txtPLPGrowth4.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance4.Visible = True
                txtPLPProtecter4.Visible = True
                txtPLPPreserver4.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver4.Top
            btnPLPAdd.Left = txtPLPPreserver4.Left + txtPLPPreserver4.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 4 Then

            btnPLPAdd.Tag = 5
            cmbPLPWithDrawalYear5.Visible = True
            txtPLPGrowth5.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance5.Visible = True
                txtPLPProtecter5.Visible = True
                txtPLPPreserver5.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver5.Top
            btnPLPAdd.Left = txtPLPPreserver5.Left + txtPLPPreserver5.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 5 Then

            btnPLPAdd.Tag = 6
            cmbPLPWithDrawalYear6.Visible = True
            txtPLPGrowth6.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance6.Visible = True
                txtPLPProtecter6.Visible = True
                txtPLPPreserver6.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver6.Top
            btnPLPAdd.Left = txtPLPPreserver6.Left + txtPLPPreserver6.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 6 Then

            btnPLPAdd.Tag = 7
            cmbPLPWithDrawalYear7.Visible = True
            txtPLPGrowth7.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance7.Visible = True
                txtPLPProtecter7.Visible = True
                txtPLPPreserver7.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver7.Top
            btnPLPAdd.Left = txtPLPPreserver7.Left + txtPLPPreserver7.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 7 Then

            btnPLPAdd.Tag = 8
            cmbPLPWithDrawalYear8.Visible = True
            txtPLPGrowth8.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance8.Visible = True
                txtPLPProtecter8.Visible = True
                txtPLPPreserver8.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver8.Top
            btnPLPAdd.Left = txtPLPPreserver8.Left + txtPLPPreserver8.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 8 Then

            btnPLPAdd.Tag = 9
            cmbPLPWithDrawalYear9.Visible = True
            txtPLPGrowth9.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance9.Visible = True
                txtPLPProtecter9.Visible = True
                txtPLPPreserver9.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver9.Top
            btnPLPAdd.Left = txtPLPPreserver9.Left + txtPLPPreserver9.Width + 5

        ElseIf btnPLPAdd.Tag.ToString() = 9 Then

            btnPLPAdd.Tag = 10
            cmbPLPWithDrawalYear10.Visible = True
            txtPLPGrowth10.Visible = True
            If Not strPortfolio = "Lifecycle Based" Then
                txtPLPBalance10.Visible = True
                txtPLPProtecter10.Visible = True
                txtPLPPreserver10.Visible = True
            End If
            btnPLPAdd.Top = txtPLPPreserver10.Top
            btnPLPAdd.Left = txtPLPPreserver10.Left + txtPLPPreserver10.Width + 5

        End If

    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the instance and its typed rows are kept for the next Show and
    ''' SavedSuccessfully keeps its earlier value.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLPCancel.Click
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Closes the form rather than hiding it; the flag set below lets the owner tell this apart
    ''' from Cancel.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLPClear.Click
        Me.Close()

        'set the boolean to true when the form is being cleared
        'so that the form is removed from the collection
        blnCloseMe = True

    End Sub

#Region " Event Procedures "

    ''' <summary>
    ''' Checks the newest row (row number = Tag), then either stops further rows or prepares and
    ''' reveals the next one. A failed check shows a message, focuses the offending control and
    ''' leaves Tag unchanged.
    ''' </summary>
    Private Sub btnPLPAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLPAdd.Click

        ' This is caught only when all four boxes are empty. A box the user clears is reset to 0
        ' by txtPLP_TextChanged, so this mostly catches boxes whose text was never set.
        If GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_BalanceTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_ProtecterTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_PreserverTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" Then

            MessageBox.Show("Please Enter a sum of 100%")
            GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Focus()
            Exit Sub

        End If

        ' ------------------------------------------------------------------------------------------
        ' Check For Topup Amount input has to be more than allowed limit
        ' ------------------------------------------------------------------------------------------

        If Double.Parse(GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Text) + Double.Parse(GetRequiredPLP_BalanceTextBox(Integer.Parse(btnPLPAdd.Tag)).Text) + Double.Parse(GetRequiredPLP_ProtecterTextBox(Integer.Parse(btnPLPAdd.Tag)).Text) + Double.Parse(GetRequiredPLP_PreserverTextBox(Integer.Parse(btnPLPAdd.Tag)).Text) < 2000 Then

            MessageBox.Show("Top-up can not less than Rs.2000.")
            GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Focus()
            Exit Sub

        End If

        ' Need to check for excaping the Top UP if the premium has been reduced in the Same year'08/12/2005
        If CheckPremiumDecrease(Integer.Parse(GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Text)) Then

            MessageBox.Show("Top up not allowed if premiums have been reduced.", "", MessageBoxButtons.OK)
            GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Focus()
            Exit Sub

        End If

        ' A row whose year equals the term leaves no later year to offer, so Add is disabled. The
        ' Tag >= 1 part holds for every row number used here.
        If Integer.Parse(btnPLPAdd.Tag) >= 1 And Integer.Parse(GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Text) = intTerm Then

            btnPLPAdd.Enabled = False

        ElseIf Integer.Parse(btnPLPAdd.Tag) = 10 Then

            btnPLPAdd.Enabled = False

        Else

            'Now we have ten Combo boxes and in these we will request for Take out in year 1 to N
            'We will save N and only ask round number till Term-1
            'If N= Term then we will not show a round number so that it is no longer chosen
            GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag) + 1).Items.Clear()

            'Module checks when the user clicks the previous column and says another takeout
            'This for loop ensures that the next avialable values can be added in the next combo box

            Dim intVal1 As Integer  'Added 25/05/2005

            ' Year chosen on the current row. The next row may only offer later years, so top-up
            ' years rise strictly from row to row.
            intVal1 = Integer.Parse(GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Text)

            ' For example, with a term of 10 and year 4 on this row, the next combo gets 5 to 10.
            ' The year-equals-term branch above guarantees the range is not empty, so selecting
            ' index 0 below is valid.
            For intVal2 As Integer = (intVal1 + 1) To (intTerm)
                'Populating the next combo box with balance numbers
                GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag) + 1).Items.Add(intVal2)
            Next


            'Setting the first value in the combo of next row as selected item
            GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag) + 1).SelectedIndex = 0

            ' This must follow the combo setup, because it advances Tag. After it, the Tag-based
            ' lookup on the next line refers to the newly shown row.
            ShowPLPControls()

            ' Tag was advanced by ShowPLPControls, so this focuses the new row's year combo.
            GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Focus()

        End If

    End Sub


    ''' <summary>
    ''' The 2000 minimum is checked on every row, because an earlier row can be edited after Add
    ''' left it; the other checks look at the newest row. They are kept in step with btnPLPAdd_Click.
    ''' </summary>
    Private Sub btnPLPSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLPSave.Click

        ' Running key for the collection. It starts at 0 on each Save, and Convert.ToString gives
        ' keys "0", "1", "2" and so on, which stay unique because it rises after every Add.
        Dim intLookUp As Double
        Dim intCounter, intAddingCounter As Integer
        Dim objTopUp As clsTopUp

        ' Number of rows to save, taken from Tag, which equals the number of visible rows.
        intAddingCounter = Integer.Parse(btnPLPAdd.Tag)

        ' Same all-empty test as in btnPLPAdd_Click, applied only to the newest row.
        If GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_BalanceTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_ProtecterTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" And GetRequiredPLP_PreserverTextBox(Integer.Parse(btnPLPAdd.Tag)).Text = "" Then

            MessageBox.Show("Please Enter a sum of 100%")
            GetRequiredPLP_GrowthTextBox(Integer.Parse(btnPLPAdd.Tag)).Focus()
            Exit Sub

        End If

        ' ------------------------------------------------------------------------------------------
        ' Check For Topup Amount input has to be more than allowed limit
        ' ------------------------------------------------------------------------------------------

        For intCounter = 1 To intAddingCounter
            ' Each row from 1 to the newest is summed again. A failing row stops the Save before
            ' the collection is touched, so the previous saved schedule stays intact.
            If Double.Parse(GetRequiredPLP_GrowthTextBox(intCounter).Text) + Double.Parse(GetRequiredPLP_BalanceTextBox(intCounter).Text) + Double.Parse(GetRequiredPLP_ProtecterTextBox(intCounter).Text) + Double.Parse(GetRequiredPLP_PreserverTextBox(intCounter).Text) < 2000 Then

                MessageBox.Show("Top-up can not less than Rs.2000.")
                GetRequiredPLP_GrowthTextBox(intCounter).Focus()
                Exit Sub

            End If
        Next

        ' Need to check for excaping the Top UP if the premium has been reduced in the Same year'08/12/2005
        If CheckPremiumDecrease(Integer.Parse(GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Text)) Then

            MessageBox.Show("Top up not allowed if premiums have been reduced.", "", MessageBoxButtons.OK)
            GetRequiredPLP_WithDrawalCombo(Integer.Parse(btnPLPAdd.Tag)).Focus()
            Exit Sub

        End If

        ' ------------------------------------------------------------------------------------------
        ' Save data from  DataSets to Comparision Collection and Dataset
        ' ------------------------------------------------------------------------------------------
        mvarcolnTopUp = New Collection

        ' One clsTopUp is created per non-zero amount, so a row can add zero to four entries. For
        ' example, a row with year 3, 3000, 0, 1000, 0 adds Maximiser 3000 year 3 under "0" and
        ' Protector 1000 year 3 under "1".
        For intCounter = 1 To intAddingCounter
            objTopUp = New clsTopUp

            ' ---------------------------------------------------
            ' save growth amount 
            ' ---------------------------------------------------
            If Integer.Parse(GetRequiredPLP_GrowthTextBox(intCounter).Text) <> 0 Then

                With objTopUp
                    .iAmount = Integer.Parse(GetRequiredPLP_GrowthTextBox(intCounter).Text)
                    .iyear = Integer.Parse(GetRequiredPLP_WithDrawalCombo(intCounter).Text)
                    ' The first column is stored with type "Maximiser" whatever its label says,
                    ' including when it is labelled Amount.
                    .sType = "Maximiser"
                End With

                ' Either branch stores the entry under the current key and advances it; the key
                ' sequence runs on across columns and rows.
                If mvarcolnTopUp.Count = 0 Then

                    mvarcolnTopUp.Add(objTopUp, Convert.ToString(intLookUp),,)
                    intLookUp = intLookUp + 1
                Else
                    mvarcolnTopUp.Add(objTopUp, Convert.ToString(intLookUp),,)
                    intLookUp = intLookUp + 1
                End If

            End If

            ' ------------------------------------------------------
            ' save balancer amount 
            ' ------------------------------------------------------
            objTopUp = New clsTopUp

            If Integer.Parse(GetRequiredPLP_BalanceTextBox(intCounter).Text) <> 0 Then

                With objTopUp
                    .iAmount = Integer.Parse(GetRequiredPLP_BalanceTextBox(intCounter).Text)
                    .iyear = Integer.Parse(GetRequiredPLP_WithDrawalCombo(intCounter).Text)
                    .sType = "Balancer"

                End With

                mvarcolnTopUp.Add(objTopUp, Convert.ToString(intLookUp),,)
                intLookUp = intLookUp + 1

            End If

            ' ------------------------------------------
            ' save Protector amount 
            ' ------------------------------------------
            objTopUp = New clsTopUp

            If Integer.Parse(GetRequiredPLP_ProtecterTextBox(intCounter).Text) <> 0 Then

                With objTopUp
                    .iAmount = Integer.Parse(GetRequiredPLP_ProtecterTextBox(intCounter).Text)
                    .iyear = Integer.Parse(GetRequiredPLP_WithDrawalCombo(intCounter).Text)
                    .sType = "Protector"

                End With

                mvarcolnTopUp.Add(objTopUp, Convert.ToString(intLookUp),,)
                intLookUp = intLookUp + 1

            End If

            ' ------------------------------------------
            ' save preserver amount 
            ' ------------------------------------------
            objTopUp = New clsTopUp

            If Integer.Parse(GetRequiredPLP_PreserverTextBox(intCounter).Text) <> 0 Then

                With objTopUp
                    .iAmount = Integer.Parse(GetRequiredPLP_PreserverTextBox(intCounter).Text)
                    .iyear = Integer.Parse(GetRequiredPLP_WithDrawalCombo(intCounter).Text)
                    .sType = "Preserver"

                End With

                mvarcolnTopUp.Add(objTopUp, Convert.ToString(intLookUp),,)
                intLookUp = intLookUp + 1

            End If

        Next intCounter

        ' The flag is set and the form hidden only after the whole collection is rebuilt, so an
        ' owner that sees True gets a complete schedule.
        blnDataSuccessfullySaved = True
        Me.Hide()

    End Sub

#End Region


#Region "Keypress"

    ''' <summary>
    ''' Shared by all forty amount boxes. onlynumber's result is converted to Handled, so 0 lets the
    ''' key through and any other value discards it.
    ''' </summary>
    Private Sub txtPLG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPLPGrowth1.KeyPress, txtPLPGrowth2.KeyPress, txtPLPGrowth3.KeyPress, txtPLPGrowth4.KeyPress, txtPLPGrowth5.KeyPress, txtPLPGrowth6.KeyPress, txtPLPGrowth7.KeyPress, txtPLPGrowth8.KeyPress, txtPLPGrowth9.KeyPress, txtPLPGrowth10.KeyPress, txtPLPBalance1.KeyPress, txtPLPBalance2.KeyPress, txtPLPBalance3.KeyPress, txtPLPBalance4.KeyPress, txtPLPBalance5.KeyPress, txtPLPBalance6.KeyPress, txtPLPBalance7.KeyPress, txtPLPBalance8.KeyPress, txtPLPBalance9.KeyPress, txtPLPBalance10.KeyPress, txtPLPProtecter1.KeyPress, txtPLPProtecter2.KeyPress, txtPLPProtecter3.KeyPress, txtPLPProtecter4.KeyPress, txtPLPProtecter5.KeyPress, txtPLPProtecter6.KeyPress, txtPLPProtecter7.KeyPress, txtPLPProtecter8.KeyPress, txtPLPProtecter9.KeyPress, txtPLPProtecter10.KeyPress, txtPLPPreserver1.KeyPress, txtPLPPreserver2.KeyPress, txtPLPPreserver3.KeyPress, txtPLPPreserver4.KeyPress, txtPLPPreserver5.KeyPress, txtPLPPreserver6.KeyPress, txtPLPPreserver7.KeyPress, txtPLPPreserver8.KeyPress, txtPLPPreserver9.KeyPress, txtPLPPreserver10.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' onlynumber will return 0 if charcode pased is one of Number/Backspace/Delete
        e.Handled = onlynumber(KeyAscii)
    End Sub

#End Region

    ''' <summary>
    ''' Turns an emptied amount box into "0", so the Double.Parse and Integer.Parse calls in Add and
    ''' Save get a number. The late-bound sender.Text relies on Option Strict being off.
    ''' </summary>
    Private Sub txtPLP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPLPPreserver1.TextChanged, txtPLPBalance7.TextChanged, txtPLPBalance6.TextChanged, txtPLPBalance5.TextChanged, txtPLPBalance4.TextChanged, txtPLPBalance3.TextChanged, txtPLPBalance2.TextChanged, txtPLPBalance1.TextChanged, txtPLPBalance8.TextChanged, txtPLPBalance9.TextChanged, txtPLPBalance10.TextChanged, txtPLPGrowth1.TextChanged, txtPLPGrowth2.TextChanged, txtPLPGrowth3.TextChanged, txtPLPGrowth4.TextChanged, txtPLPGrowth5.TextChanged, txtPLPGrowth6.TextChanged, txtPLPGrowth7.TextChanged, txtPLPGrowth8.TextChanged, txtPLPGrowth9.TextChanged, txtPLPGrowth10.TextChanged, txtPLPPreserver10.TextChanged, txtPLPPreserver9.TextChanged, txtPLPPreserver8.TextChanged, txtPLPPreserver7.TextChanged, txtPLPPreserver6.TextChanged, txtPLPPreserver5.TextChanged, txtPLPPreserver4.TextChanged, txtPLPPreserver3.TextChanged, txtPLPPreserver2.TextChanged, txtPLPProtecter10.TextChanged, txtPLPProtecter9.TextChanged, txtPLPProtecter8.TextChanged, txtPLPProtecter7.TextChanged, txtPLPProtecter6.TextChanged, txtPLPProtecter5.TextChanged, txtPLPProtecter4.TextChanged, txtPLPProtecter3.TextChanged, txtPLPProtecter2.TextChanged, txtPLPProtecter1.TextChanged
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

#Region "PLP:  added on 01/12/2005"

    'This function checks if the policy has been affected by the changes made in IDDP form on the same date 08/12/2005
    Private Function CheckPremiumDecrease(ByVal vYear As Integer) As Boolean

        ' Returns True when a premium decrease recorded on or before vYear brings the premium
        ' below AnnualPremium. It returns False when there is no decrease form, its collection is
        ' empty, vYear is 0, vYear is beyond the term, or no decrease falls in years 1 to vYear.
        Dim i, j As Integer
        Dim dblNewPrice, dblPrePrice As Double
        Dim iYearIDDP As Integer = 0
        Dim blnIsDecrease As Boolean

        If IsNothing(objDecreasePremium) Then Return False

        If objDecreasePremium.GetDesiredCollection.Count <> 0 And vYear <> 0 Then

            'In case if the user had selected the last year, do nothing
            If vYear > intTerm Then Return False

            dblPrePrice = dblAnnualPremium
            dblNewPrice = 0
            blnIsDecrease = False

            ' Every decrease entry is compared with every year from 1 to vYear. When several
            ' entries match, the one met last in collection order sets the new price, not the one
            ' with the highest year.
            For i = 1 To objDecreasePremium.GetDesiredCollection.Count

                For j = 1 To vYear

                    If j = objDecreasePremium.GetDesiredCollection.Item(i).iYearIDDP Then
                        ' Math.Abs makes a negative decrease amount comparable with the premium,
                        ' so -18000 and 18000 are treated the same.
                        dblNewPrice = Math.Abs(objDecreasePremium.GetDesiredCollection.Item(i).dAmountIDDP)
                        blnIsDecrease = True
                        iYearIDDP = j
                    End If

                Next

            Next

            If blnIsDecrease Then
                ' For example, a premium of 24000, a decrease entry for year 3 of -18000 and a
                ' top-up year of 5 give 24000 > 18000, so the top-up is refused. A top-up year of
                ' 2 finds no entry and is allowed.
                If dblPrePrice > dblNewPrice Then
                    Return True
                Else
                    Return False
                End If

            Else

                'Return not available since false is returned if no new premium has been given in that year
                Return False

            End If

        Else

            'If this is the first IDDP entry done for the policy
            Return False

        End If

    End Function


#End Region
    
End Class
