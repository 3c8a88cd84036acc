' Product entry screen that loads age, term and premium limits from EBIParameters on Load and
' keeps annual premium, first premium and sum assured in step with the modal premium typed in.
' Leaving the premium box rounds it up to a multiple of 100 and clamps it to the yearly limits,
' and ValidateInputData then checks age, mode, ECS city, premium bounds and the sum assured floor
' and cap. The cap comes from SumAssuredSustability, which stores the age-based multiple in
' dSumAssuredMultiple. When the delete button is hidden, this screen's mode and ECS city are saved
' as BaseProd values that UpdateMode later uses to lock the ECS city. WriteApplicantData copies
' the applicant's properties into row 0 of the DataSet.
Partial Public Class PinnacleII
    Inherits Product

#Region " Declaration Section "

#End Region

#Region " Form Events"

    Private Sub PinnacleII_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False while the dropdowns and limits below are being set, and becomes
        ' True only before an Edit load.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on B_OBTERO_SaleChannel, and index 0 of whichever list is
        ' loaded is selected further down.
        If Not B_OBTERO_SaleChannel Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        ' Each limit is read from EBIParameters at index 0 of its named entry. The minimum term
        ' comes from the PIN2_PPT entry, and the maximum term from Test_Term.
        intMinAge = objParameterToRead.getValueForSArray("PIN2_MinApplicantAge", 0)
        intMaxAge = objParameterToRead.getValueForSArray("PIN2_MaxApplicantAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("PIN2_PPT", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("Test_Term", 0)
        intMaxAgeAtMaturity = objParameterToRead.getValueForSArray("PIN2_MaxAgeAtMaturity", 0)
        intMinAnnualPremium = objParameterToRead.getValueForSArray("PIN2_MinAnnualPremium", 0)
        intMaxAnnualPremium = objParameterToRead.getValueForSArray("PIN2_MaxAnnualPremium", 0)

        ' The policy term is fixed at 10, and EDRiders uses it to work out rider terms.
        txtPODTerm.Text = 10

        ' Rider rules are fixed here rather than read as parameters: entry age 18 to 65, sum
        ' assured 50000 to 2500000, and exit by age 75.
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        ' Setting the premium text raises TextChanged, which fills the sum assured. That is why
        ' dSumAssured is read only on the next line.
        txtPODModalPremium.Text = intMinAnnualPremium.ToString
        dSumAssured = txtPODSumAssured.Text
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)
        cmbSalesChannel.SelectedIndex = 0
        ' UpdateLASection runs only when blnSetData is set, and it runs before LoadComplete is set
        ' to True.
        If blnSetData Then
            UpdateLASection()
        End If
        LoadComplete = True
        ' An Edit load restores saved data after every default above is in place, so the saved
        ' values overwrite those defaults.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(Me.strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub PinnacleII_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

#End Region

#Region " Proposal Form Detail Events"

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city is remembered as the base product's only when the delete button is hidden
        ' and the mode is Monthly-ECS. UpdateMode restores it from there.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty premium is set to 0 first, because Double.Parse in UpDatePremiumAmount would
        ' throw on an empty string.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    ''' <summary>
    ''' Only Yearly mode copies the modal premium into the annual and first premium boxes. Any other
    ''' mode leaves them as they are.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Setting an empty box to 0 raises TextChanged again, and that nested call takes the Else
        ' branch with "0".
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ' The sum assured is 10 times the annual premium under age 45 and 7 times from 45 up.
            ' For example, 24000 at age 30 gives 240000, the same floor ValidateInputData checks.
            If Age < 45 Then
                txtPODSumAssured.Text = Convert.ToString(CDbl(txtPODAnnualPremium.Text) * 10)
            Else
                txtPODSumAssured.Text = Convert.ToString(CDbl(txtPODAnnualPremium.Text) * 7)
            End If
            dSumAssured = txtPODSumAssured.Text
        End If
        ' The rider 3 checkbox handler runs after every premium change, including the reset to 0.
        chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' A True result from onlynumber marks the key as handled, so it is not entered.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim dblMinPremium, dblMaxPremium, dblValidatePremium As Double
        ' IEEERemainder returns a value between -50 and 50, and both branches round the premium up
        ' to the next hundred. For example, 1230 gives 30 and adds 70 to reach 1300, and 1270
        ' gives -30 and subtracts it to reach 1300.
        dblValidatePremium = System.Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 100)
        If dblValidatePremium > 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 100", StrProductName)
            txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (100 - dblValidatePremium)
            sender.Focus()
        ElseIf dblValidatePremium <> 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 100", StrProductName)
            txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) - dblValidatePremium
            sender.Focus()
        End If
        ' Only Yearly sets the limits. For any other mode both stay 0, so any positive premium is
        ' above dblMaxPremium and is set to 0.
        Select Case cmbPODPaymentMode.Text
            Case "Yearly"
                dblMinPremium = Double.Parse(intMinAnnualPremium)
                dblMaxPremium = Double.Parse(intMaxAnnualPremium)
        End Select
        If Double.Parse(txtPODModalPremium.Text) > dblMaxPremium Then
            MessageBox.Show("Your Modal Premium cannot be greater than Rs. " & Math.Floor(dblMaxPremium), StrProductName)
            txtPODModalPremium.Text = Math.Floor(dblMaxPremium).ToString
            sender.Focus()
        ElseIf CDbl(txtPODModalPremium.Text) < dblMinPremium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & Math.Floor(dblMinPremium), StrProductName)
            txtPODModalPremium.Text = Math.Floor(dblMinPremium).ToString
            sender.Focus()
        End If
    End Sub

#End Region

