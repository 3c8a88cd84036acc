' Validates a product entry form and, when every check passes, turns its control values into an
' illustration input and runs the scenario calculation and report. ValidateInputData runs its
' checks in a fixed order and stops at the first failure; most failures show a message box and
' move focus to the faulty control. Some helpers also correct values, such as rounding the modal
' premium or capping the sum assured, and then return False so the user sees the change and must
' click again. btnGenerateEBI_Click generates only after validation succeeds: EBI_Generate fills
' EbiInput, clears the PW table and then calls EBI_Generate_Scenario_PW.
Imports System.Windows.forms
Imports System.io

Partial Public Class PremierWealth
    Inherits Product

    ''' <summary>
    ''' An emptied rider sum assured box is reset to "0" so later parsing finds a number; the reset
    ''' raises TextChanged again, but the text is no longer empty, so it does not loop.
    ''' </summary>
    Private Sub txtFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.TextChanged, txtFRDRiderSA2.TextChanged
        If sender.Text = String.Empty Then
            sender.Text = 0
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' The premium is recalculated first so that every check below reads current amounts.
        UpDatePremiumAmount()
        ' A True result from ValidateBasicInput is treated as a failure and stops validation.
        If objFrmProduct.ValidateBasicInput Then Return (False)
        ' This is the age at the end of the term. For example, with Age 10, term 5 and intMinAge
        ' 18, 15 < 18, so the message asks for an age of at least 13.
        If Age + Integer.Parse(cmbPODTermofIllustration.Text) < intMinAge Then
            MessageBox.Show("Applicant Age should be equal or greater than " & intMinAge - Integer.Parse(cmbPODTermofIllustration.Text) & " Years", StrProductName, MessageBoxButtons.OK)
            Return (False)
        ElseIf Age + Integer.Parse(cmbPODTermofIllustration.Text) > intMaxAge + intMinTerm Then
            MessageBox.Show("Maturity Age becoming greater than Maximum Maturity Age " & intVestingAge & " Years,Please adjust term.", StrProductName, MessageBoxButtons.OK)
            Return (False)
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return (False)
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return (False)
        ElseIf Integer.Parse(cmbPODTermofIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return (False)
        ElseIf Integer.Parse(cmbPODTermofIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return (False)
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return (False)
        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return (False)
        ElseIf Not (ValidateBaseSA()) Then
            Return (False)
        ElseIf Not (ValidateAllRidersData()) Then
            Return (False)
        ElseIf Not ValidateNewFunds7(txtMultiCapGrowth, txtMultiBalaced, txtbluechip, txtOpportunity, txtDynamic, txtMoneyMarket, txtIncome, StrProductName, cmbPODPortfolioStratergy.SelectedIndex) Then
            Return (False)
        ElseIf Not (ValidateModalPremium()) Then
            Return (False)
        ElseIf Not (CheckSustainability()) Then  'Sustainability Logic
            Return (False)
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Returns True unless the user cancels a rounding prompt or the rounded premium is below the
    ''' minimum for the mode: intMinAP for yearly, 6000 for half-yearly, otherwise intMinMonthly.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        ValidateModalPremium = True
        Dim dblRound As Double
        Dim dblModalPremium As Double
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                dblModalPremium = intMinAP
            Case "HALF-YEARLY"
                dblModalPremium = 6000
            Case Else
                dblModalPremium = intMinMonthly
        End Select

        ' The premium is rounded to the nearest 100, with 50 rounding up. For example, 12345
        ' becomes 12300 and 12375 becomes 12400; an exact multiple of 100 gets no prompt.
        dblRound = Double.Parse(txtPODModalPremium.Text) Mod (100)
        If dblRound > 0 And dblRound < 50 Then
            If MessageBox.Show("Your premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - dblRound & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODModalPremium.Text = (Double.Parse(txtPODModalPremium.Text) - dblRound).ToString
            Else
                Return (False)
            End If
        ElseIf dblRound >= 50 Then
            If MessageBox.Show("Your premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - dblRound + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODModalPremium.Text = (Double.Parse(txtPODModalPremium.Text) - dblRound + 100).ToString
            Else
                Return (False)
            End If
        End If
        ' The minimum is checked against the rounded premium. On failure the premium is set to the
        ' minimum and the sum assured to five times the annual premium.
        If Double.Parse(txtPODModalPremium.Text) < dblModalPremium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & dblModalPremium, StrProductName)
            txtPODModalPremium.Text = dblModalPremium.ToString
            txtPODSumAssured.Text = CDbl(txtPODAnnualPremium.Text) * 5
            Return (False)
        End If
    End Function
    ''' <summary>
    ''' The sum assured may be at most the annual premium times the PW_SAMultiple value for policy
    ''' year 1 at the applicant's age, with age 0 looked up as 1. For example, a premium of 20000
    ''' with a multiple of 10 allows 200000.
    ''' </summary>
    Private Function CheckSustainability() As Boolean
        Dim intPolicyYear As Integer
        intPolicyYear = 1
        objParameterToRead = New EBIParameters
        ' If that product is under 100000 and the applicant is 61 or older, a sum assured of up to
        ' 100000 is still accepted.
        If Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("PW_SAMultiple", intPolicyYear, IIf(Integer.Parse(Age) = 0, 1, Integer.Parse(Age))) < 100000 And _
            IIf(Integer.Parse(Age) = 0, 1, Integer.Parse(Age)) >= 61 And Double.Parse(txtPODSumAssured.Text) <= 100000 Then
            Return (True)
        ElseIf Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("PW_SAMultiple", intPolicyYear, IIf(Integer.Parse(Age) = 0, 1, Integer.Parse(Age))) Then
            Return (True)
        Else
            ' On failure the shown maximum is the larger of the product and 100000, and the field
            ' is overwritten with that value.
            MessageBox.Show("The maximum Sum Assured allowed is Rs." & Math.Max(Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("PW_SAMultiple", intPolicyYear, IIf(Integer.Parse(Age) = 0, 1, Integer.Parse(Age))), 100000), StrProductName)
            txtPODSumAssured.Text = Math.Max(Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("PW_SAMultiple", intPolicyYear, Integer.Parse(Age)), 100000)
            Return (False)  'sustainability
        End If
    End Function

    ''' <summary>
    ''' After the pay mode or ECS city is validated, the form updates the pay mode unless
    ''' blnShowDeleteButton is set, and the sum assured is then raised to its floor.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
        CalculateSumAssured()
    End Sub

    ''' <summary>
    ''' Keeps the sum assured at or above five times the annual premium; for example, an annual
    ''' premium of 24000 lifts a lower sum assured to 120000. Larger values are left alone, and an
    ''' empty annual premium skips the check.
    ''' </summary>
    Private Sub CalculateSumAssured()
        If Len(txtPODAnnualPremium.Text) = 0 Then
        ElseIf Double.Parse(txtPODSumAssured.Text) < Double.Parse(txtPODAnnualPremium.Text) * 5 Then
            txtPODSumAssured.Text = CDbl(txtPODAnnualPremium.Text) * 5
        End If
    End Sub
    ''' <summary>
    ''' Refills the pay-mode list and restores the earlier choice through SetPayModeIndex. When the
    ''' base product pays Monthly-ECS, the ECS city is fixed to the base product's city.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intPayModeIndex As Short
        intPayModeIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intPayModeIndex)
        cmbPODECSCity.Enabled = True
        If (BaseProdPaymentMode = "Monthly-ECS") Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation. If a pop-up is pending, focus goes to it and nothing
        ' is generated.
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.CReport("PW")
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Both premium boxes must hold whole-number text here, because Integer.Parse rejects
        ' decimals.
        Call InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Adds this product to the combo first, then copies the form into EbiInput. Val turns
    ''' non-numeric text into 0, and fund entries are percentages, so 25 becomes 0.25.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Convert.ToInt32(Val(cmbPODTermofIllustration.Text))
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(cmbPODTermofIllustration.Text))
        EbiInput.DeathBenefit = Convert.ToDouble(Val(txtPODSumAssured.Text))
        EbiInput.ADBRSumAssured = Convert.ToDouble(Val(txtFRDRiderSA1.Text))
        EbiInput.ADBRTerm = Convert.ToDouble(Val(txtFRDRiderTerm1.Text))
        EbiInput.CIRTerm = Convert.ToDouble(Val(txtFRDRiderTerm1.Text))
        EbiInput.CIRSumAssured = Convert.ToDouble(Val(txtFRDRiderSA2.Text))
        EbiInput.WOPTerm = Convert.ToInt32(Val(txtFRDRiderTerm2.Text))
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.PremiumAmount = Convert.ToDouble(Val(txtPODAnnualPremium.Text))
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtPODModalPremium.Text))
        EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex
        EbiInput.OpportunityPCT = (Convert.ToDouble(Val(txtOpportunity.Text)) / 100)
        EbiInput.MultiCapGrowthPCT = (Convert.ToDouble(Val(txtMultiCapGrowth.Text)) / 100)
        EbiInput.BluechipPCT = (Convert.ToDouble(Val(txtbluechip.Text)) / 100)
        EbiInput.MultiCapBalPCT = (Convert.ToDouble(Val(txtMultiBalaced.Text)) / 100)
        EbiInput.IncomePCT = (Convert.ToDouble(Val(txtIncome.Text)) / 100)
        EbiInput.MoneyMarketPCT = (Convert.ToDouble(Val(txtMoneyMarket.Text)) / 100)
        EbiInput.DynamicPEPCT = (Convert.ToDouble(Val(txtDynamic.Text)) / 100)
        EbiInput.RGF = IIf(chkFRDRGF.Checked = True, True, False)
        EbiInput.ULIPTaxPercent = 0.103

        ' Only the accidental death and critical illness rider flags follow their checkboxes; the
        ' lifetime, MSAR and WOP flags are always off here.
        bIsLifeTime_LTM = False

        bADBR_LTM = chkFRDRider1.Checked
        bCIR_LTM = chkFRDRider2.Checked

        bMSAR_LTM = False
        bWOP_LTM = False

        ' Any gender other than MALE gets ID 2 and the "Ms." prefix.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select

        ' Old rows in PW are deleted before the scenario run writes new ones, so results from an
        ' earlier run do not mix in.
        strSQL(0) = "Delete * from PW"
        objDB.ExecuteNonSql(strSQL)
      
        EBI_Generate_Scenario_PW()
       
    End Sub

    ''' <summary>
    ''' Returns the modal premium only in the months a payment is due, ignoring case: month 1, 13,
    ''' 25 and so on for yearly or annual; month 1, 7, 13 and so on for half-yearly; and every month
    ''' for any mode that starts with MONTHLY. All other months return 0.
    ''' </summary>
    Public Function GetAnnualPremium_PW(ByVal strPremiumFrequency As String, ByVal intYear As Int32, ByVal intMonth As Int32, ByVal dblModalPremium As Double) As Double

        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return (dblModalPremium)
        Else
            Return (0)
        End If
    End Function

End Class
