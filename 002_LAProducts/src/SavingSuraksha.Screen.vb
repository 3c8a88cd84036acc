' Drives the entry screen for the SavingSuraksha product on top of the shared Product base. On
' load it fills the dropdowns, sets the age limits and derives the default modal, annualised and
' first premiums and the sum assured from the selected term, mode and age band. Age and PCD
' changes recompute the sum-assured multiplier. ValidateInputData gates the inputs before any
' output is made. WriteApplicantData and WriteProductData then copy the screen and the calculated
' premiums into the shared DataSet's first rows.
Imports LAProducts.frmMain
Imports System.Data.OleDb
Partial Public Class SavingSuraksha
    Inherits Product


    Private Sub SaveNProtectMass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' LoadComplete stays False until the end of Load, so change handlers that check it do not
        ' recalculate while the dropdowns are being filled and their indexes set.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData Then UpdateLASection()

        ' These limits feed ValidateInputData: entry age 0 to 60, and age plus policy term
        ' (maturity age) 18 to 70.
        iMinAge = 0
        iMaxAge = 60
        iMinVestingAge = 18
        iMaxVestingAge = 70

        'Populate Sales Channel
        cmbSalesChannel.Items.Clear()
        ' The B_OBTERO_SaleChannel flag chooses between two fixed channel lists, and index 0 of
        ' the chosen list becomes the default.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        'Populate Proofs
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbSalesChannel.SelectedIndex = 0
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        ' When the delete button is hidden, the base product's pay mode defaults to Yearly before
        ' any mode is chosen here.
        If Not blnShowDeleteButton Then BaseProdPaymentMode = "Yearly"

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        cmbPremiumPaymentMode.SelectedIndex = 0
        cmbPPO.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        cmbPolicyTerm.SelectedIndex = 0
        cmbPPT.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0


        ' Only the exact texts Yearly and Half-Yearly give 1 and 2. Any other mode text gives 12
        ' payments a year.
        If cmbPremiumPaymentMode.Text = "Yearly" Then
            intPremiumFrequency = 1
        ElseIf cmbPremiumPaymentMode.Text = "Half-Yearly" Then
            intPremiumFrequency = 2
        Else
            intPremiumFrequency = 12
        End If


        ' The default modal premium and minAnnualPremium depend on the premium payment term. A
        ' term of 5 gives 30000, 7 gives 18000, and 10 or 12 give 12000. Any other term leaves
        ' both values unchanged.
        If cmbPPT.Text = "5" Then
            txtModalPremium.Text = 30000
            minAnnualPremium = 30000
        ElseIf cmbPPT.Text.ToUpper = "7" Then
            txtModalPremium.Text = 18000
            minAnnualPremium = 18000
        ElseIf cmbPPT.Text.ToUpper = "10" Then
            txtModalPremium.Text = 12000
            minAnnualPremium = 12000
        ElseIf cmbPPT.Text.ToUpper = "12" Then
            txtModalPremium.Text = 12000
            minAnnualPremium = 12000
        End If


        ' Annualised premium is modal premium times payments per year. For example, 30000 Yearly
        ' gives 30000, and 12000 at frequency 12 gives 144000.
        txtAnnualizedPremium.Text = CType(Double.Parse(txtModalPremium.Text) * intPremiumFrequency, String)

        ' Age bands fix the sum-assured multiplier. From 45 to 54 the user may choose, starting at
        ' index 0. Under 45 it is locked to index 1, and 55 and over it is locked to index 0.
        If Age >= 45 And Age <= 54 Then
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
        End If

        txtAnnualizedPremium.Text = Convert.ToString(Double.Parse(txtModalPremium.Text) * intPremiumFrequency)

        ' Sum assured is the annualised premium times the multiplier's text. Both must parse as
        ' whole numbers, so a multiplier item of 10 with 30000 gives 300000.
        txtSumAssured.Text = Convert.ToString(Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToInt64(cmbSAMult.Text))

        ' With NoServiceTax set, all tax parts are zero, so the first premium below equals the
        ' modal premium.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
            ServiceTaxYear1 = 0
            ServiceTaxYear2 = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
            ' Year-one tax is service tax plus education cess on the modal premium. Year two uses
            ' separate year-two rates.
            ServiceTaxYear1 = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
            ServiceTaxYear2 = GetServiceTax_Trad_Year2(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad_Year2(Convert.ToInt64(txtModalPremium.Text))
        End If

        ' Yearly, half-yearly (either spelling) and credit-card modes collect one taxed modal
        ' premium up front. Every other mode collects twice that amount. For example, 30000
        ' without tax is 30000 Yearly, but 60000 in a monthly mode.
        If cmbPremiumPaymentMode.Text = "Yearly" Or cmbPremiumPaymentMode.Text = "Half Yearly" Or cmbPremiumPaymentMode.Text = "Half-Yearly" Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CC") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        ' The rounded total is shown on screen, while dTotalFirstPremWOXRT keeps the unrounded
        ' value that WriteProductData writes.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

        LoadComplete = True

    End Sub
    Private Function ExtendedTerm() As Integer


    End Function

    Private Sub cmbPODTermofIllustration_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Overrides Sub PopulateTerm()


    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        ' Age 0 is accepted only after AgeorPCDChange has set fromAgeOrPcd. Otherwise Exit
        ' Function returns the Boolean default, False.
        If (Age = 0 And fromAgeOrPcd = True) Or Age > 0 Then
            Dim iPremiumFrequency As Integer = 0
            Dim sOptionID As String
            If cmbPremiumPaymentMode.Text <> "" Then
                If cmbPremiumPaymentMode.Text.ToUpper.Contains("HALF") = True Then
                    iPremiumFrequency = 1
                ElseIf cmbPremiumPaymentMode.Text.ToUpper.Contains("YEARLY") = True Then
                    iPremiumFrequency = 2
                Else
                    iPremiumFrequency = 12
                End If
            End If
            If cmbPPO.Text.ToUpper.Contains("REGULAR") = True Then
                sOptionID = "E12"
            Else
                sOptionID = "E11"
            End If
            ' The premium payment term text is parsed through Double into ppt, so non-numeric text
            ' throws here before any message is shown.
            ppt = CInt(Convert.ToDouble(cmbPPT.Text))

            ' A True result from the form's basic validation counts as failure here. Checks run in
            ' order, and the first failure shows its message and returns False.
            If objFrmProduct.ValidateBasicInput Then
                Return False
            End If
            If Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If
            If Age > iMaxAge Then
                MessageBox.Show("Age should be less than " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If

            If cmbPremiumPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment ", StrProductName, MessageBoxButtons.OK)
                cmbPremiumPaymentMode.Focus()
                Return False
            End If
            If cmbPolicyTerm.SelectedIndex = -1 Then
                MessageBox.Show("Please select Policy Term ", StrProductName, MessageBoxButtons.OK)
                cmbPolicyTerm.Focus()
                Return False
            End If
            If cmbPPT.SelectedIndex = -1 Then
                MessageBox.Show("Please select Premium payment Term ", StrProductName, MessageBoxButtons.OK)
                cmbPPT.Focus()
                Return False
            End If
            If cmbPPO.SelectedIndex = -1 Then
                MessageBox.Show("Please select Premium payment option", StrProductName, MessageBoxButtons.OK)
                cmbPPO.Focus()
                Return False
            End If

            ' The annualised premium must parse as a whole number. Text with a decimal part throws
            ' instead of failing the check.
            If Integer.Parse(txtAnnualizedPremium.Text) < iMinAnnualPremium Then
                MessageBox.Show("Your annual premium should not be less than " & iMinAnnualPremium, StrProductName, MessageBoxButtons.OK)
                txtModalPremium.Focus()
                Return False
            End If

            ' Maturity age is entry age plus policy term. For example, age 50 with a 25-year term
            ' gives 75, which is rejected against the limit of 70.
            If (Age + Convert.ToInt16(cmbPolicyTerm.Text)) < iMinVestingAge Then
                MessageBox.Show("Minimum maturity age is " & iMinVestingAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If
            If (Age + Convert.ToInt16(cmbPolicyTerm.Text)) > iMaxVestingAge Then
                MessageBox.Show("Maximum maturity age is " & iMaxVestingAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If

            Return True

        Else
            Exit Function
        End If


    End Function


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub cmbPODMonthlyPremium_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Recalculation waits for Load to finish and for LoadEXE, so setting indexes during Load
        ' does not trigger PopulateUpfront.
        If LoadComplete And LoadEXE Then


            PopulateUpfront()
        End If

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' AgeorPCDChange runs even before load completes, so fromAgeOrPcd and the multiplier band
        ' are set on every PCD change.
        AgeorPCDChange()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()

            ' After PopulateUpfront the age band and sum assured are applied again, so they
            ' reflect the values that call leaves behind.
            If Age >= 45 And Age <= 54 Then
                cmbSAMult.Enabled = True
                cmbSAMult.SelectedIndex = 0
            ElseIf Age < 45 Then
                cmbSAMult.Enabled = False
                cmbSAMult.SelectedIndex = 1
            Else
                cmbSAMult.Enabled = False
                cmbSAMult.SelectedIndex = 0
            End If

            txtSumAssured.Text = CStr(Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToInt64(cmbSAMult.Text))
        End If

    End Sub
    Public Overrides Sub AgeorPCDChange()
        If Age >= 45 And Age <= 54 Then
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
        End If

        ' Sum assured is skipped while the annualised premium is empty, because converting empty
        ' text would throw.
        If txtAnnualizedPremium.Text <> "" Then
            txtSumAssured.Text = CStr(Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToInt64(cmbSAMult.Text))
        End If
        ' This flag is what lets ValidateInputData accept an age of 0.
        fromAgeOrPcd = True
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The form's pay mode is updated only when the delete button is hidden, the same condition
        ' under which Load defaults BaseProdPaymentMode to Yearly.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()

    End Sub

    Public Sub UpdateMode()

        Dim iSelectedIndex As Int16
        ' The old index is captured before the mode list is repopulated, so SetPayModeIndex can
        ' map the previous choice into the new list.
        iSelectedIndex = cmbPremiumPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPremiumPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPremiumPaymentMode.SelectedIndex = SetPayModeIndex(iSelectedIndex)
        'Disable ECS City dropdown
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes to row 0 of the Application and applicant tables, so those rows must already exist.
    ''' Yes/no fields are stored as the strings true and false.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()

        ' Any proof text other than Not Submitted, including an empty one, is recorded as
        ' provided.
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' An age proof that AgeProofType flags is written as Non Standard. WriteProductData uses
        ' the same test to pick the XRT first premium.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
        ' If none is set, the column keeps its previous value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the written applicant rows as unchanged, so the DataSet no longer
        ' reports them as pending edits.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim rowProds As DataRow
        ' Product ID 0 overwrites the first products row using on-screen values. Any other ID
        ' appends a new row built from the calculated premium fields.
        If ProductID = 0 Then
            With dt.Tables("products").Rows(0)
                .Item("productCode") = strProductCode
                .Item("productName") = StrProductName
                .Item("productSubName") = ""
                .Item("basePlanSumAssured") = 0
                .Item("basePremium") = txtModalPremium.Text
                .Item("totalPremiumWOXRT") = txtModalPremium.Text
                .Item("totalPremiumXRT") = txtModalPremium.Text
                .Item("modeOfPayment") = cmbPremiumPaymentMode.Text
                .Item("modeOfPaymentFPD") = PayModeFPD

                ' The unrounded first premium is written here beside the rounded on-screen total.
                .Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
                .Item("totalFirstPremiumXRT") = txtTotalFirstPremium.Text
                .Item("collectedProductFPD") = TotalFPD
                .Item("comboSeqNo") = ComboSeqNo
                .Item("productTerm") = cmbPolicyTerm.Text
                ' Maturity and vesting ages are both entry age plus policy term. For example, age
                ' 30 with a 15-year term gives 45 for both.
                .Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
                .Item("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
                .Item("modalPremium") = txtModalPremium.Text
                ' A flagged (non-standard) age proof selects the XRT first premium. Otherwise the
                ' premium without XRT is used.
                .Item("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            End With
        Else

            ' The appended row uses Application_Id 0 and the given ProductID as products_Id, and
            ' ComboSeqNo defaults to 1.
            rowProds = dt.Tables("products").NewRow
            rowProds.Item("Application_Id") = 0
            rowProds.Item("products_Id") = ProductID
            rowProds.Item("productCode") = strProductCode
            rowProds.Item("productName") = StrProductName
            rowProds.Item("productSubName") = ""
            rowProds.Item("basePlanSumAssured") = 0
            ' Unlike the first-row branch, the premiums here come from the dFinalPremium and
            ' total-premium fields rather than the modal premium text.
            rowProds.Item("basePremium") = dFinalPremium
            rowProds.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            rowProds.Item("totalPremiumXRT") = dTotalPremiumXRT
            rowProds.Item("modeOfPayment") = cmbPremiumPaymentMode.Text
            rowProds.Item("modeOfPaymentFPD") = PayModeFPD
            rowProds.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            rowProds.Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            rowProds.Item("collectedProductFPD") = TotalFPD
            rowProds.Item("comboSeqNo") = ComboSeqNo
            rowProds.Item("productTerm") = cmbPolicyTerm.Text
            rowProds.Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            ' Appended rows store the vesting age as the first row does.
            rowProds.Item("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            rowProds.Item("modalPremium") = dFinalPremium
            rowProds.Item("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' The row only becomes part of the table here. Before Rows.Add it is detached and the
            ' values set above are not stored.
            dt.Tables("products").Rows.Add(rowProds)
        End If


        ' Accepting changes commits both the overwritten first row and any appended row as
        ' unchanged.
        dt.Tables("products").AcceptChanges()

    End Sub

End Class
