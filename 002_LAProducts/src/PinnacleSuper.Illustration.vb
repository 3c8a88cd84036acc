' Builds a product illustration from the form's entries. InsertProdToCombo passes the product
' name, first premium total, payment mode and modal premium to InsertIntoCombo, and EBI_Generate
' calls it first. EBI_Generate then copies the policy details, the two sets of fund allocations
' and the gender into EbiInput. Finally it empties the PINSUP table and hands over to
' EBI_Generate_Scenario_PINSUP.
Imports LAProducts.DBSQL
Partial Public Class PinnacleSuper
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    Public Overrides Sub InsertProdToCombo()

        ' Int32.Parse throws on blank or non-numeric text, so both premium boxes must hold whole
        ' numbers before this runs.
        InsertIntoCombo(StrProductName, Int32.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Int32.Parse(txtPODModalPremium.Text))

    End Sub

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        ' ReDim without Preserve discards earlier contents and gives iTerm_PINSUP + 1 elements,
        ' indexed 0 to iTerm_PINSUP.
        ReDim Output(iTerm_PINSUP)
        EbiInput.FirstName = CType(FirstName, String)
        EbiInput.LastName = CType(LastName, String)
        EbiInput.PremiumAmount = Double.Parse(Me.txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(Me.txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Int32.Parse(Me.txtPODTerm.Text)
        iAutomaticCoverC2_PINSUP = 0
        EbiInput.Term = 10
        EbiInput.PremiumPaymentTerm = CType(Convert.ToInt32(Me.txtPODPPT.Text), Short)
        EbiInput.ModalPremium = Double.Parse(Me.txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text

        ' Val reads leading digits and returns 0 for blank or non-numeric text, so an empty fund
        ' box means no allocation; "25" becomes 0.25.
        EbiInput.OpportunityPCT = Val(Me.txtFRDRICH.Text) / 100.0
        EbiInput.MultiCapGrowthPCT = Val(Me.txtFRDGrowth.Text) / 100.0
        EbiInput.BluechipPCT = Val(Me.txtFRDMultiplier.Text) / 100.0
        EbiInput.MultiCapBalPCT = Val(Me.txtFRDBalance.Text) / 100.0
        EbiInput.IncomePCT = Val(Me.txtFRDProtecter.Text) / 100.0
        EbiInput.MoneyMarketPCT = Val(Me.txtFRDPreserver.Text) / 100.0
        EbiInput.DynamicPEPCT = Val(Me.txtFRDFlexiBal.Text) / 100.0
        EbiInput.MaximizerPCT = Val(Me.txtFRDMaxV.Text) / 100.0
        EbiInput.HighNAVAPCT = Val(Me.txtFRDNAVA.Text) / 100.0
        EbiInput.HighNAVBPCT = Val(Me.txtFRDNAVB.Text) / 100.0
        EbiInput.HighNAVCPCT = Val(Me.txtFRDNAVC.Text) / 100.0
        EbiInput.RGF5PCT = Val(Me.txtFRDRGFFund5.Text) / 100.0
        EbiInput.RGF10PCT = Val(Me.txtFRDRGFFund10.Text) / 100.0

        ' Second set of allocations, read the same way as the first.
        EbiInput.OpportunityPCT2 = Val(Me.txtFRDRICH2.Text) / 100.0
        EbiInput.MultiCapGrowthPCT2 = Val(Me.txtFRDGrowth2.Text) / 100.0
        EbiInput.BluechipPCT2 = Val(Me.txtFRDMultiplier2.Text) / 100.0
        EbiInput.MultiCapBalPCT2 = Val(Me.txtFRDBalance2.Text) / 100.0
        EbiInput.IncomePCT2 = Val(Me.txtFRDProtecter2.Text) / 100.0
        EbiInput.MoneyMarketPCT2 = Val(Me.txtFRDPreserver2.Text) / 100.0
        EbiInput.DynamicPEPCT2 = Val(Me.txtFRDFlexiBal2.Text) / 100.0
        EbiInput.MaximizerPCT2 = Val(Me.txtFRDMaxV2.Text) / 100.0

        EbiInput.SalesChannel = Me.cmbSalesChannel.Text

        ' The check ignores case, and any other value, including blank, gives GenderID 2 and the
        ' "Ms." prefix. Either branch replaces the FirstName set earlier.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If

        EbiInput.Gender = Gender
        '  EBI
        sarrdbsql(0) = "Delete * from PINSUP"
        objDB.ExecuteNonSql(sarrdbsql)

        EBI_Generate_Scenario_PINSUP()

    End Sub
End Class
