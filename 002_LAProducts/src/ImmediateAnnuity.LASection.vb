' Event handlers for the immediate annuity form's LA section and purchase details. Spouse
' date-of-birth combos produce an age, and purchase price, annuity amount, periodicity and annuity
' option edits all lead to PopulateUpfront. PopulateUpfront then calls AllocateUpfrontValues to
' fill the tax, cess and total boxes. Most handlers do nothing until LoadComplete and LoadEXE are
' both set, so filling the controls during load does not trigger recalculation. LA detail controls
' push their values to every product through ChangeInLASection, and the PAN, Form 60 and NRI flags
' are kept mutually exclusive.
#Region "NameSpace"
Imports System
Imports System.Drawing
Imports System.IO.StringWriter
Imports System.Data.SqlClient
Imports System.Windows.Forms
#End Region

Partial Public Class ImmediateAnnuity
    Inherits Product


    ''' <summary>
    ''' One handler serves the day, month and year combos. Before parsing the date it checks that
    ''' the chosen day exists in the chosen month: for example, day 31 with month 4 gives
    ''' DaysInMonth 30 &lt; 31, so a message is shown and focus goes back to the day combo.
    ''' Integer.Parse throws if any combo text is not numeric.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged
        If Not LoadComplete Or LoadEXE = False Then
        ElseIf Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built as month/day/year and parsed with the invariant culture, so the
            ' order is the same on any machine. The age is stored before Calculation and
            ' PopulateUpfront run on it.
            txtPODSpouseAge.Text = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Calculation()
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Computes whole years completed, borrowing from months when the day is not yet reached and
    ''' from years when the month is not yet reached. Example: born 15 Aug 1980 on 10 Mar 2024 gives
    ''' years 44, months -5, days -5. The months then become -6, which lowers the years to 43, so
    ''' the result is 43.
    ''' </summary>
    Public Function ageCalculation_IA(ByVal date_of_birth As Date) As Integer
        Dim Years As Integer
        Dim age_in_months As Integer
        Dim current_month As Integer = CInt(Date.Today.Month.ToString)
        Dim current_year As Integer = CInt(Date.Today.Year.ToString)
        Dim current_day As Integer = CInt(Date.Today.Day.ToString)
        Dim age_in_years As Integer = CShort(Convert.ToInt16(current_year) - Convert.ToInt16(date_of_birth.Year))
        Dim ageInMonths As Integer = CShort(Convert.ToInt16(current_month) - Convert.ToInt16(date_of_birth.Month))
        Dim ageInDays As Integer = CShort(Convert.ToInt16(current_day) - Convert.ToInt16(date_of_birth.Day))
        ' A day of month not yet reached means the current month does not count as a full month.
        If ageInDays < 0 Then
            age_in_months = ageInMonths - 1
        Else
            age_in_months = ageInMonths
        End If

        If age_in_months < 0 Then
            Years = age_in_months + 12
        Else
            Years = age_in_months
        End If

        ' A negative month difference means the birthday has not yet come this year, so one year
        ' is taken off.
        If age_in_months < 0 Then
            age_in_years = age_in_years - 1
        End If

        If Years < 0 Then
            Return age_in_years - 1
        Else
            Return age_in_years
        End If
    End Function


    ''' <summary>
    ''' Drops the reference to the parameter object when the form is disposed.
    ''' </summary>
    Private Sub ImmediateAnnuity_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Nothing is generated unless input validates. When ShowPopUp returns true, focus moves to the
    ''' popup combo instead. Otherwise the EBI and the "IA" report are produced under a wait cursor.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        If ValidateInputData() Then
            If ShowPopUp() Then
                Call objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                EBI_Generate()
                CReport("IA")
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears blnSetData, loads the LA details, then propagates them to every product, in that
    ''' order.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' This handler and the seven after it, for identity proof, income proof, MICR, PIN and the
    ''' three checkboxes, all just call ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared LA values into the controls and disables each one, leaving the section
    ''' read-only. Setting SelectedIndex to a different value raises SelectedIndexChanged, so the
    ''' proof combos call ChangeInLASection here as well.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False
        Me.cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False
        Me.cmbLAIdentityProof.SelectedIndex = intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False
        Me.cmbLAIncomeProof.SelectedIndex = intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        Me.txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        Me.txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        Me.chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        Me.chkLANomProposerAppointee.Enabled = False

    End Sub

    ''' <summary>
    ''' The keystroke is suppressed whenever onlynumber returns True for its character code.
    ''' </summary>
    Private Sub OnlyNumericEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODPurchasePrice.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' An emptied box is reset to 0, which keeps the later Int32.Parse and Convert.ToInt32 calls on
    ''' the price from seeing empty text.
    ''' </summary>
    Private Sub PutZeroForEmptyString(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODPurchasePrice.TextChanged
        If Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    ''' <summary>
    ''' Upfront amounts are recomputed first, then the price is checked against the minimum.
    ''' </summary>
    Private Sub txtPODPurchasePrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODPurchasePrice.Validated
        PopulateUpfront()
        ValidatePurchasePrice()
    End Sub

    ''' <summary>
    ''' A price below 100, for example 50, shows a message, resets the box to 100 and returns False.
    ''' A price of 100 or more returns True.
    ''' </summary>
    Private Function ValidatePurchasePrice() As Boolean
        Dim iPurchasePriceEntered As Long

        iPurchasePriceEntered = Int32.Parse(txtPODPurchasePrice.Text)

        If iPurchasePriceEntered < 100 Then
            MessageBox.Show("Below Minimum i.e 100", StrProductName)
            txtPODPurchasePrice.Text = 100
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only acts once loading is complete and LoadEXE is set. Input is validated before the upfront
    ''' values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete = True And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Decides which box is derived. In purchase mode, or in annuity mode with periodicityCheck
    ''' set, the annuity box receives dAnnuityAmount. Otherwise the price box receives
    ''' dPurchaseAmount. Tax and cess are then taken from the price.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        Dim dServiceTaxRate As Double = IIf(NoServiceTax, 0, 0.03)
        Dim dEduTaxRate As Double = IIf(NoServiceTax, 0, 0.03)

        Dim dServiceTaxAmount As Double
        Dim dEduCessAmount As Double
        Dim dTotalAmount As Double

        If rdoPurchase.Checked = True Or (RdAnnuity.Checked = True And periodicityCheck = True) Then
            txtPODAnnuityAmount.Text = dAnnuityAmount
        Else
            txtPODPurchasePrice.Text = dPurchaseAmount
        End If

        If NoServiceTax = True Then
            dServiceTaxAmount = 0
            dEduCessAmount = 0
        Else
            ' Each Product helper result is rounded to a whole amount. With NoServiceTax set, both
            ' amounts stay 0.
            dServiceTaxAmount = Math.Round(Product.GetServiceTax_Trad(Convert.ToInt32(txtPODPurchasePrice.Text)), 0)
            dEduCessAmount = Math.Round(Product.GetEducationCess_Trad(Convert.ToInt32(txtPODPurchasePrice.Text)), 0)
        End If

        ' The total is the price plus the rounded tax and cess. For example, 100000 + 3000 + 90 =
        ' 103090.
        dTotalAmount = Convert.ToDouble(txtPODPurchasePrice.Text) + dServiceTaxAmount + dEduCessAmount

        txtServiceTax.Text = dServiceTaxAmount.ToString
        txtEduCess.Text = dEduCessAmount.ToString
        txtTotalAmount.Text = dTotalAmount.ToString

    End Function

    ''' <summary>
    ''' periodicityCheck is True only for the duration of this PopulateUpfront call, so the
    ''' annuity-mode branch in AllocateUpfrontValues refreshes the annuity box only on a periodicity
    ''' change. cmbPODPaymentMode1_selectedIndexChanged also handles this combo's event.
    ''' </summary>
    Private Sub cmbPODPeriodicity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPeriodicity.SelectedIndexChanged

        If LoadComplete = True And LoadEXE Then

            If RdAnnuity.Checked = True Then
                periodicityCheck = True

            Else
                periodicityCheck = False

            End If
            PopulateUpfront()
            periodicityCheck = False

        End If

    End Sub

    Private Sub optFRDAnnuityLifeWoRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeWoRPP.CheckedChanged
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' There is no guard here, but PopulateUpfront itself does nothing before loading completes.
    ''' </summary>
    Private Sub optFRDAnnuityLifeWRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeWRPP.CheckedChanged
        PopulateUpfront()
    End Sub

    Private Sub cmbFRDAnnuityLifeGuarented_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFRDAnnuityLifeGuarented.SelectedIndexChanged
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

#Region "PAN Enable/DISABLE"
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' With a non-empty TotalFPD, the PAN, Form 60 and NRI boxes are enabled only for pay mode
    ''' index 0 and a total of at least 45000. For example, 45000 enables them, while 44999 disables
    ''' them and clears all three flags. An empty TotalFPD leaves them as they are.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 And (Double.Parse(TotalFPD) >= 45000) Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting one of the three flags clears the other two, so at most one of PAN, Form 60 and NRI
    ''' is set. The next two handlers apply the same rule.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If

    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Purchase mode makes the price editable and the annuity amount read-only; the other mode does
    ''' the reverse. Recalculation follows once loading is complete.
    ''' </summary>
    Private Sub rdoPurchase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPurchase.CheckedChanged
        If rdoPurchase.Checked Then
            txtPODAnnuityAmount.ReadOnly = True
            txtPODPurchasePrice.ReadOnly = False

        Else
            txtPODAnnuityAmount.ReadOnly = False
            txtPODPurchasePrice.ReadOnly = True

        End If
        If LoadComplete = True And LoadEXE Then
            Calculation()
            PopulateUpfront()
        End If

    End Sub

    Private Sub txtPODAnnuityAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAnnuityAmount.Validated
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Not bound by Handles; forwards the sales channel change to the payment-mode handler.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cmbPODPaymentMode1_selectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' After loading, reports "ppMode" with the total amount as an integer. CInt throws if the
    ''' total box is not numeric.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPeriodicity.SelectedIndexChanged
        If LoadComplete Then NotifyPropertyChange.Invoke(CStr(0), "ppMode", CInt(txtTotalAmount.Text))
    End Sub
End Class
