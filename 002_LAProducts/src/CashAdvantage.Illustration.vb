' Loads a saved application's product details into this form, and builds a year-by-year benefit
' illustration into the CA table. EBI_Generate reads term, premium-paying term, sum assured,
' premium and payment mode from the form into a TradInputParameter and sets the premium frequency
' and mode loading. It then empties CA, gets per-year results from GenerateEBI_Cash and hands them
' to insertValuesDb, which writes one CA row per policy year. Because CA is emptied at the start
' of each run, it holds only the latest illustration. GetAnnualPremium works out the premium due
' in a given month for a payment frequency.
Imports System.Data.OleDb
Partial Public Class CashAdvantage
    Inherits Product
#Region " Windows Form Designer generated code "


#End Region
    ''' <summary>
    ''' If several rows match, each pass of the loop overwrites the same controls and fields, so the
    ''' last row read wins; if none match, everything keeps its current value. A Nothing application
    ''' number is sent as an empty string.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim Conn As New OleDbConnection
        Dim Cmd As New OleDbCommand
        Dim Rs As OleDbDataReader
        Conn.ConnectionString = ConnectionString
        Conn.Open()
        Try
        ' OleDb binds the ? placeholder by position, so the parameter name added below is not used
        ' for matching.
        Cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        Cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        Cmd.Connection = Conn
        Rs = Cmd.ExecuteReader
        Do While Rs.Read()
            cmbPODPaymentMode.SelectedIndex = GetComboText(Rs("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city is loaded and shown only for the exact text "Monthly-ECS"; every other
            ' mode hides both the label and the combo.
            If Rs("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(Rs("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = Rs("BASEPLANSUMASSURED")
            txtPolicyTerm.Text = Rs("PRODUCTTERM")
            AppNo = Rs("APPLICATION_FORM_NO")
            ' ToString turns a database null into an empty string before the combo lookup.
            cmbLAAddressProof.SelectedIndex = GetComboText(Rs("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(Rs("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(Rs("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = Rs("MICR_CODE")
            PinCode = Rs("PIN_CODE")
            TotalFPD = Rs("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(Rs("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other value,
            ' including a null column, gives False.
            IsSignedBI = IIf(Rs("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(Rs("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(Rs("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
        ' The reader is closed before the connection so that cleanup also runs when filling a
        ' control throws part way through a row.
        If Rs IsNot Nothing Then Rs.Close()
        Cmd.Dispose()
        Conn.Close()
        End Try
    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        sName_GSIP = FirstName & " " & LastName
        iage_GSIP = Age
        ' Integer.Parse throws on blank or non-numeric text, so term, premium-paying term and sum
        ' assured must be filled before an illustration is generated.
        iTerm_GSIP = Integer.Parse(txtPolicyTerm.Text)
        iPPT_GSIP = Integer.Parse(txtPPT.Text)
        dDeathBenefit_GSIP = Integer.Parse(txtPODSumAssured.Text)
        iPremFrequency_Cash = 1
        dPremiumAmount_GSIP = dSNPPremDouble
        dAnnualpre_GSIP = dSNPPremDouble
        bIsLifeTime_GSIP = False
        ' The comparison ignores case: "Male" gives 1, and every other value gives 2.
        If Gender.toupper = "MALE" Then
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If
        sGender_GSIP = Gender

        Dim TradInput As TradInputParameter = New TradInputParameter

        Dim ModeFrequency As Double
        Dim sumofAnnGuaranrcashbenifit, sumofAnnGuaranrcashbenifit1 As Double
        TradInput.SAOption = (Convert.ToDouble(cmbSAMult.Text))
        TradInput.saMultiple = Convert.ToDouble(cmbSAMult.Text)
        TradInput.Term = Convert.ToInt64(txtPolicyTerm.Text)
        TradInput.Age = CInt(Age)
        TradInput.PremiumPaymentTerm = Convert.ToInt64(txtPPT.Text)
        TradInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        TradInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        TradInput.DeathBenefit = Convert.ToDouble(txtPODSumAssured.Text)
        TradInput.FirstName = Me.FirstName
        TradInput.LastName = Me.LastName
        TradInput.Gender = Me.Gender
        TradInput.GenderID = iGender_GSIP
        TradInput.ModeOfIncome = cmbCashBenefitMode.Text
        ' Picks the payments per year and the mode loading. For example, "Half-Yearly" gives 2 and
        ' 0.025, every monthly variant gives 12 and 0.045, and unrecognised text falls back to the
        ' annual values 1 and 0.
        Select Case TradInput.PremiumPaymentFrequencyDesc.ToUpper

            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0.00
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0.00
        End Select
        ' CA is cleared before any rows are written, so rows from an earlier run never mix with
        ' this one.
        strSQL(0) = "Delete * from CA"
        objDB.ExecuteNonSql(strSQL)
        ' Holds one element per policy year, indexes 0 to Term-1; it is replaced by the array that
        ' GenerateEBI_Cash returns.
        Dim TradOutput(TradInput.Term - 1) As TraditionalOutputParameters
        sumofAnnGuaranrcashbenifit = 0.0
        Dim dMaxEstimatedAccumulatedBonus10, dMaxEstimatedAccumulatedBonus6 As Double
        sumofAnnGuaranrcashbenifit1 = 0.0
        dMaxEstimatedAccumulatedBonus6 = 0.0
        dMaxEstimatedAccumulatedBonus10 = 0.0
        ModeFrequency = 0.0
        ' Arguments are passed on by position: ModeFrequency arrives in insertValuesDb as dblbase,
        ' sumofAnnGuaranrcashbenifit1 as dblAnnualisedGCB, and sumofAnnGuaranrcashbenifit as
        ' dblSumOfAnnGuaranteeCashBanefit.
        TradOutput = GenerateEBI_Cash(TradInput, dMaxEstimatedAccumulatedBonus10, dMaxEstimatedAccumulatedBonus6, ModeFrequency, sumofAnnGuaranrcashbenifit1, sumofAnnGuaranrcashbenifit)
        insertValuesDb(TradInput, TradOutput, dMaxEstimatedAccumulatedBonus10, dMaxEstimatedAccumulatedBonus6, ModeFrequency, sumofAnnGuaranrcashbenifit1, sumofAnnGuaranrcashbenifit)

    End Sub
    ''' <summary>
    ''' Runs one INSERT for each year from 1 to Term, reading EBIOutputArr(iCounter - 1), so the
    ''' array needs at least Term elements. For example, a 10-year term writes 10 rows. Values are
    ''' positional and must follow CA's column order, and every value is written as a quoted
    ''' literal.
    ''' </summary>
    Sub insertValuesDb(ByVal EbiInput As TradInputParameter, _
                       ByVal EBIOutputArr As TraditionalOutputParameters(), _
                       ByVal dMaxEstimatedAccumulatedBonus10 As Double, _
                       ByVal dMaxEstimatedAccumulatedBonus6 As Double, _
                       ByRef dblbase As Double, _
                       ByVal dblAnnualisedGCB As Double, _
                       ByVal dblSumOfAnnGuaranteeCashBanefit As Double)
        Dim iCounter As Integer
        Dim strInterestRateFre As String
        strInterestRateFre = "Yearly"
        Dim strA(1) As String
        For iCounter = 1 To EbiInput.Term
            strA(0) = ""
            strA(0) = "Insert into CA"
            ' Single quotes in text are doubled, so a name containing an apostrophe does not end
            ' the SQL literal early.
            strA(0) += " values('" & EBIOutputArr(iCounter - 1).Year & _
                "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & _
                "','" & Convert.ToString(DateOfBirth) & _
               "','" & EBIOutputArr(iCounter - 1).Age & _
                "','" & EbiInput.Age & _
                "','" & EbiInput.Term & _
                "','" & Replace(EbiInput.Gender, "'", "''") & _
               "','" & EBIOutputArr(iCounter - 1).AnnualPremium
            strA(0) += "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & _
               "','" & EbiInput.DeathBenefit & _
               "','" & EbiInput.PremiumPaymentTerm & _
               "','" & Replace(strProductCode, "'", "''") & _
                    "','" & Replace(StrProductName, "'", "''")
            strA(0) += "','" & Replace(cmbSalesChannel.Text, "'", "''") & "','" & EBIOutputArr(iCounter - 1).AnnualPremium_US & _
                    "','" & EBIOutputArr(iCounter - 1).GuaranteeAddition & _
                    "','" & EBIOutputArr(iCounter - 1).GuaranteedSurrenderValue1 & _
                      "','" & EBIOutputArr(iCounter - 1).EstimatedAccumulatedBonusScene2

            strA(0) += "','" & EBIOutputArr(iCounter - 1).EstimatedAccumulatedBonusScene1 & _
             "','" & EBIOutputArr(iCounter - 1).EstimatedTerminalBonus2 & _
             "','" & EBIOutputArr(iCounter - 1).EstimatedTerminalBonus1 & _
             "','" & EBIOutputArr(iCounter - 1).DeathBenefit6 & _
                 "','" & EBIOutputArr(iCounter - 1).DeathBenefit10 & _
                 "','" & EBIOutputArr(iCounter - 1).NonGuaranteedSurrenderValue2
            ' ServiceTax and ServiceTax_US come from EbiOutput, not the per-year array, so every
            ' row gets the same values.
            strA(0) += "','" & EBIOutputArr(iCounter - 1).NonGuaranteedSurrenderValue1 & _
                   "','" & Replace(cmbCashBenefitMode.Text, "'", "''") & _
                   "','" & EbiInput.ModalPremium & _
                 "','" & EbiOutput.ServiceTax & _
                "','" & EbiOutput.ServiceTax_US & _
                "','" & dblSumOfAnnGuaranteeCashBanefit
            ' The sum of guaranteed cash benefits and dblbase are each written twice, and the
            ' final terminal bonuses are taken from the last year (index Term - 1) and repeated on
            ' every row.
            strA(0) += "','" & dblSumOfAnnGuaranteeCashBanefit & _
                 "','" & dblbase & _
                "','" & dMaxEstimatedAccumulatedBonus6 & _
                "','" & dMaxEstimatedAccumulatedBonus10 & _
                "','" & dblbase & _
                "','" & EBIOutputArr(EbiInput.Term - 1).EstimatedTerminalBonus2 & _
                    "','" & EBIOutputArr(EbiInput.Term - 1).EstimatedTerminalBonus1 & "')"

            ' Each year's row is run as a separate statement through objDB.
            objDB.ExecuteNonSql(strA)
        Next
    End Sub
    ''' <summary>
    ''' Returns the modal premium when a payment falls due in month intMonth, and 0 otherwise. Any
    ''' year after the premium-paying term gives 0. Yearly pays in months 1, 13, 25 (Mod 12 = 1),
    ''' half-yearly in months 1, 7, 13 (Mod 6 = 1), and monthly every month.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then
            Return 0
        End If

        ' The yearly and half-yearly checks need upper-case text, while the monthly check
        ' upper-cases its input first; any other frequency gives 0.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        End If

        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        End If

        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If

        Return 0
    End Function
End Class
