' Builds a single-premium benefit illustration for this product and copies applicant and product
' details into a DataSet. The generate button validates input, then EBI_Generate fills the shared
' EbiInput from the form fields and empties the iAssure table. GenerateEBI then computes one row
' per policy year and inserts each row into that table, after which CReport is called with the
' same table name. Lookup tables chosen by premium band, rate index and mortality index give a
' guaranteed benefit factor, which scales the surrender values, loan amounts and guaranteed fund
' values. WriteApplicantData and WriteProductData either fill row 0 of named DataSet tables or
' append a new product row.
Partial Public Class iAssure
    Inherits Product

    '-------------------------------------------------------------------------------------------------------
    '   Put the common Variations
    '-------------------------------------------------------------------------------------------------------

    Public Sub UpdateMode()
        ' Keeps the current pay-mode position so that it can be mapped back through
        ' SetPayModeIndex once the list is rebuilt; repopulating the combo would otherwise lose
        ' the user's choice.
        Dim DelIndex As Int16
        DelIndex = cmbLAPayModeFPD.SelectedIndex
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbLAPayModeFPD.SelectedIndex = SetPayModeIndex(DelIndex)
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' CInt throws if either text box holds non-numeric text. The mode is always passed as
        ' "Yearly" even though the product is a single premium.
        InsertIntoCombo(StrProductName, CInt(txtPODTotalFirstPremium.Text), "Yearly", CInt(txtPODSinglePremium.Text))
    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' EbiInput is the shared state that GenerateEBI reads, so every field it needs must be set
        ' before that call.
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Val(cmbPODTerm.Text)
        ' A payment term of 1 means GenerateEBI shows the premium in year 1 only and 0 in every
        ' later year.
        EbiInput.PremiumPaymentTerm = 1
        EbiInput.DeathBenefit = CDbl(txtPODSA.Text)
        EbiInput.PremiumAmount = CDbl(txtPODSinglePremium.Text)
        EbiInput.ModalPremium = CDbl(txtPODSinglePremium.Text)
        EbiInput.SalesChannel = ""

        EbiInput.PremiumPaymentFrequencyDesc = "Single Premium"
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        If EbiInput.ServiceTaxNotApplicable = True Then EbiInput.ULIPTaxPercent = 1 Else EbiInput.ULIPTaxPercent = 1.0309
        EbiInput.SAOption = CDbl(cmbPODSAPerc.Text)
        EbiInput.ULIPTaxPercent = 0.0309         'For Earlier Service Tax Percentage'

        ' A gender of "male" in any letter case gives GenderID 1 and the "Mr." prefix. Any other
        ' value, including an empty one, falls through to 2 and "Ms.".
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select
        ' Clears every stored illustration row before regenerating, so the table only ever holds
        ' the years of the current run.
        strSQL(0) = "Delete * from iAssure"
        objDB.ExecuteNonSql(strSQL)
        GenerateEBI()
    End Sub

    Public Function GenerateEBI()
        ' Holds one element per policy year, indexed from 0, so year i sits at i - 1.
        Dim EbiOutput(EbiInput.Term - 1) As EBIOutputParameters
        Dim Term5Index As Integer = 0
        Dim lngMaxAge As Integer = 0
        Dim k As Integer = 0
        Dim lngMinAP As Double = 0    'Minimum Premium Above Which Loan Is Not Given
        Dim ls1 As Double = 0
        Dim ls2 As Double = 0
        Dim lngMinTerm As Integer = 0
        Dim lngMaxTerm As Integer = 0  'Maximum Term Above Which Loan Is Not given
        Dim i As Integer
        Dim lngSmallPremium As Double = 0
        Dim ls3 As Double = 0
        Dim oEBIInput As New iAssure
        Dim COFactor As Double = 0.06
        Dim CODFactor As Double = 0.08
        Dim fsv1 As Double = 0
        Dim fsv2 As Double = 0
        Dim RI20000 As Double = 5000000
        Const Rebate5 As Double = 0.2
        Const Rebate10 As Double = 0.4
        Dim SVFactor13, SVFactor4, SVFactor10 As Double
        Dim FundValue As Double

        Try
            lngMaxAge = iMaxAge
            lngMinAP = iMinAP
            lngMinTerm = iMinTerm
            lngMaxTerm = iMaxTerm
            lngSmallPremium = lngMinAP * 1.25
            ls3 = 999999999999
            objParameterToRead = New EBIParameters

            ' A term of exactly 5 reads the five-year reference rate. Every other term reads the
            ' ten-year rate.
            If EbiInput.Term = 5 Then
                Term5Index = 13
                EbiInput.FER = objParameterToRead.getValueForSArray("Term_5_Reference_Rate", 0)
            Else
                Term5Index = 8
                EbiInput.FER = objParameterToRead.getValueForSArray("Term_10_Reference_Rate", 0)
            End If
            Dim MortIndex As Integer
            ' This is an exact, case-sensitive match on "Male". For other genders the index is the
            ' age minus 2, with 8 used for ages under 11; for example, age 30 gives 28.
            If Gender = "Male" Then
                MortIndex = Age
            Else
                If Age < 11 Then MortIndex = 8 Else MortIndex = Age - 2
            End If
            ' Converts the reference rate into a table column, one step per 0.2 percent starting
            ' from 6 percent. For example, FER 7 gives (0.07 - 0.06) / 0.002 + 1 = 6. Assigning
            ' the Double to an Integer rounds it rather than truncating.
            Dim RateIndex As Integer = ((EbiInput.FER / 100 - 0.06) / 0.002) + 1

            '**********************
            If EbiInput.ModalPremium >= 20000 And EbiInput.ModalPremium < 50000 Then
                EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_2", RateIndex, MortIndex)
                EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_2", RateIndex, MortIndex)
                EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_2", RateIndex, MortIndex)
                EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_2", RateIndex, MortIndex)
            ElseIf EbiInput.ModalPremium >= 50000 And EbiInput.ModalPremium < 100000 Then
                EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_5", RateIndex, MortIndex)
                EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_5", RateIndex, MortIndex)
                EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_5", RateIndex, MortIndex)
                EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_5", RateIndex, MortIndex)
            ElseIf EbiInput.ModalPremium >= 100000 And EbiInput.ModalPremium < 500000 Then
                EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_10", RateIndex, MortIndex)
                EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_10", RateIndex, MortIndex)
                EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_10", RateIndex, MortIndex)
                EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_10", RateIndex, MortIndex)
            ElseIf EbiInput.ModalPremium >= 500000 Then
                EbiInput.FiveTerm125Cover = objParameterToRead.getValueLookUp("IAS_5_125_50", RateIndex, MortIndex)
                EbiInput.FiveTerm5Cover = objParameterToRead.getValueLookUp("IAS_5_500_50", RateIndex, MortIndex)
                EbiInput.TenTerm125Cover = objParameterToRead.getValueLookUp("IAS_10_125_50", RateIndex, MortIndex)
                EbiInput.TenTerm5Cover = objParameterToRead.getValueLookUp("IAS_10_500_50", RateIndex, MortIndex)
            End If

            ' An SAOption of 125 takes the 125 cover. Any other option takes the 500 cover, and
            ' the term decides whether the five-year or ten-year column is used.
            If EbiInput.Term = 5 Then
                If EbiInput.SAOption = 125 Then EbiInput.FinalGMBFactor = EbiInput.FiveTerm125Cover Else EbiInput.FinalGMBFactor = EbiInput.FiveTerm5Cover
            Else
                If EbiInput.SAOption = 125 Then EbiInput.FinalGMBFactor = EbiInput.TenTerm125Cover Else EbiInput.FinalGMBFactor = EbiInput.TenTerm5Cover
            End If

            For i = 1 To EbiInput.Term

                EbiOutput(i - 1) = New EBIOutputParameters
                EbiOutput(i - 1).Year = i
                EbiOutput(i - 1).Age = i + EbiInput.Age - 1
                If i > EbiInput.PremiumPaymentTerm Then
                    EbiOutput(i - 1).AnnualPremium = 0
                Else
                    EbiOutput(i - 1).AnnualPremium = EbiInput.ModalPremium
                End If
                EbiOutput(i - 1).DeathBenefit = EbiInput.DeathBenefit
                ' In year 1 there is no surrender value. In later years each factor is looked up
                ' by the remaining years, Term + 1 - i; for example, term 10 in year 3 gives 8.
                If (i = 1) Or i > EbiInput.Term Then
                    SVFactor13 = 0
                    SVFactor4 = 0
                    SVFactor10 = 0
                Else
                    ' Scene 3 uses the reference rate as a fraction rounded to 3 places, so FER 7
                    ' becomes 0.07. Scenes 1 and 2 use the fixed rates 0.06 and 0.08.
                    SVFactor13 = objParameterToRead.getValueLookUp("IAS_SV_Factor", EbiInput.Term + 1 - i, Math.Round(EbiInput.FER / 100, 3))
                    SVFactor4 = objParameterToRead.getValueLookUp("IAS_SV_Factor", EbiInput.Term + 1 - i, COFactor)
                    SVFactor10 = objParameterToRead.getValueLookUp("IAS_SV_Factor", EbiInput.Term + 1 - i, CODFactor)
                End If

                ' Each surrender value equals factor × premium × GMB factor. For example, 0.9 ×
                ' 100000 × 1.2 gives 108000.
                EbiOutput(i - 1).SurrenderValueScene3 = SVFactor13 * EbiInput.ModalPremium * EbiInput.FinalGMBFactor
                EbiOutput(i - 1).SurrenderValueScene1 = SVFactor4 * EbiInput.ModalPremium * EbiInput.FinalGMBFactor
                EbiOutput(i - 1).SurrenderValueScene2 = SVFactor10 * EbiInput.ModalPremium * EbiInput.FinalGMBFactor

                ' In years 1 to 5 the rebate is 0.2 for term 10 and 0.4 for other terms. From year
                ' 6 on it is 0.4 for term 10 and 0 otherwise.
                If i < 6 Then
                    If EbiInput.Term = 10 Then FundValue = Rebate5 Else FundValue = Rebate10
                Else
                    If EbiInput.Term = 10 Then FundValue = Rebate10 Else FundValue = 0
                End If

                ' For example, term 10 in year 7 with a GMB factor of 1.5 and a premium of 100000
                ' gives 0.4 × 1.5 × 100000 = 60000. Year 1 is always 0.
                If (i = 1) Then EbiOutput(i - 1).GuaranteedFundValue = 0 Else EbiOutput(i - 1).GuaranteedFundValue = FundValue * EbiInput.FinalGMBFactor * EbiInput.PremiumAmount
                ' Each loan estimate is 80 percent of the surrender value for the same scenario.
                EbiOutput(i - 1).EstLoanAvailable = 0.8 * EbiOutput(i - 1).SurrenderValueScene3
                EbiOutput(i - 1).EstLoanAvailable6 = 0.8 * EbiOutput(i - 1).SurrenderValueScene1
                EbiOutput(i - 1).EstLoanAvailable10 = 0.8 * EbiOutput(i - 1).SurrenderValueScene2
                EbiInput.DeathBenefit = Math.Max(Math.Round((CInt(cmbPODSAPerc.Text) / 100 * CInt(txtPODSinglePremium.Text.Trim)), 0), Math.Round(CDbl(CStr(EbiInput.FinalGMBFactor)) * CInt(txtPODSinglePremium.Text.Trim), 0))

                strSQL(0) = ""
                ' Apostrophes in the names are doubled so that they stay inside the SQL string
                ' literals. The tax column is service tax plus education tax. FER and GMB × 100
                ' are stored as text with a " %" suffix, and premium × GMB is stored as text with
                ' an "Rs. " prefix.
                strSQL(0) = ("Insert into iAssure values(" & i & ",'" & DateOfBirth & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(LastName & "", "'", "''") & "'," & Age & "," & Age + i - 1 & "," & EbiInput.Term & ",'" & Gender & "'," & CDbl(txtServiceTax.Text) + CDbl(txtEduTax.Text) & "," & EbiInput.ModalPremium & "," & CDbl(txtPODSA.Text) & ",'" & EbiInput.SalesChannel & "'," & EbiInput.DeathBenefit & "," & EbiOutput(i - 1).SurrenderValueScene3 & "," & EbiOutput(i - 1).SurrenderValueScene1 & "," & EbiOutput(i - 1).SurrenderValueScene2 & "," & EbiOutput(i - 1).EstLoanAvailable & "," & EbiOutput(i - 1).EstLoanAvailable6 & "," & EbiOutput(i - 1).EstLoanAvailable10 & ",'" & CDbl(CStr(EbiInput.FER)) & " %','" & CDbl(CStr(EbiInput.FinalGMBFactor * 100)) & " %','Rs. " & EbiInput.ModalPremium * EbiInput.FinalGMBFactor & "'," & EbiOutput(i - 1).GuaranteedFundValue & ")")
                objDB.ExecuteNonSql(strSQL)
            Next
            ' Rounding happens only after all inserts, so the stored rows keep the unrounded
            ' values.
            For Each Ebr As EBIOutputParameters In EbiOutput
                Ebr.Round()
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        ' Generation proceeds only if validation passes and no popup is needed. When a popup is
        ' shown, focus moves to the product combo instead and nothing is generated.
        If ValidateInputData() = True Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor 'Changes pointer to hourglass
                EBI_Generate()
                ' The report is built after EBI_Generate has rewritten the iAssure table.
                CReport("iAssure", False)
                Me.Cursor = Cursors.Default ' Returns the pointer to default
            End If
        End If
    End Sub
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Every value here is written into row 0, so each target table must already contain a row.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false"; any other description, including an
        ' empty one, gives "true". The flags are stored as strings, not Booleans.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration. If
        ' none of these flags is set, the column keeps its previous value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Commits the applicant table's pending edits, so its rows read as unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' A ProductID of 0 overwrites the first product row with the fixed name "IAssure". Any
        ' other ID appends a new row named from StrProductName.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = "IAssure"

            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSA.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"

            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = (txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = (txtPODTotalFirstPremium.Text)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' Maturity age is the entry age plus the term; for example, 40 + 10 gives 50. A
            ' non-numeric term text makes CDbl throw.
            dt.Tables("products").Rows(0)("productTerm") = CDbl(cmbPODTerm.Text)
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + CDbl(cmbPODTerm.Text)
            ' The vesting age is set to 0 only in this branch. Rows appended in the other branch
            ' leave it unset.
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("modalPremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)
        Else
            ' A new row is linked by products_Id and has Application_Id fixed at 0. All of its
            ' premium fields, like those in the branch above, come from the single-premium text
            ' box.
            Dim dr As DataRow = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName

            dr("basePlanSumAssured") = txtPODSA.Text
            dr("basePremium") = txtPODSinglePremium.Text
            dr("totalPremiumWOXRT") = txtPODSinglePremium.Text
            dr("totalPremiumXRT") = txtPODSinglePremium.Text
            dr("modeOfPayment") = "Yearly"

            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = (txtPODTotalFirstPremium.Text)
            dr("totalFirstPremiumXRT") = (txtPODTotalFirstPremium.Text)
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = txtPODSinglePremium.Text
            dr("comboSeqNo") = ComboSeqNo

            dr("productTerm") = CDbl(cmbPODTerm.Text)
            dr("productMaturityAge") = Age + CDbl(cmbPODTerm.Text)

            dr("modalPremium") = txtPODSinglePremium.Text
            dr("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODSinglePremium.Text, txtPODSinglePremium.Text)

            dt.Tables("products").Rows.Add(dr)
        End If
        ' Marks the filled or appended product row as unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub
#Region " Windows Form Designer generated code "


#End Region

End Class
