' Loads saved product details for one application into the form, and turns the form's entries into
' the illustration input. LoadDataonProduct reads one database table by application number and
' fills combo boxes and product fields. CalculateComboPremium derives combo premium and sum
' assured values from the modal premium. EBI_Generate first calls InsertProdToCombo and sizes
' Output by iTerm_PINSUP. It then fills the shared EbiInput from text boxes, combos and radio
' buttons, and only then runs EBI_Generate_Scenario_EWII.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Color

Partial Public Class EliteRetirementSolutionII
    Inherits Product

    ''' <summary>
    ''' Every matching row is read and each one overwrites the same fields, so with several rows the
    ''' last row's values win.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim strSql As String
        Dim dbConnect As New OleDbConnection
        Dim selectComm As New OleDbCommand
        Dim Reader As OleDbDataReader

        dbConnect.ConnectionString = ConnectionString
        ' The connection opens before the Try block, so if Open throws, the Finally cleanup does
        ' not run.
        dbConnect.Open()
        Try

        strSql = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        selectComm.CommandText = strSql
        ' A Nothing application number is sent as an empty string. OleDb binds "?" placeholders by
        ' position, so the parameter name has no effect on matching.
        selectComm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        selectComm.Connection = dbConnect

        Reader = selectComm.ExecuteReader()

        While Reader.Read
            AppNo = Reader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(Reader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(Reader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(Reader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = Reader("MICR_CODE")
            PinCode = Reader("PIN_CODE")
            TotalFPD = Reader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CStr(Reader("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted". A DBNull value
            ' gives an empty string through ToString, so it yields False.
            IsSignedBI = IIf(Reader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(Reader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(Reader("NOM_AP").ToString = "Submitted", True, False)
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(CStr(Reader("MODEOFPAYMENT")), cmbPODPaymentMode)
        End While
        Finally
            ' The reader, command and connection are released even if a read or a field assignment
            ' throws.
            If Reader IsNot Nothing Then Reader.Close()
            selectComm.Dispose()
            dbConnect.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPODPaymentMode.Text

        ' Integer.Parse throws on empty or non-numeric text. Sum assured is ten times the premium,
        ' for example 5000 gives 50000.
        PinSup_Premium = Integer.Parse(txtPODModalPremium.Text)
        PinSup_SumAssured = Math.Round(Integer.Parse(PinSup_Premium) * 10)

        Dim OutstandingPrem As Double = 0.03
        ' The GSIP total is the premium plus service tax plus education cess, rounded to a whole
        ' number.
        dTotalPremiumWOXRT_GSIP = Math.Round(GSIP_Premium + GetServiceTax_Trad(GSIP_Premium) + GetEducationCess_Trad(GSIP_Premium), 0)
    End Sub

    Public Overrides Sub EBI_Generate()
        Dim DeathBenefitFactor As Boolean

        InsertProdToCombo()
        ' ReDim Output(n) gives indices 0 through n, so the array has one more element than
        ' iTerm_PINSUP.
        ReDim Output(iTerm_PINSUP)
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODModalPremium.Text)
        ' Death benefit is the greater of ten times the premium and a share of term times premium.
        ' The share is 0.5 for ages 8 to 44 and 0.25 otherwise. With premium 10000 and term 30,
        ' age 30 gives max(100000, 150000) = 150000, while age 50 gives max(100000, 75000) =
        ' 100000.
        DeathBenefitFactor = Age >= 8 And Age < 45
        If DeathBenefitFactor = True Then
            EbiInput.DeathBenefit = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
        Else
            EbiInput.DeathBenefit = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
        End If
        EbiInput.Age = CInt(Age)
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)
        iAutomaticCoverC2_PINSUP = 0
        ' The same Boolean is reused here. "REGULAR PAY" in any letter case makes the payment term
        ' equal to the policy term, and any other option gives 5 years.
        DeathBenefitFactor = cmbPpo.Text.ToUpper = "REGULAR PAY"
        If DeathBenefitFactor = True Then
            EbiInput.PremiumPaymentTerm = EbiInput.Term
        Else
            EbiInput.PremiumPaymentTerm = 5
        End If
        EbiInput.PortfolioStrategy = 1
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.AnnualPremium = EbiInput.ModalPremium

        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.ServiceTaxNotApplicable = NoServiceTax
        ' Sum assured is set equal to the death benefit computed above.
        EbiInput.SumAssured = EbiInput.DeathBenefit

        'Fund Allocation
        If RdbFundAllc.Checked Then
            ' Percent text is turned into fractions. Val returns 0 for blank or non-numeric text,
            ' so an empty box allocates nothing.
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
            ' Under ATPATS the whole premium goes to one fund, and the text boxes are rewritten to
            ' show 100 and 0. If neither radio button is checked, IncomePCT and MoneyMarketPCT
            ' keep their earlier values.
            If RdbATPATS.Checked Then
                If (cmbFunds.Text = "Income Fund") Then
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
            ' Outside explicit allocation, every other fund share is forced to zero.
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
        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.Gender = Gender
        ' The scenario runs last, after every EbiInput field it may read has been set.
        EBI_Generate_Scenario_EWII()
    End Sub

End Class
