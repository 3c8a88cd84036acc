' Loads a saved insurance application into this product's form, validates the form, and prepares
' inputs for the benefit illustration. LoadDataonProduct copies a database row into combo boxes,
' text boxes and flags, then recalculates the modal premium. ValidateInputData runs a fixed chain
' of checks that stops at the first failure; it uses ValidateAllRidersData and ValidateSA for
' rider limits and finishes with CalcModalPremium. ValidPremium tests a premium against minimums
' scaled by payment mode and against a sum-assured-to-annual-premium ratio. EBI_Generate
' recalculates premiums, copies form values into the _CB fields, clears the CB table and starts
' scenario generation.
Partial Public Class CashBak
    Inherits Product

#Region " Cash Back Variables "

#End Region

#Region " Variables for reports "

#End Region

    ''' <summary>
    ''' Every row matching the application number overwrites the same controls, so with several rows
    ''' the last one read wins; with none, the controls keep their values and only the premium is
    ''' recalculated.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim adOLEDBConnection As New OleDb.OleDbConnection
        Dim adOLEDBCommand As New OleDb.OleDbCommand

        adOLEDBConnection.ConnectionString = ConnectionString
        Dim MyDataReader As OleDb.OleDbDataReader = Nothing
        ' The connection is opened before the Try block, so the Finally cleanup covers only
        ' failures from the query onward.
        adOLEDBConnection.Open()
        Try
        ' OLE DB binds "?" markers by position, not by name, so the parameter name is only a
        ' label; a Nothing application number is sent as an empty string.
        adOLEDBCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        adOLEDBCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        adOLEDBCommand.Connection = adOLEDBConnection
        MyDataReader = adOLEDBCommand.ExecuteReader

        While MyDataReader.Read()

            cmbPODPaymentMode.SelectedIndex = GetComboText(MyDataReader.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The commence date is converted three times so that its day, month and year each
            ' select an entry in the separate date combos.
            cmbPODPCDay.SelectedIndex = GetComboText(Convert.ToDateTime(MyDataReader.Item(("POLICY_COMMENCE_DATE"))).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = GetComboText(Convert.ToDateTime(MyDataReader.Item(("POLICY_COMMENCE_DATE"))).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = GetComboText(Convert.ToDateTime(MyDataReader.Item(("POLICY_COMMENCE_DATE"))).Year, cmbPODPCYear)
            cmbSalesChannel.SelectedIndex = GetComboText(MyDataReader.Item(("SalesChannel")), cmbSalesChannel)
            ' The ECS city label and combo are shown only for Monthly-ECS, matching the rule in
            ' ValidateInputData that requires a city only for that mode.
            If MyDataReader.Item(("MODEOFPAYMENT")) = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(MyDataReader.Item(("ECSCITY_UI")), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = MyDataReader.Item(("BASEPLANSUMASSURED"))
            cmbPODTermofIllustration.SelectedIndex = GetComboText(MyDataReader.Item(("PRODUCTTERM")), cmbPODTermofIllustration)

            'Coverage Tab
            txtFRDRiderSumAssured1.Text = MyDataReader.Item(("T_AMOUNTOFCOVER"))
            txtFRDRiderCoverageTerm1.Text = MyDataReader.Item(("T_COVERAGETERM"))
            txtFRDRiderCoverageAge1.Text = MyDataReader.Item(("T_COVERAGETILLAGE"))

            ' Rider boxes are cleared first and then ticked when the stored sum assured for that
            ' rider is above zero; for example, an ADBR_SA of 0 leaves rider 2 unticked.
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False


            chkFRDRider2.Checked = IIf(MyDataReader.Item("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(MyDataReader.Item("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(MyDataReader.Item("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = MyDataReader.Item(("ADBR_SA"))
            ' All three add-on riders take the base coverage term; only their coverage-till-age
            ' values come from rider-specific columns.
            txtFRDRiderCoverageTerm2.Text = MyDataReader.Item(("T_COVERAGETERM"))
            txtFRDRiderCoverageAge2.Text = MyDataReader.Item(("T_ADBR_COVERAGE_TILL_AGE"))

            txtFRDRiderSumAssured3.Text = MyDataReader.Item(("ABR_SA"))
            txtFRDRiderCoverageTerm3.Text = MyDataReader.Item(("T_COVERAGETERM"))
            txtFRDRiderCoverageAge3.Text = MyDataReader.Item(("T_ABR_COVERAGE_TILL_AGE"))

            txtFRDRiderSumAssured4.Text = MyDataReader.Item(("CIR_SA"))
            txtFRDRiderCoverageTerm4.Text = MyDataReader.Item(("T_COVERAGETERM"))
            txtFRDRiderCoverageAge4.Text = MyDataReader.Item(("T_CIR_COVERAGE_TILL_AGE"))


            'LA Additional Details
            AppNo = MyDataReader.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(MyDataReader.Item(("ADDRESS_PROOF")).ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(MyDataReader.Item(("IDENTITY_PROOF")).ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(MyDataReader.Item(("INCOME_PROOF")).ToString, cmbLAIncomeProof)
            MicrCode = MyDataReader.Item("MICR_CODE")
            PinCode = MyDataReader.Item("PIN_CODE")
            TotalFPD = MyDataReader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(MyDataReader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            '' TKT-6637
            IsSignedBI = IIf(MyDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(MyDataReader.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(MyDataReader.Item("NOM_AP").ToString = "Submitted", True, False)


            '' TKT-6637
            IsPan = IIf(MyDataReader.Item(("PAN")).ToString().Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(MyDataReader.Item(("PAN")).ToString().Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(MyDataReader.Item(("PAN")).ToString().Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While
        ' Runs after the loop so the premium reflects the loaded values.
        CalcModalPremium()
        Finally
        If MyDataReader IsNot Nothing Then MyDataReader.Close()
        adOLEDBCommand.Dispose()
        adOLEDBConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each check returns False at the first failure after showing a message and, where there is
    ''' one, focusing the offending control; True means every check passed, including the final
    ''' premium calculation.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim blnErrorOnTerm As Boolean

        ' ValidateBasicInput returns True when it finds an error, so True here means stop.
        blnErrorOnTerm = objFrmProduct.ValidateBasicInput()
        If blnErrorOnTerm Then Return False

        ' Age limits apply only to terms 15 and 20; any other term skips both range checks.
        blnErrorOnTerm = ((Age < i15MinAge Or Age > i15MaxAge) And (cmbPODTermofIllustration.Text = "15"))
        If blnErrorOnTerm Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        blnErrorOnTerm = ((Age > i20MaxAge Or Age < i20MinAge) And (cmbPODTermofIllustration.Text = "20"))
        If blnErrorOnTerm Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        blnErrorOnTerm = (cmbPODPaymentMode.SelectedIndex = -1)
        If blnErrorOnTerm Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        blnErrorOnTerm = (cmbPODTermofIllustration.SelectedIndex = -1)
        If blnErrorOnTerm Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        ' The ECS city is required only when the payment mode is Monthly-ECS; a blank entry or
        ' "Select" both count as missing.
        blnErrorOnTerm = (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS"
        If blnErrorOnTerm = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If


        blnErrorOnTerm = txtPODSumAssured.Text = ""
        If blnErrorOnTerm Then
            MessageBox.Show("Please Enter the Sum Assured", StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If

        blnErrorOnTerm = chkFRDRider2.Checked And txtFRDRiderSumAssured2.Text = ""
        If blnErrorOnTerm Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            Return False
        End If

        blnErrorOnTerm = chkFRDRider3.Checked And txtFRDRiderSumAssured3.Text = ""
        If blnErrorOnTerm Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            Return False
        End If

        blnErrorOnTerm = chkFRDRider4.Checked And txtFRDRiderSumAssured4.Text = ""
        If blnErrorOnTerm Then
            MessageBox.Show("Please Enter the Sum Assured for CIR", StrProductName)
            txtFRDRiderSumAssured4.Focus()
            Return False
        End If

        ' Age plus term must reach iMinVestingAge; for example, age 40 with term 15 gives 55,
        ' which fails if iMinVestingAge is 60.
        blnErrorOnTerm = ((Integer.Parse(cmbPODTermofIllustration.Text) + Integer.Parse(CStr(Age)) < iMinVestingAge))
        If blnErrorOnTerm Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        blnErrorOnTerm = Not ValidateAllRidersData()
        If blnErrorOnTerm Then
            Return False
        End If

        blnErrorOnTerm = Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        If blnErrorOnTerm Then Return False

        blnErrorOnTerm = Not CalcModalPremium()
        If blnErrorOnTerm Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Minimums scale with the payment mode: for yearly mode the premium must reach dMinAP, for
    ''' half-yearly dMinAP / 2. The dMinAP / 12 floor is tested for every mode.
    ''' </summary>
    Public Function ValidPremium(ByVal Prem As Double) As Boolean
        Dim blnErrorOnTerm As Boolean

        ' Called first so that dMinAP holds the product's current upfront values before the
        ' comparisons.
        AllocateUpfrontValues()

        blnErrorOnTerm = cmbPODPaymentMode.Text = "Yearly" And Prem < dMinAP
        If blnErrorOnTerm Then
            MessageBox.Show("The premium has to be greater than or equal to Rs. " & dMinAP, StrProductName)
            Return False
        End If

        blnErrorOnTerm = cmbPODPaymentMode.Text = "Half-Yearly" And Prem < (dMinAP / 2)
        If blnErrorOnTerm Then
            MessageBox.Show("The premium has to be greater than or equal to Rs. " & dMinAP / 2, StrProductName)
            Return False
        End If

        blnErrorOnTerm = Prem < (dMinAP / 12)
        If blnErrorOnTerm Then
            MessageBox.Show("The premium has to be greater than or equal to Rs. " & dMinAP / 12, StrProductName)
            Return False
        End If

        ' The premium is first annualised (times 1, 2 or 12 by mode), and sum assured divided by
        ' that annual amount must be at least 10; for example, 100000 assured with a monthly
        ' premium of 1000 gives 100000 / 12000 = 8.33, which fails.
        blnErrorOnTerm = cmbPODPaymentMode.Text = "Yearly" And (Double.Parse(txtPODSumAssured.Text) / Prem) < 10
        If blnErrorOnTerm Then
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            Return False
        End If

        blnErrorOnTerm = cmbPODPaymentMode.Text = "Half-Yearly" And (Double.Parse(txtPODSumAssured.Text) / (Prem * 2)) < 10
        If blnErrorOnTerm Then
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            Return False
        End If

        blnErrorOnTerm = cmbPODPaymentMode.Text <> "Yearly" And cmbPODPaymentMode.Text <> "Half-Yearly" And (Double.Parse(txtPODSumAssured.Text) / (Prem * 12)) < 10
        If blnErrorOnTerm Then
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Checks every ticked rider instead of stopping at the first failure, so each invalid rider
    ''' shows its own message, and the result is False if any one fails.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True

        If chkFRDRider2.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured2) Then
                ValidateAllRidersData = False
            End If
        End If

        If chkFRDRider3.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured3) Then
                ValidateAllRidersData = False
            End If
        End If

        If chkFRDRider4.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured4) Then
                ValidateAllRidersData = False
            End If
        End If

    End Function

    ''' <summary>
    ''' The function result defaults to False, so while LoadComplete or LoadEXE is not set it
    ''' returns False without showing a message.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Dim Temp() As String
        If Not LoadComplete Or LoadEXE = False Then
            Exit Function
        End If


        ValidateSA = True



        ' A base sum assured of 0 skips every rider check and leaves the result True.
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then         'checking if product is active
            ' Only the first matching branch applies, in this order: above base, below the minimum
            ' or zero, above the ADBR/ABR cap, above the CIR cap of 1000000, and then the combined
            ' ABR plus ADBR total against the cap and against the base.
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then

                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                ValidateSA = False
            ElseIf Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                ValidateSA = False

            ElseIf (txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3") And Integer.Parse(txtBox.Text) > dMaxADBRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
                ValidateSA = False

            ElseIf txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > 1000000 Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & 1000000, StrProductName)
                ValidateSA = False
            ElseIf (Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text)) > dMaxADBRSA Then  'ABR plus ADBR SA cannot not be more than % of original Base SA
                MessageBox.Show("Maximum S.A. is Base S.A or Rs. " & dMaxADBRSA & " /- whichever is lower.", StrProductName)
                ValidateSA = False

            ElseIf (Integer.Parse(txtFRDRiderSumAssured3.Text) + Integer.Parse(txtFRDRiderSumAssured2.Text)) > Integer.Parse(txtPODSumAssured.Text) Then
                ' The array's elements are concatenated in order to build the message.
                Temp = New String() {"Minimum S.A. Rs. ", dMinADBRSA, " /- and Maximum S.A. is Base S.A or Rs. ", dMaxADBRSA, " /- whichever is lower. ABR plus ADBR SA cannot be more than Base SA"}
                MessageBox.Show((((((Temp(0) + Temp(1)) + Temp(2)) + Temp(3)) + Temp(4))), StrProductName)
                ValidateSA = False
            Else
            End If


        Else 'product is not chosen to be included in the portfolio

        End If

    End Function

    ''' <summary>
    ''' AgeProofType picks the first-premium total with XRT or the one without it; CInt rounds each
    ''' amount to a whole number before it is added to the combo.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, CInt(dTotalFirstPremXRT), cmbPODPaymentMode.Text, CInt(dBase_PremAmt))
        Else
            InsertIntoCombo(StrProductName, CInt(dTotalFirstPremWOXRT), cmbPODPaymentMode.Text, CInt(dBase_PremAmt))
        End If
    End Sub

    ''' <summary>
    ''' CalcModalPremium runs first so that the premium amounts copied into the _CB fields below are
    ''' current.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        '' INITIALISING INPUT VALUES
        CalcModalPremium()
        InsertProdToCombo()
        sName_CB = FirstName & " " & LastName
        ' Gender is coded 1 for "MALE" in any letter case and 2 for every other value.
        If Gender.toupper = "MALE" Then
            iGender_CB = 1
        Else
            iGender_CB = 2
        End If
        sGender_CB = Gender
        iAge_CB = Age
        iTerm_CB = Integer.Parse(cmbPODTermofIllustration.Text)
        dSumAssuredAmt = Integer.Parse(txtPODSumAssured.Text)
        ' Payment mode codes: Yearly 0, Half-Yearly 1, Monthly-ECS 2, Monthly-Cash or
        ' Monthly-Cheque 3, and any other text 4.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPPT_CB = 0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPPT_CB = 1
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Then
            iPPT_CB = 3
        ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Then
            iPPT_CB = 2
        Else
            iPPT_CB = 4
        End If
        ' All three rider sums are parsed even when the riders are unticked, so their boxes must
        ' hold numbers.
        dADBRSA_CB = Integer.Parse(txtFRDRiderSumAssured2.Text)
        dABRSA_CB = Integer.Parse(txtFRDRiderSumAssured3.Text)
        dCIRSA_CB = Integer.Parse(txtFRDRiderSumAssured4.Text)
        dPremiumAmount_CB = dBase_PremAmt
        dADBRAmount_CB = dADBR_PremAmt
        dABRAmount_CB = dABR_PremAmt
        dIBRAmount_CB = dCIBR_PremAmt
        bIsLifeTime_CB = False
        bADBR_CB = chkFRDRider2.Checked
        bABR_CB = chkFRDRider3.Checked
        bIBR_CB = chkFRDRider4.Checked
        ' VB upper bounds are inclusive, so each array has iTerm_CB + 1 rows and 21 columns; a
        ' 15-year term gives 16 by 21.
        ReDim dTempEBI_CB(iTerm_CB, 20)
        ReDim dEBIof10_CB(iTerm_CB, 20)
        ' Existing CB rows are deleted before scenario 0 is generated.
        sarrdbsql(0) = "Delete * from CB"
        objDB.ExecuteNonSql(sarrdbsql)
        EBI_Generate_Scenario_CB(0)
    End Sub

End Class
