' Loads saved details for one application into this product's form and builds the input for a
' benefit illustration. LoadDataonProduct copies stored proof selections, codes, payment modes and
' submission flags into fields and combo boxes. CalculateComboPremium derives a sum assured of ten
' times the modal premium and a tax-inclusive total. EBI_Generate reads the premium, term, age,
' fund split, sales channel and gender into EbiInput, then hands off to EBI_Generate_Scenario_EL.
' Age, Gender, FirstName and LastName must already be set before EBI_Generate runs.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports This_Application_Functions
Imports BLLEbi
Imports NSDLIntegration

Partial Public Class EliteWealthRetirement : Inherits Product

#Region "Class Level Variables"
#End Region

    ''' <summary>
    ''' Every matching row is copied into the same fields, so with several rows the last one wins,
    ''' and with none the fields keep their old values. The Finally block closes the reader, command
    ''' and connection even when opening or reading throws.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ocn As New OleDbConnection
        Dim ocm As New OleDbCommand
        Dim ord As OleDbDataReader = Nothing

        ocn.ConnectionString = ConnectionString
        Try
        ocn.Open()

        ocm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position against the "?", so the name is only a label. A
        ' Nothing application number becomes an empty string so the parameter always has a value.
        ocm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))

        ocm.Connection = ocn

        ord = ocm.ExecuteReader
        Do While ord.Read
            AppNo = ord("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(ord("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(ord("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(ord("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = ord("MICR_CODE")
            PinCode = ord("PIN_CODE")
            TotalFPD = ord("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(ord("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' A flag is True only when the stored text is exactly "Submitted" (case-sensitive). A
            ' null column converts to an empty string and gives False.
            IsSignedBI = IIf(ord("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(ord("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(ord("NOM_AP").ToString = "Submitted", True, False)
            cmbPODPaymentMode.SelectedIndex = GetComboText(ord("MODEOFPAYMENT"), cmbPODPaymentMode)
        Loop
        Finally
        If ord IsNot Nothing Then ord.Close()
        ocm.Dispose()
        ocn.Close()
        End Try
    End Sub

	Public Sub CalculateComboPremium()

		BaseProdPaymentMode = Me.cmbPODPaymentMode.Text
		PinSup_Premium = Integer.Parse(Me.txtPODModalPremium.Text)
		' The sum assured is ten times the modal premium, e.g. 12000 gives 120000.
		PinSup_SumAssured = CDbl(System.Math.Round(CDec(Integer.Parse(PinSup_Premium) * 10)))

		' The GSIP premium plus its service tax and education cess is rounded to a whole number.
		dTotalPremiumWOXRT_GSIP = System.Math.Round(GSIP_Premium + GetServiceTax_Trad(GSIP_Premium) + GetEducationCess_Trad(GSIP_Premium), 0)

	End Sub

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        ' The array is resized to hold indices 0 through iTerm_PINSUP, and its earlier contents
        ' are discarded.
        ReDim Output(iTerm_PINSUP)

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName

        EbiInput.PremiumAmount = Double.Parse(Me.txtPODModalPremium.Text)
		' The death benefit is the larger of 10 × premium and a term-based amount: 0.5 × term ×
		' premium for ages 8 to 44, 0.25 otherwise. For a premium of 50000 and a term of 30, age
		' 30 gives max(500000, 750000) = 750000, while age 50 gives max(500000, 375000) = 500000.
		If Age >= 8 And Age < 45 Then
            EbiInput.DeathBenefit = Math.Max(CLng(Convert.ToInt64(Me.txtPODModalPremium.Text) * 10), 0.5 * Convert.ToInt64(Me.txtPODTerm.Text) * Convert.ToInt64(Me.txtPODModalPremium.Text))
        Else
            EbiInput.DeathBenefit = Math.Max(CLng(Convert.ToInt64(Me.txtPODModalPremium.Text) * 10), 0.25 * Convert.ToInt64(Me.txtPODTerm.Text) * Convert.ToInt64(Me.txtPODModalPremium.Text))
        End If

		EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)
		iAutomaticCoverC2_PINSUP = CShort(0)

		' The premium payment term is fixed at 5 and the portfolio strategy at 1, whatever the
		' term field holds.
		EbiInput.PremiumPaymentTerm = 5
		EbiInput.PortfolioStratery = 1
		EbiInput.ModalPremium = Double.Parse(Me.txtPODModalPremium.Text)
		EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text
        ' Percent fields are turned into fractions; Val yields 0 for blank or non-numeric text.
        ' The HighNAV shares are always zero.
        If RdbFundAllc.Checked = True Then
            EbiInput.OpportunityPCT = Val(txtFRDRICH.Text) / 100
            EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
            EbiInput.BluechipPCT = Val(txtFRDMultiplier.Text) / 100
            EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
            EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
            EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100
            EbiInput.DynamicPEPCT = Val(txtFRDFlexiBal.Text) / 100
            EbiInput.MaximizerPCT = Val(txtFRDMaxV.Text) / 100

            EbiInput.HighNAVAPCT = 0
            EbiInput.HighNAVBPCT = 0
            EbiInput.HighNAVCPCT = 0

            EbiInput.RGF5PCT = Val(txtFRDRGFFund5.Text) / 100
            EbiInput.RGF10PCT = Val(txtFRDRGFFund10.Text) / 100


            EbiInput.OpportunityPCT2 = Val(txtFRDRICH2.Text) / 100
            EbiInput.MultiCapGrowthPCT2 = Val(txtFRDGrowth2.Text) / 100
            EbiInput.BluechipPCT2 = Val(txtFRDMultiplier2.Text) / 100
            EbiInput.MultiCapBalPCT2 = Val(txtFRDBalance2.Text) / 100
            EbiInput.IncomePCT2 = Val(txtFRDProtecter2.Text) / 100
            EbiInput.MoneyMarketPCT2 = Val(txtFRDPreserver2.Text) / 100
            EbiInput.DynamicPEPCT2 = Val(txtFRDFlexiBal2.Text) / 100
            EbiInput.MaximizerPCT2 = Val(txtFRDMaxV2.Text) / 100
        Else
            ' The transfer option puts the whole allocation in one fund and writes 100/0 back to
            ' the text boxes. If neither option is checked, IncomePCT and MoneyMarketPCT keep
            ' their previous values while every other share is zeroed.
            If RdbATPATS.Checked = True Then
                If cmbFunds.Text = "Income Fund" Then
                    EbiInput.IncomePCT = 1
                    txtFRDProtecter.Text = 100
                    EbiInput.MoneyMarketPCT = 0
                    txtFRDPreserver.Text = 0
                Else
                    EbiInput.IncomePCT = 0
                    txtFRDProtecter.Text = 0
                    EbiInput.MoneyMarketPCT = 1
                    txtFRDPreserver.Text = 100
                End If
            End If
            EbiInput.BluechipPCT = 0
            EbiInput.MultiCapGrowthPCT = 0
            EbiInput.OpportunityPCT = 0
            EbiInput.MultiCapBalPCT = 0
            EbiInput.DynamicPEPCT = 0
            EbiInput.MaximizerPCT = 0
            EbiInput.HighNAVAPCT = 0
            EbiInput.HighNAVBPCT = 0
            EbiInput.HighNAVCPCT = 0
            EbiInput.RGF5PCT = 0
            EbiInput.RGF10PCT = 0
            EbiInput.OpportunityPCT2 = 0
            EbiInput.MultiCapGrowthPCT2 = 0
            EbiInput.BluechipPCT2 = 0
            EbiInput.MultiCapBalPCT2 = 0
            EbiInput.IncomePCT2 = 0
            EbiInput.MoneyMarketPCT2 = 0
            EbiInput.DynamicPEPCT2 = 0
            EbiInput.MaximizerPCT2 = 0
        End If

        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' The comparison ignores case. Any other value, including empty, gives GenderID 2 and
        ' "Ms.", and either branch replaces the first name set earlier.
        If UCase(Gender) = "MALE" Then
			EbiInput.GenderID = 1 'M
			EbiInput.FirstName = "Mr." & FirstName
        Else
			EbiInput.GenderID = 2 'F
			EbiInput.FirstName = "Ms." & FirstName
        End If

        EbiInput.Gender = Gender

        ' This call runs only after every EbiInput field above has been assigned.
        EBI_Generate_Scenario_EL()

    End Sub

End Class
