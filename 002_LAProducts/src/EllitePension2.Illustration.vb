' Fills the shared EbiInput object from the form's policy, fund-split and pension controls. It
' then turns the chosen pension option and frequency into numeric codes and display text, which it
' keeps in class-level fields. Finally it empties the EP2 table and hands off to
' EBI_Generate_Scenario_EP2. GetAnnualPremium_EP2 is a separate helper that returns the modal
' premium only in months when a payment falls due.
Imports EBIFRAMES

Partial Public Class EllitePension2
    Inherits Product

#Region "Generate EBI"
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' Term and premium payment term both read the same illustration-term box, so they are
        ' always equal here; Val gives 0 for non-numeric text.
        EbiInput.Term = Val(txtPODTermOfIllustration.Text)
        EbiInput.PremiumPaymentTerm = Val(txtPODTermOfIllustration.Text)
        EbiInput.DeathBenefit = 0
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.PremiumAmount = Val(txtPODAnnualPremium.Text)
        EbiInput.ModalPremium = Val(txtPODModalPremium.Text)

        EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex

        ' Fund shares are typed as whole percentages and stored as fractions, e.g. "25" becomes
        ' 0.25; nothing here checks that they total 100.
        EbiInput.OpportunityPCT = Val(txtOpportunity.Text) / 100
        EbiInput.MultiCapGrowthPCT = Val(txtMultiCapGrowth.Text) / 100
        EbiInput.BluechipPCT = Val(txtbluechip.Text) / 100
        EbiInput.MultiCapBalPCT = Val(txtMultiBalaced.Text) / 100
        EbiInput.IncomePCT = Val(txtIncome.Text) / 100
        EbiInput.MoneyMarketPCT = Val(txtMoneyMarket.Text) / 100
        EbiInput.DynamicPEPCT = Val(txtDynamic.Text) / 100
        EbiInput.RGF = IIf(chkFRDRGF.Checked = True, True, False)

        ' The repricing-year counter is reset on every generation run.
        iRepricingYears_EP2 = 0

        ' Any gender text other than MALE, including an empty one, gets GenderID 2 and the "Ms."
        ' prefix.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select

        ' If no annuity option is checked, PensionType keeps whatever value EbiInput already held.
        If optFRDAnnuityLifeWoRPP.Checked = True Then
            EbiInput.PensionType = 0
        ElseIf optFRDAnnuityLifeWRPP.Checked = True Then
            EbiInput.PensionType = 1
        ElseIf optFRDAnnuityJointWRPP.Checked = True Then
            EbiInput.PensionType = 2
        ElseIf optFRDAnnuityJointWoRPP.Checked = True Then
            EbiInput.PensionType = 3
        ElseIf optFRDAnnuityLifeGuarented.Checked = True Then
            ' Guaranteed period: index 0 gives code 4 (5 years), index 1 gives code 5 (10 years),
            ' and any other index, including -1 for no selection, gives code 6 (15 years).
            If cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                EbiInput.PensionType = 4
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                EbiInput.PensionType = 5
            Else
                EbiInput.PensionType = 6
            End If
        End If

        EbiInput.SpouseAge = Val(cmbFRDSpouseAge.Text)

        ' An index outside 0 to 3, such as -1 with nothing selected, leaves PensionMode unchanged.
        iPensionMode_EP2 = cmbFRDFrequencyofPension.SelectedIndex
        Select Case iPensionMode_EP2
            Case 0
                EbiInput.PensionMode = 0
            Case 1
                EbiInput.PensionMode = 1
            Case 2
                EbiInput.PensionMode = 2
            Case 3
                EbiInput.PensionMode = 3
        End Select

        ' A code with no matching case leaves the previous label in sAnnuOpt1_EP2.
        Select Case EbiInput.PensionType
            Case 0
                sAnnuOpt1_EP2 = "Life Annuity"
            Case 1
                sAnnuOpt1_EP2 = "Life Annuity with Return of Purchase Price"
            Case 2
                sAnnuOpt1_EP2 = "Joint Life Last Survivor with Return Purchase Price"
            Case 3
                sAnnuOpt1_EP2 = "Joint Life Last Survivor without Return of Purchase Price"
            Case 4
                sAnnuOpt1_EP2 = "Life Annuity Guaranteed for 5 years"
            Case 5
                sAnnuOpt1_EP2 = "Life Annuity Guaranteed for 10 years"
            Case 6
                sAnnuOpt1_EP2 = "Life Annuity Guaranteed for 15 years"
        End Select

        Select Case EbiInput.PensionMode
            Case 0
                sFreqPen_EP2 = "Annual"
                sPensionPer_EP2 = "per annum"
            Case 1
                sFreqPen_EP2 = "Half Yearly"
                sPensionPer_EP2 = "per half annum"
            Case 2
                sFreqPen_EP2 = "Quarterly"
                sPensionPer_EP2 = "per quarter"
            Case 3
                sFreqPen_EP2 = "Monthly"
                sPensionPer_EP2 = "per month"
        End Select

        ' EP2 is cleared before the scenario call below, so rows from an earlier run are not
        ' carried into this one.
        strSQL(0) = "Delete * from EP2"
        objDB.ExecuteNonSql(strSQL)

        EBI_Generate_Scenario_EP2()


    End Sub

    Public Function GetAnnualPremium_EP2(ByVal strPremiumFrequency As String, _
    ByVal intYear As Integer, ByVal intMonth As Integer, _
    ByVal dblModalPremium As Double) As Double
        ' Months count from 1, so a yearly premium falls due in months 1, 13 and 25, and a
        ' half-yearly one in months 1, 7 and 13. Monthly text matches every month, and any text
        ' not matched returns 0 in every month.
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = _
            "ANNUAL") And (intMonth Mod 12 = 1) Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function

#End Region

End Class
