' Loads a saved application's product details into the form's controls, validates the entered
' cover and premium, calculates premiums from rate tables in an Access database, and writes one
' illustration row that is then reported. Clicking the EBI button resets popUpCount, runs
' ValidateInputData, and only on True runs EBI_Generate and then CReport. ValidateInputData
' depends on shared state: the LoadComplete and LoadEXE flags, plus validateCount and popUpCount,
' which decide whether a call only recalculates or runs the full checks. Any change to a proof,
' code or checkbox control in the LA section pushes the LA details to every product through
' ChangeInLASection.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Partial Public Class iCareIIAttachment
    Inherits LAProducts.Product
#Region "Data Load Functionality"
    ''' <summary>
    ''' Each row read overwrites the same controls and fields, so the last matching row wins. If no
    ''' row matches, the form is left unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim sSQL As String
        Dim oDR As OleDbDataReader = Nothing
        Dim ocm As OleDbCommand
        Dim ocn As New OleDbConnection
        ocm = New OleDbCommand
        ocn.ConnectionString = ConnectionString
        sSQL = ""
        ocn.Open()
        Try
        ' OleDb binds "?" placeholders by position, so the name given in AddWithValue only labels
        ' the parameter.
        sSQL = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ocm.CommandText = sSQL
        ocm.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        ocm.Connection = ocn
        oDR = ocm.ExecuteReader
        While oDR.Read
            txtPODSumAssured.Text = oDR("BASEPLANSUMASSURED")
            ' GetComboText's result becomes the selected index, so the stored term has to match an
            ' item in the term combo.
            cmbPODTermofIllustration.SelectedIndex = GetComboText(oDR("PRODUCTTERM"), cmbPODTermofIllustration)
            ' The stored commencement date is parsed with the current culture, and only its month
            ' is used to pick the month combo item.
            cmbPODPCMonth.SelectedIndex = GetComboText(Date.Parse(oDR("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            txtFRDRiderSumAssured1.Text = oDR("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = oDR("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = oDR("T_COVERAGETILLAGE")
            AppNo = oDR("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(oDR("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(oDR("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(oDR("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = oDR("MICR_CODE")
            PinCode = oDR("PIN_CODE")
            TotalFPD = oDR("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(oDR("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted". A DBNull
            ' converts to an empty string and gives False.
            IsSignedBI = IIf(oDR("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(oDR("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(oDR("NOM_AP").ToString = "Submitted", True, False)
            txtAnnualPremium.Text = oDR("BASEPREMIUM")
            txtADB.Text = oDR("T_BENEFITILLUSTRATION")
            ' PAN is trimmed and upper-cased before comparing. "PAN" sets IsPan, "FORM60/61" sets
            ' IsForm60, and any other value leaves both False.
            IsPan = IIf(oDR("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(oDR("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
        End While
        Finally
            ' The reader is closed before its command and connection are released.
            If oDR IsNot Nothing Then oDR.Close()
            ocm.Dispose()
            ocn.Close()
        End Try
    End Sub

#End Region
#Region "Validations"
    ''' <summary>
    ''' Every Exit Function below leaves the function's own return value unassigned, so the caller
    ''' gets False. Only falling through to the final Return bValid can give True.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim bValid, blnVal As Boolean
        If LoadComplete And LoadEXE = True Then
            Dim nADB As Integer
            Dim nADBTerm As Integer
            Dim paymentterm As Integer
            Dim TermAssuranceBenefitTerm As Integer
            Dim AvailmentPeriod As Integer
            Dim TermAssuranceBenefitTermAge As Integer
            Dim premFrequencyMode As Integer
            Dim tempPayOption As String

            ' The full checks run only from the second call onward and only while no message has
            ' been shown. Any other call takes the Else branch, which resets popUpCount, so the
            ' next call validates again.
            If validateCount > 0 And popUpCount = 0 Then
                Dim nTermLoanFactor As Double
                premFrequencyMode = 0
                ' "HALF" is tested before "YEARLY" because "Half-Yearly" also contains YEARLY.
                ' Examples: "Half-Yearly" gives 2, "Yearly" gives 1, "Monthly-ECS" gives 12, and
                ' an empty combo leaves 0.
                If cmbPremFreq.Text <> "" Then
                    If cmbPremFreq.Text.ToUpper.Contains("HALF") Then
                        premFrequencyMode = 2
                    ElseIf cmbPremFreq.Text.ToUpper.Contains("YEARLY") Then
                        premFrequencyMode = 1
                    Else
                        premFrequencyMode = 12
                    End If
                End If
                ' Any pay option whose text contains "ONE" selects code T39 and sets the class
                ' field ppt to 1. Everything else selects T38 with ppt 0.
                If cmbPayOption.Text.ToUpper.Contains("ONE") Then
                    tempPayOption = "T39"
                    ppt = 1
                Else
                    tempPayOption = "T38"
                    ppt = 0
                End If

                ' Convert.ToInt32 throws FormatException on empty or non-numeric text. These
                ' conversions run before the term and sum-assured checks below.
                nADB = Convert.ToInt32(txtADB.Text)
                paymentterm = Convert.ToInt32(cmbPODTermofIllustration.Text)

                bValid = True

                'Age Validation
                If Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then bValid = False : Exit Function
                ' Checks run in order: maximum age, minimum age, then maturity. With
                ' iMaxMaturityAge 60 and age 40, a term of 20 passes (60 is not above 60) but a
                ' term of 21 fails.
                If iAge > iMaxAge Then
                    MessageBox.Show("Applicant age cannot be more than " & iMaxAge, StrProductName)
                    popUpCount += 1
                    bValid = False : Exit Function
                ElseIf iAge < iMinAge Then
                    MessageBox.Show("Applicant age cannot be less than " & iMinAge, StrProductName)
                    popUpCount += 1
                    bValid = False : Exit Function
                ElseIf (iAge + paymentterm > iMaxMaturityAge) Then
                    MessageBox.Show("Max Maturity Age is " & iMaxMaturityAge, StrProductName)
                    popUpCount += 1
                    bValid = False : Exit Function
                End If
                'Term Validation

                If cmbPODTermofIllustration.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
                    popUpCount += 1
                    cmbPODTermofIllustration.Focus()
                    bValid = False : Exit Function
                End If
                'Sum asabured Validation
                If txtPODSumAssured.Text = "" Then
                    MessageBox.Show("Please Enter the Sum Assured", StrProductName)
                    popUpCount += 1
                    txtPODSumAssured.Focus()
                    bValid = False : Exit Function
                End If


                ' Int32.Parse throws on an empty or non-integer premium. On a low premium, focus
                ' goes to the sum assured box because that is the editable input driving the
                ' premium.
                If Int32.Parse(txtAnnualPremium.Text) < iMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium cannot be less than Rs. " & iMinAnnualPremium, StrProductName)
                    popUpCount += 1
                    txtPODSumAssured.Focus()
                    bValid = False : Exit Function
                End If
                ' bValid is always True at this point. This step only turns a failed modal premium
                ' calculation into a False result.
                If bValid = True Then
                    If CalcModalPremium() = False Then
                        bValid = False : Exit Function
                    End If
                End If

            Else
                ' On the first call, or after a message, the pop-up count is reset and the
                ' premiums are recalculated without validating.
                validateCount += 1
                popUpCount = 0
                ' A zero sum assured skips recalculation entirely. Int32.Parse throws if the box
                ' is empty.
                If Int32.Parse(txtPODSumAssured.Text) = 0 Then
                    Exit Function
                Else
                    CalcModalPremium()
                    AllocateUpfrontValues()
                    Exit Function
                End If

            End If
        Else
            ' Before loading completes, the premium is only recalculated and the result is False.
            CalcModalPremium()
            Exit Function
        End If
        Return bValid
    End Function
    ''' <summary>
    ''' Function to validate the sum assured id policy term is selected
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        ' This exit comes before ValidateSA is set to True, so it returns False. A sum assured of
        ' 0 or less skips both checks and returns True.
        If Not LoadComplete Or LoadEXE = False Then Exit Function

        ValidateSA = True
        If Int32.Parse(txtPODSumAssured.Text) > 0 Then
            ' The rider must lie between dMinADBRSA and the base sum assured, and a rider of 0 is
            ' always rejected. Example: sum assured 500000 with rider 600000 fails the first
            ' check.
            If Int32.Parse(txtBox.Text) > Int32.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Int32.Parse(txtPODSumAssured.Text), StrProductName)
                Return False
            ElseIf Int32.Parse(txtBox.Text) < dMinADBRSA Or Int32.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                Return False
            End If
        End If
    End Function
    Public Overrides Sub InsertProdToCombo()
        ' The premium passed to the combo depends on the age-proof type: the total including XRT
        ' when AgeProofType is True, otherwise the total without XRT.
        If AgeProofType(AgeProof) Then
            'MP value refers only to Receipt
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPremFreq.Text, dBase_PremAmt)
        Else
            'MP value refers only to Receipt
            InsertIntoCombo(StrProductName, dTotalPremiumWOXRT, cmbPremFreq.Text, dBase_PremAmt)
        End If
    End Sub
