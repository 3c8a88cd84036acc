' Drives the input screen for a money-back plan that pays income over 3 or 5 years. The load
' handler fills defaults and drop-downs, then sets LoadComplete and LoadEXE; until then, the
' change handlers skip their recalculation. Changes to payment mode, payment term, income options
' and sum assured multiple keep several shared fields current: intPremiumFrequency,
' iMinAnnualPremium, ppt and the annual premium and sum assured boxes. The EBI button runs
' ValidateInputData and then EBI_Generate. EBI_Generate splits the premium across the payouts,
' computes each payout, wraps the results in an XML response and opens it as a PDF.
#Region "   Namespace Import "
Imports System.Math
Imports LAProducts.Common
Imports System.Text
Imports System.Collections.Generic
Imports LAProducts.clsBackend
Imports LAProducts.InputXml
#End Region

Partial Public Class MoneyBackSolution
    Inherits Product

#Region " Data Member "

#End Region

    Private Sub UserControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays False until the drop-downs are filled, so the SelectedIndexChanged handlers fired
        ' by the defaults below skip their recalculation.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton 'To show the delete button depending on the flag value

        If blnSetData = True Then
            UpdateLASection()
        End If

        cmbPODPaymentMode.SelectedIndex = 0      ' Setting the default index to 0

        objParameterToRead = New EBIParameters      ' Created an object of class EBIParameters (byval safe)

        cmbSalesChannel.SelectedIndex = 0               ' Setting the default Sales Channel to 0
        cmbSAMult.Enabled = False               ' Setting the default MultipleSA(Sum Assured) option to disabled
        cmbIncomeStartYear.SelectedIndex = 0
        cmbPPOption.SelectedIndex = 0           'Setting the defualt Payment Pattern Option to 0
        iMinAge = 0
        iMaxAge = 50
        iMinMaturityAge = 18
        iMaxMaturityAge = 70

        txtPODModalPremium.Text = iMinAnnualPremium 'minimum annual premium

        ' Clearing the items drops the selection made above, so the sales channel is selected
        ' again once the list for the current flag is in place.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"}) ' Added logic to add sales channel on the basis of flag
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        cmbSAMult.SelectedIndex = 0

        Dim i As Integer
        For i = Integer.Parse(DatePart(DateInterval.Year, Now())) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now())) - iMinSpouseAge
        Next

        MaritalChange()

        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)     'populating address proof combobox
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)   ' First page drop down payment mode
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True) ' ECS city
        cmbPODECSCity.SelectedIndex = 0
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbIncomeMode.SelectedIndex = 0
        cmbIncomeYears.SelectedIndex = 0
        objParameterToRead = Nothing

        ' From here on, the payment mode and multiple handlers run their full recalculation of
        ' premium and sum assured.
        LoadComplete = True

        LoadEXE = True
        ' This is set again after LoadComplete, so any index change it causes now runs the payment
        ' mode handler's frequency and premium logic.
        cmbPODPaymentMode.SelectedIndex = 0

        AllocateUpfrontValues()
        ' In edit mode, the saved application is loaded last, so its values replace the defaults
        ' set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

