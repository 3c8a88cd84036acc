' Works out rider terms and drives the rider, fund-split and tax-identity controls on the
' PinnacleSuper screen. Rider terms come from the premium paying term in txtPODPPT and Age,
' limited by the rider entry ages and exit age; the WOP variant is also capped at 30. PopulateTerm
' first sets whether rider 3 is available, then recalculates it. Event handlers reset an invalid
' sum assured, show the second fund panel, accept only digits in fund boxes, and keep the PAN,
' Form 60 and NRI choices from being chosen together.
Imports System.Math

Partial Public Class PinnacleSuper
    Inherits Product


    Private Sub EDRiders()
        ' Rider 3 is offered only when Age is within the entry range and the paying term is more
        ' than 1. Otherwise it is also unchecked, so a rider that can no longer be chosen is not
        ' left selected.
        If Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge And Integer.Parse(txtPODPPT.Text) > 1 Then
            chkFRDRider3.Enabled = True
        Else
            chkFRDRider3.Enabled = False
            chkFRDRider3.Checked = False
        End If
    End Sub

    'Populating Term for Rider 3
    Private Function PopulateRiderTerm() As Integer
        ' Before loading has finished, this exits with the function's default result of 0.
        If LoadComplete = False Then Exit Function

        If txtPODPPT.Text <> "" Then

            ' If the term would run past the exit age, the term is cut to end at that age. For
            ' example, with an exit age of 70, a term of 25 and Age 50, the result is 20. This
            ' branch does not check the entry ages.
            If Integer.Parse(txtPODPPT.Text) + Age <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    PopulateRiderTerm = Integer.Parse(txtPODPPT.Text)
                Else
                    PopulateRiderTerm = 0
                End If

            Else
                PopulateRiderTerm = intRiderExitAge - Age
            End If
        Else
            PopulateRiderTerm = 0
        End If

    End Function

    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = False Then Exit Function

        If txtPODPPT.Text <> "" Then

            If Integer.Parse(txtPODPPT.Text) + Age <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    ' The WOP term is capped at 30 years. For example, a paying term of 35 that
                    ' stays within the exit age gives 30.
                    If Integer.Parse(txtPODPPT.Text) >= 30 Then
                        PopulateRiderTermWOP = 30
                    Else
                        PopulateRiderTermWOP = Integer.Parse(txtPODPPT.Text)
                    End If
                Else
                    PopulateRiderTermWOP = 0
                End If
            Else
                PopulateRiderTermWOP = intRiderExitAge - Age
                ' The term cut at the exit age is also held to at most 30.
                If PopulateRiderTermWOP >= 30 Then PopulateRiderTermWOP = 30
            End If
        Else
            PopulateRiderTermWOP = 0
        End If

    End Function


    ''' <summary>
    ''' EDRiders runs first, so rider 3's enabled and checked state is already set when
    ''' CalculateRider3 runs.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()
        CalculateRider3()
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim Validity As String
        Validity = SinglePayValidity()

        If Validity.Length > 0 Then
            MessageBox.Show(Validity, StrProductName)
            ' After a validity message, the sum assured is reset to 1.25 times the annual premium.
            ' For example, a premium of 100000 gives 125000.
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        End If

    End Sub

    Private Sub txtFRDRGFFund_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRGFFund5.Validated, txtFRDRGFFund10.Validated
        ' When both RGF fund boxes are zero, every second-set allocation field is zeroed.
        If Convert.ToInt32(txtFRDRGFFund5.Text) = 0 And Convert.ToInt32(txtFRDRGFFund10.Text) = 0 Then

            txtFRDGrowth2.Text = 0
            txtFRDMultiplier2.Text = 0
            txtFRDRICH2.Text = 0
            txtFRDFlexiBal2.Text = 0
            txtFRDBalance2.Text = 0

            txtFRDProtecter2.Text = 0
            txtFRDPreserver2.Text = 0

        End If
        Dim tmprgf5 As Integer = CInt(txtFRDRGFFund5.Text)


        ' The second panel is shown only while the two RGF amounts add up to more than zero.
        If Convert.ToInt32(txtFRDRGFFund5.Text) + Convert.ToInt32(txtFRDRGFFund10.Text) > 0 Then
            SecondPanel.Visible = True
        Else
            SecondPanel.Visible = False
        End If
    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDGrowth.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDRICH.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDGrowth2.KeyPress, txtFRDMultiplier2.KeyPress, txtFRDPreserver2.KeyPress, txtFRDProtecter2.KeyPress, txtFRDRICH2.KeyPress, txtFRDFlexiBal2.KeyPress, txtFRDNAVA.KeyPress, txtFRDNAVB.KeyPress, txtFRDNAVC.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Setting Handled to onlynumber's result throws away the keystroke whenever that result is
        ' True.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()

    End Sub
    Public Sub Enable_PAn()
        ' If TotalFPD is empty, the PAN, Form 60 and NRI controls are left as they are.
        If TotalFPD <> "" Then
            ' These options are enabled only for pay mode index 0 with a total of at least 45000.
            ' In any other case their flags are cleared and they are disabled.
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then

                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                chkNRI.Enabled = True

            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                chkNRI.Checked = False
                chkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            chkNRI.Checked = False
        End If


    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            chkNRI.Checked = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNRI.CheckedChanged
        If chkNRI.Checked = True Then
            ' Choosing NRI clears both the PAN and Form 60 flags.
            IsPan = False
            IsForm60 = False
        End If

    End Sub


End Class
