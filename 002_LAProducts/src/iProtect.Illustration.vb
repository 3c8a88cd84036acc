' Drives the iProtect product screen: it loads a saved application into the controls, validates
' the illustration inputs, prices the base premium from a rate table, and writes one illustration
' row that feeds the report. LoadDataonProduct fills the controls from PQS_LA_PRODUCT_DETAILS.
' ValidateInputData and CalcModalPremium then feed AllocateUpfrontValues, which writes the rounded
' premiums back into the text boxes. EBI_Generate reads those boxes, so btnGenerateEBI_Click runs
' validation first, then generation, then CReport. Changes to the LA fields are pushed to every
' product form through ChangeInLASection, while UpdateLASection copies the shared values back in
' and locks the controls.
Imports System
Imports System.Data.OleDb
Imports System.Data
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
Imports System.Math

Imports LAProducts.Common
Imports LAProducts.Output


Partial Public Class iProtect
    Inherits Product
    ' GenderID as the GENDER column of the premium-rate table holds it.
    Private Enum EnumGender
        Male = 1
        Female = 2
    End Enum

    ''' <summary>
    ''' Copies one application's saved product details into the screen controls and shared
    ''' properties. If several rows match, each row overwrites the previous one, so the last row
    ''' read wins.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objConnection As New OleDbConnection
        Dim objCommand As New OleDbCommand
        Dim objReader As OleDbDataReader = Nothing
        objConnection.ConnectionString = ConnectionString
        ' The connection is opened before the Try, so the Finally block only runs once a
        ' connection exists. It closes the reader, the command and the connection in that order.
        objConnection.Open()
        Try
        objCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to the "?" marker, so the name given here is not used
        ' for matching. A Nothing application number is sent as an empty string instead.
        objCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        objCommand.Connection = objConnection
        objReader = objCommand.ExecuteReader()
        While objReader.Read
            cmbPODTermofIllustration.SelectedIndex = GetComboText(objReader("PRODUCTTERM"), cmbPODTermofIllustration)
            ' The stored commencement date is parsed, and only its month number is used to pick
            ' the month combo entry.
            cmbPODPCMonth.SelectedIndex = GetComboText(Date.Parse(objReader("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)

            txtFRDRiderSumAssured1.Text = objReader("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = objReader("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = objReader("T_COVERAGETILLAGE")

            AppNo = objReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objReader("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = objReader("MICR_CODE")
            PinCode = objReader("PIN_CODE")

            TotalFPD = objReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each proof flag is True only when its column text is exactly "Submitted". Any other
            ' value, including an empty one, gives False.
            IsSignedBI = IIf(objReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objReader("NOM_AP").ToString = "Submitted", True, False)
            txtAnnualPremium.Text = objReader("BASEPREMIUM")

            txtADB.Text = objReader("T_BENEFITILLUSTRATION")
            ' The PAN column is trimmed and upper-cased before it is compared. As a result, " pan
            ' " sets IsPan, "Form60/61" sets IsForm60, and any other text leaves both flags False.
            IsPan = IIf(objReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)        ' for STP
            IsForm60 = IIf(objReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)     'for STP

            txtPODSumAssured.Text = objReader("BASEPLANSUMASSURED")
        End While
        Finally
            If objReader IsNot Nothing Then objReader.Close()
            objCommand.Dispose()
            objConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Has two modes. When validateCount is 0 or a popup has already been shown, it only counts the
    ''' call, resets popUpCount, refreshes the premiums and returns False. Otherwise it runs the
    ''' full chain of checks, stops at the first failure and shows that one message. When the form
    ''' is not fully loaded, it only recalculates and returns False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim blnReturn As Boolean
        Dim intADB As Integer
        Dim objPremiumValidation As PremiumValidation
        Dim intPolicyTerm As Integer
        Dim modeFactor As Integer
        Dim strPayOption As String

        If LoadComplete = True And LoadEXE = True Then
            If validateCount > 0 And popUpCount = 0 Then

                modeFactor = 0
                ' The frequency text is matched on substrings. "Half-Yearly" gives 2 because HALF
                ' is tested before YEARLY, "Yearly" gives 1, and any other non-empty text gives
                ' 12.
                If Not cmbPremFreq.Text = "" Then
                    If cmbPremFreq.Text.ToUpper.Contains("HALF") Then
                        modeFactor = 2
                    ElseIf cmbPremFreq.Text.ToUpper.Contains("YEARLY") Then
                        modeFactor = 1
                    Else
                        modeFactor = 12
                    End If
                End If
                ' Any pay option containing "ONE" sets ppt to 1. Every other option sets ppt to 0.
                If (cmbPayOption.Text.ToUpper.Contains("ONE")) Then
                    strPayOption = "T39"
                    ppt = 1
                Else
                    strPayOption = "T38"
                    ppt = 0
                End If

                ' These conversions run before any check, so a non-numeric ADB or term value
                ' throws here rather than showing a message.
                intADB = Convert.ToInt32(txtADB.Text)
                intPolicyTerm = Convert.ToInt32(cmbPODTermofIllustration.Text)

                blnReturn = True

                'Applicant Age Check
                If bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then
                    blnReturn = False
                ElseIf iAge > iMaxAge Then
                    MessageBox.Show("Applicant age cannot be more than " + CStr(iMaxAge), StrProductName)
                    popUpCount = popUpCount + 1
                    blnReturn = False
                ElseIf iAge < iMinAge Then
                    MessageBox.Show("Applicant age cannot be less than " + CStr(iMinAge), StrProductName)
                    popUpCount = popUpCount + 1
                    blnReturn = False
                ElseIf iAge + intPolicyTerm > iMaxMaturityAge Then    'Max Maturity Check
                    MessageBox.Show("Max Maturity Age is " + CStr(iMaxMaturityAge), StrProductName)
                    popUpCount = popUpCount + 1
                    blnReturn = False
                ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
                    popUpCount = popUpCount + 1
                    cmbPODTermofIllustration.Focus()
                    blnReturn = False
                ElseIf txtPODSumAssured.Text = "" Then
                    MessageBox.Show("Please Enter the Sum Assured", StrProductName)
                    popUpCount = popUpCount + 1
                    txtPODSumAssured.Focus()
                    blnReturn = False
                ElseIf Int32.Parse(txtAnnualPremium.Text) < iMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium cannot be less than Rs. " + CStr(iMinAnnualPremium), StrProductName)
                    popUpCount = popUpCount + 1
                    txtPODSumAssured.Focus()
                    blnReturn = False
                ElseIf Convert.ToDouble(txtPODSumAssured.Text) < 1000000 Then
                    MessageBox.Show("Sum Assured cannot be less than 1000000", StrProductName)
                    blnReturn = False
                Else

                    'Premium Parameter Validation
                    If blnReturn = True And Not CalcModalPremium() Then
                        blnReturn = False
                    End If

                End If

            Else
                validateCount = validateCount + 1
                popUpCount = 0
                ' The premiums are refreshed only for a non-zero sum assured. An empty sum assured
                ' text would make Int32.Parse throw here.
                If Not Int32.Parse(Me.txtPODSumAssured.Text) = 0 Then
                    CalcModalPremium()
                    AllocateUpfrontValues()
                End If
            End If
        Else
            CalcModalPremium()
        End If

        ValidateInputData = blnReturn

    End Function
    ''' <summary>
    ''' Checks a rider sum assured box against the base sum assured. With a base of 1,000,000, a
    ''' rider of 1,200,000 is rejected as too high, and a rider of 0 or below dMinADBRSA is rejected
    ''' as too low. When the base is 0, the rider is not checked and True is returned.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean

        If LoadComplete = False Or LoadEXE = False Then
        Else

            ValidateSA = True

            If Int32.Parse(txtPODSumAssured.Text) > 0 Then
                If Int32.Parse(txtBox.Text) > Int32.Parse(txtPODSumAssured.Text) Then
                    MessageBox.Show("Rider cannot be greater than Sum Assured " & Int32.Parse(txtPODSumAssured.Text), Me.StrProductName)
                    ValidateSA = False
                ElseIf Int32.Parse(txtBox.Text) < dMinADBRSA Or Int32.Parse(txtBox.Text) = 0 Then
                    MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, Me.StrProductName)
                    ValidateSA = False
                End If
            End If
        End If

    End Function


    Public Overrides Sub InsertProdToCombo()
        ' AgeProofType decides which total goes into the product combo: dTotalFirstPremXRT when it
        ' returns True, and dTotalPremiumWOXRT otherwise.
        If AgeProofType(Me.AgeProof) Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPremFreq.Text, dBase_PremAmt)
        Else
            InsertIntoCombo(StrProductName, dTotalPremiumWOXRT, cmbPremFreq.Text, dBase_PremAmt)
        End If
    End Sub


    ''' <summary>
    ''' Premiums are recalculated and pushed into the text boxes first, because the EbiTrad fields
    ''' below are read back from those boxes.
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
        EbiTrad.Gender = Gender.toupper()
        EbiTrad.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        EbiTrad.ModalPremium = Convert.ToDouble(txtModalPremium.Text)
        EbiTrad.AnnualPremium = Convert.ToDouble(txtAnnualPremium.Text)
        EbiTrad.ADBRSumAssured = Convert.ToDouble(txtADB.Text)
        EbiTrad.PremiumPayOption = cmbPayOption.Text
        EbiTrad.ServiceTaxFirstYear = Math.Round(dServiceTax)
        ' These fields carry different figures from what their names suggest: SinglePremium holds
        ' the rounded education cess, and AnnualIncome_R1 holds the rounded total first premium.
        ' The ICII insert writes them into their positions in the row.
        EbiTrad.SinglePremium = Math.Round(dEduCess)
        EbiTrad.AnnualIncome_R1 = Math.Round(dTotalFirstPremXRT)
        isStaff = IIf(Staff = True, "Yes", "No")
        ' The first tobacco combo entry means "Yes". Every other selection, including no
        ' selection, gives "No".
        If cmbTobbacoUsage.SelectedIndex = 0 Then
            TobbacoStatus = "Yes"
        Else
            TobbacoStatus = "No"
        End If

        ' For Single Pay the premium option comes from txtPPo. Otherwise it is the chosen premium
        ' frequency.
        If cmbPayOption.Text.ToUpper = "SINGLE PAY" Then
            EbiTrad.PremiumOption = txtPPo.Text     'Single
        Else
            EbiTrad.PremiumOption = cmbPremFreq.Text
        End If

        ' ICII is emptied before the insert, so it holds exactly one illustration row for the
        ' report.
        sarrdbsql(0) = "Delete * from ICII"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = ""
        sarrdbsql(0) = "Insert into ICII"
        ' Single quotes in the names are doubled so that they stay inside the SQL string literals.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & Replace(EbiTrad.FirstName, "'", "''") & "',' " & Replace(EbiTrad.LastName, "'", "''") & "','" & EbiTrad.Age & "','" & EbiTrad.Term & "','" & EbiTrad.PremiumOption & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & EbiTrad.Gender & "'," & Math.Round(EbiTrad.SumAssured) & "," & Math.Round(EbiTrad.ModalPremium) & ",'" & Math.Round(EbiTrad.AnnualPremium) & "','" & Math.Round(EbiTrad.ADBRSumAssured) & "',"
        ' The date of birth is written as a #MM/dd/yyyy# literal using the invariant culture,
        ' because Jet reads date literals in month-first order whatever the machine's locale.
        sarrdbsql(0) = sarrdbsql(0) & " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EbiTrad.PremiumPayOption & "','" & EbiTrad.ServiceTaxFirstYear & "','" & EbiTrad.SinglePremium & "','" & EbiTrad.AnnualIncome_R1 & "','" & Me.cmbCoverageOption.Text & "','" & isStaff & "','" & TobbacoStatus & "')"

        objDB.ExecuteNonSql(sarrdbsql)
    End Sub


    'For getting Death Benefit Factors
    Public Function getDeathBenefitRate(ByVal searchStringDBR As String, ByVal counterY As Integer, ByVal payType As String, ByVal policyTerm As Integer) As Double
        Dim objcon As New OleDbConnection
        Dim objCMD As New OleDbCommand
        Dim objCmd1 As New OleDbCommand
        Dim objReader As OleDbDataReader
        Dim strPath As String
        Dim i As Integer
        Dim deathBeneFactor As Double
        strPath = dbUtility.getDbPath()
        objcon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + strPath + ";Persist Security Info=False"
        objcon.Open()

        objCmd1.CommandText = "Select loanProtectDBFactor.[" & policyTerm & "] from loanProtectDBFactor Where policyYear=" & counterY

        objCmd1.CommandType = CommandType.Text
        objCmd1.Connection = objcon
        deathBeneFactor = objCmd1.ExecuteScalar()
        objCmd1.Dispose()
        objcon.Close()

        getDeathBenefitRate = deathBeneFactor
    End Function

    ''' <summary>
    ''' Prices the base premium from the iProtectPremiumRates rows for this product code and fills
    ''' ebiOutput with the annual, tax and total figures. Any exception, including no matching rate
    ''' row, makes it return 0.
    ''' </summary>
    Public Function getPremium(ByVal ebiinput As TradInputParameter, ByRef ebiOutput As TraditionalOutputParameters) As Double

        Dim objConnection As OleDbConnection
        Dim objCmd As OleDbCommand
        Dim objcmd1 As OleDbCommand
        Dim dValue As Double
        Dim dBasePremium As Double
        Dim objReader As OleDbDataReader
        Dim objReader1 As OleDbDataReader
        Dim ds As DataSet
        Dim BasicSumAssured As Double
        Dim policyYear As Short
        Dim premFrequecy As Integer
        Dim bfactor, aPremFactor, unitfactor, InsuredAmount, policyTerm As Double
        Dim strWhereCondition As String
        Dim SAConstraint As String
        Dim stQuery As String
        Try
            objConnection = New OleDbConnection
            objCmd = New OleDbCommand
            objcmd1 = New OleDbCommand
            policyTerm = ebiinput.Term
            ppt = ebiinput.PremiumPaymentTerm
            ' The rate table is keyed by entry age, so the variable named policyYear actually
            ' holds the applicant's age.
            policyYear = ebiinput.Age
            InsuredAmount = ebiinput.DeathBenefit
            premFrequecy = getPPFrequency(ebiinput.PremiumPaymentFrequencyDesc)

            ds = New DataSet()
            ds = dbUtility.fillDataset("iProtectPremiumRates", "where PRODUCTID='" + strProductCode + "'")

            ' FEMALE is tested before MALE because "FEMALE" also contains "MALE". Text that
            ' matches neither leaves GenderID unchanged.
            If (ebiinput.Gender.ToUpper.Contains("FEMALE") Or ebiinput.Gender.ToUpper = "F") Then
                ebiinput.GenderID = EnumGender.Female 'gender factor
            ElseIf (ebiinput.Gender.ToUpper.Contains("MALE") Or ebiinput.Gender.ToUpper = "M") Then
                ebiinput.GenderID = EnumGender.Male
            End If

            ' The sum-assured band is chosen per thousand. For example, 2,000,000 gives 2000 and
            ' selects rows with SAMAX >= 2000, while 100,000,000 or more gives at least 100000 and
            ' selects the SAMIN = 100000 rows.
            If ebiinput.DeathBenefit / 1000 >= 100000 Then
                SAConstraint = " SAMIN = 100000"
            Else
                SAConstraint = " SAMAX >= " & ebiinput.DeathBenefit / 1000
            End If

            ' The first matching row supplies the premium rate per thousand. If no row matches,
            ' indexing (0) throws and the Catch block returns 0.
            aPremFactor = ds.Tables.Item(0).Select(SAConstraint & " AND GENDER = " & ebiinput.GenderID & " AND AGE = " & policyYear & " AND TERM = " & ebiinput.Term & " AND TOBACCO = " & ebiinput.Tobacco)(0)("PREMIUM")

            ' For example, a death benefit of 2,000,000 with a rate of 1.5 gives round(3,000,000 /
            ' 1000) = 3000 per instalment.
            dValue = Math.Round((InsuredAmount * aPremFactor) / 1000)

            dBasePremium = dValue
            ebiOutput.BasePremium = dBasePremium

            ' The instalment premium is multiplied by the frequency from getPPFrequency to give
            ' the yearly figures.
            ebiOutput.AnnualPremium = dBasePremium * premFrequecy
            ebiOutput.TotalPremium = dBasePremium * premFrequecy
            ebiOutput.DeathBenefit = ebiinput.DeathBenefit
            ' The ADB rider cover follows the death benefit but is capped at 5,000,000.
            ebiOutput.ADBRSA = Min(ebiinput.DeathBenefit, 5000000)

            If ebiinput.ServiceTaxNotApplicable = True Then
                ebiOutput.ServiceTax = 0
                ebiOutput.EducationCess = 0
                ebiOutput.ServiceTax_US = 0
                ebiOutput.EducationCess_US = 0
            Else
                ' Tax is rounded on the total premium and then multiplied by the frequency. The
                ' _US fields keep the unmultiplied value.
                ebiOutput.ServiceTax = Product.RoundOFF(Product.GetServiceTax(ebiOutput.TotalPremium, False)) * premFrequecy
                ebiOutput.ServiceTax_US = Product.RoundOFF(Product.GetServiceTax(ebiOutput.TotalPremium, False))
                ebiOutput.EducationCess = Product.RoundOFF(Product.GetEducationCess(ebiOutput.TotalPremium, False)) * premFrequecy
                ebiOutput.EducationCess_US = Product.RoundOFF(Product.GetEducationCess(ebiOutput.TotalPremium, False))
            End If

            ebiOutput.AnnualPremiumWithTax = (ebiOutput.TotalPremium + ebiOutput.ServiceTax + ebiOutput.EducationCess)

            getPremium = dBasePremium

        Catch ex As Exception
            getPremium = 0
        End Try
    End Function

    ''' <summary>
    ''' Maps a sum assured to a band code by its value in thousands. The bands are 500 wide below
    ''' 10000, 1000 wide up to 20000, 2500 wide up to 30000 and 5000 wide up to 50000. For example,
    ''' 2,750,000 gives 2750, which is band "5", and 60,000,000 gives 60000, which is band "39".
    ''' </summary>
    Public Function GetSARange(ByVal SumAssured As Double) As String
        GetSARange = Nothing
        Dim per As Double
        per = SumAssured / 1000
        If per < 1000 Then
            GetSARange = "1"
        ElseIf per >= 1000 And per < 1500 Then
            GetSARange = "2"
        ElseIf per >= 1500 And per < 2000 Then
            GetSARange = "3"
        ElseIf per >= 2000 And per < 2500 Then
            GetSARange = "4"
        ElseIf per >= 2500 And per < 3000 Then
            GetSARange = "5"
        ElseIf per >= 3000 And per < 3500 Then
            GetSARange = "6"
        ElseIf per >= 3500 And per < 4000 Then
            GetSARange = "7"
        ElseIf per >= 4000 And per < 4500 Then
            GetSARange = "8"
        ElseIf per >= 4500 And per < 5000 Then
            GetSARange = "9"
        ElseIf per >= 5000 And per < 5500 Then
            GetSARange = "10"
        ElseIf per >= 5500 And per < 6000 Then
            GetSARange = "11"
        ElseIf per >= 6000 And per < 6500 Then
            GetSARange = "12"
        ElseIf per >= 6500 And per < 7000 Then
            GetSARange = "13"
        ElseIf per >= 7000 And per < 7500 Then
            GetSARange = "14"
        ElseIf per >= 7500 And per < 8000 Then
            GetSARange = "15"
        ElseIf per >= 8000 And per < 8500 Then
            GetSARange = "16"
        ElseIf per >= 8500 And per < 9000 Then
            GetSARange = "17"
        ElseIf per >= 9000 And per < 9500 Then
            GetSARange = "18"
        ElseIf per >= 9500 And per < 10000 Then
            GetSARange = "19"
        ElseIf per >= 10000 And per < 11000 Then
            GetSARange = "20"
        ElseIf per >= 11000 And per < 12000 Then
            GetSARange = "22"
        ElseIf per >= 12000 And per < 13000 Then
            GetSARange = "23"
        ElseIf per >= 13000 And per < 14000 Then
            GetSARange = "24"
        ElseIf per >= 14000 And per < 15000 Then
            GetSARange = "25"
        ElseIf per >= 15000 And per < 16000 Then
            GetSARange = "26"
        ElseIf per >= 16000 And per < 17000 Then
            GetSARange = "27"
        ElseIf per >= 17000 And per < 18000 Then
            GetSARange = "28"
        ElseIf per >= 18000 And per < 19000 Then
            GetSARange = "29"
        ElseIf per >= 19000 And per < 20000 Then
            GetSARange = "30"
        ElseIf per >= 20000 And per < 22500 Then
            GetSARange = "31"
        ElseIf per >= 22500 And per < 25000 Then
            GetSARange = "32"
        ElseIf per >= 25000 And per < 27500 Then
            GetSARange = "33"
        ElseIf per >= 27500 And per < 30000 Then
            GetSARange = "34"
        ElseIf per >= 30000 And per < 35000 Then
            GetSARange = "35"
        ElseIf per >= 35000 And per < 40000 Then
            GetSARange = "36"
        ElseIf per >= 40000 And per < 45000 Then
            GetSARange = "37"
        ElseIf per >= 45000 And per < 50000 Then
            GetSARange = "38"
        ElseIf per >= 50000 Then
            GetSARange = "39"
        End If
        GetSARange = GetSARange.ToString
    End Function

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' popUpCount is reset so that ValidateInputData takes its full-check path and shows its
        ' messages. If validation fails, neither the illustration row nor the report is produced.
        Combo = False
        popUpCount = 0
        If Not ValidateInputData() Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        EBI_Generate()
        CReport("iProtect")
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs. The LA values are then pushed to every
    ''' product form through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()

    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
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
    ''' Copies the shared LA values into this form and disables each control, so they can only be
    ''' edited where they originate.
    ''' </summary>
    Public Sub UpdateLASection()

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

    'Populate - Allocate values 

    Private Function AllocateUpfrontValues()

        ' Both boxes receive whole-number values, and EBI_Generate later reads them back as
        ' Double.
        txtModalPremium.Text = Math.Round(dBase_PremAmt)
        txtAnnualPremium.Text = Math.Round(dAnnualPremium)

    End Function

    ''' <summary>
    ''' Recomputes the premium and refreshes the upfront figures once the annual premium box has
    ''' been validated.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        CalcModalPremium()
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' The PAN controls are re-evaluated whenever the collected first premium amount changes.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()

    End Sub

    ''' <summary>
    ''' The PAN controls are also re-evaluated whenever the first premium payment mode changes.
    ''' </summary>
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
End Class
