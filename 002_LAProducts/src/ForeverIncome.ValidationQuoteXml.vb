' Validates and prices a quoted policy from its form controls, then writes the applicant, product
' and rider details into the tables of a shared DataSet. ValidateInputData is the entry check; its
' last step calls ValidatePremium, which calls CalcTotalPre to refresh the class-level tax, arrear
' and first-instalment totals. WriteProductData reads those totals, so the premium must be
' computed before the DataSet is filled. Rider rows rely on the blnIsFirstRiderDataFilled field,
' which persists between calls. The first rider written overwrites row 0 of "riders", and every
' later rider adds a new row.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class ForeverIncome
    Inherits LAProducts.Product
    ''' <summary>
    ''' Scales the entered instalment to a yearly figure for the chosen mode and compares it with
    ''' the yearly minimum for that mode. On failure it shows the minimum per instalment, writes
    ''' that value back into the premium box and returns False. Example: a half-yearly entry of 4000
    ''' gives modalPremium 8000. If intMinAP were 10000, the message and the box would both show
    ''' Round(10000 / 2) = 5000.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim modalPremium As Double
        Dim iPPT As Int16 = 0
        Dim annualPremium As Double = 0
        Dim Valid As Boolean = True

        ' Integer.Parse throws if the term or PPT text is empty or not numeric.
        iTerm = Integer.Parse(txtPODTerm.Text)
        iPPT = Integer.Parse(cmbPODPPT.Text)
        ' Recomputed before the check, so the totals match the current controls even when the
        ' premium is rejected.
        CalcTotalPre()
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            annualPremium = iPPT * Double.Parse(txtPODModalPremium.Text)
            modalPremium = Double.Parse(txtPODModalPremium.Text)
            intMinAP = intMinYearAP
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            annualPremium = iPPT * Double.Parse(txtPODModalPremium.Text) * 2
            modalPremium = Double.Parse(txtPODModalPremium.Text) * 2
            intMinAP = intMinYearAP
        Else
            annualPremium = iPPT * Double.Parse(txtPODModalPremium.Text) * 12
            modalPremium = Double.Parse(txtPODModalPremium.Text) * 12
            intMinAP = intMinMonthAP
        End If

        Call Set_AnnualPremium()

        ' The mode test sends each case to its own message, and the minimum is divided by the
        ' number of instalments in a year (1, 2 or 12). The last branch therefore covers every
        ' monthly variant.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" And modalPremium < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            txtPODModalPremium.Text = intMinAP
            Valid = False
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" And modalPremium < intMinAP Then
            MessageBox.Show("Minimum half yearly Premium Should be Rs." & Math.Round(intMinAP / 2), StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinAP / 2)
            Valid = False
        ElseIf modalPremium < intMinAP Then
            MessageBox.Show("Minimum Monthly Premium Should be Rs." & Math.Round(intMinAP / 12), StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinAP / 12)
            Valid = False
        End If
        Return Valid
    End Function
    ''' <summary>
    ''' Converts a per-instalment amount to a yearly amount using the same mode mapping as
    ''' ValidatePremium. For example, 500 in Monthly mode returns 6000, and 500 in Half-Yearly mode
    ''' returns 1000.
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
    ''' Builds the premium totals from the base premium and the three rider premiums held in fields.
    ''' It then adds arrears when the commencement date is backdated. The results go into fields
    ''' that WriteProductData reads later.
    ''' </summary>
    Private Sub CalcTotalPre()

        Dim BSTRate As Double = 0.03
        Dim Service_tax_rate As Double
        Dim BackDateMonths As Integer
        Dim ClubRiders, SeparateRiders As Double

        Service_tax_rate = 1.03

        ' The number of backdated months is taken from the commencement day, month and year
        ' combos. Zero means the policy is not backdated.
        BackDateMonths = Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble
        If (dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= (0.30 * dSNPPremDouble)) Then
        Else
            dNSAPCharges = 0
            dServiceTax = Math.Round((dSNPPremDouble * BSTRate) + ((dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12))
            dEduCess = ExcelRound(0.03 * dServiceTax)
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            ' The XRT total differs from the WOXRT total only by dNSAPCharges, which is set to
            ' zero in this branch.
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            If BackDateMonths <> 0 Then 'Backdated cases
                ' For a non-standard age proof, the arrear base includes the NSAP charges.
                ' Otherwise only dFinalPremium is used. CInt rounds the amount to a whole number
                ' before it is passed on.
                If Common.AgeProofType(AgeProof) = True Then
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium + dNSAPCharges), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                Else
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, CInt(dFinalPremium), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
                If dPremiumArrear <> 0.0 Then
                    ' For yearly and monthly modes, the tax and cess arrear is multiplied by the
                    ' backdated month count. Half-yearly charges it once. Example: a tax plus cess
                    ' of 742 with 3 backdated months gives 2226 in Monthly mode, or 742 in
                    ' Half-Yearly mode.
                    If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * BackDateMonths
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    Else
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    End If
                Else
                    dSTEduCessArrear = 0.0
                    dInterestAmount = 0.0
                End If
            Else 'Normal non backdated cases
                dPremiumArrear = 0.0
                dSTEduCessArrear = 0.0
                dInterestAmount = 0.0
            End If
        End If
        ' Both first-instalment amounts add the same arrear bundle (premium arrear, tax arrear and
        ' interest) to their own total. Common.DisplayFInstAmtwrtPremFreqNew works out the
        ' combined first instalment from the mode and commencement date.
        dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)


    End Sub
    ''' <summary>
    ''' Overwrites row 0 of the "Application" and "applicant" tables, so both tables must already
    ''' hold a row. Yes/no flags are stored as the strings "true" and "false" rather than as
    ''' Booleans.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any value other than the exact text "Not Submitted" counts as provided.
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
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
        ' If none of the three flags is set, the column keeps whatever it held before.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table is accepted here; the Application row edit is not.
        dt.Tables("applicant").AcceptChanges()

    End Sub
    ''' <summary>
    ''' A ProductID of 0 means the first product: its details go into the existing row 0 with the
    ''' fixed code "AA". Any other ID adds a new row that uses strProductCode and an empty sub-name.
    ''' The checked riders are then written under the same products_Id.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = "AA"
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            ' A term of exactly 15 gives sub-name AA01, and every other term gives AA02.
            If (Integer.Parse(txtPODTerm.Text) = 15) Then
                dt.Tables("products").Rows(0).Item("productSubName") = "AA01"
            Else
                dt.Tables("products").Rows(0).Item("productSubName") = "AA02"
            End If
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
            dt.Tables("products").Rows(0).Item("annualPremium") = dFinalPremium

            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT

            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = ""
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is current age plus term. Example: age 35 with a term of 20 gives 55.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium
            ' Non-standard age proof selects the first-premium total that includes NSAP charges.
            ' Standard proof selects the total without them.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim drSecondProd As DataRow
            drSecondProd = dt.Tables("products").NewRow
            drSecondProd.Item("Application_Id") = 0
            drSecondProd.Item("products_Id") = ProductID
            drSecondProd.Item("productCode") = strProductCode
            drSecondProd.Item("productName") = StrProductName
            drSecondProd.Item("productSubName") = ""
            drSecondProd.Item("basePlanSumAssured") = txtPODSumAssured.Text
            drSecondProd.Item("basePremium") = dFinalPremium
            drSecondProd.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            drSecondProd.Item("totalPremiumXRT") = dTotalPremiumXRT
            drSecondProd.Item("modeOfPayment") = cmbPODPaymentMode.Text
            drSecondProd.Item("modeOfPaymentFPD") = PayModeFPD
            drSecondProd.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            drSecondProd.Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            drSecondProd.Item("collectedProductFPD") = TotalFPD
            drSecondProd.Item("comboSeqNo") = ComboSeqNo
            drSecondProd.Item("productTerm") = txtPODTerm.Text
            drSecondProd.Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            drSecondProd.Item("productVestingAge") = ""
            drSecondProd.Item("modalPremium") = dFinalPremium
            drSecondProd.Item("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(drSecondProd)
        End If
        dt.Tables("products").AcceptChanges()

        ' Riders are written in the fixed order ADBR, ABR, CIR. Whichever checked rider comes
        ' first fills the existing row 0 and sets blnIsFirstRiderDataFilled. That flag stays set
        ' after this method returns, so riders from a later call are appended as new rows.
        If chkFRDRider2.Checked = True Then 'ADBR
            If Not blnIsFirstRiderDataFilled Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                ' Vesting age is given the same value as maturity age, which is age plus the base
                ' policy term, not the rider's own term.
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drSecondRider As DataRow
                drSecondRider = dt.Tables("riders").NewRow
                drSecondRider.Item("products_Id") = ProductID
                drSecondRider.Item("riderCode") = "ADBR"
                drSecondRider.Item("riderName") = chkFRDRider2.Text
                drSecondRider.Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                drSecondRider.Item("riderPremium") = dADBRPremDouble
                drSecondRider.Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                drSecondRider.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                drSecondRider.Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                dt.Tables("riders").Rows.Add(drSecondRider)
                dt.Tables("riders").AcceptChanges()

            End If

        End If

        If chkFRDRider3.Checked = True Then 'ABR
            If Not blnIsFirstRiderDataFilled Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dABRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drSecondRider As DataRow
                drSecondRider = dt.Tables("riders").NewRow
                drSecondRider.Item("products_Id") = ProductID
                drSecondRider.Item("riderCode") = "ABR"
                drSecondRider.Item("riderName") = chkFRDRider3.Text
                drSecondRider.Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                drSecondRider.Item("riderPremium") = dABRPremDouble
                drSecondRider.Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                drSecondRider.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                drSecondRider.Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                dt.Tables("riders").Rows.Add(drSecondRider)
                dt.Tables("riders").AcceptChanges()

            End If
        End If

        If chkFRDRider4.Checked = True Then 'CIR
            If Not blnIsFirstRiderDataFilled Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "CIR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drSecondRider As DataRow
                drSecondRider = dt.Tables("riders").NewRow
                drSecondRider.Item("products_Id") = ProductID
                drSecondRider.Item("riderCode") = "CIR"
                drSecondRider.Item("riderName") = chkFRDRider4.Text
                drSecondRider.Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                drSecondRider.Item("riderPremium") = dCIRPremDouble
                drSecondRider.Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                drSecondRider.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
                drSecondRider.Item("riderVestingAge") = Age + Integer.Parse(txtPODTerm.Text)
                dt.Tables("riders").Rows.Add(drSecondRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Copies the sum assured into the first rider's box before checking its range. When the amount
    ''' is outside dSNPMinSA to dSNPMaxSA, focus returns to the box, but PopulateUpfront still runs.
    ''' Double.Parse throws if the text is not numeric.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        If (Double.Parse(txtPODSumAssured.Text) < dSNPMinSA) Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & dSNPMinSA, StrProductName)
            txtPODSumAssured.Focus()
        ElseIf (Double.Parse(txtPODSumAssured.Text) > dSNPMaxSA) Then
            MessageBox.Show("Your Sum Assured cannot be greater than Rs." & dSNPMaxSA, StrProductName)
            txtPODSumAssured.Focus()

        End If

        Call PopulateUpfront()

    End Sub


    ''' <summary>
    ''' Each check runs in turn and the first failure decides the result, so later checks run only
    ''' when every earlier one passes. This includes ValidatePremium and its recalculation.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' A True result from ValidateBasicInput on objFrmProduct makes this method return False
        ' without any message shown here.
        If objFrmProduct.ValidateBasicInput Then
            ValidateInputData = False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False

        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            ValidateInputData = False
        ElseIf Integer.Parse(txtPODTerm.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTerm.Focus()
            ValidateInputData = False

        ElseIf Integer.Parse(txtPODTerm.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            txtPODTerm.Focus()
            ValidateInputData = False

        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            ValidateInputData = False
        ElseIf chkFRDRider2.Checked And txtFRDRiderSumAssured2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            ValidateInputData = False
        ElseIf chkFRDRider3.Checked And txtFRDRiderSumAssured3.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            ValidateInputData = False
        ElseIf Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            ValidateInputData = False

        ElseIf Common.bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then

            ValidateInputData = False
        ElseIf ValidatePremium() = False Then
            ValidateInputData = False
        Else
            ValidateInputData = True
        End If
        ' Runs after the checks, whether they passed or failed. A premium paying term of 7 sets
        ' the retirement age to Age + 15, and any other term sets it to Age + 20. Example: age 30
        ' with PPT 7 shows 45. A non-numeric PPT text makes Convert.ToInt32 throw.
        If Convert.ToInt32(cmbPODPPT.Text.ToString) = 7 Then
            txtRetirementAge.Text = Integer.Parse(Age) + 15
        Else

            txtRetirementAge.Text = Integer.Parse(Age) + 20
        End If
    End Function
    ''' <summary>
    ''' Calls ValidateSA for each checked rider among riders 2 to 4 and does not stop at the first
    ''' failure, so every checked rider is examined. Rider 1 is never checked here. The result is
    ''' False if any single check fails.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim blnValidRider As Boolean = True
        If chkFRDRider2.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured2) Then
                blnValidRider = False
            End If
        End If

        If chkFRDRider3.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured3) Then
                blnValidRider = False
            End If
        End If

        If chkFRDRider4.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured4) Then
                blnValidRider = False
            End If
        End If

        Return blnValidRider
    End Function

End Class
