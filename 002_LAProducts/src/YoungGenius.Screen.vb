' Sets up and validates a life-assured product form. On load it fixes the age, maturity, premium
' and rider limits and fills the sales-channel, proof and payment-mode combos. It also builds a
' spouse birth-date picker whose year range comes from parameter lookups. ValidateInputData turns
' the modal premium into an annual figure by payment frequency and checks it along with the age
' and term limits; the EBI button runs that check before EBI_Generate. LoadComplete stays False
' while the form is being set up, so handlers that test it do nothing until loading ends.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.ComponentModel


Partial Public Class YoungGenius
Inherits LAProducts.Product

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept False until the end of the load so the PCD handler and AgeorPCDChange skip their
        ' work while the controls are still being filled.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData Then UpdateLASection() 'If record is there then bind the record

        '--------Except these 2 combos except all other combo should be populated
        cmbPODPaymentMode.SelectedIndex = 0
        '------------
        cmbPODPaymentMode.SelectedIndex = 0
        ' The parameter reader is needed only for the spouse-age lookups below and is released
        ' again at the end of the load.
        objParameterToRead = New EBIParameters
        '-------------Set values for EDR, Waiver, ADR
        cmbSalesChannel.SelectedIndex = 0
        ' ValidateInputData checks against these limits. The minimum annual premium of 48000 is
        ' also used as the starting modal premium.
        iMinAge = 35
        iMaxAge = 60
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        iMinAnnualPremium = 48000
        txtPODModalPremium.Text = iMinAnnualPremium

        '-----------------------------Rider SA values



        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000

        intRiderExitAge = 75

        ' The list is cleared and refilled according to the channel flag, which drops the earlier
        ' selection, so index 0 is selected again afterwards.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)
        ' Day and month indexes are today's day and month minus one, because the combo lists are
        ' zero-based.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1

        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' If the current year is Y, the years run from Y minus the maximum spouse age up to Y
        ' minus the minimum, oldest first, so index 0 picks the oldest allowed year.
        Dim intYear As Integer = Integer.Parse((DatePart(DateInterval.Year, Now).ToString)) - iMaxSpouseAge
        Dim intYearupto As Integer = Integer.Parse((DatePart(DateInterval.Year, Now).ToString)) - iMinSpouseAge
        For i As Integer = intYear To intYearupto
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Caps the day to the length of the selected month. For example, day 31 in a 30-day month
        ' gives index 29, which is day 30.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' Builds a month/day/year string, parses it with the invariant culture, and shows the age
        ' computed from it.
        txtPODChildAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        MaritalChange()


        ' The proof and first-premium combos always get True, while the renewal payment mode
        ' follows blnShowDeleteButton.
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)


        cmbPODPaymentMode.SelectedIndex = 0
        ' Calls the handler directly, since the index may already have been 0 and no change event
        ' would fire to set BaseProdPaymentMode.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True
        ' In Edit mode the saved application is loaded after all defaults are set, so its values
        ' replace them.
        If objFrmProduct.Tag.ToString = "Edit" Then Call LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub
    

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' Only when the delete button is hidden is the parent form told about the new payment
        ' mode.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub
    ''' <summary>
    ''' Refills the payment-mode list and restores the previous choice, mapping the old index
    ''' through SetPayModeIndex.
    ''' </summary>
    Public Sub UpdateMode()
        Dim PayMode As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(PayMode)
    End Sub
    Public Overrides Sub PopulateTerm()
    End Sub
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange() 
        ' Upfront values are refilled only after the load has finished and LoadEXE is set.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then

        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()

        ' Copies the current Age into iAge whenever the date of birth changes.
        iAge = Age

    End Sub


    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean

        Return True

    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' Yearly counts as 1, Half-Yearly as 2 and any other mode as 12 payments a year. For
        ' example, a monthly premium of 4000 gives 48000 a year.
        Dim intModeForAnnB As Integer = 0
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                intModeForAnnB = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                intModeForAnnB = 2
            Else
                intModeForAnnB = 12
            End If
        End If
        dblAnnualPremium = Double.Parse((Double.Parse(txtPODModalPremium.Text) * intModeForAnnB))


        ' A True result from the parent form's basic check ends validation with False.
        If objFrmProduct.ValidateBasicInput() Then Return False
        ' For monthly mode the floor is 48000 \ 12 = 4000. A modal premium of 3900 gives 46800 \
        ' 12 = 3900, which is below the floor, so the box is reset to 4000.
        If (dblAnnualPremium \ intModeForAnnB) < (iMinAnnualPremium \ intModeForAnnB) Then
            MessageBox.Show("Modal Premium should not be less than " & Math.Round((iMinAnnualPremium \ intModeForAnnB)), StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Text = Math.Round((iMinAnnualPremium \ intModeForAnnB))
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        ' Maturity age is the current age plus the term. Age 40 with a term of 30 gives 70, which
        ' fits; a term of 50 gives 90, which is over the 80 limit.
        If Age + Convert.ToInt64(txtTerm.Text) > iMaxMaturityAge Then
            MessageBox.Show("Maximum Maturity Age is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age + Convert.ToInt64(txtTerm.Text) < iMinMaturityAge Then
            MessageBox.Show("Minimum Maturity Age is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asciiValue As Integer = Asc(e.KeyChar)

        ' When onlynumber returns True the key press is marked handled and never reaches the text
        ' box.
        e.Handled = onlynumber(asciiValue)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box is set back to 0 so later parsing always finds a number.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else

        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the parameter reader when the control is disposed.
        objParameterToRead = Nothing

    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is reset before the check so the generation runs for this product alone.
        Combo = False
        If ValidateInputData() Then
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            Cursor = Cursors.Default
        End If

    End Sub

    Public Overrides Sub InsertProdToCombo()

        If AgeProofType(AgeProof) Then
            ' Sends the product name, the modal premium, the payment mode and the modal premium
            ' again to InsertIntoCombo.
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)

        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)

        End If

    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
