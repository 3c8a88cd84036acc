Partial Public Class PinnacleII
    Inherits Product

    'Pinnacle Data
    'Declaring string product code's and product names, Db and other required declarations

    'Declaration variables to store term and ppt for product and rider respectively.

    ''' <summary>
    ''' Writes Data from Query page to Dataset.
    ''' If Product data is already present in Dataset, then it Edits that Data.
    ''' Checks if Rider data is already present in Dataset or not. If not present then Edits it. Else, generates new data row.
    ''' </summary>
    ''' <param name="ComboSeqNo">Read as current seq no of a combo</param>
    ''' <remarks>This function is overridden in individual product's code file for different data.</remarks>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim drProduct As DataRow
        Dim dRider As DataRow
        ' ProductID 0 marks the first plan in the proposal. It fills the template row already at
        ' index 0, while any other ID appends a new row carrying that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is entry age plus policy term, e.g. age 35 with term 20 gives 55.
            ' Integer.Parse throws if the term box is empty or not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            'Write Alternate FPD for QDE
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            drProduct = dt.Tables("products").NewRow
            drProduct("Application_Id") = 0
            drProduct("products_Id") = ProductID
            drProduct("productCode") = strProductCode
            drProduct("productName") = StrProductName
            drProduct("productSubName") = ""
            drProduct("basePlanSumAssured") = txtPODSumAssured.Text
            drProduct("basePremium") = txtPODModalPremium.Text
            drProduct("totalPremiumWOXRT") = txtPODModalPremium.Text
            drProduct("totalPremiumXRT") = txtPODModalPremium.Text
            drProduct("modeOfPayment") = cmbPODPaymentMode.Text
            drProduct("modeOfPaymentFPD") = PayModeFPD
            drProduct("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            drProduct("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            drProduct("collectedProductFPD") = TotalFPD
            drProduct("singlePremium") = ""
            drProduct("comboSeqNo") = ComboSeqNo
            drProduct("productTerm") = txtPODTerm.Text
            drProduct("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            drProduct("productVestingAge") = ""
            drProduct("modalPremium") = txtPODModalPremium.Text
            'Write Alternate FPD for QDE
            drProduct("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(drProduct)
        End If

        'Writing a rider to Dataset
        If chkFRDRider3.Checked Then
            ' The riders table starts with one placeholder row. This shared flag lets only the
            ' first rider written, across all products, overwrite it, and every later rider gets a
            ' new row.
            If Not Product.blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "WOPCI"
                dt.Tables("riders").Rows(0).Item("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSA3.Text
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderTerm3.Text
                ' Maturity and vesting ages are both entry age plus rider term, e.g. 40 + 10 = 50.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtFRDRiderTerm3.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtFRDRiderTerm3.Text)
                Product.blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                dRider = dt.Tables("riders").NewRow
                dRider("products_Id") = ProductID
                dRider("riderCode") = "WOPCI"
                dRider("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dRider("riderSumAssured") = txtFRDRiderSA3.Text
                dRider("riderTerm") = txtFRDRiderTerm3.Text
                dRider("riderMaturityAge") = Age + Integer.Parse(txtFRDRiderTerm3.Text)
                dRider("riderVestingAge") = Age + Integer.Parse(txtFRDRiderTerm3.Text)
                dt.Tables("riders").Rows.Add(dRider)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' PAN wins when both flags are set. When neither is set, the existing document value is
        ' left unchanged.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        End If


        ' AcceptChanges marks the rows as unchanged, so the dataset reports no pending edits
        ' afterwards.
        dt.Tables("products").AcceptChanges()
    End Sub

    Public Overrides Sub InsertProdToCombo()

        ' Both premiums are parsed as Integer, so a decimal text such as 1250.50 makes
        ' Integer.Parse throw rather than round.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))

    End Sub

    ''' <summary>
    ''' Adds the plan to the combo summary first, then fills the illustration inputs and regenerates
    ''' the PINAII scenario.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        'Cheking for a combination of products and riders
        InsertProdToCombo()

        'Re-Defining the array size... 
        'so that, it would be able to store extra records for illustration of combination plans
        ReDim Output(iTerm_PINAII)

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        ' Double.Parse throws on empty or non-numeric text in any of these boxes.
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)
        iAutomaticCoverC2_PINAII = 0
        ' Premium payment term is 5 years whatever policy term is entered.
        EbiInput.PremiumPaymentTerm = 5

        'Mode wise EBI 
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        'BUG ID: 478
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
        Else
            EbiInput.GenderID = 2
        End If

        EbiInput.Gender = Gender

        'Call function to generate EBI output
        sarrdbsql(0) = "Delete * from PINAII"
        objDB.ExecuteNonSql(sarrdbsql)
        EBI_Generate_Scenario_PINAII()
    End Sub

End Class
