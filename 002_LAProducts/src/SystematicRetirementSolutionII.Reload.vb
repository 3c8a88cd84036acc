' Loads a saved application's product details into the form, checks the entered sum assured
' against limits derived from annual income and age, and fills the illustration input before
' running the benefit illustration. LoadDataonProduct reads rows keyed by application number into
' combo selections and shared fields. SumAssuredSustability takes its upper bound from
' calculateSAmultiple and writes any corrected value back to the sum-assured text box and
' dSumAssured. EBI_Generate reads term, sum assured and income from text boxes, so those must hold
' numeric text before it is called.
Imports System.Data.OleDb
Imports iTextSharp.text.pdf
Imports iTextSharp.text



Partial Public Class SystematicRetirementSolutionII
    Inherits LAProducts.Product


    ''' <summary>
    ''' Reads every row matching the application number; if several match, the values of the last
    ''' row remain. GetComboText turns stored text into a combo index. A Nothing application number
    ''' is sent as an empty string.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim Fundcommand As OleDbCommand
        Dim FundConnection As New OleDbConnection
        Fundcommand = New OleDbCommand

        FundConnection.ConnectionString = ConnectionString
        FundConnection.Open()
        Dim FundReader As OleDbDataReader = Nothing
        Try
        ' OleDb binds "?" placeholders by position, so the parameter name is ignored and only the
        ' order of AddWithValue calls matters.
        Fundcommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        Fundcommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        Fundcommand.Connection = FundConnection

        FundReader = Fundcommand.ExecuteReader()
        While FundReader.Read()
            cmbPODPaymentMode.SelectedIndex = GetComboText(CStr(FundReader("MODEOFPAYMENT")), cmbPODPaymentMode)

            AppNo = FundReader("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(FundReader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(FundReader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(FundReader("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            MicrCode = FundReader("MICR_CODE")
            PinCode = FundReader("PIN_CODE")

            TotalFPD = FundReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(FundReader("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly "Submitted"; any other text,
            ' including an empty value, gives False.
            IsSignedBI = IIf(FundReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(FundReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(FundReader("NOM_AP").ToString = "Submitted", True, False)

        End While
        Finally
            ' The Finally block closes the reader and connection even when a column conversion
            ' inside the loop throws.
            If FundReader IsNot Nothing Then FundReader.Close()
            Fundcommand.Dispose()
            FundConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the base payment mode and reads the modal premium as a whole number; Int32.Parse
    ''' throws on blank or decimal text.
    ''' </summary>
    Public Sub CalculateComboPremium()

        BaseProdPaymentMode = cmbPODPaymentMode.Text

        Dim dProductXRate As Double = 0.03
        dTotalPremiumWOXRT_GSIP = Int32.Parse(txtPODModalPremium.Text)


    End Sub


    ''' <summary>
    ''' Minimum is the larger of ten times income and a term-based amount. For income 500000 and
    ''' term 20 under age 45, the minimum is max(5000000, 0.5×500000×20) = 5000000. From age 45 the
    ''' factor is 0.25, giving max(5000000, 2500000) = 5000000. The maximum is income times the age
    ''' multiple, so at age 28 it is 500000×25 = 12500000. Values outside the range raise a message,
    ''' are replaced by the bound, and make the result False.
    ''' </summary>
    Public Function SumAssuredSustability(ByVal intPTerm As Integer) As Boolean
        Dim intType As Integer
        Dim dValueReturn As Double
        Dim iMinSustainableSumAssured, iMaxSustainableSumAssured As Integer
        Dim dSAMultiple As Double
        Dim dMinSustainableSumAssured, dMaxSustainableSumAssured As Double
        If LoadComplete And LoadEXE Then


            intType = 0


            objParameterToRead = New EBIParameters
            Dim bSustainable As Boolean = True
            ' Maps the policy term to the column index used for the sustainability table lookup; a
            ' term matching no branch leaves the index at 0.
            If intPTerm = 10 Then
                intType = 1
            ElseIf intPTerm = 15 Then
                intType = 2
            ElseIf intPTerm = 20 Then
                intType = 3
            ElseIf intPTerm = 25 Then
                intType = 4
            ElseIf intPTerm = iRowsPerPage_GSIP Then
                intType = 5
            End If
            dValueReturn = objParameterToRead.getValueForDArray("WB_Sustainability", Int32.Parse(Age), intType)
            If Age >= 0 And Age < 45 Then
                dMinSustainableSumAssured = Math.Max(10 * Convert.ToInt64(txtAnnualIncome.Text), (0.5 * Convert.ToInt64(txtAnnualIncome.Text) * intPTerm))


            Else

                dMinSustainableSumAssured = Math.Max(10 * Convert.ToInt64(txtAnnualIncome.Text), (0.25 * Convert.ToInt64(txtAnnualIncome.Text) * intPTerm))
            End If
            dSAMultiple = calculateSAmultiple()
            iMaxSustainableSumAssured = Convert.ToInt64(txtAnnualIncome.Text) * dSAMultiple

            If Convert.ToDouble(txtPODSumAssured.Text) < dMinSustainableSumAssured Then
                bSustainable = False
                MessageBox.Show("Sum Assured is Not Sustainable. Min Sustainable Sum Assured is Rs." & dMinSustainableSumAssured.ToString, StrProductName)
                txtPODSumAssured.Text = dMinSustainableSumAssured
            End If


            ' This check reads the text box after the minimum check may already have rewritten it.
            If Convert.ToDouble(txtPODSumAssured.Text) > iMaxSustainableSumAssured Then
                bSustainable = False
                MessageBox.Show("Sum Assured is Not Sustainable.Max Sustainable Sum Assured is Rs." & iMaxSustainableSumAssured.ToString, StrProductName)
                txtPODSumAssured.Text = iMaxSustainableSumAssured

            End If
            dSumAssured = txtPODSumAssured.Text
            Return bSustainable

        End If
    End Function
    ''' <summary>
    ''' Multiples by age band: 17 or under 10, 18–25 30, 26–30 25, 31–39 15, 40–63 10, 64 and over
    ''' 7. Each If is tested separately, so a later matching band would overwrite an earlier one.
    ''' </summary>
    Public Function calculateSAmultiple() As Double

        Dim dSAMultiple As Double
        If Age <= 17 Then
            dSAMultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            dSAMultiple = 30
        End If
        If Age >= 26 And Age <= 30 Then
            dSAMultiple = 25
        End If
        If Age >= 31 And Age <= 35 Then
            dSAMultiple = 15
        End If
        If Age >= 36 And Age < 40 Then
            dSAMultiple = 15
        End If
        If Age >= 40 And Age <= 45 Then
            dSAMultiple = 10
        End If
        If Age >= 46 And Age <= 50 Then

            dSAMultiple = 10
        End If
        If Age >= 51 And Age <= 55 Then

            dSAMultiple = 10
        End If
        If Age >= 56 And Age <= 60 Then

            dSAMultiple = 10
        End If
        If Age >= 61 And Age <= 63 Then

            dSAMultiple = 10
        End If

        If Age >= 64 Then
            dSAMultiple = 7
        End If

        Return dSAMultiple

    End Function

    ''' <summary>
    ''' Output is resized to hold term+1 entries, indexes 0 through the term. Annual income text is
    ''' used as premium amount, annual premium and modal premium alike.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        iTerm_WB = Int32.Parse(txtPODTerm.Text)

        ReDim Output(0 To iTerm_WB)

        dSumAssured = txtPODSumAssured.Text
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtAnnualIncome.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Int32.Parse(txtPODTerm.Text)
        EbiInput.AnnualPremium = Double.Parse(txtAnnualIncome.Text)
        EbiInput.SumAssured = Double.Parse(txtPODSumAssured.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(ppt)
        EbiInput.PortfolioStrategy = 1
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = Double.Parse(txtAnnualIncome.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        EbiInput.OpportunityPCT = 0
        EbiInput.MultiCapGrowthPCT = 0
        EbiInput.BluechipPCT = 0
        EbiInput.MultiCapBalPCT = 0
        ' Only the income and money-market shares are nonzero. They are taken from percentage
        ' strings and divided by 100, so "60" becomes 0.6. Val returns 0 for text that is not
        ' numeric.
        EbiInput.IncomePCT = Val(IncomeFundPer) / 100
        EbiInput.MoneyMarketPCT = Val(MoneyMarketPer) / 100
        EbiInput.DynamicPEPCT = 0
        EbiInput.MaximizerPCT = 0
        EbiInput.HighNAVBPCT = 0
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

        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.FirstName = FirstName
        EbiInput.Gender = Gender
        EBI_Generate_Scenario_WB()
    End Sub

End Class
