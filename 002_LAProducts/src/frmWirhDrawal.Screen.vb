' Drives a form that shows one of two groups of withdrawal-entry rows and lets the user reveal
' further rows one at a time. The WhatToShow value picks the group. The caller sets WhatToShow and
' ProductTerm before the form loads, because Load reads the first and the ICB add handler reads
' the second. Afterwards the caller can read back the collection, the saved flag and the close
' flag. In each group the add button's Tag holds the number of the last visible row; the Show
' routines advance it by one and unhide that row, and the GetRequired functions turn a row number
' into the matching control. The ICB lookups cover rows 6 to 30, each with a year and a percentage
' combo, and the PLG lookups cover rows 4 to 13, each with a year combo and four text boxes.
Option Strict Off
Option Explicit On
Imports LAProducts
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Partial Public Class frmWirhDrawal
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Hands the caller mvarcolnWD as it stands at the moment the property is read.
	''' </summary>
	Public ReadOnly Property GetDesiredCollection() As Collection
		Get
			GetDesiredCollection = mvarcolnWD
		End Get
	End Property
	
	''' <summary>
	''' Must be set before the form loads, since Load compares strWhatToShow with "ICB" and "PLG"
	''' and shows only the matching group; any other value leaves both groups hidden.
	''' </summary>
	Public WriteOnly Property WhatToShow() As Object
		Set(ByVal Value As Object)
			strWhatToShow = Value 'When set asssigns the incoming value to the local sting variable
		End Set
	End Property
	
	''' <summary>
	''' Sets intTerm, the last year offered in the next ICB row's year combo and the year at which
	''' adding rows stops; with Option Strict Off the Object is converted to Integer on assignment,
	''' so a non-numeric value throws here.
	''' </summary>
	Public WriteOnly Property ProductTerm() As Object
		Set(ByVal Value As Object)
			intTerm = Value
		End Set
	End Property
	
	''' <summary>
	''' Exposes blnDataSuccessfullySaved typed as Object, so a caller testing it relies on
	''' late-bound conversion to Boolean.
	''' </summary>
	Public ReadOnly Property SavedSuccessfully() As Object
		Get
			SavedSuccessfully = blnDataSuccessfullySaved
		End Get
	End Property
	
	''' <summary>
	''' Read/write flag backed by blnCloseMe; unlike the other properties it is typed as Boolean.
	''' </summary>
	Public Property CloseMe() As Boolean
		Get
			CloseMe = blnCloseMe
		End Get
		Set(ByVal Value As Boolean)
			blnCloseMe = Value
		End Set
	End Property
	''' <summary>
	''' Checks the current last ICB row and then either stops adding or prepares and shows the next
	''' row. btnICBAdd.Tag is that row's number, so the getter calls with Integer.Parse(Tag) target
	''' the current row and those with Tag + 1 target the next one. The order matters. The next
	''' combo is filled before ShowICBControls bumps the Tag, and the final Focus call reads the
	''' bumped Tag, so focus lands on the row just revealed.
	''' </summary>
	Private Sub btnICBAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnICBAdd.Click
        Dim intCount As Integer
        ' An empty year stops here with a prompt; the later branches parse this text, so they only
        ' run once it is filled in.
        If GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag)).Text = "" Then
            MessageBox.Show("Please select the Withdrawl Year")
            ' Focus goes back to the incomplete combo so the user can correct it directly.
            GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag)).Focus()
        ElseIf GetRequiredPercentageCombo(Integer.Parse(btnICBAdd.Tag)).Text = "" OrElse Integer.Parse(GetRequiredPercentageCombo(Integer.Parse(btnICBAdd.Tag)).Text) = 0 Then
            ' The percentage must be chosen and not zero; OrElse keeps Integer.Parse from running
            ' on empty text, but text that is not a whole number would still throw.
            MessageBox.Show("Please select the Withdrawl Percentage")
            GetRequiredPercentageCombo(Integer.Parse(btnICBAdd.Tag)).Focus()
        ElseIf Integer.Parse(btnICBAdd.Tag) >= 30 OrElse (Integer.Parse(btnICBAdd.Tag) >= 6 And Integer.Parse(GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag)).Text) = intTerm) Then
            ' Reached when row 30, the last one the getters know, is already showing, or when the
            ' chosen year equals intTerm so no later year is left to offer. For example, Tag 8
            ' with year 10 and a term of 10 disables the button instead of adding row 9. Once
            ' disabled, nothing in this code enables it again.
            btnICBAdd.Enabled = False
        Else
            ' Any years already in the next combo are dropped so that it holds only the range
            ' computed below.
            GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag) + 1).Items.Clear()
            'populate the comboboxes
            For intCount = Integer.Parse(GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag)).Text) + 1 To intTerm
                ' Offers only years after the current row's year, up to the term, so rows stay in
                ' rising year order; e.g. year 3 with intTerm 10 fills the next combo with 4
                ' through 10.
                GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag) + 1).Items.Add(intCount)
            Next

            ' Advances the Tag by one and unhides the next row; from here on Integer.Parse(Tag)
            ' names the new row.
            ShowICBControls()

            'Put the focus on added control
            GetRequiredWithDrawalCombo(Integer.Parse(btnICBAdd.Tag)).Focus()
        End If
	End Sub
    ''' <summary>
    ''' Makes the ICB row after the one in btnICBAdd.Tag visible, moves the Tag to it, and places
    ''' the add button beside that row's percentage combo. Tag is compared as text against numbers,
    ''' which Option Strict Off allows by converting. A Tag of 30, or anything outside 6 to 29,
    ''' matches no branch and changes nothing. Each branch repeats the same four steps for one row.
    ''' </summary>
    Private Sub ShowICBControls()
        'This will make hidden control visible one by ons
        If btnICBAdd.Tag.ToString = 6 Then
            ' Tag is stored back as an Integer; the click handler reads it with Integer.Parse and
            ' this routine with ToString, and both accept that form.
            btnICBAdd.Tag = 7
            cmbICBWithDrawalYear7.Visible = True
            cmbICBPercentage7.Visible = True
            ' Matching Top with the percentage combo keeps the button on the row just revealed;
            ' Left adds the combo's width plus a 5-pixel gap, e.g. a combo at Left 200 and Width
            ' 60 puts the button at 265.
            btnICBAdd.Top = cmbICBPercentage7.Top
            btnICBAdd.Left = cmbICBPercentage7.Left + cmbICBPercentage7.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 7 Then
            btnICBAdd.Tag = 8
            cmbICBWithDrawalYear8.Visible = True
            cmbICBPercentage8.Visible = True
            btnICBAdd.Top = cmbICBPercentage8.Top
            btnICBAdd.Left = cmbICBPercentage8.Left + cmbICBPercentage8.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 8 Then
            btnICBAdd.Tag = 9
            cmbICBWithDrawalYear9.Visible = True
            cmbICBPercentage9.Visible = True
            btnICBAdd.Top = cmbICBPercentage9.Top
            btnICBAdd.Left = cmbICBPercentage9.Left + cmbICBPercentage9.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 9 Then
            btnICBAdd.Tag = 10
            cmbICBWithDrawalYear10.Visible = True
            cmbICBPercentage10.Visible = True
            btnICBAdd.Top = cmbICBPercentage10.Top
            btnICBAdd.Left = cmbICBPercentage10.Left + cmbICBPercentage10.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 10 Then
            btnICBAdd.Tag = 11
            cmbICBWithDrawalYear11.Visible = True
            cmbICBPercentage11.Visible = True
            btnICBAdd.Top = cmbICBPercentage11.Top
            btnICBAdd.Left = cmbICBPercentage11.Left + cmbICBPercentage11.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 11 Then
            btnICBAdd.Tag = 12
            cmbICBWithDrawalYear12.Visible = True
            cmbICBPercentage12.Visible = True
            btnICBAdd.Top = cmbICBPercentage12.Top
            btnICBAdd.Left = cmbICBPercentage12.Left + cmbICBPercentage12.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 12 Then
            btnICBAdd.Tag = 13
            cmbICBWithDrawalYear13.Visible = True
            cmbICBPercentage13.Visible = True
            btnICBAdd.Top = cmbICBPercentage13.Top
            btnICBAdd.Left = cmbICBPercentage13.Left + cmbICBPercentage13.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 13 Then
            btnICBAdd.Tag = 14
            cmbICBWithDrawalYear14.Visible = True
            cmbICBPercentage14.Visible = True
            btnICBAdd.Top = cmbICBPercentage14.Top
            btnICBAdd.Left = cmbICBPercentage14.Left + cmbICBPercentage14.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 14 Then
            btnICBAdd.Tag = 15
            cmbICBWithDrawalYear15.Visible = True
            cmbICBPercentage15.Visible = True
            btnICBAdd.Top = cmbICBPercentage15.Top
            btnICBAdd.Left = cmbICBPercentage15.Left + cmbICBPercentage15.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 15 Then
            btnICBAdd.Tag = 16
            cmbICBWithDrawalYear16.Visible = True
            cmbICBPercentage16.Visible = True
            btnICBAdd.Top = cmbICBPercentage16.Top
            btnICBAdd.Left = cmbICBPercentage16.Left + cmbICBPercentage16.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 16 Then
            btnICBAdd.Tag = 17
            cmbICBWithDrawalYear17.Visible = True
            cmbICBPercentage17.Visible = True
            btnICBAdd.Top = cmbICBPercentage17.Top
            btnICBAdd.Left = cmbICBPercentage17.Left + cmbICBPercentage17.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 17 Then
            btnICBAdd.Tag = 18
            cmbICBWithDrawalYear18.Visible = True
            cmbICBPercentage18.Visible = True
            btnICBAdd.Top = cmbICBPercentage18.Top
            btnICBAdd.Left = cmbICBPercentage18.Left + cmbICBPercentage18.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 18 Then
            btnICBAdd.Tag = 19
            cmbICBWithDrawalYear19.Visible = True
            cmbICBPercentage19.Visible = True
            btnICBAdd.Top = cmbICBPercentage19.Top
            btnICBAdd.Left = cmbICBPercentage19.Left + cmbICBPercentage19.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 19 Then
            btnICBAdd.Tag = 20
            cmbICBWithDrawalYear20.Visible = True
            cmbICBPercentage20.Visible = True
            btnICBAdd.Top = cmbICBPercentage20.Top
            btnICBAdd.Left = cmbICBPercentage20.Left + cmbICBPercentage20.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 20 Then
            btnICBAdd.Tag = 21
            cmbICBWithDrawalYear21.Visible = True
            cmbICBPercentage21.Visible = True
            btnICBAdd.Top = cmbICBPercentage21.Top
            btnICBAdd.Left = cmbICBPercentage21.Left + cmbICBPercentage21.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 21 Then
            btnICBAdd.Tag = 22
            cmbICBWithDrawalYear22.Visible = True
            cmbICBPercentage22.Visible = True
            btnICBAdd.Top = cmbICBPercentage22.Top
            btnICBAdd.Left = cmbICBPercentage22.Left + cmbICBPercentage22.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 22 Then
            btnICBAdd.Tag = 23
            cmbICBWithDrawalYear23.Visible = True
            cmbICBPercentage23.Visible = True
            btnICBAdd.Top = cmbICBPercentage23.Top
            btnICBAdd.Left = cmbICBPercentage23.Left + cmbICBPercentage23.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 23 Then
            btnICBAdd.Tag = 24
            cmbICBWithDrawalYear24.Visible = True
            cmbICBPercentage24.Visible = True
            btnICBAdd.Top = cmbICBPercentage24.Top
            btnICBAdd.Left = cmbICBPercentage24.Left + cmbICBPercentage24.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 24 Then
            btnICBAdd.Tag = 25
            cmbICBWithDrawalYear25.Visible = True
            cmbICBPercentage25.Visible = True
            btnICBAdd.Top = cmbICBPercentage25.Top
            btnICBAdd.Left = cmbICBPercentage25.Left + cmbICBPercentage25.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 25 Then
            btnICBAdd.Tag = 26
            cmbICBWithDrawalYear26.Visible = True
            cmbICBPercentage26.Visible = True
            btnICBAdd.Top = cmbICBPercentage26.Top
            btnICBAdd.Left = cmbICBPercentage26.Left + cmbICBPercentage26.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 26 Then
            btnICBAdd.Tag = 27
            cmbICBWithDrawalYear27.Visible = True
            cmbICBPercentage27.Visible = True
            btnICBAdd.Top = cmbICBPercentage27.Top
            btnICBAdd.Left = cmbICBPercentage27.Left + cmbICBPercentage27.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 27 Then
            btnICBAdd.Tag = 28
            cmbICBWithDrawalYear28.Visible = True
            cmbICBPercentage28.Visible = True
            btnICBAdd.Top = cmbICBPercentage28.Top
            btnICBAdd.Left = cmbICBPercentage28.Left + cmbICBPercentage28.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 28 Then
            btnICBAdd.Tag = 29
            cmbICBWithDrawalYear29.Visible = True
            cmbICBPercentage29.Visible = True
            btnICBAdd.Top = cmbICBPercentage29.Top
            btnICBAdd.Left = cmbICBPercentage29.Left + cmbICBPercentage29.Width + 5
        ElseIf btnICBAdd.Tag.ToString = 29 Then
            ' Row 30 is the last. After this the Tag is 30, and the next click that passes both
            ' checks disables the button instead of calling here again.
            btnICBAdd.Tag = 30
            cmbICBWithDrawalYear30.Visible = True
            cmbICBPercentage30.Visible = True
            btnICBAdd.Top = cmbICBPercentage30.Top
            btnICBAdd.Left = cmbICBPercentage30.Left + cmbICBPercentage30.Width + 5
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the PLG group. It moves from the row in btnPLGAdd.Tag to the next one and
    ''' unhides its year combo and four text boxes. The add button is placed 5 pixels right of that
    ''' row's Preserver box. Rows 5 through 13 can be revealed; a Tag of 13, or any value outside 4
    ''' to 12, leaves everything as it is.
    ''' </summary>
    Private Sub ShowPLGControls()
        'This will make hidden control visible one by ons

        If btnPLGAdd.Tag.ToString = 4 Then
            ' As in the ICB routine, the Tag moves to the row being revealed before its controls
            ' are shown.
            btnPLGAdd.Tag = 5
            cmbPLGWithDrawalYear5.Visible = True
            txtPLGGrowth5.Visible = True
            txtPLGBalance5.Visible = True
            txtPLGProtecter5.Visible = True
            txtPLGPreserver5.Visible = True

            ' The button is lined up against the new row's Preserver box, the way ICB rows use the
            ' percentage combo.
            btnPLGAdd.Top = txtPLGPreserver5.Top
            btnPLGAdd.Left = txtPLGPreserver5.Left + txtPLGPreserver5.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 5 Then
            btnPLGAdd.Tag = 6
            cmbPLGWithDrawalYear6.Visible = True
            txtPLGGrowth6.Visible = True
            txtPLGBalance6.Visible = True
            txtPLGProtecter6.Visible = True
            txtPLGPreserver6.Visible = True

            btnPLGAdd.Top = txtPLGPreserver6.Top
            btnPLGAdd.Left = txtPLGPreserver6.Left + txtPLGPreserver6.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 6 Then
            btnPLGAdd.Tag = 7
            cmbPLGWithDrawalYear7.Visible = True
            txtPLGGrowth7.Visible = True
            txtPLGBalance7.Visible = True
            txtPLGProtecter7.Visible = True
            txtPLGPreserver7.Visible = True

            btnPLGAdd.Top = txtPLGPreserver7.Top
            btnPLGAdd.Left = txtPLGPreserver7.Left + txtPLGPreserver7.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 7 Then
            btnPLGAdd.Tag = 8
            cmbPLGWithDrawalYear8.Visible = True
            txtPLGGrowth8.Visible = True
            txtPLGBalance8.Visible = True
            txtPLGProtecter8.Visible = True
            txtPLGPreserver8.Visible = True

            btnPLGAdd.Top = txtPLGPreserver8.Top
            btnPLGAdd.Left = txtPLGPreserver8.Left + txtPLGPreserver8.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 8 Then
            btnPLGAdd.Tag = 9
            cmbPLGWithDrawalYear9.Visible = True
            txtPLGGrowth9.Visible = True
            txtPLGBalance9.Visible = True
            txtPLGProtecter9.Visible = True
            txtPLGPreserver9.Visible = True

            btnPLGAdd.Top = txtPLGPreserver9.Top
            btnPLGAdd.Left = txtPLGPreserver9.Left + txtPLGPreserver9.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 9 Then
            btnPLGAdd.Tag = 10
            cmbPLGWithDrawalYear10.Visible = True
            txtPLGGrowth10.Visible = True
            txtPLGBalance10.Visible = True
            txtPLGProtecter10.Visible = True
            txtPLGPreserver10.Visible = True

            btnPLGAdd.Top = txtPLGPreserver10.Top
            btnPLGAdd.Left = txtPLGPreserver10.Left + txtPLGPreserver10.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 10 Then
            btnPLGAdd.Tag = 11
            cmbPLGWithDrawalYear11.Visible = True
            txtPLGGrowth11.Visible = True
            txtPLGBalance11.Visible = True
            txtPLGProtecter11.Visible = True
            txtPLGPreserver11.Visible = True

            btnPLGAdd.Top = txtPLGPreserver11.Top
            btnPLGAdd.Left = txtPLGPreserver11.Left + txtPLGPreserver11.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 11 Then
            btnPLGAdd.Tag = 12
            cmbPLGWithDrawalYear12.Visible = True
            txtPLGGrowth12.Visible = True
            txtPLGBalance12.Visible = True
            txtPLGProtecter12.Visible = True
            txtPLGPreserver12.Visible = True

            btnPLGAdd.Top = txtPLGPreserver12.Top
            btnPLGAdd.Left = txtPLGPreserver12.Left + txtPLGPreserver12.Width + 5
        ElseIf btnPLGAdd.Tag.ToString = 12 Then
            btnPLGAdd.Tag = 13
            cmbPLGWithDrawalYear13.Visible = True
            txtPLGGrowth13.Visible = True
            txtPLGBalance13.Visible = True
            txtPLGProtecter13.Visible = True
            txtPLGPreserver13.Visible = True

            btnPLGAdd.Top = txtPLGPreserver13.Top
            ' Row 13 is the highest row the PLG lookups map, so revealing stops after this branch.
            btnPLGAdd.Left = txtPLGPreserver13.Left + txtPLGPreserver13.Width + 5
        End If
    End Sub
	''' <summary>
	''' Chooses which group the user sees, based on strWhatToShow as set through WhatToShow.
	''' </summary>
	Private Sub frmWirhDrawal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Both groups are hidden first so that exactly one, or none for an unrecognised value, is
		' visible when the form appears.
		Me.GPPLGWithDrawal.Visible = False
		Me.GPICBWithDrawal.Visible = False
		If strWhatToShow = "ICB" Then
			Me.GPICBWithDrawal.Visible = True
		ElseIf strWhatToShow = "PLG" Then 
			Me.GPPLGWithDrawal.Visible = True
		End If
	End Sub
	''' <summary>
	''' Maps an ICB row number to its year combo. A number outside 6 to 30 matches no branch, so the
	''' function returns Nothing and any member access on the result throws. The click handler
	''' passes Tag and Tag + 1, and Tag + 1 stays in range because adding stops before the Tag
	''' passes 29.
	''' </summary>
	Public Function GetRequiredWithDrawalCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
		If intCounter = 6 Then
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear6
		ElseIf intCounter = 7 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear7
		ElseIf intCounter = 8 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear8
		ElseIf intCounter = 9 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear9
		ElseIf intCounter = 10 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear10
		ElseIf intCounter = 11 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear11
		ElseIf intCounter = 12 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear12
		ElseIf intCounter = 13 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear13
		ElseIf intCounter = 14 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear14
		ElseIf intCounter = 15 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear15
		ElseIf intCounter = 16 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear16
		ElseIf intCounter = 17 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear17
		ElseIf intCounter = 18 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear18
		ElseIf intCounter = 19 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear19
		ElseIf intCounter = 20 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear20
		ElseIf intCounter = 21 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear21
		ElseIf intCounter = 22 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear22
		ElseIf intCounter = 23 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear23
		ElseIf intCounter = 24 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear24
		ElseIf intCounter = 25 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear25
		ElseIf intCounter = 26 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear26
		ElseIf intCounter = 27 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear27
		ElseIf intCounter = 28 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear28
		ElseIf intCounter = 29 Then 
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear29
		ElseIf intCounter = 30 Then 
			' Row 30 is the highest lookup, matching the limit the click handler enforces.
			GetRequiredWithDrawalCombo = cmbICBWithDrawalYear30
		End If
	End Function
	''' <summary>
	''' PLG counterpart for the year combo; it covers rows 4 to 13 and returns Nothing for any other
	''' number.
	''' </summary>
	Public Function GetRequiredPLG_WithDrawalCombo(ByVal intCounter As Integer) As System.Windows.Forms.ComboBox
		If intCounter = 4 Then
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear4
		ElseIf intCounter = 5 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear5
		ElseIf intCounter = 6 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear6
		ElseIf intCounter = 7 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear7
		ElseIf intCounter = 8 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear8
		ElseIf intCounter = 9 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear9
		ElseIf intCounter = 10 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear10
		ElseIf intCounter = 11 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear11
		ElseIf intCounter = 12 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear12
		ElseIf intCounter = 13 Then 
			GetRequiredPLG_WithDrawalCombo = cmbPLGWithDrawalYear13
		End If
	End Function
	''' <summary>
	''' Returns the Growth text box for PLG rows 4 to 13, the same rows ShowPLGControls works over,
	''' and Nothing otherwise.
	''' </summary>
	Public Function GetRequiredPLG_GrowthTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
		If intCounter = 4 Then
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth4
		ElseIf intCounter = 5 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth5
		ElseIf intCounter = 6 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth6
		ElseIf intCounter = 7 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth7
		ElseIf intCounter = 8 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth8
		ElseIf intCounter = 9 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth9
		ElseIf intCounter = 10 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth10
		ElseIf intCounter = 11 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth11
		ElseIf intCounter = 12 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth12
		ElseIf intCounter = 13 Then 
			GetRequiredPLG_GrowthTextBox = txtPLGGrowth13
		End If
	End Function
	''' <summary>
	''' Balance box lookup with the same 4 to 13 range and Nothing outside it, so callers must keep
	''' row numbers inside that range.
	''' </summary>
	Public Function GetRequiredPLG_BalanceTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
		If intCounter = 4 Then
			GetRequiredPLG_BalanceTextBox = txtPLGBalance4
		ElseIf intCounter = 5 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance5
		ElseIf intCounter = 6 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance6
		ElseIf intCounter = 7 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance7
		ElseIf intCounter = 8 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance8
		ElseIf intCounter = 9 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance9
		ElseIf intCounter = 10 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance10
		ElseIf intCounter = 11 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance11
		ElseIf intCounter = 12 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance12
		ElseIf intCounter = 13 Then 
			GetRequiredPLG_BalanceTextBox = txtPLGBalance13
		End If
	End Function
	''' <summary>
	''' Protecter box lookup with the same range and the same Nothing result for other numbers.
	''' </summary>
	Public Function GetRequiredPLG_ProtecterTextBox(ByVal intCounter As Integer) As System.Windows.Forms.TextBox
		If intCounter = 4 Then
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter4
		ElseIf intCounter = 5 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter5
		ElseIf intCounter = 6 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter6
		ElseIf intCounter = 7 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter7
		ElseIf intCounter = 8 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter8
		ElseIf intCounter = 9 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter9
		ElseIf intCounter = 10 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter10
		ElseIf intCounter = 11 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter11
		ElseIf intCounter = 12 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter12
		ElseIf intCounter = 13 Then 
			GetRequiredPLG_ProtecterTextBox = txtPLGProtecter13
		End If
	End Function
End Class
