' Drives the screen for a single-premium product. On load it reads age, term, maturity-age and
' minimum-premium limits from EBIParameters into fields, fills the term and SA-percentage lists,
' and seeds a default premium with its service tax, education tax and total. The single premium
' box's handlers keep the first-premium, tax and total boxes in step with it. They also clamp it
' between iMinAP and iMaxAP and round it down to a multiple of 100. ValidateInputData later checks
' Age and the chosen term against the limits stored at load.
Imports ProductLibraryDRARIZO.ProductParameters.iAssure
Imports SIS.EBI

Partial Public Class iAssure
    Inherits Product




    Private Sub iAssure_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False for the whole setup and becomes True only just before an
        ' edit-mode reload of saved data.
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        If Common.blnSetData Then
            UpdateLASection()
        End If

        ' Every limit below is read with index 0 from this one EBIParameters instance. The fields
        ' must be filled here before ValidateInputData or the premium handlers use them.
        objParameterToRead = New EBIParameters

        iMaxAge = objParameterToRead.getValueForSArray("IAS_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("IAS_MinApplicantAge", 0)

        iMaxAge5 = objParameterToRead.getValueForSArray("IAS_MaxApplicantAge5", 0)
        iMinAge5 = objParameterToRead.getValueForSArray("IAS_MinApplicantAge5", 0)

        iMaxAge10 = objParameterToRead.getValueForSArray("IAS_MaxApplicantAge10", 0)
        iMinAge10 = objParameterToRead.getValueForSArray("IAS_MinApplicantAge10", 0)

        iMinTerm = objParameterToRead.getValueForSArray("IAS_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("IAS_MaxTerm", 0)

        iMinMaturityAge = objParameterToRead.getValueForSArray("IAS_MinAgeAtMaturity", 0)
        ' The "5" key feeds iMaxMaturityAge, which ValidateInputData applies only to the first
        ' term entry (5 years), while iMaxMaturityAge10 covers the 10-year entry.
        iMaxMaturityAge = objParameterToRead.getValueForSArray("IAS_MaxAgeAtMaturity5", 0)
        iMaxMaturityAge10 = objParameterToRead.getValueForSArray("IAS_MaxAgeAtMaturity10", 0)

        iMinAP = objParameterToRead.getValueForSArray("IAS_MinAnnualPremium", 0)
        ' The upper premium limit is a fixed constant, not a parameter.
        ' txtPODSinglePremium_Validated clamps to it.
        iMaxAP = 999999999


        ' Term entry 5 lands at index 0 and 10 at index 1. ValidateInputData picks the age and
        ' maturity limits by SelectedIndex, so this order must match those checks.
        cmbPODTerm.Items.Clear()
        cmbPODTerm.Items.Add(5)
        cmbPODTerm.Items.Add(10)

        If cmbPODTerm.Items.Count > 0 Then
            cmbPODTerm.SelectedIndex = 0
        End If


        ' These defaults are set directly, so the tax and total boxes are computed right after
        ' rather than by the Validated handler.
        txtPODSinglePremium.Text = "40000"
        txtPODTotalFirstPremium.Text = "40000"

        If NoServiceTax = True Then
            txtServiceTax.Text = 0
            txtEduTax.Text = 0
        Else
            ' Service tax is 3% of the premium and education tax is 3% of the rounded service tax,
            ' each rounded with Math.Round's default to-even midpoint rule. For 40000: 1200, then
            ' 36, giving a total of 41236.
            txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
            txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
        End If

        txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))

        MaritalChange()


        ' The SA percentage list holds one entry, 125, so selecting index 0 is always valid here.
        cmbPODSAPerc.Items.Clear()
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.SelectedIndex = 0

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' When the delete button is hidden, the base product payment mode is forced to Yearly.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If
        LoadComplete = True
        ' The saved application loads only after LoadComplete is True and all lists and defaults
        ' are set, so the loaded values overwrite the defaults above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub
    Public Overrides Sub MaritalChange()
    End Sub

    ''' <summary>
    ''' Rebuilds the same two-entry term list as the load handler and resets the selection to 5
    ''' years. It then passes the selected SA percentage to EbiInput.SAOption as a Double.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

        cmbPODTerm.Items.Clear()

        cmbPODTerm.Items.Add(5)
        cmbPODTerm.Items.Add(10)

        If cmbPODTerm.Items.Count > 0 Then
            cmbPODTerm.Enabled = True
            cmbPODTerm.SelectedIndex = 0
        Else
            cmbPODTerm.Enabled = False

        End If
        ' For Age below 7 the SA percentage combo is disabled. Otherwise it is enabled.
        If Age < 7 Then
            cmbPODSAPerc.SelectedIndex = 0
            cmbPODSAPerc.Enabled = False
        Else
            cmbPODSAPerc.Enabled = True
        End If
        cmbPODSAPerc.Items.Clear()

        If Age > 55 Then
            cmbPODSAPerc.Items.Add(125)
        Else
            cmbPODSAPerc.Items.Add(125)
        End If

        cmbPODSAPerc.SelectedIndex = 0

        ' cmbPODSAPerc.Text is the 125 just selected, so SAOption becomes 125.
        EbiInput.SAOption = Double.Parse(cmbPODSAPerc.Text)
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Passes the owning product form and a relative report path to QPE.
        QPE(objFrmProduct, "QPE\QPE_Trad.rpt")
    End Sub

    ''' <summary>
    ''' Returns False on the first failed check and shows its message. A True result from
    ''' ValidateBasicInput also makes it return False at once. The checks run in order:
    ''' term-specific minimum age, general minimum age, the same for maximums, term bounds, maturity
    ''' age, then a nonzero premium.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If

        ' Index 0 means the 5-year term and index 1 the 10-year term. The general iMinAge/iMaxAge
        ' bounds are checked after both term-specific ones.
        If Age < iMinAge5 And cmbPODTerm.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge5 & " to " & iMaxAge5, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < iMinAge10 And cmbPODTerm.SelectedIndex = 1 Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge10 & " to " & iMaxAge10, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge & " to " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge5 And cmbPODTerm.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge5 & " to " & iMaxAge5, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge10 And cmbPODTerm.SelectedIndex = 1 Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge10 & " to " & iMaxAge10, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge & " to " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Integer.Parse(cmbPODTerm.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(cmbPODTerm.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should not greater than " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Integer.Parse(cmbPODTerm.Text) + Age > iMaxMaturityAge And cmbPODTerm.SelectedIndex = 0 Then
            MessageBox.Show("Your Maturity Age should not greater than " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Integer.Parse(cmbPODTerm.Text) + Age > iMaxMaturityAge10 And cmbPODTerm.SelectedIndex = 1 Then
            MessageBox.Show("Your Maturity Age should not greater than " & iMaxMaturityAge10, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Double.Parse(txtPODSinglePremium.Text) = 0 Then
            MessageBox.Show("Please Enter Single Premium", StrProductName, MessageBoxButtons.OK)
            txtPODSinglePremium.Focus()
            Return False

        End If
        Return True
    End Function
    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Clamps the premium to iMinAP or iMaxAP, or just trims it, and recomputes the first premium,
    ''' taxes and total. It then rounds the result down to a multiple of 100 and recomputes again.
    ''' Example: 40550 has remainder 50, so it becomes 40500, with tax 1215 and education tax 36
    ''' (from 36.45), giving a total of 41751.
    ''' </summary>
    Private Sub txtPODSinglePremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.Validated
        If Double.Parse(txtPODSinglePremium.Text) < iMinAP Then
            MessageBox.Show("Your Premium cannot be less than Rs. " & iMinAP, StrProductName)
            txtPODSinglePremium.Text = iMinAP
            txtPODTotalFirstPremium.Text = iMinAP
            If NoServiceTax = True Then
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
            Else
                txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
            End If
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            txtPODSinglePremium.Focus()
        ElseIf Double.Parse(txtPODSinglePremium.Text) > iMaxAP Then
            MessageBox.Show("Your Premium cannot be greter than Rs. " & iMaxAP, StrProductName)
            txtPODSinglePremium.Text = iMaxAP
            txtPODTotalFirstPremium.Text = iMaxAP
            If NoServiceTax = True Then
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
            Else
                txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
            End If
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            txtPODSinglePremium.Focus()

        Else
            If Not (txtPODSinglePremium.Text = "") Then
                txtPODSinglePremium.Text = Trim(txtPODSinglePremium.Text)
            End If
            txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
            If NoServiceTax = True Then
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
            Else
                txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
            End If
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
        End If

        ' This runs after the clamp, so a clamped value is also rounded down if it is not a
        ' multiple of 100.
        If Double.Parse(txtPODSinglePremium.Text) Mod 100 > 0 Then
            MessageBox.Show("Premium amount should be multiple of 100, ", StrProductName)
            txtPODSinglePremium.Text = Double.Parse(txtPODSinglePremium.Text) - (Double.Parse(txtPODSinglePremium.Text) Mod 100)
            ' calculate_SA is called again here because the premium has just changed.
            calculate_SA()
            txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
            If NoServiceTax = True Then
                txtServiceTax.Text = 0
                txtEduTax.Text = 0
            Else
                txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
            End If
            txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
        End If

    End Sub

    ''' <summary>
    ''' One handler serves both premium boxes. Common.onlynumber's result sets Handled, and a True
    ''' value drops the keystroke.
    ''' </summary>
    Private Sub txtPODSinglePremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODTotalFirstPremium.KeyPress, txtPODSinglePremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Reads Text through the late-bound sender. Empty becomes 0. A negative value is rounded by
    ''' CInt and then made positive, so -3.7 becomes 4. A fraction is rounded by CInt with the
    ''' to-even rule, so 2.5 becomes 2. Any parse error resets the value to "0".
    ''' </summary>
    Private Sub txtFRDGrowth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Equals(sender.Text, String.Empty) Then
                sender.Text = 0
            Else
                If IsNumeric(sender.Text) Then
                    If Double.Parse(sender.Text) < 0 Then
                        MessageBox.Show("Negative values not allowed in Fund value.", StrProductName)
                        sender.Text = Math.Abs(CInt(sender.Text))
                    ElseIf Double.Parse(sender.Text) Mod 1 > 0 Then
                        MessageBox.Show("Decimals not allowed in Fund value.", StrProductName)
                        sender.Text = CInt(sender.Text)
                    End If
                Else
                    MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
                    sender.Text = "0"
                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
            sender.Text = "0"
        End Try
    End Sub

    ''' <summary>
    ''' IsNumeric decides the path. A numeric positive premium with an SA percentage chosen updates
    ''' the SA, first premium, taxes and total. Non-numeric text is reset to "0", and that
    ''' assignment raises TextChanged again.
    ''' </summary>
    Private Sub txtPODSinglePremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.TextChanged
        Try
            If IsNumeric(sender.Text) Then

                If String.Equals(txtPODSinglePremium.Text, String.Empty) Then
                    txtPODSinglePremium.Text = 0
                    txtPODSA.Text = 0
                    txtPODTotalFirstPremium.Text = 0
                    If NoServiceTax = True Then
                        txtServiceTax.Text = 0
                        txtEduTax.Text = 0
                    Else
                        txtServiceTax.Text = Math.Round(Convert.ToDouble(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                        txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
                    End If
                    ' Here each part is rounded before adding, unlike the load and Validated
                    ' paths, which add first and round once.
                    txtTotFirstPrem.Text = Math.Round(Convert.ToDouble(txtEduTax.Text)) + Math.Round(Convert.ToDouble(txtServiceTax.Text)) + Math.Round(Double.Parse(txtPODSinglePremium.Text))
                Else
                    ' Nothing is recalculated for zero, or while the SA percentage combo has no
                    ' text, so calculate_SA only sees a positive premium with a chosen percentage.
                    If Double.Parse(txtPODSinglePremium.Text) > 0 And cmbPODSAPerc.Text.Length > 0 Then
                        calculate_SA()
                        txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
                        If NoServiceTax = True Then
                            txtServiceTax.Text = 0
                            txtEduTax.Text = 0
                        Else
                            txtServiceTax.Text = Math.Round(Convert.ToDouble(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                            txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
                        End If
                        txtTotFirstPrem.Text = Math.Round(Convert.ToDouble(txtEduTax.Text)) + Math.Round(Convert.ToDouble(txtServiceTax.Text)) + Math.Round(Double.Parse(txtPODSinglePremium.Text))
                    End If
                End If
            Else
                MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
                sender.Text = "0"
                txtPODSA.Text = 0
                txtPODTotalFirstPremium.Text = 0
                If NoServiceTax = True Then
                    txtServiceTax.Text = 0
                    txtEduTax.Text = 0
                Else
                    txtServiceTax.Text = Math.Round(Double.Parse(Double.Parse(txtPODSinglePremium.Text) * 0.03))
                    txtEduTax.Text = Math.Round(CDbl(txtServiceTax.Text * 0.03))
                End If
                txtTotFirstPrem.Text = Math.Round(Double.Parse(txtEduTax.Text) + Double.Parse(txtServiceTax.Text) + Double.Parse(txtPODSinglePremium.Text))
            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
            sender.Text = 0
            txtPODSA.Text = 0
            txtPODTotalFirstPremium.Text = 0
        End Try
    End Sub

    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
