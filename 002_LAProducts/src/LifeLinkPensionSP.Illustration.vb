' Builds the inputs for a pension benefit illustration from the form and fills the data sets used
' for the application record, and reloads a saved application into the form. EBI_Generate reads
' the form controls into EbiInput, turns the radio and combo choices into numeric pension type,
' gender and frequency codes plus display labels, clears the LLPSP table and then runs the
' scenario generator. WriteApplicantData and WriteProductData copy class fields and control text
' into named DataSet tables. LoadDataonProduct does the reverse, reading PQS_LA_PRODUCT_DETAILS by
' application number back into the same controls and fields that the other methods read.
Imports System.Data.OleDb

Partial Public Class LifeLinkPensionSP
    Inherits Product

    ''' <summary>
    ''' Registers the product in the combo list first, then copies form values into EbiInput. It
    ''' clears the LLPSP table and calls EBI_Generate_Scenario_LLPSP last, so the scenario run
    ''' starts from an empty table and sees a fully filled EbiInput.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()


        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' Val reads the leading number and gives 0 for blank text; Convert.ToInt32 then rounds a
        ' fractional result to the nearest even integer.
        EbiInput.Term = Convert.ToInt32(Val(cmbPODTermofIllustration.SelectedItem))
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(txtPODTermOfIllustration.Text))
        EbiInput.DeathBenefit = Convert.ToDouble(Val(txtPODSumAssured.Text))
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.PremiumAmount = Convert.ToDouble(Val(txtPODAnnualPremium.Text))
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtPODModalPremium.Text))
        EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex
        ' Fund shares are typed as percentages and stored as fractions, so an entry of "25"
        ' becomes 0.25.
        EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtFRDOpportunity.Text)) / 100
        EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtFRDMulticapGrowth.Text)) / 100
        EbiInput.BluechipPCT = Convert.ToDouble(Val(txtFRDBlueChip.Text)) / 100

        EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtFRDMulticapBal.Text)) / 100
        EbiInput.IncomePCT = Convert.ToDouble(Val(txtFRDIncome.Text)) / 100
        EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtFRDMoneyMarket.Text)) / 100
        EbiInput.DynamicPEPCT = Convert.ToDouble(Val(txtFRDFlexiBal.Text)) / 100
        EbiInput.RGF = IIf(chkFRDRGF.Checked, True, False)
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable


        iRepricingYears_LTPM = 0
        Dim psow As Integer
        Dim intGender As Integer

        ' Unlike the Val-based reads above, the Integer.Parse calls here throw on blank or
        ' non-integer text. For example, an annual premium of "1000.50" fails on the dPrem line.
        Dim intStrategy As Integer = Integer.Parse(cmbPODPortfolioStratergy.SelectedIndex)

        Dim iPolicyTerm As Integer = Integer.Parse(txtPODTermOfIllustration.Text)
        Dim dPrem As Integer = Integer.Parse(txtPODAnnualPremium.Text)
        Dim dpentype As Integer
        Dim outStanding As Integer = 0
        Dim frequency As Integer = cmbFRDFrequencyofPension.SelectedIndex
        Dim spouseage As Integer
        Dim annuityOption As String
        Dim frequencystring, frequencystring1 As String



        ' Each annuity radio button maps to a code from 0 to 6. The guaranteed option splits three
        ' ways by combo index: index 0 gives 4, index 1 gives 5, and any other index gives 6. If
        ' no button is checked, dpentype keeps its default of 0.
        If optFRDAnnuityLifeWoRPP.Checked = True Then
            dpentype = 0
            EbiInput.PensionType = 0
        ElseIf optFRDAnnuityLifeWRPP.Checked = True Then
            dpentype = 1
            EbiInput.PensionType = 1
        ElseIf optFRDAnnuityJointWRPP.Checked = True Then
            dpentype = 2
        ElseIf optFRDAnnuityJointWoRPP.Checked = True Then
            dpentype = 3
        ElseIf optFRDAnnuityLifeGuarented.Checked = True Then
            If cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                dpentype = 4
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                dpentype = 5
            Else
                dpentype = 6
            End If
        End If
        ' This assignment sets PensionType for every option, including codes 2 to 6, which the
        ' branches above do not set.
        EbiInput.PensionType = dpentype
        spouseage = Val(cmbFRDSpouseAge.Text)
        EbiInput.SpouseAge = spouseage
        ' The comparison ignores case, so "male" or "Male" gives code 1. Any other value,
        ' including blank, gives code 2. FirstName in EbiInput is rewritten here with a title
        ' prefix.
        If Gender.toupper = "MALE" Then
            intGender = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            intGender = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If

        EbiInput.Gender = intGender.ToString()
        ' Frequency index 0–3 picks a label for the payout mode; an index outside that range
        ' leaves both strings unset. The raw index itself goes to PensionMode.
        Select Case frequency
            Case 0
                frequencystring = "Annual"
                frequencystring1 = "per annum"
            Case 1
                frequencystring = "Half Yearly"
                frequencystring1 = "per half annum"
            Case 2
                frequencystring = "Quarterly"
                frequencystring1 = "per quarter"
            Case 3
                frequencystring = "Monthly"
                frequencystring1 = "per month"
        End Select
        EbiInput.PensionMode = frequency
        ' Turns the pension type code into the annuity option wording, which is stored in
        ' sAnnuOpt1_LTPM for later use.
        Select Case dpentype
            Case 0
                annuityOption = "Life Annuity"
            Case 1
                annuityOption = "Life Annuity with Return of Purchase Price"
            Case 2
                annuityOption = "Joint Life, Last Survivor with Return Purchase Price"
            Case 3
                annuityOption = "Joint Life, Last Survivor without Return of Purchase Price"
            Case 4
                annuityOption = "Life Annuity Guaranteed for 5 years"
            Case 5
                annuityOption = "Life Annuity Guaranteed for 10 years"
            Case 6
                annuityOption = "Life Annuity Guaranteed for 15 years"
        End Select
        sAnnuOpt1_LTPM = annuityOption
        'Delete the LLPSP Table for re-generating Scenario Reports

        sarrdbsql(0) = "Delete * from LLPSP"
        objDB.ExecuteNonSql(sarrdbsql)

        Call EBI_Generate_Scenario_LLPSP()
    End Sub
    ''' <summary>
    ''' Adds this product to the combo list. Both premium boxes must hold whole numbers, because
    ''' Integer.Parse throws on blank or decimal text.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub
    ''' <summary>
    ''' Returns the top-up for a year from the top-up form, looked up under the key "TopUpAmount"
    ''' plus the year, for example "TopUpAmount3". With no top-up form it returns 0. When the key
    ''' yields Nothing, the function falls off its end, and VB then returns the Double default of 0.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_LLPSP) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_LLPSP.GetDesiredData("TopUpAmount" & YearNo)) Then
                Return Double.Parse(frmtopup_LLPSP.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the first existing row of the Application and applicant tables, so each table must
    ''' already contain a row. Proof flags are written as the strings "true" or "false". A proof
    ''' counts as provided whenever its description is anything other than "Not Submitted".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")


        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus


        dt.Tables("applicant").Rows(0).Item("flexiBoolean1") = IsNRI
        ' Marks the applicant edits as accepted, so the row reads as unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' A ProductID of 0 overwrites the first existing products row. Any other ID appends a new row
    ''' with Application_Id 0 and a base sum assured of 0. ComboSeqNo defaults to 1 and records the
    ''' product's position in a combination.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProductSubName

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTermOfIllustration.Text
            ' Maturity age is entry age plus term, for example 40 + 20 = 60. A non-integer term
            ' text throws here.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + (Integer.Parse(txtPODTermOfIllustration.Text))
            dt.Tables("products").Rows(0).Item("productVestingAge") = cmbPODVestingAge.Text
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow
            dr.Item("Application_Id") = 0
            dr.Item("products_Id") = ProductID
            dr.Item("productCode") = strProductCode
            dr.Item("productName") = StrProductName
            dr.Item("productSubName") = strProductSubName

            dr.Item("basePlanSumAssured") = 0
            dr.Item("basePremium") = txtPODModalPremium.Text
            dr.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr.Item("totalPremiumXRT") = txtPODModalPremium.Text
            dr.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dr.Item("modeOfPaymentFPD") = PayModeFPD
            dr.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dr.Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dr.Item("collectedProductFPD") = TotalFPD

            dr.Item("comboSeqNo") = ComboSeqNo

            dr.Item("productTerm") = txtPODTermOfIllustration.Text
            dr.Item("productMaturityAge") = Age + (Integer.Parse(txtPODTermOfIllustration.Text))
            dr.Item("productVestingAge") = cmbPODVestingAge.Text
            dr.Item("modalPremium") = txtPODModalPremium.Text
            dr.Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dr)
        End If

        ' Accepts the products changes, covering both the edited row and the appended one.
        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Opens the connection before the Try block, so a failed Open leaves nothing for the Finally
    ''' block to clean up. Once the connection is open, the Finally block closes the reader,
    ''' disposes the command and closes the connection even when reading fails.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objOleDbConnection As New OleDbConnection
        Dim objOleDbCommand As New OleDbCommand
        Dim objOleDbDataReader As OleDbDataReader = Nothing

        objOleDbConnection.ConnectionString = ConnectionString
        objOleDbConnection.Open()
        Try
        objOleDbCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds the ? placeholder by position, so the parameter name has no effect. A
        ' Nothing application number is sent as an empty string.
        objOleDbCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objOleDbCommand.Connection = objOleDbConnection
        objOleDbDataReader = objOleDbCommand.ExecuteReader

        ' Each row read overwrites the same controls, so if several rows match, the last one wins.
        While objOleDbDataReader.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(objOleDbDataReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city combo and its label are shown only for "Monthly-ECS" and hidden for
            ' every other mode.
            If objOleDbDataReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(objOleDbDataReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            BaseProdPaymentMode = objOleDbDataReader("MODEOFPAYMENT")
            cmbPODPortfolioStratergy.SelectedValue = objOleDbDataReader("LSRP_PORTFOLIO")
            ' A "Fixed" portfolio makes the seven fund boxes and labels visible. Other values
            ' leave their visibility as it was.
            If objOleDbDataReader("LSRP_PORTFOLIO") = "Fixed" Then

                txtFRDMulticapGrowth.Visible = True
                txtFRDBlueChip.Visible = True
                txtFRDOpportunity.Visible = True
                txtFRDFlexiBal.Visible = True
                txtFRDMulticapBal.Visible = True
                txtFRDIncome.Visible = True
                txtFRDMoneyMarket.Visible = True

                lblFRDMulticapGrowth.Visible = True
                lblFRDBlueChip.Visible = True
                lblFRDOpportunity.Visible = True
                lblFRDFlexiBal.Visible = True
                lblFRDMulticapBal.Visible = True
                lblFRDIncome.Visible = True
                lblFRDMoneyMarket.Visible = True

            End If

            txtPODTermOfIllustration.Text = objOleDbDataReader("PRODUCTTERM")
            cmbPODVestingAge.SelectedIndex = GetComboText(objOleDbDataReader("VESTINGAGE"), cmbPODVestingAge)
            cmbSalesChannel.SelectedIndex = GetComboText(objOleDbDataReader("SalesChannel"), cmbSalesChannel)

            txtPODModalPremium.Text = objOleDbDataReader("MODALPREMIUM")
            txtPODAnnualPremium.Text = objOleDbDataReader("ANNUALPREMIUM")
            txtPODTotalFirstPremium.Text = objOleDbDataReader("TOTAL_FIRST_PREMIUM")

            txtFRDMulticapGrowth.Text = objOleDbDataReader("MAXIMISER")
            ' Only these three fund columns fall back to 0 when the database value is NULL. The
            ' other fund columns are assigned directly.
            txtFRDBlueChip.Text = IIf(IsDBNull(objOleDbDataReader("MULTIPLIER")), 0, objOleDbDataReader("MULTIPLIER"))
            txtFRDOpportunity.Text = IIf(IsDBNull(objOleDbDataReader("RICH")), 0, objOleDbDataReader("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(objOleDbDataReader("FLEXIBAL")), 0, objOleDbDataReader("FLEXIBAL"))
            txtFRDMulticapBal.Text = objOleDbDataReader("BALANCER")
            txtFRDIncome.Text = objOleDbDataReader("PROTECTOR")
            txtFRDMoneyMarket.Text = objOleDbDataReader("PRESERVER")

            txtPODSumAssured.Text = objOleDbDataReader("BASEPLANSUMASSURED")

            ' All annuity radio buttons are cleared first, so the first column in this chain that
            ' holds "True" decides the selection. Spouse age is loaded only for the two joint-life
            ' options.
            optFRDAnnuityLifeWRPP.Checked = False
            optFRDAnnuityLifeWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityLifeGuarented.Checked = False
            If objOleDbDataReader("LIFEANNUITYROP") = "True" Then
                optFRDAnnuityLifeWRPP.Checked = True
            ElseIf objOleDbDataReader("LIFEANNUITYWROP") = "True" Then
                optFRDAnnuityLifeWoRPP.Checked = True
            ElseIf objOleDbDataReader("LASTSURVIVORROP") = "True" Then
                optFRDAnnuityJointWRPP.Checked = True
                cmbFRDSpouseAge.SelectedIndex = GetComboText(objOleDbDataReader("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf objOleDbDataReader("LASTSURVIVORWROP") = "True" Then
                optFRDAnnuityJointWoRPP.Checked = True
                cmbFRDSpouseAge.SelectedIndex = GetComboText(objOleDbDataReader("SPOUSE_AGE"), cmbFRDSpouseAge)
            ElseIf objOleDbDataReader("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(0, 4) = "True" Then
                optFRDAnnuityLifeGuarented.Checked = True
                cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(objOleDbDataReader("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(5, objOleDbDataReader("LIFEANNUITYGUARANTEEDFOR").ToString().Length - 5), cmbFRDAnnuityLifeGuarented)
            End If
            cmbFRDFrequencyofPension.SelectedIndex = GetComboText(objOleDbDataReader("FREQUENCYOFPENSION"), cmbFRDFrequencyofPension)


            AppNo = objOleDbDataReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objOleDbDataReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objOleDbDataReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objOleDbDataReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objOleDbDataReader("MICR_CODE")
            PinCode = objOleDbDataReader("PIN_CODE")
            TotalFPD = objOleDbDataReader("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(objOleDbDataReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when its column reads exactly "Submitted". Any other value,
            ' including NULL converted to text, gives False.
            IsSignedBI = IIf(objOleDbDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objOleDbDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objOleDbDataReader("NOM_AP").ToString = "Submitted", True, False)
        End While


        Finally
        If objOleDbDataReader IsNot Nothing Then objOleDbDataReader.Close()
        objOleDbCommand.Dispose()
        objOleDbConnection.Close()
        End Try
    End Sub
End Class
