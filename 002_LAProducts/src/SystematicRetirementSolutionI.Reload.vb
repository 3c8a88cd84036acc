' Loads a saved application row back into the product form's combos and proof flags, checks the
' typed sum assured against an age- and term-based range, and fills EbiInput from the form before
' running the scenario calculation. The methods share state through the form controls, Age,
' dSumAssured and EbiInput. SumAssuredSustability may rewrite txtPODSumAssured, and EBI_Generate
' reads that box again.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices.Marshal

Partial Public Class SystematicRetirementSolutionI : Inherits Product


    ''' <summary>
    ''' Each matching row overwrites the same controls and fields, so with several rows the last one
    ''' wins, and with none the form keeps its current values.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objConn As New OleDbConnection
        Dim objCmdSelect As New OleDbCommand
        Dim objDR As OleDbDataReader = Nothing

        objConn.ConnectionString = ConnectionString
        objConn.Open()
        Try
        objCmdSelect.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position, so the "?" name is ignored; a Nothing application
        ' number is sent as an empty string.
        objCmdSelect.Parameters.AddWithValue("?", If(strAppNo, String.Empty))
        objCmdSelect.Connection = objConn
        objDR = objCmdSelect.ExecuteReader

        Do While objDR.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(CStr(objDR.Item("MODEOFPAYMENT")), cmbPODPaymentMode)
            AppNo = objDR.Item("APPLICATION_FORM_NO")

            ' ToString turns a DBNull column into an empty string before the combo lookup.
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objDR.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objDR.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objDR.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objDR.Item("MICR_CODE")
            PinCode = objDR.Item("PIN_CODE")
            TotalFPD = objDR.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CStr(objDR.Item("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other text,
            ' or a null column, gives False.
            IsSignedBI = IIf(objDR.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDR.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDR.Item("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
            If objDR IsNot Nothing Then objDR.Close()
            objCmdSelect.Dispose()
            objConn.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        Dim dPercentage As Double
        BaseProdPaymentMode = cmbPODPaymentMode.Text

        dPercentage = 0.03
        ' Integer.Parse throws on empty or decimal premium text.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtPODModalPremium.Text)

    End Sub

    ''' <summary>
    ''' Returns True when the sum assured was already in range. It returns False when a bound was
    ''' applied or the load flags are not both set. In that case nothing is checked.
    ''' </summary>
    Public Function SumAssuredSustability(ByVal intPTerm As Integer) As Boolean

        If LoadComplete And LoadEXE Then
            Dim dSustabilityFactor As Double
            Dim intTerm As Integer
            Dim iMaxSum As Integer
            Dim iMinSum As Double

            intTerm = 0
            objParameterToRead = New EBIParameters
            SumAssuredSustability = True
            ' Terms other than 10, 15, 20, 25 or 30 keep column index 0 for the sustainability
            ' table lookup.
            If intPTerm = 10 Then
                intTerm = 1
            ElseIf intPTerm = 15 Then
                intTerm = 2
            ElseIf intPTerm = 20 Then
                intTerm = 3
            ElseIf intPTerm = 25 Then
                intTerm = 4
            ElseIf intPTerm = 30 Then
                intTerm = 5
            End If

            dSustabilityFactor = objParameterToRead.getValueForDArray("WB_Sustainability", CShort(Integer.Parse(CStr(Age))), CShort(intTerm))
            If Age >= 0 And Age < 45 Then
                ' Example: a premium of 20000, a term of 20 and an age of 30 give max(200000,
                ' 0.5*20000*20 = 200000) = 200000. At age 45 or more the second term is 100000, so
                ' the result is still 200000.
                iMinSum = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm)
            Else
                iMinSum = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm)
            End If
            ' CInt rounds the product of premium and factor to the nearest integer.
            iMaxSum = CInt(Convert.ToInt64(txtPODModalPremium.Text) * dSustabilityFactor)

            If Convert.ToDouble(txtPODSumAssured.Text) < iMinSum Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured is Not Sustainable. Min Sustainable Sum Assured is Rs." & iMinSum.ToString, StrProductName)
                txtPODSumAssured.Text = iMinSum
            End If

            ' This check reads the box again after any minimum correction, so if the minimum
            ' exceeds the maximum the box ends at the maximum.
            If Convert.ToDouble(txtPODSumAssured.Text) > iMaxSum Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured is Not Sustainable.Max Sustainable Sum Assured is Rs." & iMaxSum.ToString, StrProductName)
                txtPODSumAssured.Text = iMaxSum
            End If
            dSumAssured = CDbl(txtPODSumAssured.Text)

        End If
    End Function

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtPODTerm.Text)
        ' ReDim takes an upper bound, so Output gets term + 1 elements, indexed 0 to term.
        ReDim Output(iTerm_WB)
        dSumAssured = txtPODSumAssured.Text

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODModalPremium.Text)

        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age

        EbiInput.Term = Int32.Parse(txtPODTerm.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(CmbPPT.Text)
        EbiInput.PortfolioStratery = 1
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)

        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        EbiInput.OpportunityPCT = 0
        EbiInput.MultiCapGrowthPCT = 0
        EbiInput.BluechipPCT = 0
        EbiInput.MultiCapBalPCT = 0
        ' Val reads the leading number, so 60 becomes 0.6. Only the income and money market shares
        ' are nonzero.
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
        EbiInput.SalesChannel = cmbSalesChannel.Text

        ' Any gender other than "MALE" in any letter case, including an empty one, is treated as
        ' GenderID 2 with a "Ms." prefix. This overwrites the FirstName set earlier.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select

        EbiInput.Gender = Gender
        ' Runs last, after every EbiInput field is set.
        EBI_Generate_Scenario_WB()
    End Sub

End Class