#Region "   CASE '1'    "

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated

        ' The flag picks which path runs, so the form-wide pay mode update is called only when the
        ' delete button is hidden.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    Sub UpdateMode()
        ' Keeps the old position so that SetPayModeIndex can map it to the matching entry in the
        ' rebuilt list.
        Dim intOldMode As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intOldMode)
    End Sub

    ' Populating the term as per the policy holders age to be generated
    'It is used so that no need of that sub is implemented on all usercontrols
    Public Overrides Sub PopulateTerm()

    End Sub

    ' Value change of term
    ' It is used so that no need of that sub is implemented on all usercontrols
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the sum assured for the current age first; the upfront values are filled only after
        ' loading has finished.
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub


    ' Function handles the values of term on the basis of change in Date of Birth
    Public Overrides Sub DateOfBirthChange()

    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Uses age bands. From 45 to 54 the multiple can be chosen, starting at the first entry.
        ' Below 45 the multiple is fixed at 10, and above 54 at 7. Example: an annual premium of
        ' 60000 at age 30 gives a sum assured of 600000. Setting SelectedIndex can also raise
        ' cmbSAMult_SelectedIndexChanged, which recomputes the sum assured from the multiple box.
        If Age >= 45 And Age <= 54 Then ' Setting Sum Assured multiple as per the age condition
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 10
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 7
        End If
    End Sub

    ' Suma assured validation
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' All the work is skipped during load; LoadComplete turns it on.
        If LoadComplete = True Then
            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True    ' Visibility of ECS
                cmbPODECSCity.Visible = True    ' Visibility of ECS
            Else
                lblPODECSCity.Visible = False   ' Visibility of ECS
                cmbPODECSCity.Visible = False   ' Visibility of ECS
            End If

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If


            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If

            ' Frequency is the number of payments per year: text with "yearly" gives 1, text with
            ' "half" gives 2, and every other mode gives 12.
            If (cmbPODPaymentMode.Text.ToLower.Contains("yearly")) Then
                intPremiumFrequency = 1
            ElseIf (cmbPODPaymentMode.Text.ToLower.Contains("half")) Then
                intPremiumFrequency = 2
            Else
                intPremiumFrequency = 12
            End If


            ' The annual premium is the modal premium times the frequency. For example, 5000
            ' monthly gives 60000, and with a multiple of 10 the sum assured is 600000.
            ' Integer.Parse throws if either box holds text that is not a whole number.
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' Sets the frequency and dblMode from the exact mode text. An unknown mode falls back to
        ' yearly with dblMode 0.
        Select Case cmbPODPaymentMode.Text.ToUpper
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select

        ' A True result from the form's basic check stops validation here. It returns False with
        ' no message from this control.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        If Age < iMinAge Then ' Checking for Minimum Age
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then ' Checking for Maximum Age
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Integer.Parse(txtPODModalPremium.Text) < Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Round(iMinAnnualPremium / intPremiumFrequency)
            Return False
        Else
            Return True
        End If


    End Function

    Private Sub txtSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim chAscii As Integer
        chAscii = Asc(e.KeyChar)
        ' Handled set to True discards the key, so what onlynumber returns for the character code
        ' decides whether it is typed.
        e.Handled = onlynumber(chAscii)
    End Sub

    Private Sub cmbPPOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPPOption.SelectedIndexChanged, cmbIncomeYears.SelectedIndexChanged, cmbIncomeMode.SelectedIndexChanged   'Assigning the premium according to payment term option
        ' Alternate-year income spaces the payouts two years apart, so the payout span doubles.
        If cmbIncomeMode.Text.ToUpper.Contains("ALTERNATE") Then
            iPolicyfrequency = 2
        Else
            iPolicyfrequency = 1
        End If
        ' Sets the minimum annual premium from the payment term and the payout years. A 7-year
        ' term gives 54000 for 3 payout years and 90000 otherwise. Any other term gives 36000 for
        ' 3 payout years and 60000 otherwise.
        If cmbPPOption.Text.Contains("7") Then
            If cmbIncomeYears.Text.Contains("3") Then
                iMinAnnualPremium = 54000
                ' The maturity year is the income start year plus the gaps between payouts. For
                ' example, a start year of 15 with 5 alternate-year payouts gives 15 + 4 × 2 = 23.
                ' Convert.ToInt16 throws if the start year box is empty.
                iPolicyMaturity = Convert.ToInt16(cmbIncomeStartYear.Text) + (2 * iPolicyfrequency)
            Else
                iMinAnnualPremium = 90000
                iPolicyMaturity = Convert.ToInt16(cmbIncomeStartYear.Text) + (4 * iPolicyfrequency)
            End If

        Else
            If cmbIncomeYears.Text.Contains("3") Then
                iMinAnnualPremium = 36000
                iPolicyMaturity = Convert.ToInt16(cmbIncomeStartYear.Text) + (2 * iPolicyfrequency)
            Else
                iMinAnnualPremium = 60000
                iPolicyMaturity = Convert.ToInt16(cmbIncomeStartYear.Text) + (4 * iPolicyfrequency)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Also handles cmbPPOption, so a change of payment term runs both this handler and the minimum
    ''' premium handler above.
    ''' </summary>
    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPOption.SelectedIndexChanged, cmbSAMult.SelectedIndexChanged
        If LoadComplete Then ' Restricting the method to invoke on load
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
            If cmbPPOption.Text.Contains("7") Then
                ppt = 7
            Else

                ppt = 10
            End If

            cmbIncomeStartYear.Items.Clear()
            ' Income can start from the payment term plus 5 up to 25. A 7-year term lists 12 to
            ' 25, and a 10-year term lists 15 to 25. The first entry is then selected.
            For ik As Integer = (ppt + 5) To 25
                cmbIncomeStartYear.Items.Add(ik)
            Next
            cmbIncomeStartYear.SelectedIndex = 0

        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

