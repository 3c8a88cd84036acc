' Validates the ForeverLife product form's input and reacts to edits in its sum-assured, term and
' application-number controls. Key presses in the numeric boxes are filtered, and emptied boxes
' are reset to 0, so the many Integer.Parse calls here read a digit string. ValidateInputData runs
' the checks in a fixed order and stops at the first failure. Rider amounts go through
' ValidateAllRidersData, which sends rider 2 to ValidateADBRSA and riders 3 and 4 to ValidateSA.
' Premium calculation (CalcPrem) runs only after every check passes. Several handlers call
' PopulateUpfront to refresh the form after a change.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.ComponentModel
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Partial Public Class ForeverLife
    Inherits Product


#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Handles rider boxes 2 to 4 only; PopulateUpfront runs when the edited rider's checkbox is
    ''' clear, its amount is 0 and Age lies within iMinAge..iMaxAge inclusive.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged

        ' sender is Object, so Name is resolved late-bound at run time.
        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                ' AndAlso skips the parse when the rider is checked; the age tests use And and are
                ' always evaluated.
                If Not chkFRDRider2.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured3"
                If Not chkFRDRider3.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured4"
                If Not chkFRDRider4.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Used for riders 3 and 4. Each check shows its message and returns False at the first limit
    ''' broken.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        ' Per-box limits apply only when the base sum assured is positive; the combined checks
        ' below run regardless.
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                Return False
            End If
            ' Zero is rejected even if dMinABRSA is 0.
            If (Integer.Parse(txtBox.Text) < dMinABRSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinABRSA, StrProductName)
                Return False
            End If
            ' The dMaxABRSA cap applies to box 3 only.
            If ((Integer.Parse(txtBox.Text) > dMaxABRSA) And txtBox.Name = "txtFRDRiderSumAssured3") Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxABRSA, StrProductName)
                Return False
            End If
            ' Box 4 has its own fixed cap of 1000000 instead of dMaxABRSA.
            If Integer.Parse(txtBox.Text) > 1000000 And txtBox.Name = "txtFRDRiderSumAssured4" Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & 1000000, StrProductName)
                Return False
            End If
        End If
        ' Riders 2 and 3 are capped together whichever box is being checked, e.g. 300000 + 250000
        ' fails if dMaxADBRSA is 500000.
        If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text)) > dMaxADBRSA Then
            MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & dMaxADBRSA, StrProductName)
            Return False
        End If
        ' With a base sum assured of 0, any positive rider 2 or 3 amount fails here.
        If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text)) > Integer.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs every checked rider's validator without stopping early, so several messages can appear;
    ''' the result is False if any rider fails.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim bRetVal As Boolean = True
        If chkFRDRider2.Checked Then
            If Not ValidateADBRSA(txtFRDRiderSumAssured2) Then bRetVal = False
        End If
        If chkFRDRider3.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured3) Then bRetVal = False
        End If
        If chkFRDRider4.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured4) Then bRetVal = False
        End If
        Return bRetVal
    End Function
    ''' <summary>
    ''' Same sequence as ValidateSA but uses the ADBR bounds, and the dMaxADBRSA cap applies to this
    ''' box unconditionally.
    ''' </summary>
    Private Function ValidateADBRSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                Return False
            End If
            If (Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0) Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                Return False
            End If
            If Integer.Parse(txtBox.Text) > dMaxADBRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
                Return False
            End If
        End If
        ' Repeats ValidateSA's combined caps, so riders 2 and 3 are held to them whichever is
        ' checked.
        If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text)) > dMaxADBRSA Then
            MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & dMaxADBRSA, StrProductName)
            Return False
        End If
        If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text)) > Integer.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("(ADBR + ABR) Rider cannot be greater than " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs after the base sum assured loses focus with valid status. A value below intMinSA is
    ''' replaced with intMinSA and focus is sent back.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If txtPODSumAssured.Text <> "" And Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Sum Assured can not be less than " & intMinSA, StrProductName)
            txtPODSumAssured.Text = intMinSA
            txtPODSumAssured.Focus()
        End If
        ' Refresh the form before copying the base amount into rider 1 and recomputing the total.
        PopulateUpfront()
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        ' Total of all four rider boxes, e.g. 500000 + 100000 + 0 + 50000 gives 650000.
        txtFRDTotal.Text = (Integer.Parse(txtFRDRiderSumAssured1.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured4.Text)).ToString
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtFRDRiderSumAssured2.KeyPress, txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured4.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Common.onlynumber's result decides the key; a True result marks it handled, so the
        ' character is discarded.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged
        ' Setting Text to 0 raises TextChanged again, but the new text is no longer empty, so it
        ' stops there.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Checks in a fixed order, returning False at the first failure, usually after a message and
    ''' moving focus to the offending control.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ' A True result from ValidateBasicInput ends validation with False.
        If objFrmProduct.ValidateBasicInput Then Return False
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If


        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        ' The term combo text is parsed as an integer once a selection is known to exist; bounds
        ' are inclusive.
        If Integer.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Integer.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        ' The ECS city is required only for the Monthly-ECS mode; "Select" counts as no choice.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
        If chkFRDRider2.Checked And txtFRDRiderSumAssured2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            Return False
        ElseIf chkFRDRider3.Checked And txtFRDRiderSumAssured3.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            Return False
        ElseIf chkFRDRider4.Checked And txtFRDRiderSumAssured4.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for CIR", StrProductName)
            txtFRDRiderSumAssured4.Focus()
            Return False
        End If

        ' Age plus term must reach iMinVestingAge, e.g. Age 30 with term 10 gives 40, which fails
        ' when the minimum is 45.
        If (Integer.Parse(cmbPODTermofIllustration.Text) + Integer.Parse(Age)) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Not ValidateAllRidersData() Then Return False


        ' Spouse age is required only when iPType is 2 or 3.
        If cmbFRDSpouseAge.Text = "" And (iPType = 2 Or iPType = 3) Then
            MessageBox.Show("Please enter Spouse Age", StrProductName)
            cmbFRDSpouseAge.Focus()
            Return False
        End If
        ' Any message for a bad back date comes from Common.bvalidBackDate; none is shown here.
        If Not Common.bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then Return False
        ' Premium calculation runs last, and its failure also fails validation.
        If Not CalcPrem() Then Return False
        Return True
    End Function

    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Passes the owning product form and the report path to QPE.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        ' Rider ages and terms are rebuilt on every term change, but the upfront refresh waits
        ' until both LoadComplete and LoadEXE are True.
        PopulateRiderAgeandTerm()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Any edit re-copies AppNo into the report's application number before the life-assured
        ' section is reprocessed.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub ForeverLife_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the reference held in objParameterToRead when the form is disposed.
        objParameterToRead = Nothing
    End Sub
End Class
