' Drives the income-age and payment options on the product form and keeps the tax-declaration
' choices consistent. Changes to the pay mode, total, income start age, term, or input mode update
' related fields and call the shared premium and income calculators. Most event handlers act only
' once LoadComplete is set. The flags IsPan, IsForm60 and IsPanDeclarationNRI are shared state,
' and the code keeps at most one of them true.
Option Strict Off
Option Explicit On
Partial Public Class MultipleWealthBuilder
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            ' The declarations are offered only for the first pay mode with a total of at least
            ' 45000; an empty TotalFPD leaves every control unchanged.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ' Disabling also clears all three flags, so no declaration stays set while it
                ' cannot be edited.
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub
	Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
		' Choosing one declaration clears the other two, which keeps the three options mutually
		' exclusive.
		If IsPan = True Then
			IsForm60 = False
			IsPanDeclarationNRI = False
		End If
	End Sub
	Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
		If IsForm60 = True Then
			IsPan = False
			IsPanDeclarationNRI = False
		End If
	End Sub
	Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
		If IsPanDeclarationNRI = True Then
			IsPan = False
			IsForm60 = False
		End If
	End Sub

	Private Sub cmbincomestartAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		If cmbincomestartAge.Text = "" Then
			txtPODTerm.Text = Age
		Else
			' For example, a start age of 60 with Age 50 gives a term of 10; an empty start age
			' puts Age itself in the field.
			txtPODTerm.Text = Integer.Parse(cmbincomestartAge.Text) - Age
		End If

		' Without LoadComplete, filling the combo during setup would run the calculators on
		' half-filled inputs.
		If LoadComplete Then
			If chkAnnualincome.Checked Then
				calculate_Minimum_incomeAmount()
			Else
				Calculate_modal_prem()
			End If
		End If
	End Sub

	Private Sub RDModal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
		If LoadComplete Then
			If RDModal.Checked = True Then
				txtPODModalPremium.Enabled = True
				txtAnnualIncome.Enabled = False
				txtAnnualIncome.Text = 0
				Calculate_modal_prem()

				' The modal premium is seeded with the minimum that the calculation just wrote to
				' txtMinIncome.
				txtPODModalPremium.Text = txtMinIncome.Text
			End If
		End If
	End Sub

	Private Sub chkAnnualincome_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
		If LoadComplete Then
			If chkAnnualincome.Checked Then
				txtAnnualIncome.Enabled = True
				txtPODModalPremium.Enabled = False
				calculate_Minimum_incomeAmount()
				txtAnnualIncome.Text = txtMinIncome.Text
				' Runs again after the minimum has been copied into the annual income field.
				calculate_Minimum_incomeAmount()
			End If
		End If
	End Sub


	Private Sub txtAnnualIncome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
		' onlynumber decides whether the typed key is rejected.
		e.Handled = onlynumber(KeyAscii)

	End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
	Private Sub CmbPPT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPT.SelectedIndexChanged
		If LoadComplete Then
            ' Invalid inputs stop the handler before any recalculation or payout table rebuild.
            If Not ValidateInputData() Then Exit Sub 'validate user inputs
            'calculate in minimum annual income else modal prem
			If chkAnnualincome.Checked Then
				calculate_Minimum_incomeAmount()
			Else
				Calculate_modal_prem()
			End If

			Calculate_PayoutTable()
		End If
	End Sub
	Public Sub Fill_incomeStartAge()
		cmbincomestartAge.Items.Clear()
		Dim count As Long
		' With Age 50, the offsets give 60, 65, 70 and 75, and 75 is dropped for exceeding 70.
		For count = 10 To 25 Step 5
            If Age + count >= 18 And Age + count <= 70 Then 'income has to start between age 18 to 70
                cmbincomestartAge.Items.Add(Age + count)
            End If
        Next
        If cmbincomestartAge.Items.Count > 0 Then cmbincomestartAge.SelectedIndex = 0
    End Sub

    Public Sub Fill_incomeEndAge()
        cmbincomeEndAge.Items.Clear()
        Dim count As Long
        For count = 9 To 19 Step 5
            'income end age must not go beyond age plus 34 years or cross 79 years
            If Int32.Parse(cmbincomestartAge.Text) + count <= Age + 34 And Int32.Parse(cmbincomestartAge.Text) + count <= 79 Then
                cmbincomeEndAge.Items.Add(Int32.Parse(cmbincomestartAge.Text) + count)
            End If
        Next
        If cmbincomeEndAge.Items.Count > 0 Then cmbincomeEndAge.SelectedIndex = 0
    End Sub
End Class
