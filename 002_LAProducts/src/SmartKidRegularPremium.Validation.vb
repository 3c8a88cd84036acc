' Checks the SmartKidRegularPremium quote entries, keeps dependent fields in step while the user
' edits, and writes applicant details into a dataset. ValidateInputData is the full gate. It runs
' the shared basic checks, then age, the dropdowns, and the base and rider sums assured, then
' ValidateAllRidersData and finally CalcModalPremium, stopping at the first failure with a message
' box. The event handlers recompute the illustration term, round and bound the base sum assured,
' and call PopulateUpfront once edits pass. Several of them do nothing until LoadComplete (and
' often LoadEXE) is True. The minimum annual premium in iMinAP is reset from the sales channel by
' Set_AnnualPremium whenever the channel changes.
Option Strict Off
Option Explicit On
Partial Public Class SmartKidRegularPremium
    Inherits LAProducts.Product

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a message, usually moves
    ''' focus to the offending control, and returns False, so later checks and the premium
    ''' calculation are skipped.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' When ValidateBasicInput returns True, the function exits here with the Boolean default
        ' False, without running any of the product checks below.
        If objFrmProduct.ValidateBasicInput() Then Exit Function

        ' Age must lie within iMinAge to iMaxAge inclusive; both bounds report the same message
        ' and leave focus unchanged.
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        ' SelectedIndex -1 means nothing is chosen, and the same test is repeated for each
        ' required dropdown below.
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        If cmbPODAgeofChildAtEntry.SelectedIndex = -1 Then
            MessageBox.Show("Please select Age of Child at Entry", StrProductName, MessageBoxButtons.OK)
            cmbPODAgeofChildAtEntry.Focus()
            Return False
        End If

        If cmbPODAgeofChildatMaturity.SelectedIndex = -1 Then
            MessageBox.Show("Please select Age of Child at Maturity", StrProductName, MessageBoxButtons.OK)
            cmbPODAgeofChildatMaturity.Focus()
            Return False
        End If

        If cmbPODParentsGender.SelectedIndex = -1 Then
            MessageBox.Show("Please select Parent's Gender", StrProductName, MessageBoxButtons.OK)
            cmbPODParentsGender.Focus()
            Return False
        End If

        If cmbPODBenefitofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Benefit Illustration Option", StrProductName, MessageBoxButtons.OK)
            cmbPODBenefitofIllustration.Focus()
            Return False
        End If

        'Base Prod
        If txtPODSumAssured.Text = "" Then
            MessageBox.Show("Please Enter Sum Assured", StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If

        ' The ECS city is required only for the Monthly-ECS mode, and the placeholder text Select
        ' counts as empty, like a blank entry.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If

        ' Only emptiness is tested here. Rider ranges are left to ValidateSA through
        ' ValidateAllRidersData, which parses the text and would throw on a blank box.
        If chkFRDRider2.Checked = True And txtFRDRiderSumAssured2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            Return False
        End If

        If chkFRDRider3.Checked = True And txtFRDRiderSumAssured3.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            Return False
        End If

        If chkFRDRider4.Checked = True And txtFRDRiderSumAssured4.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for IBR", StrProductName)
            txtFRDRiderSumAssured4.Focus()
            Return False
        End If

        ' Rider limits are checked before the premium calculation, so CalcModalPremium only runs
        ' with rider sums that passed ValidateSA.
        If (ValidateAllRidersData() = False) Then Return False

        If (CalcModalPremium() = False) Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Scales a modal premium to a yearly figure from the payment mode text, compared
    ''' case-insensitively. For example, 1,000 half-yearly gives 2,000. Any other mode than yearly
    ''' or half-yearly, including Monthly-ECS or no selection, is multiplied by 12, so 1,000 gives
    ''' 12,000.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If

    End Function

    ''' <summary>
    ''' Validates every checked rider rather than stopping at the first failure, so one message can
    ''' appear per failing rider. The result is False if any of them failed.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True
        If chkFRDRider2.Checked = True Then
            If ValidateSA(txtFRDRiderSumAssured2) = False Then
                ValidateAllRidersData = False
            End If
        End If

        If chkFRDRider3.Checked = True Then
            If ValidateSA(txtFRDRiderSumAssured3) = False Then
                ValidateAllRidersData = False
            End If
        End If

        If chkFRDRider4.Checked = True Then
            If ValidateSA(txtFRDRiderSumAssured4) = False Then
                ValidateAllRidersData = False
            End If
        End If
        Return ValidateAllRidersData
    End Function

    ''' <summary>
    ''' The term of illustration is maturity age minus entry age; entry 5 and maturity 18 give 13.
    ''' Writing that text fires txtPODTermofIllustration_TextChanged, which recalculates the modal
    ''' premium. This handler runs only when LoadComplete and LoadEXE are both True, and both combo
    ''' texts must parse as integers.
    ''' </summary>
    Private Sub cmbPODAgeofChildAtEntry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODAgeofChildAtEntry.SelectedIndexChanged

        If Not LoadComplete Or LoadEXE = False Then Exit Sub
        txtPODTermofIllustration.Text = (Integer.Parse(cmbPODAgeofChildatMaturity.Text) - Integer.Parse(cmbPODAgeofChildAtEntry.Text)).ToString()
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Unlike the entry-age handler, the term is updated once LoadComplete is True even if LoadEXE
    ''' is False; only the PopulateUpfront refresh needs both flags.
    ''' </summary>
    Private Sub cmbPODAgeofChildatMaturity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODAgeofChildatMaturity.SelectedIndexChanged
        If Not LoadComplete Then Exit Sub
        txtPODTermofIllustration.Text = (Integer.Parse(cmbPODAgeofChildatMaturity.Text) - Integer.Parse(cmbPODAgeofChildAtEntry.Text)).ToString()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Checks one rider sum assured against its rider's limits and against the base sum assured,
    ''' showing the limits message and returning False on a breach. Riders 2 and 3 share dMinADBRSA
    ''' and dMaxADBRSA, and any other box uses dMinABRSA and dMaxABRSA, all converted into Long
    ''' variables.
    ''' </summary>
    Private Function ValidateSA(ByRef txtBox As TextBox) As Boolean
        Dim dTempVal As Double
        Dim lMinSA As Long
        Dim lMaxSA As Long

        dTempVal = Double.Parse(txtBox.Text)
        If txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3" Then
            'ADB Rider
            lMinSA = dMinADBRSA
            lMaxSA = dMaxADBRSA
            ' For rider 2 or 3, both boxes are added and tested against the shared maximum, so
            ' both must hold numeric text even if only one rider is checked. With a maximum of
            ' 2,500,000, for example, 1,500,000 plus 1,200,000 fails.
            If (Double.Parse(txtFRDRiderSumAssured2.Text) + Double.Parse(txtFRDRiderSumAssured3.Text)) > lMaxSA Then
                MessageBox.Show("Min. S.A. Rs. " & lMinSA & "/- and Max. S.A. is Base S.A or Rs." & lMaxSA & "/- whichever is lower. Min age at entry is  " & CInt(intMinRiderEntryAge) & " and max age is  " & CInt(intMaxRiderEntryAge), StrProductName, MessageBoxButtons.OK)
                ValidateSA = False
                Exit Function
            End If
        Else
            'Accidental Death Benefit & Accidental Total & Permanent Disability
            lMinSA = dMinABRSA
            lMaxSA = dMaxABRSA
        End If

        ' A value passes only if it lies within lMinSA to lMaxSA and is not above the base sum
        ' assured.
        ValidateSA = True
        If Double.Parse(txtBox.Text) < lMinSA Or Double.Parse(txtBox.Text) > lMaxSA _
        Or Double.Parse(txtBox.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Min. S.A. Rs. " & lMinSA & "/- and Max. S.A. is Base S.A or Rs." & lMaxSA & "/- whichever is lower. Min age at entry is  " & CInt(intMinRiderEntryAge) & " and max age is  " & CInt(intMaxRiderEntryAge), StrProductName, MessageBoxButtons.OK)
            ValidateSA = False
            Exit Function
        End If

        ' The base sum assured is read here with Val, which takes the leading numeric part of the
        ' text.
        If dTempVal > Val(txtPODSumAssured.Text) Then
            MessageBox.Show("Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
            ValidateSA = False
        Else
            ValidateSA = True
        End If
        ' The text is normalised through Str and Trim (Str pads a positive number with a leading
        ' space), so 075000 becomes 75000. The early exits above leave the text untouched.
        txtBox.Text = Trim(Str(dTempVal))
    End Function

    Private Sub txtFRDRiderSumAssured2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated
        ' Handler work is done only when LoadComplete and LoadEXE are both True.
        If Not LoadComplete Or LoadEXE = False Then Exit Sub
        ' This warning appears only when rider 2 exceeds 2,500,000 and also exceeds the base sum
        ' assured, alone or together with rider 3. It does not stop the handler.
        If (Integer.Parse(txtFRDRiderSumAssured2.Text) + Integer.Parse(txtFRDRiderSumAssured3.Text) > Integer.Parse(txtPODSumAssured.Text) Or _
        Integer.Parse(txtFRDRiderSumAssured2.Text) > Integer.Parse(txtPODSumAssured.Text)) And _
        Integer.Parse(txtFRDRiderSumAssured2.Text) > 2500000 Then MessageBox.Show("Minimum Rider S.A. is Rs. 75,000/- and Max. is Lower of the Base S.A. or  Rs. 25,00,000/-", StrProductName)
        ' ValidateSA then applies its own checks, and PopulateUpfront is called only for a checked
        ' rider whose sum passes.
        If chkFRDRider2.Checked And ValidateSA(txtFRDRiderSumAssured2) Then PopulateUpfront()
    End Sub

    ''' <summary>
    ''' One handler serves all three rider boxes, dispatched on the sender's Name. When a rider is
    ''' unchecked, its box reads 0 and Age is in range, the upfront figures are refreshed. AndAlso
    ''' skips the parse while the rider is checked.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged
        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If Not chkFRDRider2.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
            Case "txtFRDRiderSumAssured3"
                If Not chkFRDRider3.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
            Case "txtFRDRiderSumAssured4"
                If Not chkFRDRider4.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then PopulateUpfront()
        End Select
    End Sub

    Private Sub txtFRDRiderSumAssured3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured3.Validated
        ' This guard exits only when LoadComplete and LoadEXE are both False, unlike the Or form
        ' in the rider 2 handler.
        If Not LoadComplete And LoadEXE = False Then Exit Sub
        ' This sum adds the ADBR rider's box (rider 2) to the ABR amount.
        If (Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text) > Integer.Parse(txtPODSumAssured.Text) Or _
        Integer.Parse(txtFRDRiderSumAssured3.Text) > Integer.Parse(txtPODSumAssured.Text)) And _
        Integer.Parse(txtFRDRiderSumAssured3.Text) > 2500000 Then MessageBox.Show("Minimum S.A. Rs. 1,00,000/- and Maximum S.A. is Base S.A or Rs. 25,00,000/- whichever is lower. ABR plus ADBR SA cannot be more than Base SA", StrProductName)
        If chkFRDRider3.Checked And ValidateSA(txtFRDRiderSumAssured3) Then PopulateUpfront()
    End Sub

    Private Sub txtFRDRiderSumAssured4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured4.Validated
        If Not LoadComplete And LoadEXE = False Then Exit Sub

        ' Either limit alone triggers the warning. For example, 1,200,000 against a base of
        ' 5,000,000 exceeds the 1,000,000 cap.
        If Integer.Parse(txtFRDRiderSumAssured4.Text) > Integer.Parse(txtPODSumAssured.Text) Or Integer.Parse(txtFRDRiderSumAssured4.Text) > 1000000 Then MessageBox.Show("Minimum S.A. Rs. 1,00,000/- and Maximum S.A. is Base S.A or Rs. 10,00,000/- whichever is lower.", StrProductName)
        If chkFRDRider4.Checked And ValidateSA(txtFRDRiderSumAssured4) Then PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Fired by the term updates from the child-age handlers, so each new term leads to a fresh
    ''' modal premium.
    ''' </summary>
    Private Sub txtPODTermofIllustration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODTermofIllustration.TextChanged
        If Not LoadComplete Or LoadEXE = False Then Exit Sub

        CalcModalPremium()
    End Sub

    ''' <summary>
    ''' Once loading is complete, rider 1's sum assured mirrors the base sum assured on every edit,
    ''' with no check of its own.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
    End Sub


    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Passes the product form and the relative path of a .rpt template to QPE.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub SmartKidRegularPremium_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the reference to the parameters object that the channel and premium routines
        ' create.
        objParameterToRead = Nothing
    End Sub


    ''' <summary>
    ''' Rounds the base sum assured to the nearest 1,000 after the user confirms. For example,
    ''' 123,400 leaves 400 and is offered as 123,000, while 123,600 leaves 600 and is offered as
    ''' 124,000. An exact multiple is kept without a prompt, and Cancel refocuses without changing
    ''' the text.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim dLastDigitOfSA As Double

        ' A value under 100,000 only shows a message and refocuses. Execution still reaches the
        ' upper-limit check, and because such a value is not above 30,000,000, PopulateUpfront
        ' runs.
        If Double.Parse(txtPODSumAssured.Text) < 100000 Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs. 100000.", StrProductName, MessageBoxButtons.OK)
            txtPODSumAssured.Focus()
        Else
            dLastDigitOfSA = Double.Parse(txtPODSumAssured.Text) Mod 1000
            If dLastDigitOfSA > 0 And dLastDigitOfSA < 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - dLastDigitOfSA & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' Assigning the text fires txtPODSumAssured_TextChanged, which copies the
                    ' rounded value into rider 1's box.
                    txtPODSumAssured.Text = Double.Parse(txtPODSumAssured.Text) - dLastDigitOfSA
                Else
                    txtPODSumAssured.Focus()
                End If
            ElseIf dLastDigitOfSA >= 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - dLastDigitOfSA + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtPODSumAssured.Text = Double.Parse(txtPODSumAssured.Text) - dLastDigitOfSA + 1000
                Else
                    txtPODSumAssured.Focus()
                End If
            End If
        End If

        ' The text is read again, so the rounded value, if accepted, is what meets the 30,000,000
        ' ceiling. PopulateUpfront runs only at or below that ceiling.
        If Double.Parse(txtPODSumAssured.Text) > 30000000 Then
            MessageBox.Show("Sum Assured cannot be greater than 3 Crore", StrProductName, MessageBoxButtons.OK)
            txtPODSumAssured.Focus()
        Else
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the payment mode and ECS city dropdowns. The form is asked to update its pay mode
    ''' only when blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()

        ' The current index is kept before the list is reloaded, so SetPayModeIndex can choose the
        ' matching entry in the new list.
        Dim iIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iIndex)

        ' The ECS city is enabled by default. It is locked to the base product's city index when
        ' the base product pays by Monthly-ECS.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged

        'Initializing
        If B_OBTERO_SaleChannel = True Then
            ' With B_OBTERO_SaleChannel set, channel indexes 1 and 3 load the PayModeCAB list and
            ' other indexes load the PayModeRP list, and the first mode is then selected.
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If

        ' A fresh EBIParameters object supplies SKRP_MinAP. Set_AnnualPremium assigns iMinAP again
        ' right after, so the value it chooses is the one left in place.
        objParameterToRead = New EBIParameters
        iMinAP = objParameterToRead.getValueForSArray("SKRP_MinAP", 0)

        Set_AnnualPremium()
        strSalesChannel = cmbSalesChannel.Text

    End Sub

    ''' <summary>
    ''' Sets the minimum annual premium from the sales channel text, compared case-insensitively.
    ''' Proprietary gives 12,000. Agency gives 8,000 when IS_East is True and 12,000 otherwise. Any
    ''' other channel keeps 8,400. The payment mode index leaves the result the same either way, and
    ''' strSalesChannel is refreshed on both paths.
    ''' </summary>
    Public Sub Set_AnnualPremium()
        objParameterToRead = New EBIParameters

        iMinAP = 8400
        If cmbPODPaymentMode.SelectedIndex <> 0 Then
            iMinAP = iMinAP
        Else
            iMinAP = iMinAP
        End If

        ' When B_OBTERO_SaleChannel is set, the channel minimums are skipped and 8,400 stays.
        If Not B_OBTERO_SaleChannel Then
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If cmbPODPaymentMode.SelectedIndex <> 0 Then
                    iMinAP = 12000
                Else
                    iMinAP = 12000
                End If

            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                If IS_East Then
                    iMinAP = 8000
                ElseIf cmbPODPaymentMode.SelectedIndex <> 0 Then
                    iMinAP = 12000
                Else
                    iMinAP = 12000
                End If
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub

    ''' <summary>
    ''' Fills row 0 of the Application and applicant tables, so both tables and their first rows
    ''' must already exist. Flags are stored as the lowercase strings true and false, and a proof
    ''' set to Not Submitted is recorded as false.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof()
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' When AgeProofType returns True, the age proof is recorded as Non Standard.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof()), "Non Standard", "Standard")
        ' Only one additional document is written, in the order PAN, then FORM60/61, then
        ' LIEU_PAN. When none of the flags is set, the column keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the applicant rows as unchanged; the Application table's edit is
        ' left pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

End Class
