' Moves one pension product's quote data between its form controls, an application DataSet and the
' PQS_LA_PRODUCT_DETAILS table. LoadDataonProduct reads saved rows for an application number into
' controls and into fields such as AppNo, MicrCode, TotalFPD and the proof flags.
' WriteApplicantData and WriteProductData later copy those fields and control texts into the
' "applicant" and "products" tables. ArrangeFunds packs the nonzero fund shares from EbiInput into
' the text slots Fund1 to Fund7. Option Strict Off lets the reader values and text boxes be
' compared and assigned through implicit, late-bound conversions.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class EllitePension2
    Inherits Product

#Region "Global Variables"


#End Region

#Region "Controls"

#End Region
#Region "Validate Data"

#End Region
#Region "Arrange Funds"
    ''' <summary>
    ''' Places each fund with a positive share, in a fixed order of seven funds, into the first
    ''' empty slot as "Name :" followed by the share times 100. Because slots fill from Fund1 upward
    ''' with no gaps, checking for an empty Fund1 also means the later slots are empty. Example:
    ''' Bluechip 0.6 and Income 0.4 with the rest 0 give Fund1 = "Bluechip Fund :60" and Fund2 =
    ''' "Income Fund :40".
    ''' </summary>
    Private Sub ArrangeFunds()
        ' The Len checks below treat a non-empty slot as taken, so the slots must be cleared first
        ' or values left from an earlier call would push funds into later slots.
        Fund1 = ""
        Fund2 = ""
        Fund3 = ""
        Fund4 = ""
        Fund5 = ""
        Fund6 = ""
        Fund7 = ""

        ' MultiCap Growth is checked first, so when its share is positive it always lands in
        ' Fund1.
        If EbiInput.MultiCapGrowthPCT > 0 Then Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100


        If (EbiInput.BluechipPCT > 0 And Len(Fund1) = 0) Then Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100 Else If EbiInput.BluechipPCT > 0 Then Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100


        If (EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0) Then Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100 Else If (EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0) Then Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100 Else If EbiInput.OpportunityPCT > 0 Then Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100

        If (EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0) Then Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100 Else If (EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0) Then Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100 Else If (EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0) Then Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100 Else If EbiInput.DynamicPEPCT > 0 Then Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100

        If (EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0) Then Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100 Else If (EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0) Then Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100 Else If (EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0) Then Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100 Else If (EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0) Then Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100 Else If EbiInput.MultiCapBalPCT > 0 Then Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100

        ' Tracing the example: Fund1 already holds Bluechip, so the first test fails and the
        ' second finds Fund2 empty, giving "Income Fund :40".
        If (EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0) Then Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100 Else If (EbiInput.IncomePCT > 0 And Len(Fund2) = 0) Then Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100 Else If (EbiInput.IncomePCT > 0 And Len(Fund3) = 0) Then Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100 Else If (EbiInput.IncomePCT > 0 And Len(Fund4) = 0) Then Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100 Else If (EbiInput.IncomePCT > 0 And Len(Fund5) = 0) Then Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100 Else If EbiInput.IncomePCT > 0 Then Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100

        ' Money Market is the last fund checked, so it reaches Fund7 only when all six funds
        ' before it have positive shares.
        If (EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0) Then Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0) Then Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0) Then Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0) Then Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0) Then Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0) Then Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100 Else If (EbiInput.MoneyMarketPCT > 0) Then Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
    End Sub
#End Region
#Region "Insert to Combo"
    ''' <summary>
    ''' Both premium text boxes must hold whole numbers, because Integer.Parse throws on empty or
    ''' decimal text.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Returns 0 when no top-up form exists. Otherwise it reads the key "TopUpAmount" followed by
    ''' the year, so year 3 reads "TopUpAmount3". A Nothing result leaves the implicit Double return
    ''' value at 0.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_EP) Then Return 0

        If Not IsNothing(frmtopup_EP.GetDesiredData("TopUpAmount" & YearNo)) Then TheTopUpAmount = Double.Parse(frmtopup_EP.GetDesiredData("TopUpAmount" & YearNo))
    End Function