#Region " Public Function"
    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a message and usually
    ''' moves focus to the field at fault.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        If Age < intMinAge Then
            MessageBox.Show("Min Age at entry is 8 yrs", StrProductName)
            Return False
        End If

        If Age > intMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' Exit Function leaves the function's value at its default of False and skips the checks
        ' after it.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible Then
            MessageBox.Show("Please Select the ECS City", StrProductName)
            cmbPODECSCity.Focus()
            Exit Function
        End If

        If Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Give Modal Premium", StrProductName)
            txtPODModalPremium.Focus()
            Return False
        End If

        ' This fixed 200000 cap applies on top of the parameter maximum checked next.
        If Double.Parse(txtPODModalPremium.Text) > 200000 Then
            MessageBox.Show("Modal Premium cannot be greater than 200000", StrProductName)
            txtPODModalPremium.Focus()
            Return False
        End If


        If Double.Parse(txtPODAnnualPremium.Text) > intMaxAnnualPremium Then
            MessageBox.Show("Your Annual Premium Amount cannot be greater than Rs. " & intMaxAnnualPremium, StrProductName)
            txtPODAnnualPremium.Focus()
            Return False
        End If
        If Double.Parse(txtPODAnnualPremium.Text) < intMinAnnualPremium Then
            MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
            txtPODAnnualPremium.Focus()
            Return False
        End If
        ' Repeats the 10 times and 7 times rule from txtPODModalPremium_TextChanged, so a sum
        ' assured edited below that floor is rejected.
        If (Age < 45) And (Double.Parse(txtPODSumAssured.Text) < (Double.Parse(txtPODAnnualPremium.Text) * 10)) Then
            MessageBox.Show("Your Sum Assured Amount cannot be less than Rs. " & (Double.Parse(txtPODAnnualPremium.Text) * 10), StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If
        If (Age >= 45) And (Double.Parse(txtPODSumAssured.Text) < (Double.Parse(txtPODAnnualPremium.Text) * 7)) Then
            MessageBox.Show("Your Sum Assured Amount cannot be less than Rs. " & (Double.Parse(txtPODAnnualPremium.Text) * 7), StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If

        ' When the sum assured is over the cap, it is reset to annual premium times
        ' dSumAssuredMultiple. For example, 20000 with a multiple of 10 gives 200000, and
        ' validation still fails so the user sees the new value.
        If Not SumAssuredSustability() Then
            MessageBox.Show("Sum Assured is Not Sustainable.Max Sum Assured Sustainable is Rs." & (Double.Parse(txtPODAnnualPremium.Text) * dSumAssuredMultiple), StrProductName)
            txtPODSumAssured.Text = Double.Parse(txtPODAnnualPremium.Text) * dSumAssuredMultiple
            txtPODSumAssured.Focus()
            Return False
        Else
            ' Assigning to the function name sets the return value to True. The call after it
            ' reads the multiple again and its result is not used.
            ValidateInputData = True
            SumAssuredSustability()
        End If
    End Function


#End Region

#Region " Public Sub "
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Public Sub UpdateMode()
        Dim iPrevIndx As Short
        iPrevIndx = cmbPODPaymentMode.SelectedIndex

        ' The list is filled again and the earlier selection is mapped back through
        ' SetPayModeIndex. When the base product pays Monthly-ECS, the city is forced to the base
        ' product's and the box is locked.
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iPrevIndx)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub


#End Region

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the screen with the delete button hidden sends its mode changes to
        ' objFrmProduct.UpdatePayMode.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Rider eligibility has to be set before CalculateRider3 runs.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()
        CalculateRider3()
    End Sub

    Private Sub EDRiders()
        ' Riders are allowed only for ages 18 to 65 inclusive. Outside that range all three are
        ' unchecked and disabled, and their sum assured and term boxes are cleared.
        If Integer.Parse(CStr(Age)) >= intMinRiderEntryAge And Integer.Parse(CStr(Age)) <= intMaxRiderEntryAge Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True
            If chkFRDRider1.Checked Then
                ' The rider term is cut so cover ends at exit age 75. For example, at age 70 with
                ' a term of 10, 80 is over 75, so the rider term becomes 5.
                If (Integer.Parse((txtPODTerm.Text)) + Age) > intRiderExitAge Then
                    txtFRDRiderTerm1.Text = intRiderExitAge - Age
                End If
            End If
            If chkFRDRider2.Checked Then
                If (Integer.Parse((txtPODTerm.Text)) + Age) > intRiderExitAge Then
                    txtFRDRiderTerm2.Text = intRiderExitAge - Age
                End If
            End If
        Else
            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False
            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
        End If
    End Sub

    Public Function SumAssuredSustability() As Boolean
        ' Each call creates a new EBIParameters, replacing the field, and stores the age-based
        ' multiple in dSumAssuredMultiple for ValidateInputData to use in its message and reset.
        objParameterToRead = New EBIParameters
        dSumAssuredMultiple = objParameterToRead.getValueLookUp("PIN2_SAMultiple", 1, Integer.Parse(CStr(Age)))
        ' Both text boxes are converted to numbers for this test. A sum assured equal to the
        ' multiple times the annual premium still counts as sustainable.
        If txtPODSumAssured.Text <= dSumAssuredMultiple * txtPODAnnualPremium.Text Then
            Return True
        Else
            Return False
        End If
    End Function


#Region "Write Case Details Data"
    ''' <summary>
    ''' Only row 0 of each table is written, so the Application and applicant tables must already
    ''' hold a row.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' The proof flags are stored as the strings "true" and "false". "Not Submitted" is the
        ' only description treated as not provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString

        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")

        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode

        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' AcceptChanges marks the applicant rows as unchanged after all the values above are
        ' written.
        dt.Tables("applicant").AcceptChanges()
    End Sub
#End Region

End Class
