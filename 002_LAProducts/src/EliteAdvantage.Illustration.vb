' Copies the policy, premium, fund-percentage and customer details from the form controls into
' EbiInput, then calls generateEBI. EBI_Generate first adds the product to the combo through
' InsertProdToCombo, then resizes Output and clears the EW table before generating, so a failed
' parse in an earlier step stops generation.
Option Strict Off
Option Explicit On
Partial Public Class EliteAdvantage : Inherits LAProducts.Product

    '********************** DCLARATIONS FOR EBI ******************

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws on blank or decimal text such as "1200.50", and EBI_Generate calls
        ' this first, so that input stops generation before anything else is set.
        Me.InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' ReDim without Preserve discards earlier contents, and upper bound iTerm_PINSUP gives one
        ' more element than the term, e.g. 21 for 20.
        ReDim Output(iTerm_PINSUP)

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)


        iAutomaticCoverC2_PINSUP = 0

        EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPODPPT.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        'New parameters being added
        EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtFRDRICH.Text)) / 100.0
        ' As with the line above, Val gives 0 for blank or non-numeric text, so an empty fund box
        ' becomes 0, while "25" becomes 0.25.
        EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtFRDGrowth.Text)) / 100.0
        EbiInput.BluechipPCT = Convert.ToDouble(Val(txtFRDMultiplier.Text)) / 100.0
        EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtFRDBalance.Text)) / 100.0
        EbiInput.IncomePCT = Convert.ToDouble(Val(txtFRDProtecter.Text)) / 100.0
        EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtFRDPreserver.Text)) / 100.0
        EbiInput.DynamicPEPCT = Convert.ToDouble(Val(txtFRDFlexiBal.Text)) / 100.0
        EbiInput.HighNAVAPCT = Convert.ToDouble(Val(txtFRDNAVA.Text)) / 100.0
        EbiInput.HighNAVBPCT = Convert.ToDouble(Val(txtFRDNAVB.Text)) / 100.0
        EbiInput.HighNAVCPCT = Convert.ToDouble(Val(txtFRDNAVC.Text)) / 100.0
        EbiInput.RGF5PCT = Convert.ToDouble(Val(txtFRDRGFFund5.Text)) / 100.0
        EbiInput.RGF10PCT = Convert.ToDouble(Val(txtFRDRGFFund10.Text)) / 100.0
        EbiInput.MaximizerPCT = Convert.ToDouble(Val(txtFRDMaxV.Text)) / 100.0

        EbiInput.OpportunityPCT2 = Convert.ToDouble(Val(txtFRDRICH2.Text)) / 100.0
        EbiInput.MultiCapGrowthPCT2 = Convert.ToDouble(Val(txtFRDGrowth2.Text)) / 100.0
        EbiInput.BluechipPCT2 = Convert.ToDouble(Val(txtFRDMultiplier2.Text)) / 100.0
        EbiInput.MultiCapBalPCT2 = Convert.ToDouble(Val(txtFRDBalance2.Text)) / 100.0
        EbiInput.IncomePCT2 = Convert.ToDouble(Val(txtFRDProtecter2.Text)) / 100.0
        EbiInput.MoneyMarketPCT2 = Convert.ToDouble(Val(txtFRDPreserver2.Text)) / 100.0
        EbiInput.DynamicPEPCT2 = Convert.ToDouble(Val(txtFRDFlexiBal2.Text)) / 100.0
        EbiInput.MaximizerPCT2 = Convert.ToDouble(Val(txtFRDMaxV2.Text)) / 100.0

        EbiInput.SalesChannel = cmbSalesChannel.Text

        ' Any value other than MALE in any letter case, blank included, takes GenderID 2 and the
        ' Ms. prefix, which is joined to the first name with no space.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.Gender = Gender
        'Delete EW table
        sarrdbsql(0) = "Delete * from EW"
        ' Runs just before generateEBI, so rows left in EW from an earlier run are gone by then.
        objDB.ExecuteNonSql(sarrdbsql)

        generateEBI()
    End Sub

End Class