#End Region
#Region "Write Applicant Data"

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so those rows must already
    ''' exist. Flags are stored as the strings "true" or "false", not as Booleans.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' Only the exact text "Not Submitted" gives "false". Any other description, including an
        ' empty one, is recorded as provided.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString

        ' IsSignedBI, IsHtWtSubmitted and IsNomPropAppointee are set by LoadDataonProduct from
        ' "Submitted" markers in the saved row.
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")


        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0)("flexiBoolean1") = IsNRI

        ' Marks the applicant rows Unchanged, so later change tracking on this table does not see
        ' these writes as pending edits.
        dt.Tables("applicant").AcceptChanges()

    End Sub

#End Region
#Region "Write Product Data"

    ''' <summary>
    ''' A ProductID of 0 overwrites the existing row 0 of "products". Any other ID appends a new row
    ''' carrying that ID, with ComboSeqNo (default 1) recording its position in the combo.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strProductSubName

            ' Sum assured is fixed at 0. The base premium and both totals, with and without XRT,
            ' all take the same modal premium text.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = 0
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text

            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = (txtPODTermOfIllustration.Text)
            ' Maturity age is entry age plus term; for example, age 35 with a term of 20 gives 55.
            ' The term text must parse as an integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = (Age + Integer.Parse(txtPODTermOfIllustration.Text))
            dt.Tables("products").Rows(0)("productVestingAge") = (cmbPODVestingAge.Text)

            dt.Tables("products").Rows(0)("modalPremium") = (txtPODModalPremium.Text)

            ' Both IIf branches give the modal premium text, so productFPD equals it whatever
            ' AgeProofType returns. AgeProofType is still called, because IIf evaluates all its
            ' arguments.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)


        Else

            ' NewRow only takes on the table's schema. The row joins the table when Rows.Add runs
            ' below.
            Dim objRow As DataRow = dt.Tables("products").NewRow

            ' Application_Id is written as 0 for every added product row.
            objRow("Application_Id") = 0
            objRow("products_Id") = ProductID
            objRow("productCode") = strProductCode
            objRow("productName") = StrProductName
            objRow("productSubName") = strProductSubName

            objRow("basePlanSumAssured") = 0
            objRow("basePremium") = txtPODModalPremium.Text
            objRow("totalPremiumWOXRT") = txtPODModalPremium.Text
            objRow("totalPremiumXRT") = txtPODModalPremium.Text

            objRow("modeOfPayment") = cmbPODPaymentMode.Text
            objRow("modeOfPaymentFPD") = PayModeFPD
            objRow("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            objRow("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            objRow("collectedProductFPD") = TotalFPD

            objRow("comboSeqNo") = ComboSeqNo
            objRow("productTerm") = (txtPODTermOfIllustration.Text)
            objRow("productMaturityAge") = (Age + Integer.Parse(txtPODTermOfIllustration.Text))
            objRow("productVestingAge") = (cmbPODVestingAge.Text)

            objRow("modalPremium") = (txtPODModalPremium.Text)

            objRow("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(objRow)

        End If

        ' Runs on both branches, so a replaced or appended product row is left in the Unchanged
        ' state.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region


#Region "Load Data"

    ''' <summary>
    ''' Each matching row overwrites the same controls and fields, so with several rows the last one
    ''' read wins, and with no rows nothing changes. The connection is opened before Try, so a
    ''' failed Open leaves Finally unused.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim dbConnection As New OleDbConnection
        Dim dbCommand As New OleDbCommand
        Dim objDataReader As OleDbDataReader = Nothing
        dbConnection.ConnectionString = ConnectionString
        dbConnection.Open()
        Try

        dbCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, and the parameter name is only a label. A
        ' Nothing application number is sent as an empty string.
        dbCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        dbCommand.Connection = dbConnection
        objDataReader = dbCommand.ExecuteReader

        Do While objDataReader.Read

            cmbPODPaymentMode.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' Only "Monthly-ECS" shows the ECS city controls and reads ECSCITY_UI. Any other mode
            ' hides them.
            If objDataReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(objDataReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODTermOfIllustration.Text = (objDataReader("PRODUCTTERM"))
            cmbPODVestingAge.SelectedIndex = GetComboText(objDataReader("VESTINGAGE"), cmbPODVestingAge)

            txtPODModalPremium.Text = objDataReader("MODALPREMIUM")
            txtPODAnnualPremium.Text = objDataReader("ANNUALPREMIUM")

            txtPODTotalFirstPremium.Text = objDataReader("TOTAL_FIRST_PREMIUM")

            cmbSalesChannel.SelectedIndex = GetComboText(objDataReader("SalesChannel"), cmbSalesChannel)

            ' The four older fund columns are copied straight into their text boxes.
            txtMultiCapGrowth.Text = objDataReader("MAXIMISER")
            txtMultiBalaced.Text = objDataReader("BALANCER")
            txtIncome.Text = objDataReader("PROTECTOR")
            txtMoneyMarket.Text = objDataReader("PRESERVER")

            ' These three fund columns may hold DBNull, which is shown as 0 instead.
            txtbluechip.Text = IIf(IsDBNull(objDataReader("MULTIPLIER")), 0, objDataReader("MULTIPLIER"))
            txtOpportunity.Text = IIf(IsDBNull(objDataReader("RICH")), 0, objDataReader("RICH"))
            txtDynamic.Text = IIf(IsDBNull(objDataReader("FLEXIBAL")), 0, objDataReader("FLEXIBAL"))

            ' All five annuity options are cleared first, so at most one stays checked after this
            ' row and a choice from an earlier row cannot persist.
            optFRDAnnuityLifeWRPP.Checked = False
            optFRDAnnuityLifeWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityLifeGuarented.Checked = False

            ' The flags are tested in this order and the first "True" wins. Only the two joint
            ' options also load the spouse age.
            If objDataReader("LIFEANNUITYROP") = "True" Then
                optFRDAnnuityLifeWRPP.Checked = True
            ElseIf objDataReader("LIFEANNUITYWROP") = "True" Then
                optFRDAnnuityLifeWoRPP.Checked = True
            ElseIf objDataReader("LASTSURVIVORROP") = "True" Then
                optFRDAnnuityJointWRPP.Checked = True
                cmbFRDSpouseAge.SelectedIndex = GetComboText(objDataReader("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf objDataReader("LASTSURVIVORWROP") = "True" Then
                optFRDAnnuityJointWoRPP.Checked = True
                cmbFRDSpouseAge.SelectedIndex = GetComboText(objDataReader("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf objDataReader("LIFEANNUITYGUARANTEEDFOR").ToString.StartsWith("True", StringComparison.Ordinal) Then
                optFRDAnnuityLifeGuarented.Checked = True
                cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(objDataReader("LIFEANNUITYGUARANTEEDFOR").ToString.Substring(5, objDataReader("LIFEANNUITYGUARANTEEDFOR").ToString.Length - 5), cmbFRDAnnuityLifeGuarented)
            End If

            cmbFRDFrequencyofPension.SelectedIndex = GetComboText(objDataReader("FREQUENCYOFPENSION"), cmbFRDFrequencyofPension)

            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(objDataReader("LSRP_PORTFOLIO").ToString, cmbPODPortfolioStratergy)

            ' AppNo taken here becomes applicationFormNumber when WriteApplicantData runs.
            AppNo = objDataReader("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(objDataReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDataReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDataReader("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = objDataReader("MICR_CODE")
            PinCode = objDataReader("PIN_CODE")
            TotalFPD = objDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' PREMIUM_TYPE "Yes" checks the box, and any other value clears it.
            chkFRDRGF.Checked = IIf(objDataReader("PREMIUM_TYPE") = "Yes", True, False)
            ' These three flags are true only for the exact text "Submitted". WriteApplicantData
            ' later turns them into "true" or "false".
            IsSignedBI = IIf(objDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader("NOM_AP").ToString = "Submitted", True, False)

        Loop

        Finally
            ' The reader may still be Nothing if the command failed before ExecuteReader returned,
            ' so it is closed only when set.
            If objDataReader IsNot Nothing Then objDataReader.Close()
            dbCommand.Dispose()
            dbConnection.Close()
        End Try
    End Sub

#End Region

End Class
