' Builds the Lifestage Wealth II illustration run from the input form. EBI_Generate registers the
' product in the combo, creates a new EbiInput and copies the form values into it and into the
' _LSWII and _LFTS fields. It then resizes the result array, empties the LSWII table and calls
' GenerateEBI_LSWII. ArrangeFunds reads the fund percentages held in EbiInput, so it relies on
' EBI_Generate having filled them first. The two premium helpers turn a payment-frequency string
' into either the premium due in a given month or the premium for a whole year.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class LifestageWealthII
    Inherits Product
    ' Values as the calculation reads them: PortfolioStratery 0 lifecycle, 1 fixed, 2 trigger;
    ' GenderID 1 male, 2 female (the columns of LSWII_MortalityRate and LSWII_CIBRRate).
    Private Enum enumPortfolioStratery
        ''' <summary>
        ''' EBI_Generate picks None for any portfolio selection other than "Fixed" or "Trigger", so
        ''' this value is also the fallback.
        ''' </summary>
        None = 0
        Fixed = 1
        Trigger = 2
    End Enum
    Private Enum enumGender
        Male = 1
        Female = 2
    End Enum


    ''' <summary>
    ''' Writes each fund with a percentage above zero into the first free slot from Fund1 to Fund7,
    ''' in a fixed order from MultiCap Growth to Money Market, so the filled slots are always
    ''' contiguous. Each label ends with the fraction times 100. For example, Bluechip 0.4 and
    ''' Dynamic P/E 0.6 give Fund1 "Bluechip Fund :40" and Fund2 "Dynamic P/E Fund :60".
    ''' </summary>
    Private Sub ArrangeFunds()

        ' The slots must be cleared first because each later test treats an empty string as a free
        ' slot. Labels left over from an earlier call would push funds into later slots.
        Fund1 = "" : Fund2 = "" : Fund3 = "" : Fund4 = "" : Fund5 = "" : Fund6 = "" : Fund7 = ""
        If EbiInput.MultiCapGrowthPCT > 0 Then Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        ' Since earlier funds fill the slots from Fund1 upward, an empty Fund1 means every slot is
        ' empty. Each ElseIf after that only needs to find the first empty later slot.
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If

        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
    End Sub

    ''' <summary>
    ''' Integer.Parse throws a FormatException if the first-premium or modal-premium text is blank
    ''' or not a whole number.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        Me.InsertIntoCombo(Me.StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Returns the modal premium only in months when an instalment falls due. Yearly or annual is
    ''' due when the month Mod 12 is 1 (months 1, 13, 25). Half-yearly is due when the month Mod 6
    ''' is 1, so month 7 pays and month 6 returns 0. Any frequency starting with MONTHLY pays every
    ''' month. Unknown frequencies return 0. The frequency is compared in upper case, so case does
    ''' not matter.
    ''' </summary>
    Public Function GetAnnualPremium_LSWII(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Annualises the modal premium: yearly times 1, half-yearly times 2, monthly times 12. For
    ''' example, 5000 monthly gives 60000. An unrecognised frequency gives 0.
    ''' </summary>
    Public Function GetPremiumYearly(ByVal strPremiumFrequency As String, ByVal dblModalPremium As Double) As Double
        If strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL" Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" Then
            Return dblModalPremium * 2
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium * 12
        End If
        Return 0
    End Function

    Public Overrides Sub EBI_Generate()
        ' This runs before anything else, so a form value that fails to parse here stops the run
        ' before EbiInput is replaced or the table is cleared.
        InsertProdToCombo()
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = Me.FirstName & " " & Me.LastName
        EbiInput.FirstName = Me.FirstName
        EbiInput.LastName = Me.LastName
        EbiInput.Age = Me.Age
        EbiInput.Term = Integer.Parse(cmbTerm.Text)
        EbiInput.DeathBenefit = Integer.Parse(txtPODSumAssured.Text)
        ' Val tolerates trailing text here. The same field is parsed strictly with Integer.Parse
        ' on the next line, so it must still be a whole number.
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(cmbPODTermOfIllustration.Text))
        ' iTerm_LSWII comes from the illustration-term box, while EbiInput.Term comes from
        ' cmbTerm. They can differ.
        iAge_LSWII = Me.Age : iTerm_LSWII = Integer.Parse(cmbPODTermOfIllustration.Text) : dDeathBenefit_LSWII = Integer.Parse(txtPODSumAssured.Text) : dADBRSA_LSWII = 0
        ' All rider sums assured are zeroed in both EbiInput and the fields, so no rider amount
        ' carries over from an earlier run.
        EbiInput.ADBRSumAssured = 0
        dMSARSA_LSWII = 0 : dCIRSA_LSWII = 0 : dIBR_LSWII = 0
        EbiInput.IBRSumAssured = 0
        Me.EbiInput.CIRSumAssured = 0
        dPremiumAmount_LSWII = Integer.Parse(txtPODAnnualPremium.Text) : dMaxPercent_LSWII = Integer.Parse(txtFRDGrowth.Text) / 100
        ' Fund boxes hold whole percentages, and dividing by 100 gives a fraction. For example,
        ' "25" becomes 0.25. Each value is stored both in a field and in EbiInput.
        EbiInput.MultiCapGrowthPCT = Integer.Parse(txtFRDGrowth.Text) / 100
        dMultPercent_LFTS = Integer.Parse(txtFRDMultiplier.Text) / 100
        EbiInput.BluechipPCT = Integer.Parse(txtFRDMultiplier.Text) / 100
        dRichPercent_LFTS = Integer.Parse(txtFRDRICH.Text) / 100
        EbiInput.OpportunityPCT = Integer.Parse(txtFRDRICH.Text) / 100
        dFBalPercent_LFTS = Integer.Parse(txtFRDFlexiBal.Text) / 100
        EbiInput.DynamicPEPCT = Integer.Parse(txtFRDFlexiBal.Text) / 100
        dBalPercent_LSWII = Integer.Parse(txtFRDBalance.Text) / 100
        EbiInput.MultiCapBalPCT = Integer.Parse(txtFRDBalance.Text) / 100
        dProPercent_LSWII = Integer.Parse(txtFRDProtecter.Text) / 100
        EbiInput.IncomePCT = Integer.Parse(txtFRDProtecter.Text) / 100
        dPrePercent_LSWII = Integer.Parse(txtFRDPreserver.Text) / 100
        EbiInput.MoneyMarketPCT = Integer.Parse(txtFRDPreserver.Text) / 100

        EbiInput.RGF = chkFRDRGF.Checked

        EbiInput.ServiceTaxNotApplicable = Me.ServiceTaxNotApplicable

        ' RGFTerm is read from the tranche box only when RGF is ticked; otherwise it is 0.
        If EbiInput.RGF Then
            EbiInput.RGFTerm = Convert.ToInt32(cmbRGFTranch.Text)
        Else
            EbiInput.RGFTerm = 0
        End If

        EbiInput.PremiumAmount = Integer.Parse(txtPODAnnualPremium.Text)

        If cmbPortfolio.SelectedItem = "Fixed" Then
            EbiInput.PortfolioStratery = enumPortfolioStratery.Fixed
        ElseIf cmbPortfolio.SelectedItem = "Trigger" Then
            EbiInput.PortfolioStratery = enumPortfolioStratery.Trigger
        Else
            EbiInput.PortfolioStratery = enumPortfolioStratery.None

        End If

        bCIR_LSWII = False : bMSAR_LSWII = False
        bWOP_LSWII = chkFRDRider3.Checked

        ' Any gender other than "MALE", compared case-insensitively, is treated as female. This
        ' sets the Ms. title and the female value used by the rate tables.
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = enumGender.Male
            EbiInput.GenderID = enumGender.Male
            ' This overwrites the plain first name set earlier, while sName_LSWII keeps the name
            ' without the title.
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = enumGender.Female
            EbiInput.GenderID = enumGender.Female
            EbiInput.FirstName = "Ms." & FirstName
        End If


        ' ReDim without Preserve discards the previous results. Because VB upper bounds are
        ' inclusive, the new array has iTerm_LSWII+1 rows and 31 columns.
        ReDim dEBIof10_LSWII(iTerm_LSWII, 30)
        'Delete Previous Run Data
        sarrdbsql(0) = "Delete * from LSWII"
        ' Rows from the previous run are deleted before GenerateEBI_LSWII writes new ones, so the
        ' table holds only this run's output.
        objDB.ExecuteNonSql(sarrdbsql)

        GenerateEBI_LSWII()

    End Sub
End Class
