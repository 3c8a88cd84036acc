' Works out this retirement product's premium, tax and first-installment totals, then copies the
' applicant and product figures into a quote DataSet and into the QPE or PQS tables. CalcTotalPre
' fills shared fields for the final premium, tax, totals and first installments. WriteProductData
' and InsertApplicantData later read those fields, so the totals have to be computed before either
' writer runs. ValidateInputData checks the age limits, payment mode and planned age in order
' before it calls CalcPrem. Both writers parse the planned-age combo as an integer to get the
' term.
Partial Public Class RetirmentSolutionII
    Inherits Product


    ''' <summary>
    ''' Sums the base and rider premiums, adds tax, and turns the results into first-installment
    ''' amounts with and without the non-standard age proof charge.
    ''' </summary>
    Private Sub CalcTotalPre()

        Dim iPolicyTerm As Integer = 0
        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble
        Dim iBasePrem As Double
        If dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= 0.3 * dSNPPremDouble Then
            MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
        Else
            ' The non-standard age proof charge depends on the payment mode and on the sum assured
            ' cast to Long. Only the XRT total includes it.
            dNSAPCharges = dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CType(SUM_Assured, Long))
            ' Tax is 3% of base plus 12% of riders, rounded. Example: base 10000 and riders 1000
            ' pass the 3000 limit, giving Round(300 + 120) = 420. Math.Round rounds halves to the
            ' even number.
            dServiceTax = Math.Round((dSNPPremDouble * 0.03) + ((dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12))
            ' The education cess is 3% of the rounded tax. For 420 that is Round(12.6) = 13, so
            ' the total without the charge is 11000 + 420 + 13 = 11433.
            dEduCess = Math.Round(0.03 * dServiceTax)
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            iBasePrem = dFinalPremium

            If iPolicyTerm <> 0 Then
                If AgeProofType(AgeProof) Then
                    dPremiumArrear = 0
                Else
                    dPremiumArrear = 0
                End If
                If dPremiumArrear <> 0 Then
                    If Not cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * iPolicyTerm
                        dInterestAmount = 0
                    Else
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = 0
                    End If
                Else
                    dSTEduCessArrear = 0
                    dInterestAmount = 0
                    dInterestAmount = 0
                End If
            Else
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                dInterestAmount = 0
            End If
        End If
        ' Both first-installment figures get the same arrears sum and today's day, month and year
        ' as strings. They differ only in which yearly total is passed.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Now.Day.ToString, Now.Month.ToString, Now.Year.ToString)
        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Now.Day.ToString, Now.Month.ToString, Now.Year.ToString)
    End Sub

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Every value goes into row 0 of the Application and applicant tables, so those rows must
        ' already exist.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo 'Application Number
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The flag is "false" only when the text is exactly "Not Submitted". Any other text,
        ' including an empty one, gives "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode 'MICR Code
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode 'Pin Code
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        ' The checks run in priority order PAN, then Form 60/61, then the NRI box. If none
        ' applies, the column keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf ChkNRI.Checked = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Marks the applicant rows as unchanged, so later change tracking on this table starts
        ' from the values written here.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 overwrites the first products row with this plan's fixed code and name. Any
        ' other ID appends a new row that uses the product's own code and name fields.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = "AL"
            dt.Tables("products").Rows(0).Item("productName") = "Retirement Income Solution II"
            dt.Tables("products").Rows(0).Item("productSubName") = "AL01"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = SUM_Assured
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            ' This branch rounds the first-installment and modal premiums. The appended-row branch
            ' below stores them unrounded.
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(dTotalFirstPremWOXRT)
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(dTotalFirstPremXRT)
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            ' The term is the planned age minus the current age. For example, a planned age of 60
            ' at age 35 gives 25. Integer.Parse throws if the combo text is not numeric.
            dt.Tables("products").Rows(0).Item("productTerm") = Integer.Parse(cmbPlannedAge.Text) - Age
            ' The expression reduces to the planned age itself, 60 in the example above.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = (Age + Integer.Parse(cmbPlannedAge.Text)) - Age
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(dFinalPremium)
            ' A non-standard age proof selects the first installment that includes the extra
            ' charge.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim dtrProd As DataRow = dt.Tables("products").NewRow
            dtrProd.Item("Application_Id") = 0
            dtrProd.Item("products_Id") = ProductID
            dtrProd.Item("productCode") = strProductCode
            dtrProd.Item("productName") = StrProductName
            dtrProd.Item("productSubName") = ""
            dtrProd.Item("basePlanSumAssured") = SUM_Assured
            dtrProd.Item("basePremium") = dFinalPremium
            dtrProd.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dtrProd.Item("totalPremiumXRT") = dTotalPremiumXRT
            dtrProd.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dtrProd.Item("modeOfPaymentFPD") = PayModeFPD
            dtrProd.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dtrProd.Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dtrProd.Item("collectedProductFPD") = TotalFPD
            dtrProd.Item("comboSeqNo") = ComboSeqNo
            dtrProd.Item("productTerm") = Integer.Parse(cmbPlannedAge.Text) - Age
            dtrProd.Item("productMaturityAge") = (Age + Integer.Parse(cmbPlannedAge.Text)) - Age
            dtrProd.Item("productVestingAge") = ""
            dtrProd.Item("modalPremium") = dFinalPremium
            dtrProd.Item("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(dtrProd)
        End If
        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub


    ''' <summary>
    ''' Recomputes the upfront figures whenever the sum-assured box passes validation.
    ''' </summary>
    Private Sub cmbPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' The checks stop at the first failure, and each failure returns False. CalcPrem runs only
    ''' after every input check has passed.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ' A True result from the form's basic validation ends validation here with False, without
        ' showing a message of its own.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Invalid Age,Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Invalid Age,Max Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf cmbPlannedAge.Items.Count = 0 OrElse cmbPlannedAge.SelectedIndex = -1 Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf CalcPrem() = False Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Saves the applicant and this product's row (code, name, sum assured, the term up to the
    ''' planned age and the premiums WriteProductData reports) to the QPE or PQS tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' The column names and values are paired by position, so the two arrays must stay the same
        ' length and order. ANNUALPREMIUM gets the same rounded premium as MODALPREMIUM. The
        ' document argument is the checked box's text in PAN, Form 60 and NRI order, or empty.
        SaveProductRows.SaveProductColumns(Me, ConnectionString, QPEorPQS, ProdSeq, New String() {"MODEOFPAYMENT", "SALESCHANNEL", "PRODUCT_CODE", "PROD_NAME", "BASEPLANSUMASSURED", "PRODUCTTERM", "MODALPREMIUM", "ANNUALPREMIUM", "TOTAL_FIRST_PREMIUM"}, _
            New Object() {cmbPODPaymentMode.Text, cmbSalesChannel.Text, strProductCode, StrProductName, SUM_Assured, Integer.Parse(cmbPlannedAge.Text) - Age, Math.Round(dFinalPremium), Math.Round(dFinalPremium), Math.Round(IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT))}, IIf(IsPan, ChkPan.Text, IIf(IsForm60, chkFrm60.Text, IIf(IsPanDeclarationNRI, ChkNRI.Text, ""))), Nothing)
    End Sub
End Class