#End Region


    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Marks the illustration as a single-product run before validation and generation.
        Combo = False

        If ValidateInputData() = True Then


            ' The wait cursor is shown only while generation runs and only after validation
            ' passes.
            Cursor = Cursors.WaitCursor
            EBI_Generate() 'call EBI function
            Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        If (AgeProofType(AgeProof) = True) Then
            ' Adds this product to the combination list with its name, payment mode and the modal
            ' premium, which is passed for both premium arguments.
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns the sum of the products of elements at the same position. For example, {1, 2} and
    ''' {3, 4} give 11, and an empty BE_VAL gives 0. ASS_MIX must be at least as long as BE_VAL, or
    ''' the loop goes out of range. The Int16 index limits the length to 32767.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double

        Dim i As Int16
        Dim inter As Double
        sumProduct = 0
        For i = 0 To BE_VAL.Length - 1
            inter = ((BE_VAL(i) * ASS_MIX(i)))
            sumProduct = sumProduct + inter
        Next
    End Function

    ''' <summary>
    ''' Acts as a ceiling. Any fractional value moves up to the next whole number: 2.3 rounds to 2
    ''' and then becomes 3, while 2.7 rounds to 3 and stays 3. Whole numbers are unchanged. CInt
    ''' overflows for values outside the Integer range.
    ''' </summary>
    Function ExcelRound1(ByVal dblAmount As Double) As Integer

        Dim dblAmount1 As Integer


        dblAmount1 = CInt(System.Math.Round(dblAmount))

        If dblAmount > dblAmount1 Then dblAmount1 = dblAmount1 + 1

        Return dblAmount1

    End Function


    Public Overrides Sub EBI_Generate()
        ' The income start year is the first payout's term, and the payout count is 3 when the
        ' income years text contains "3" and 5 otherwise.
        Dim intStartAge As Integer = Convert.ToInt64(cmbIncomeStartYear.Text)
        Dim intPayoutTerm As Integer = IIf(cmbIncomeYears.Text.Contains("3"), 3, 5)
        Dim TradInput As New TradInputParameter
        Dim inLifeAge As Integer = intStartAge
        ' The arrays are sized for every payout and for the latest possible term. For example,
        ' start year 15 with 5 payouts gives a 5 by 25 array.
        Dim arrDBOutput_SS(intPayoutTerm - 1, intStartAge + (intPayoutTerm * 2) - 1) As TraditionalOutputParameters
        Dim arrPayout_SS(intPayoutTerm - 1, intStartAge + (intPayoutTerm * 2) - 1) As TraditionalOutputParameters

        Dim msg1Builder As New StringBuilder
        Dim cDBOutput1Builder As New StringBuilder
        Dim sssBuilder As New StringBuilder
        Dim outputBuilder As New StringBuilder
        Dim CLBAv As New StringBuilder
        Dim currentIteration As Integer

        TradInput.PlanType = cmbIncomeMode.Text
        TradInput.PayoutTerm = intPayoutTerm
        TradInput.saMultiple = Convert.ToDouble(cmbSAMult.Text)
        TradInput.Age = Age
        TradInput.PremiumPaymentTerm = ppt
        TradInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        ' Modal premium, annual premium and sum assured are split evenly over the payouts, so each
        ' payout is computed as its own policy. For example, 60000 a year over 5 payouts gives
        ' 12000 each.
        TradInput.ModalPremium = Double.Parse(txtPODModalPremium.Text) / intPayoutTerm
        TradInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text) / intPayoutTerm
        TradInput.salesChannel = cmbSalesChannel.Text
        TradInput.SumAssured = Convert.ToDouble(txtSumAssured.Text) / intPayoutTerm
        TradInput.FirstName = FirstName
        TradInput.LastName = LastName
        TradInput.Gender = Gender
        TradInput.premiumFrequency = CInt(intPremiumFrequency)
        TradInput.ModeOfIncome = "Yearly"

        ' Each pass computes one payout with Term set to its year. The year then moves on by 1, or
        ' by 2 for alternate-year income. For example, start year 15 with 3 alternate payouts
        ' gives terms 15, 17 and 19. currentIteration keeps the last step size for the
        ' illustration builder.
        For j As Integer = 1 To intPayoutTerm
            TradInput.Term = inLifeAge
            generateSSoutput(arrPayout_SS, arrDBOutput_SS, TradInput, j)
            If cmbIncomeMode.Text.ToUpper.Contains("ALTERNATE") Then
                inLifeAge = inLifeAge + 2
                currentIteration = 2
            Else
                inLifeAge = inLifeAge + 1
                currentIteration = 1
            End If
        Next
        msg1Builder = GenerateIllustrationforBJ(TradInput, arrPayout_SS, arrDBOutput_SS, currentIteration)
        outputBuilder.Append("<EBIResponse>")
        ' Names are escaped with SecurityElement.Escape, and the age proof is escaped by hand for
        ' &, < and >, so markup characters in them stay text in the XML.
        outputBuilder.Append("<FirstName>" & System.Security.SecurityElement.Escape(TradInput.FirstName) & "</FirstName>")
        outputBuilder.Append("<LastName>" & System.Security.SecurityElement.Escape(TradInput.LastName) & "</LastName>")
        outputBuilder.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
        outputBuilder.Append("<Gender>" + Gender + "</Gender>")
        outputBuilder.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
        outputBuilder.Append("<Staff>" & ServiceTaxNotApplicable.ToString & "</Staff>")
        outputBuilder.Append("<Age>" & TradInput.Age.ToString & "</Age>")
        ' Written as 1 or 0 from the TradInput copy, while the Staff element takes the control's
        ' own ServiceTaxNotApplicable value.
        outputBuilder.Append("<ServiceTaxNotApplicable>" + IIf(TradInput.ServiceTaxNotApplicable, "1", "0") + "</ServiceTaxNotApplicable>")
        outputBuilder.Append("<AgeProof>" & AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</AgeProof>")
        outputBuilder.Append(msg1Builder)
        ' Every response built here carries the success code, since failures stop earlier in
        ' validation.
        outputBuilder.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
        outputBuilder.Append("</EBIResponse>")

        ds = create_dataSet(outputBuilder)
        Cursor = Cursors.WaitCursor
        Dim outputFileName As String

        outputFileName = CreatePDF(ds)
        ' Process.Start opens the generated PDF with whatever program the shell has set for that
        ' file type.
        System.Diagnostics.Process.Start(outputFileName)
        Me.Cursor = Cursors.Default

    End Sub

End Class
