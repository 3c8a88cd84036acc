' Loads a saved application's product details into this form, and builds a benefit illustration
' that splits one modal premium between two plans. CalculateComboPremium splits the premium by the
' chosen risk type and derives tax, cess, sums assured and a grossed-up total into shared class
' fields. EBI_Generate reads those fields, so it resets the output buffers and runs the
' calculation before filling the two input objects. It then passes one to GenerateEBI_GSIP and
' leaves the other in EbiInput_PinSup for EBI_Generate_Scenario_PINSUP.
Imports System.Data.OleDb
Imports LAProducts.Common
Imports System.Text

Partial Public Class RetirementBenefit
    Inherits Product

    ' GSIP Variable Name End

    '---- PINSUP Param Declaration 

#Region " Component Designer generated code "


#End Region

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objCon As New OleDbConnection
        Dim OleDbCmd As New OleDbCommand
        objCon.ConnectionString = ConnectionString
        objCon.Open()
        Dim OleDbRead As OleDbDataReader = Nothing
        Try
        OleDbCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, so the parameter name is only a label; a null
        ' application number is sent as an empty string.
        OleDbCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        OleDbCmd.Connection = objCon
        OleDbRead = OleDbCmd.ExecuteReader
        ' Each row overwrites the same fields, so with several matches the last row read wins;
        ' with no match the form keeps its earlier values.
        While OleDbRead.Read
            AppNo = OleDbRead.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(OleDbRead.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(OleDbRead.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(OleDbRead.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = OleDbRead.Item("MICR_CODE")
            PinCode = OleDbRead.Item("PIN_CODE")
            TotalFPD = OleDbRead.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CType(OleDbRead.Item("MODEOFPAYMENTFPD"), String), cmbLAPayModeFPD)
            ' The flag is True only when the column text equals "Submitted"; a DBNull value gives
            ' an empty string from ToString and so becomes False.
            IsSignedBI = IIf(OleDbRead("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(OleDbRead("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(OleDbRead("NOM_AP").ToString = "Submitted", True, False)                     'addition of field
            cmbPODPaymentMode.SelectedIndex = GetComboText(CType(OleDbRead.Item("MODEOFPAYMENT"), String), cmbPODPaymentMode)
        End While
        Finally
        ' The Finally block closes the reader, disposes the command and closes the connection even
        ' when a read or conversion throws.
        If OleDbRead IsNot Nothing Then OleDbRead.Close()
        OleDbCmd.Dispose()
        objCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Risk type index 0 gives a 25/75 split, index 1 gives 50/50, and any other index gives 75/25.
    ''' Math.Round defaults to banker's rounding: a modal premium of 10002 at index 0 gives 2500.5,
    ''' rounded to 2500, and 7501.5, rounded to 7502. The two shares still add up to 10002.
    ''' </summary>
    Public Sub CalculateComboPremium()
        Dim ci_rate As Double
        BaseProdPaymentMode = cmbPODPaymentMode.Text

        If cmbRiskType.SelectedIndex = 0 Then
            ' Integer.Parse throws a FormatException when the premium text is empty or not a whole
            ' number.
            GSIP_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.25)
            PinSup_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.75)
        ElseIf cmbRiskType.SelectedIndex = 1 Then
            GSIP_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.5)
            PinSup_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.5)
        Else
            GSIP_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.75)
            PinSup_Premium = Math.Round(Integer.Parse(txtPODModalPremium.Text) * 0.25)
        End If

        ' Tax is 3% of the first share and cess is 3% of that tax: a share of 2500 gives 75, then
        ' 2.25 rounded to 2.
        dServiceTax = Math.Round(GSIP_Premium * 0.03)
        dEduCess = Math.Round(dServiceTax * 0.03)


        ' The first sum assured is its share times the payment term, e.g. 2500 × 10 = 25000. The
        ' second is its share times 10, e.g. 7500 × 10 = 75000.
        GSIP_SumAssured = (Math.Round(Integer.Parse(GSIP_Premium) * CInt(Integer.Parse(cmbPODPPT.Text))))
        PinSup_SumAssured = (Math.Round(Integer.Parse(PinSup_Premium) * 10))

        ci_rate = 0.03
        ' The total is the share plus 3% plus 3% of that 3%: 2500 + 75 + 2.25 = 2577.25, rounded
        ' to 2577.
        dTotalPremiumWOXRT_GSIP = Math.Round(GSIP_Premium + (GSIP_Premium * ci_rate) + ((GSIP_Premium * 0.03) * ci_rate), 0)

    End Sub


    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        Dim objInputParam As New TradInputParameter

        ' Removing each buffer's full length resets the shared text output, so text from an
        ' earlier illustration does not carry into this one.
        EBIResponse.Remove(0, EBIResponse.Length)
        ComboInvesmentReturn.Remove(0, ComboInvesmentReturn.Length)
        Illustration1.Remove(0, Illustration1.Length)
        Illustration2.Remove(0, Illustration2.Length)
        AnnutyGSIP.Remove(0, AnnutyGSIP.Length)
        AnnutyPinsup.Remove(0, AnnutyPinsup.Length)
        PremiumSummery.Remove(0, PremiumSummery.Length)
        strResponse.Remove(0, strResponse.Length)
        strResponseIllustration.Remove(0, strResponseIllustration.Length)
        Fund_allocation.Remove(0, Fund_allocation.Length)
        ' The premium split and sums assured must be computed before the fields below read
        ' GSIP_Premium, PinSup_Premium and the sums assured.
        CalculateComboPremium()
        ' The frequency is fixed at 1 here whatever payment mode is chosen, while the mode text is
        ' passed separately below.
        iPremFrequency_GSIP = 1
        ' Name, Gender & Marital status 
        '-------------------------------------------------------------------------------------------------------------------
        sName_GSIP = FirstName + " " + LastName
        iage_GSIP = Age

        ' Basic Inputs
        '------------------------------------------------------------------------------------------------------------------- 
        iTerm_GSIP = Integer.Parse(txtPODTerm.Text)
        ' The same payment term text also fixed the first sum assured in CalculateComboPremium.
        iPPT_GSIP = Integer.Parse(cmbPODPPT.Text)

        ' GSIP Premium Details
        '----------------------------------------------------------------------------------------------------------------
        dDeathBenefit_GSIP = Integer.Parse(GSIP_SumAssured)

        ' Riders Inputs :: 
        '---------------------------------------------------------------------------------------------------------------

        dADBRSA_GSIP = 0
        dABRSA_GSIP = 0
        dCIRSA_GSIP = 0                 ' CIR

        ' Premium Details ::
        '---------------------------------------------------------------------------------------------------------------
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' Premium Details :: Grand Total 
        ' -----------------------------------------------------------------------------------------------------------------

        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble
        dPremiumAmount_GSIP = GSIP_Premium
        dAnnualpre_GSIP = GSIP_Premium

        bIsLifeTime_GSIP = False

        ' Male FemaleGender    
        If Gender.toupper = "MALE" Then
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If
        sGender_GSIP = Gender
        ' All rows of the GSIP table are deleted before GenerateEBI_GSIP runs.
        strSQL(0) = "Delete * from GSIP"
        objDB.ExecuteNonSql(strSQL)
        ' EBI Code
        '----------------------------------------------------------------------------------------------------------
        ' Gender Male 1 Female 2 ( in all case )..


        objInputParam.Term = iTerm_GSIP
        objInputParam.Age = Age
        objInputParam.PremiumPaymentTerm = iPPT_GSIP
        objInputParam.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        objInputParam.ModalPremium = GSIP_Premium
        objInputParam.DeathBenefit = dDeathBenefit_GSIP
        objInputParam.FirstName = FirstName
        objInputParam.LastName = LastName
        objInputParam.Gender = Gender
        objInputParam.GenderID = iGender_GSIP
        objInputParam.MaritalStatus = UCase(MaritalStatus)
        GenerateEBI_GSIP(objInputParam)

        'EBI code for PinSup
        EbiInput_PinSup.PremiumAmount = GSIP_Premium

        ' ReDim gives indices 0 to iTerm_PINSUP and drops the array's earlier contents.
        ReDim Output(iTerm_PINSUP)

        EbiInput_PinSup.FirstName = FirstName
        EbiInput_PinSup.LastName = LastName
        EbiInput_PinSup.MaritalStatus = objInputParam.MaritalStatus
        EbiInput_PinSup.PremiumAmount = PinSup_Premium
        EbiInput_PinSup.DeathBenefit = PinSup_SumAssured
        EbiInput_PinSup.Age = Age
        ' This plan uses a fixed 10-year term and a 5-year payment term, whatever term and payment
        ' term the form holds.
        EbiInput_PinSup.Term = 10
        iAutomaticCoverC2_PINSUP = 0
        EbiInput_PinSup.Term = 10
        EbiInput_PinSup.PremiumPaymentTerm = 5
        EbiInput_PinSup.ModalPremium = PinSup_Premium
        EbiInput_PinSup.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        ' Val reads the leading number of the text and yields 0 for blank input, so each
        ' percentage field becomes a fraction: "40" gives 0.4 and an empty field gives 0.
        EbiInput_PinSup.OpportunityPCT = CType(Val(txtFRDRICH.Text) / 100, Double)
        EbiInput_PinSup.MultiCapGrowthPCT = CType(Val(txtFRDGrowth.Text) / 100, Double)
        EbiInput_PinSup.BluechipPCT = CType(Val(txtFRDMultiplier.Text) / 100, Double)
        EbiInput_PinSup.MultiCapBalPCT = CType(Val(txtFRDBalance.Text) / 100, Double)
        EbiInput_PinSup.IncomePCT = CType(Val(txtFRDProtecter.Text) / 100, Double)
        EbiInput_PinSup.MoneyMarketPCT = CType(Val(txtFRDPreserver.Text) / 100, Double)
        EbiInput_PinSup.DynamicPEPCT = CType(Val(txtFRDFlexiBal.Text) / 100, Double)
        EbiInput_PinSup.MaximizerPCT = CType(Val(txtFRDMaxV.Text) / 100, Double)
        EbiInput_PinSup.HighNAVAPCT = CType(Val(txtFRDNAVA.Text) / 100, Double)
        EbiInput_PinSup.HighNAVBPCT = CType(Val(txtFRDNAVB.Text) / 100, Double)
        EbiInput_PinSup.HighNAVCPCT = CType(Val(txtFRDNAVC.Text) / 100, Double)
        EbiInput_PinSup.RGF5PCT = CType(Val(txtFRDRGFFund5.Text) / 100, Double)
        EbiInput_PinSup.RGF10PCT = CType(Val(txtFRDRGFFund10.Text) / 100, Double)
        EbiInput_PinSup.OpportunityPCT2 = CType(Val(txtFRDRICH2.Text) / 100, Double)
        EbiInput_PinSup.MultiCapGrowthPCT2 = CType(Val(txtFRDGrowth2.Text) / 100, Double)
        EbiInput_PinSup.BluechipPCT2 = CType(Val(txtFRDMultiplier2.Text) / 100, Double)
        EbiInput_PinSup.MultiCapBalPCT2 = CType(Val(txtFRDBalance2.Text) / 100, Double)
        EbiInput_PinSup.IncomePCT2 = CType(Val(txtFRDProtecter2.Text) / 100, Double)
        EbiInput_PinSup.MoneyMarketPCT2 = CType(Val(txtFRDPreserver2.Text) / 100, Double)
        EbiInput_PinSup.DynamicPEPCT2 = CType(Val(txtFRDFlexiBal2.Text) / 100, Double)
        ' The second Maximizer share is always 0, with no form field read for it.
        EbiInput_PinSup.MaximizerPCT2 = 0
        EbiInput_PinSup.SalesChannel = cmbSalesChannel.Text
        ' The titled name replaces the FirstName set above; any gender other than male, including
        ' blank, gets "Ms.".
        If UCase(Gender) = "MALE" Then
            EbiInput_PinSup.GenderID = 1
            EbiInput_PinSup.FirstName = "Mr." & FirstName
        Else
            EbiInput_PinSup.GenderID = 2
            EbiInput_PinSup.FirstName = "Ms." & FirstName
        End If

        EbiInput_PinSup.Gender = Gender

        ' The scenario takes its inputs from the EbiInput_PinSup fields set above, so every one of
        ' them must be filled before this call.
        EBI_Generate_Scenario_PINSUP()
    End Sub

End Class
