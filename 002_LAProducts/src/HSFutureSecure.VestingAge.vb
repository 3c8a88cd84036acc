' Recomputes the term boxes when a vesting age is chosen, measuring from the spouse's age when a
' spouse is ticked and older, otherwise from Age, then calls AnnualLimitatVesting. Name boxes
' filter keystrokes through onlystring.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class HSFutureSecure
	Inherits LAProducts.Product
	Private Sub cmbVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVestingAge.SelectedIndexChanged
		If chkSpouse.Checked And txtSpouseCurrentAge.Text <> "" Then
			' Both age boxes must hold integers here, or Integer.Parse throws.
			If (Integer.Parse(txtSpouseCurrentAge.Text) > Integer.Parse(txtSelfCurrentAge.Text)) Then
				' Example: spouse 40, vesting 60 gives PODTerm 60 and Term 20.
				txtPODTerm.Text = 100 - Integer.Parse(txtSpouseCurrentAge.Text) ' changed to key in age of spouse
				If cmbVestingAge.Text <> "" Then
					txtTerm.Text = Integer.Parse(cmbVestingAge.Text) - Integer.Parse(txtSpouseCurrentAge.Text)
				End If
			Else
				txtPODTerm.Text = 100 - Age
				If cmbVestingAge.Text <> "" Then
					txtTerm.Text = Integer.Parse(cmbVestingAge.Text) - Age
				End If
			End If
		Else
			txtPODTerm.Text = 100 - Age
			If cmbVestingAge.Text <> "" Then
				txtTerm.Text = Integer.Parse(cmbVestingAge.Text) - Age
			End If
		End If
		' Runs on every branch, after the terms are updated.
		AnnualLimitatVesting()
	End Sub

	Private Sub Name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpouse.KeyPress, txtChild1.KeyPress, txtChild2.KeyPress, txtChild3.KeyPress
		Dim AsciiChar As Integer
		AsciiChar = Asc(e.KeyChar)
		' A True result discards the typed character.
		e.Handled = onlystring(AsciiChar)
	End Sub

End Class
