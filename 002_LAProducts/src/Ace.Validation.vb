' Checks the product's input form, keeps the sum assured within limits, and produces the benefit
' illustration. The Generate button runs a chain of checks: the first one to fail shows a message,
' may move focus to the control, and stops the run. If every check passes and no popup is needed,
' the form values are copied into EbiInput, the AC table is cleared, and the scenario run and the
' "AC" report follow. When the payment mode or ECS city is validated, the pay mode and sum assured
' are recalculated. The sum-assured rules may rewrite the form's text boxes as a side effect.
Partial Public Class Ace
    Inherits Product

#Region " Validate  User Input "

    ''' <summary>
    ''' UpDatePremiumAmount runs before any check so the premium boxes read below are current. The
    ''' order of the checks sets which message the user sees first.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' Validation Start 
        ' Calling Validate Basic Input (Name , Age ,Gender)
        UpDatePremiumAmount()


        If objFrmProduct.ValidateBasicInput Then Return False

        If Me.Age < intMinAge Then
            MessageBox.Show("Applicant Age should be equal or greater than " & intMinAge & " Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Me.Age > intMaxAge Then
            MessageBox.Show("Applicant Age should be equal or less than " & intMaxAge & " Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Me.Age + Int32.Parse(cmbPODTermofIllustration.Text) > (intMaxAge + intMinTerm) Then
            MessageBox.Show("Maturity Age becoming greater than Maximum Maturity Age " & intVestingAge & " Years,Please adjust term.", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) + Age < 18 Then
            MessageBox.Show("Minimum Age at maturity is 18 years,Please adjust term ", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf Int32.Parse(cmbPODTermofIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return False
        ElseIf Not ValidateBaseSA() Then
            Return False
        ElseIf Not ValidateAllRidersData() Then
            Return False
        ElseIf Not ValidateNewFunds7(txtMultiCapGrowth, txtMultiBalaced, txtbluechip, txtOpportunity, txtDynamic, _
            txtMoneyMarket, txtIncome, _
        StrProductName, cmbPODPortfolioStratergy.SelectedIndex) Then
            Return False
        ElseIf Not ValidateModalPremium() Then
            Return False
        ElseIf Not CheckSustainability() Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Finds the minimum modal premium for the payment mode. Yearly uses intMinAP, half-yearly uses
    ''' half of it, and any other mode, including the monthly ones, uses intMinMonthly. The result
    ''' is returned by assigning to the function name.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean

        'Check Modal Premium
        Dim intMonthCount As Integer
        Dim dblAnnualPremium, dblMonthlyPremium, dblModalPremium As Double

        'Assume every thing is fine 
        ValidateModalPremium = True

        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                dblModalPremium = intMinAP
            Case "HALF-YEARLY"
                dblModalPremium = intMinAP / 2
            Case Else
                dblModalPremium = intMinMonthly
        End Select

        ' On failure the modal premium is reset to the minimum, and the sum assured becomes five
        ' times the current annual premium text. The annual premium box itself is not updated
        ' here.
        If Double.Parse(txtPODModalPremium.Text) < dblModalPremium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & dblModalPremium, StrProductName)
            txtPODModalPremium.Text = dblModalPremium.ToString
            txtPODSumAssured.Text = txtPODAnnualPremium.Text * 5
            ValidateModalPremium = False
        End If

    End Function

    ''' <summary>
    ''' Looks up the sum-assured multiple for strategy 1 and the applicant's age. A sum assured up
    ''' to annual premium × multiple is accepted. A sum assured up to 100000 is also accepted when
    ''' that product is under 100000 and the age is 41 to 65. Otherwise the sum assured is capped at
    ''' Max(product, 100000) and False is returned. For example, with AP 20000 and multiple 5, a sum
    ''' assured of 150000 is reset to 100000.
    ''' </summary>
    Private Function CheckSustainability() As Boolean

        Dim dblValue1, dblValue2, dblSAMultiple As Double
        Dim intStrategy As Integer = 1

        objParameterToRead = New EBIParameters

        ' Age 0 is mapped to 1 so the lookup always gets a key of at least 1.
        dblSAMultiple = objParameterToRead.getValueLookUp("AC_SAMultiple", intStrategy, IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)))

        ' if annual premium * multiple < 100000, age between 41 and 65 and sum assured <= 100000
        If (Double.Parse(txtPODAnnualPremium.Text) * dblSAMultiple < 100000) And (IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)) <= 65 And IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)) >= 41) And (Double.Parse(txtPODSumAssured.Text) <= 100000) Then
            Return True
        ElseIf Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODAnnualPremium.Text) * dblSAMultiple Then
            Return True
        Else
            txtPODSumAssured.Text = Math.Max(Double.Parse(txtPODAnnualPremium.Text) * dblSAMultiple, 100000)
            MessageBox.Show("The maximum Sum Assured allowed is Rs." & Math.Max(Double.Parse(txtPODAnnualPremium.Text) * dblSAMultiple, 100000), StrProductName)
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Handles the Validated event of both the payment mode and ECS city combos. The pay-mode
    ''' update is skipped while blnShowDeleteButton is True, but the sum assured is recalculated
    ''' every time.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated

        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()

        CalculateSumAssured()
    End Sub

    ''' <summary>
    ''' Raises a sum assured that is at or below five times the annual premium to Max(5 × AP,
    ''' 100000). With AP 30000, 120000 becomes 150000; 200000 is left alone; with AP 10000, 40000
    ''' becomes 100000. Nothing happens when the annual premium box is empty.
    ''' </summary>
    Private Sub CalculateSumAssured()

        If Len(txtPODAnnualPremium.Text) <> 0 Then
            If Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODAnnualPremium.Text) * 5 Then
                txtPODSumAssured.Text = Math.Max(txtPODAnnualPremium.Text * 5, 100000)
            End If

        End If

    End Sub

    Public Sub UpdateMode()

        ' The current selection is saved first, because repopulating the list loses it.
        ' SetPayModeIndex then maps it back.
        Dim intPODPayModeIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intPODPayModeIndex)


        ' The city is enabled by default. If the base product pays "Monthly-ECS", its city is
        ' copied in and the combo is locked to match.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub


    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        ' Combo is cleared before validation. If ShowPopUp returns True, focus goes to the combo
        ' popup and nothing is generated.
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("AC")
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

#Region " EBI_Generate "

    ''' <summary>
    ''' Integer.Parse throws if the total first premium or modal premium text is empty or has
    ''' decimals.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()

        ' insert in combo box and Combo 
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))

    End Sub

    ''' <summary>
    ''' Val turns non-numeric text into 0 instead of failing. The illustration term also serves as
    ''' the premium payment term.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Val(Me.cmbPODTermofIllustration.Text)
        EbiInput.PremiumPaymentTerm = Val(Me.cmbPODTermofIllustration.Text)
        EbiInput.DeathBenefit = Val(Me.txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Val(Me.txtFRDRiderSA1.Text)
        EbiInput.ADBRTerm = Val(Me.txtFRDRiderTerm1.Text)
        EbiInput.CIRTerm = Val(Me.txtFRDRiderTerm1.Text)
        EbiInput.CIRSumAssured = Val(Me.txtFRDRiderSA2.Text)
        EbiInput.WOPTerm = Val(Me.txtFRDRiderTerm2.Text)
        EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text
        EbiInput.PremiumAmount = Val(Me.txtPODAnnualPremium.Text)
        EbiInput.ModalPremium = Val(Me.txtPODModalPremium.Text)
        EbiInput.PortfolioStratery = Me.cmbPODPortfolioStratergy.SelectedIndex
        ' Fund boxes hold percentages, and the engine takes fractions, so 25 becomes 0.25.
        EbiInput.OpportunityPCT = Val(txtOpportunity.Text) / 100
        EbiInput.MultiCapGrowthPCT = Val(txtMultiCapGrowth.Text) / 100
        EbiInput.BluechipPCT = Val(txtbluechip.Text) / 100
        EbiInput.MultiCapBalPCT = Val(txtMultiBalaced.Text) / 100
        EbiInput.IncomePCT = Val(txtIncome.Text) / 100
        EbiInput.MoneyMarketPCT = Val(txtMoneyMarket.Text) / 100
        EbiInput.DynamicPEPCT = Val(txtDynamic.Text) / 100
        EbiInput.RGF = IIf(Me.chkFRDRGF.Checked, True, False)
        EbiInput.ULIPTaxPercent = 0.103

        bADBR_LTM = chkFRDRider1.Checked
        bCIR_LTM = chkFRDRider2.Checked

        ' Any gender other than "MALE", in any letter case, gets GenderID 2 and the "Ms." prefix.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If


        ' All earlier rows in AC are deleted before the scenario run, so old results do not mix
        ' with new ones.
        strSQL(0) = "Delete * from AC"
        objDB.ExecuteNonSql(strSQL)

        EBI_Generate_Scenario_AC()
    End Sub

    ''' <summary>
    ''' Returns the modal premium only in months when a payment falls due, and 0 otherwise. Yearly
    ''' or annual pays in months 1, 13, 25…; half-yearly in 1, 7, 13…; any mode starting with
    ''' "MONTHLY" pays every month. Any other frequency always returns 0; for example, half-yearly
    ''' month 8 gives 0.
    ''' </summary>
    Public Function GetAnnualPremium_AC(ByVal strPremiumFrequency As String, ByVal intYear As Int32, _
                                   ByVal intMonth As Int32, ByVal dblModalPremium As Double) As Double
        'Set the Annual Premium
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And (intMonth Mod 12) = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And (intMonth Mod 6) = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function
#End Region

End Class