#End Region
#Region "EBI"
    ''' <summary>
    ''' The premium is recalculated and the rounded values are copied to the text boxes first, so
    ''' the EbiTrad fields read below reflect the current inputs.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        CalcModalPremium()
        AllocateUpfrontValues()

        sName_HP = FirstName & " " & LastName
        EbiInput.Gender = Gender.toupper
        EbiTrad.Age = Age
        EbiTrad.Term = Convert.ToDouble(cmbPODTermofIllustration.Text)
        EbiTrad.FirstName = FirstName
        EbiTrad.LastName = LastName
        EbiTrad.Gender = Gender.toupper
        EbiTrad.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        EbiTrad.ModalPremium = Convert.ToDouble(txtModalPremium.Text)
        EbiTrad.AnnualPremium = Convert.ToDouble(txtAnnualPremium.Text)
        EbiTrad.ADBRSumAssured = Convert.ToDouble(txtADB.Text)
        EbiTrad.PremiumPayOption = cmbPayOption.Text
        EbiTrad.ServiceTaxFirstYear = Math.Round(dServiceTax)
        EbiTrad.SinglePremium = Math.Round(dEduCess)
        EbiTrad.AnnualIncome_R1 = Math.Round(dTotalFirstPremXRT)
        ' Only the exact text "SINGLE PAY" uses the txtPPo box. Every other pay option stores the
        ' frequency combo text.
        If cmbPayOption.Text.ToUpper = "SINGLE PAY" Then
            EbiTrad.PremiumOption = txtPPo.Text
        Else
            EbiTrad.PremiumOption = cmbPremFreq.Text
        End If
        ' ICII is emptied before the insert, so the report reads only the row for the current
        ' illustration. ExecuteNonSql takes the array, and only element 0 is filled here.
        sarrdbsql(0) = "Delete * from ICII"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = ""
        sarrdbsql(0) = "Insert into ICII"
        ' Single quotes inside text values are doubled so they can sit inside the SQL string
        ' literals. Sum assured and modal premium go in unquoted as rounded numbers.
        sarrdbsql(0) += " values('" & EbiTrad.FirstName.Replace("'", "''") & "',' " & EbiTrad.LastName.Replace("'", "''") & "','" & EbiTrad.Age & "','" & EbiTrad.Term & "','" & EbiTrad.PremiumOption.Replace("'", "''") & "',"
        sarrdbsql(0) += " '" & EbiTrad.Gender.Replace("'", "''") & "'," & Math.Round(EbiTrad.SumAssured) & "," & Math.Round(EbiTrad.ModalPremium) & ",'" & Math.Round(EbiTrad.AnnualPremium) & "','" & Math.Round(EbiTrad.ADBRSumAssured) & "',"
        ' The custom format escapes "/" so the slash stays literal whatever the culture's date
        ' separator is, giving the #MM/dd/yyyy# form that Jet date literals expect.
        ' Convert.ToInt64 throws if the combined premium box is not numeric.
        sarrdbsql(0) += " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EbiTrad.PremiumPayOption.Replace("'", "''") & "','" & EbiTrad.ServiceTaxFirstYear & "','" & EbiTrad.SinglePremium & "','" & EbiTrad.AnnualIncome_R1 & "','" & cmbCoverageOption.Text.Replace("'", "''") & "','" & Convert.ToInt64(txtCombinedPrem.Text) & "','0')"
        objDB.ExecuteNonSql(sarrdbsql)

    End Sub

    ''' <summary>
    ''' The factor comes from the loanProtectDBFactor column named after the policy term, in the row
    ''' for policy year counterY. If no row matches, ExecuteScalar returns Nothing, which becomes 0
    ''' as a Double.
    ''' </summary>
    Public Function getDeathBenefitRate(ByVal searchStringDBR As String, ByVal counterY As Integer, ByVal payType As String, ByVal policyTerm As Integer) As Double
        Dim ocn As New OleDbConnection
        Dim ocmY, ocm As New OleDbCommand
        Dim odrY, odr As OleDbDataReader
        Dim tableNumY As Integer
        Dim nDBfactor As Double
        Dim strDbPath As String
        strDbPath = dbUtility.getDbPath
        ocn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDbPath & ";Persist Security Info=False"
        ocn.Open()

        ocm.CommandText = "Select loanProtectDBFactor.[" & policyTerm & "] from loanProtectDBFactor Where policyYear=" & counterY

        ocm.CommandType = CommandType.Text
        ocm.Connection = ocn
        nDBfactor = ocm.ExecuteScalar
        ocm.Dispose()
        ocn.Close()
        Return nDBfactor
    End Function

    ''' <summary>
    ''' A row is loaded by pay type, adjusted age and term, and a cost column is picked by
    ''' sum-assured band. The rate per thousand is scaled by frequency and an optional staff
    ''' discount, and any exception along the way returns 0.
    ''' </summary>
    Public Function getPremium(ByVal saleschannel As String, ByVal term As Integer, ByVal ADB As Double, ByVal premFreq As String, ByVal payOption As String, ByVal gender As String, ByVal sumAssured As Double, ByVal isStaff As Boolean, ByVal age As Integer) As Double
        Dim ocn As New OleDbConnection
        Dim ocm, ocmComm As New OleDbCommand
        Dim odr, odrComm As OleDbDataReader
        Dim ds As DataSet
        Dim normalPremium, WOPAPremium, ADBPremium, ADBRate, totalWOPAPremium, ageCost, totalADBPremium As Double
        Dim nAge, term_Year As Integer
        Dim tempSumAssured, tempADB, tempTerm, tempAge, premiumReq, premFreqFactor, PGCBand As Double
        Dim tempPayOption, strCostTableAge As String
        Dim dartRate As Double
        Dim typeOFRequest As Integer
        Dim nPremFreq As Integer
        Dim strDbPath As String
        Try
            nAge = age
            term_Year = term
            tempSumAssured = sumAssured
            tempADB = ADB
            premFreqFactor = 0

            tempPayOption = payOption
            premiumReq = 0
            ADBPremium = 0
            ADBRate = tempADB
            totalWOPAPremium = 0
            typeOFRequest = 0
            'Path for release 1

            strDbPath = dbUtility.getDbPath()
            ocn.Close()
            ocn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDbPath & ";Persist Security Info=False"

            ocn.Open()
            ' Any gender other than exactly "Male" is rated two years younger, but never below 18.
            ' Examples: female 30 uses 28, female 19 uses 18, male 30 uses 30.
            ocm.CommandText = "SELECT * FROM IcarePremiumrates WHERE Type = ? and  Age =" & _
            IIf(gender = "Male", nAge, Math.Max(nAge - 2, 18)) & " and Term =" & term_Year & " "
            ocm.Parameters.AddWithValue("@Type", tempPayOption)
            ocm.CommandType = CommandType.Text
            ocm.Connection = ocn
            ds = New DataSet
            Dim da As New OleDbDataAdapter
            da.SelectCommand = ocm
            da.Fill(ds)
            ocm.Dispose()
            ocn.Close()
            ' Yearly frequency, or pay type "S", gets a 1% reduction with divisor 1. Half-yearly
            ' divides by 2 and the monthly modes by 12. An unlisted frequency leaves the divisor
            ' 0, so the non-single formula gives Infinity or NaN rather than an exception.
            If (premFreq = "Yearly") Or tempPayOption.ToUpper = "S" Then
                premFreqFactor = 0.01 : typeOFRequest = 1
            ElseIf (premFreq = "Half-Yearly") Then
                premFreqFactor = 0 : typeOFRequest = 2
            ElseIf (premFreq = "Monthly-Direct Debit" Or premFreq = "Monthly-ECS") Then
                premFreqFactor = 0 : typeOFRequest = 12
            ElseIf premFreq = "Monthly-Credit Card" Then
                premFreqFactor = 0 : typeOFRequest = 12
            End If
            'CALCULATION 1: The Non PA Cost is arrived By multiplying Age and term of the policyholder with the Sum Assured divided by 1000'
            PGCBand = sumAssured / 1000
            ' The band is the sum assured in thousands. Example: 750000 gives 750, which is column
            ' "2", and 2000000 gives 2000, which is column "5". A fractional value between two
            ' ranges, such as 499.5, matches no branch and leaves the column name Nothing, so the
            ' lookup throws and 0 is returned.
            If PGCBand <= 499 Then
                strCostTableAge = "1"
            ElseIf PGCBand >= 500 And PGCBand <= 999 Then
                strCostTableAge = "2"
            ElseIf PGCBand >= 1000 And PGCBand <= 1499 Then
                strCostTableAge = "3"
            ElseIf PGCBand >= 1500 And PGCBand <= 1999 Then
                strCostTableAge = "4"
            ElseIf PGCBand >= 2000 And PGCBand <= 2499 Then
                strCostTableAge = "5"
            ElseIf PGCBand >= 2500 And PGCBand <= 2999 Then
                strCostTableAge = "6"
            ElseIf PGCBand >= 3000 And PGCBand <= 3499 Then
                strCostTableAge = "7"
            ElseIf PGCBand >= 3500 And PGCBand <= 3999 Then
                strCostTableAge = "8"
            ElseIf PGCBand >= 4000 And PGCBand <= 4499 Then
                strCostTableAge = "9"
            ElseIf PGCBand >= 4500 And PGCBand <= 4999 Then
                strCostTableAge = "10"
            ElseIf PGCBand >= 5000 And PGCBand <= 5499 Then
                strCostTableAge = "11"
            ElseIf PGCBand >= 5500 And PGCBand <= 5999 Then
                strCostTableAge = "12"
            ElseIf PGCBand >= 6000 And PGCBand <= 6499 Then
                strCostTableAge = "13"
            ElseIf PGCBand >= 6500 And PGCBand <= 6999 Then
                strCostTableAge = "14"
            ElseIf PGCBand >= 7000 And PGCBand <= 7499 Then
                strCostTableAge = "15"
            ElseIf PGCBand >= 7500 And PGCBand <= 7999 Then
                strCostTableAge = "16"
            ElseIf PGCBand >= 8000 And PGCBand <= 8499 Then
                strCostTableAge = "17"
            ElseIf PGCBand >= 8500 And PGCBand <= 8999 Then
                strCostTableAge = "18"
            ElseIf PGCBand >= 9000 And PGCBand <= 9499 Then
                strCostTableAge = "19"
            ElseIf PGCBand >= 9500 And PGCBand <= 9999 Then
                strCostTableAge = "20"
            ElseIf PGCBand >= 10000 And PGCBand <= 10999 Then
                strCostTableAge = "21"
            ElseIf PGCBand >= 11000 And PGCBand <= 11999 Then
                strCostTableAge = "22"
            ElseIf PGCBand >= 12000 And PGCBand <= 12999 Then
                strCostTableAge = "23"
            ElseIf PGCBand >= 13000 And PGCBand <= 13999 Then
                strCostTableAge = "24"
            ElseIf PGCBand >= 14000 And PGCBand <= 14999 Then
                strCostTableAge = "25"
            ElseIf PGCBand >= 15000 And PGCBand <= 15999 Then
                strCostTableAge = "26"
            ElseIf PGCBand >= 16000 And PGCBand <= 16999 Then
                strCostTableAge = "27"
            ElseIf PGCBand >= 17000 And PGCBand <= 17999 Then
                strCostTableAge = "28"
            ElseIf PGCBand >= 18000 And PGCBand <= 18999 Then
                strCostTableAge = "29"
            ElseIf PGCBand >= 19000 And PGCBand <= 19999 Then
                strCostTableAge = "30"
            ElseIf PGCBand >= 20000 And PGCBand <= 22499 Then
                strCostTableAge = "31"
            ElseIf PGCBand >= 22500 And PGCBand <= 24999 Then
                strCostTableAge = "32"
            ElseIf PGCBand >= 25000 And PGCBand <= 27499 Then
                strCostTableAge = "33"
            ElseIf PGCBand >= 27500 And PGCBand <= 29999 Then
                strCostTableAge = "34"
            ElseIf PGCBand >= 30000 And PGCBand <= 34999 Then
                strCostTableAge = "35"
            ElseIf PGCBand >= 35000 And PGCBand <= 39999 Then
                strCostTableAge = "36"
            ElseIf PGCBand >= 40000 And PGCBand <= 44999 Then
                strCostTableAge = "37"
            ElseIf PGCBand >= 45000 And PGCBand <= 49999 Then
                strCostTableAge = "38"
            ElseIf PGCBand >= 50000 Then
                strCostTableAge = "39"
            End If

            ' The age filter matches the query's age. If no row is found, indexing (0) throws and
            ' the Catch returns 0.
            ageCost = ds.Tables(0).Select("Age=" & IIf(gender = "Male", nAge, Math.Max(nAge - 2, 18)))(0)(strCostTableAge.ToString)

            'PREMIUM
            If tempPayOption = "S" Then
                ' totalWOPAPremium stays 0 in this method, so its term adds nothing. Example: cost
                ' 2.5 with sum assured 1000000 gives 2500.
                premiumReq = ageCost * sumAssured / 1000 + totalWOPAPremium / 1000 * 0.5
                dartRate = 0
            Else
                ' Continuing the example: yearly gives 2500 × 0.99 / 1 = 2475, and half-yearly
                ' gives 2500 / 2 = 1250.
                premiumReq = ((ageCost * sumAssured / 1000 + totalWOPAPremium / 1000 * 0.5) * (1 - premFreqFactor)) / typeOFRequest
                ' Staff on a channel containing "PROPRIETARY" get 8% off for a 5-year term and 10%
                ' off otherwise. Example: 1250 × 0.9 = 1125.
                dartRate = IIf(saleschannel.ToUpper.Contains("PROPRIETARY") And isStaff, IIf(Int32.Parse(term) = 5, 0.08, 0.1), 0)

            End If
            premiumReq = (premiumReq) * (1 - dartRate)


            Return premiumReq
        Catch ex As Exception
            Return 0
        End Try

    End Function
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        ' popUpCount is cleared first so this click can take the full validation path when
        ' validateCount is already above 0.
        popUpCount = 0
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("iCareII")
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region
#Region "LA Details"
    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails runs, and the result is then copied to every
        ' product through the main form.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub
    ''' <summary>
    ''' Setting SelectedIndex in LoadDataonProduct or UpdateLASection also raises these handlers
    ''' whenever the index actually changes.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' This function is used to update LA data on the basis of the master application no
    ''' </summary>
    Public Sub UpdateLASection()
        ' The master application's LA values are copied in and each control is disabled, so this
        ' product's LA section cannot differ from the master.
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub
#End Region


    ''' <summary>
    ''' Math.Round uses banker's rounding by default, so 1250.5 shows as 1250 and 1251.5 as 1252.
    ''' The function has no return type and returns nothing useful.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtModalPremium.Text = Math.Round(dBase_PremAmt)
        txtAnnualPremium.Text = Math.Round(dAnnualPremium)
    End Function

    ''' <summary>
    ''' This handler is attached to the annual premium box, so leaving it recalculates the premium
    ''' and refreshes the upfront values.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated

        CalcModalPremium()
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Both the collected first premium and the payment-mode selection feed the same PAN enabling
    ''' logic.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub


End Class
