' Copies the quote held on this product form into the shared application DataSet and checks the
' form's inputs before the quote is accepted. WriteApplicantData fills the single existing
' Application and applicant rows. WriteProductData fills the products table and then one riders
' row for each ticked rider. The field blnIsFirstRiderDataFilled carries over between calls: the
' first rider written anywhere overwrites riders row 0, and every later rider is appended as a new
' row. ValidateInputData and the Validated handler for the sum assured check the entries against
' the limits held in the iMin/iMax and dSNP fields.
Option Strict Off
Option Explicit On
Partial Public Class GSIP
    Inherits Product


    ''' <summary>
    ''' Writes only into row 0 of the Application and applicant tables, so the DataSet must already
    ''' hold a row 0 in each. Values are stored mostly as text, with the flags written as the
    ''' lower-case strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo


        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' The code returned for each proof description is stored through its text form, next to
        ' the description it was looked up from.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' Any value other than the exact text "Not Submitted" counts as provided, including an
        ' empty string. A value of "Not Submitted" gives "false"; "Passport" gives "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString

        ' These Boolean form flags become the strings "true" and "false" rather than Boolean
        ' column values.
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
        ' The text form of Staff is lower-cased before it is stored.
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' The same AgeProofType test decides productFPD in WriteProductData, so a non-standard age
        ' proof also selects the XRT first-premium total there.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")

        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration. If
        ' none of the three is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Commits the edits so the applicant rows are left in the Unchanged state.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Product ID 0 means the base plan and overwrites the existing products row 0. Any other ID
    ''' appends a new products row carrying that ID. Riders are then written against the same
    ''' ProductID.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then   'Base Product
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium

            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT

            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD

            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT

            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is the entry age plus the policy term, so age 30 with a term of "15"
            ' gives 45. Integer.Parse throws if the term box does not hold a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium

            ' IIf evaluates both totals and picks the XRT first premium only when the age proof is
            ' non-standard.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            ' The appended row repeats the base-row fields but sets Application_Id to 0 and
            ' products_Id to ProductID explicitly. The base branch leaves both as they already
            ' were in row 0.
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow
            dr.Item("Application_Id") = 0
            dr.Item("products_Id") = ProductID
            dr.Item("productCode") = strProductCode
            dr.Item("productName") = StrProductName

            dr.Item("productSubName") = ""

            dr.Item("basePlanSumAssured") = txtPODSumAssured.Text
            dr.Item("basePremium") = dFinalPremium

            dr.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dr.Item("totalPremiumXRT") = dTotalPremiumXRT

            dr.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dr.Item("modeOfPaymentFPD") = PayModeFPD

            dr.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dr.Item("totalFirstPremiumXRT") = dTotalFirstPremXRT

            dr.Item("collectedProductFPD") = TotalFPD

            dr.Item("comboSeqNo") = ComboSeqNo

            dr.Item("productTerm") = txtPODTerm.Text
            dr.Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dr.Item("productVestingAge") = ""
            dr.Item("modalPremium") = dFinalPremium

            dr.Item("productFPD") = IIf(AgeProofType(AgeProof) = True, dTotalFirstPremXRT, dTotalFirstPremWOXRT)

            dt.Tables("products").Rows.Add(dr)
        End If

        ' Commits the product row so the table holds no pending changes before the rider rows are
        ' written.
        dt.Tables("products").AcceptChanges()


        ' The three rider blocks differ only in rider code, controls and premium field. For
        ' example, with riders 2 and 4 ticked and the flag still False, ADBR overwrites riders row
        ' 0 and sets the flag, and CIR is then appended as a new row.
        If chkFRDRider2.Checked Then

            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                ' Rider maturity and vesting ages both come from the base policy term, not from
                ' the rider's own coverage-term box.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drRider As DataRow
                drRider = dt.Tables("riders").NewRow
                drRider.Item("products_Id") = ProductID
                drRider.Item("riderCode") = "ADBR"
                drRider.Item("riderName") = chkFRDRider2.Text
                drRider.Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                drRider.Item("riderPremium") = dADBRPremDouble
                drRider.Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                drRider.Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                drRider.Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows.Add(drRider)
                dt.Tables("riders").AcceptChanges()
            End If

        End If

        ' Same pattern for the ABR rider, using its own sum assured, term and premium.
        If chkFRDRider3.Checked Then

            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dABRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drRider As DataRow
                drRider = dt.Tables("riders").NewRow
                drRider.Item("products_Id") = ProductID
                drRider.Item("riderCode") = "ABR"
                drRider.Item("riderName") = chkFRDRider3.Text
                drRider.Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                drRider.Item("riderPremium") = dABRPremDouble
                drRider.Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                drRider.Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                drRider.Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows.Add(drRider)
                dt.Tables("riders").AcceptChanges()
            End If

        End If

        ' Same pattern for the CIR rider.
        If chkFRDRider4.Checked Then


            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "CIR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drRider As DataRow
                drRider = dt.Tables("riders").NewRow
                drRider.Item("products_Id") = ProductID
                drRider.Item("riderCode") = "CIR"
                drRider.Item("riderName") = chkFRDRider4.Text
                drRider.Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                drRider.Item("riderPremium") = dCIRPremDouble
                drRider.Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                drRider.Item("riderMaturityAge") = (Age + Integer.Parse(txtPODTerm.Text))
                drRider.Item("riderVestingAge") = (Age + Integer.Parse(txtPODTerm.Text))
                dt.Tables("riders").Rows.Add(drRider)
                dt.Tables("riders").AcceptChanges()
            End If


        End If
        ' Commits the products table again once all riders have been written.
        dt.Tables("products").AcceptChanges()
    End Sub


    ''' <summary>
    ''' Runs after the sum assured box passes Validated. It copies the entry into rider 1's sum
    ''' assured before any range check, so rider 1 mirrors the base value even when that value is
    ''' rejected.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        'Check for Min si value
        Dim dSA As Double
        ' Text that does not parse is reported with the minimum message. With a minimum of 50000,
        ' an entry of "40000" or "abc" both trigger that message.
        If Not Double.TryParse(txtPODSumAssured.Text, dSA) OrElse dSA < dSNPMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & dSNPMinSA, StrProductName)
            ' Moving focus back does not undo the entry; the value stays in the box.
            txtPODSumAssured.Focus()
        ElseIf dSA > dSNPMaxSA Then
            MessageBox.Show("Your Sum Assured cannot be greater than Rs." & dSNPMaxSA, StrProductName)
            txtPODSumAssured.Focus()
        End If

        ' PopulateUpfront runs whether or not a limit message was shown.
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, usually after showing a message
    ''' and focusing the offending control. Only input that passes every check returns True.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ' In a Boolean function, Return Nothing yields False, so an incomplete load fails
        ' validation without a message.
        If LoadComplete = False Then Return Nothing
        If objFrmProduct.ValidateBasicInput Then Return False
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        ' Integer.Parse throws on a blank or non-numeric term; no parse guard precedes it.
        If Integer.Parse(txtPODTerm.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTerm.Focus()
            Return False
        End If
        If Integer.Parse(txtPODTerm.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTerm.Focus()
            Return False
        End If
        ' The ECS city is required only for the "Monthly-ECS" mode, and the placeholder text
        ' "Select" counts as no city.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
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

        ' Entry age plus term is checked against the minimum vesting age. For example, age 18 with
        ' a term of 10 gives 28, which passes only if iMinVestingAge is 28 or less.
        If Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            Return False
        End If

        ' A back-date that fails bvalidBackDate ends validation as False with no message shown
        ' here.
        If Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then Return Nothing
        If Not ValidatePremium() Then Return False

        ' The modal premium must be a whole multiple of 100: 2550 Mod 100 is 50 and is rejected,
        ' while 2500 passes. Text that does not parse makes Double.Parse throw.
        If Double.Parse(txtPODModalPremium.Text) Mod 100.0# > 0 Then
            MessageBox.Show("Modal Premium should be multiple of 100", StrProductName)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every ticked rider is checked even after an earlier one fails, so ValidateSA runs for each
    ''' of them. The result is True only if all ticked riders pass, and also True when no rider is
    ''' ticked.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim bFlag As Boolean
        bFlag = True
        If chkFRDRider2.Checked Then
            If ValidateSA(txtFRDRiderSumAssured2) = False Then bFlag = False
        End If
        If chkFRDRider3.Checked Then
            If ValidateSA(txtFRDRiderSumAssured3) = False Then bFlag = False
        End If
        If chkFRDRider4.Checked Then
            If ValidateSA(txtFRDRiderSumAssured4) = False Then bFlag = False
        End If
        Return bFlag
    End Function


End Class
