' Loads a saved application's product details into the form, checks the entries before a premium
' is accepted, lists the premium in the product combo and writes one illustration row for the
' benefit illustration. LoadDataonProduct fills the combos and text boxes from
' PQS_LA_PRODUCT_DETAILS. ValidateInputData and EBI_Generate both rely on CalcModalPremium to
' refresh the premium fields that the later steps read. The counters validateCount and popUpCount
' decide whether a validation call shows messages or only recalculates, and LoadComplete and
' LoadEXE hold back full checks until the form is ready. getDeathBenefitRate reads one factor from
' a table whose column is picked by the policy term.
Imports EBIClass
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Math
Partial Public Class iCareII
    Inherits Product


    ''' <summary>
    ''' The connection is opened before the Try, so the Finally block only runs once Open has
    ''' succeeded. It closes the reader first, then disposes the command, then closes the
    ''' connection.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim objOLEConn As New OleDb.OleDbConnection
        Dim objOLECmd As New OleDb.OleDbCommand
        Dim objOLEDR As OleDb.OleDbDataReader = Nothing

        objOLEConn.ConnectionString = ConnectionString
        objOLEConn.Open()
        Try
        objOLECmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds by position to the "?", so the parameter name does not matter. A Nothing
        ' application number is sent as an empty string and then matches no row.
        objOLECmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        objOLECmd.Connection = objOLEConn
        objOLEDR = objOLECmd.ExecuteReader()

        ' Each matching row overwrites the same controls, so the last row read decides what the
        ' form shows.
        While objOLEDR.Read()

            ' The pay option (saved as MODEOFPAYMENT) sets the terms offered, so it comes first.
            cmbPayOption.SelectedIndex = Common.GetComboText(CStr(objOLEDR("MODEOFPAYMENT")), cmbPayOption)
            '' Select Term of Illustration
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(CStr(objOLEDR("PRODUCTTERM")), cmbPODTermofIllustration)

            ''Select Commencement date
            cmbPODPCMonth.SelectedIndex = Common.GetComboText(CStr(Date.Parse(objOLEDR("POLICY_COMMENCE_DATE")).Month), cmbPODPCMonth)
            ''Select Sum Assured
            txtFRDRiderSumAssured1.Text = objOLEDR("T_AMOUNTOFCOVER")
            ' Rider coverage term and coverage age come from the T_ columns and are copied as they
            ' are, with no range check here.
            txtFRDRiderCoverageTerm1.Text = objOLEDR("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = objOLEDR("T_COVERAGETILLAGE")
            AppNo = objOLEDR("APPLICATION_FORM_NO")
            'Document Submitted
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objOLEDR("ADDRESS_PROOF").ToString(), cmbLAAddressProof)


            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objOLEDR("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)

            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objOLEDR("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            'PAYMENT COLLECTED
            MicrCode = objOLEDR("MICR_CODE")
            PinCode = objOLEDR("PIN_CODE")
            TotalFPD = objOLEDR("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CStr(objOLEDR("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)



            'Rule for EBI Calculate
            IsSignedBI = IIf(objOLEDR.Item("EBI_PROOF").ToString = "Submitted", True, False)
            ' Each flag is True only when the column text is exactly "Submitted", case included.
            ' Any other text, or an empty value, gives False.
            IsHtWtSubmitted = IIf(objOLEDR.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objOLEDR.Item("NOM_AP").ToString = "Submitted", True, False)

            txtAnnualPremium.Text = objOLEDR("BASEPREMIUM")

            txtADB.Text = objOLEDR("T_BENEFITILLUSTRATION")

            ' The PAN column is trimmed and upper-cased, so " pan " sets IsPan and "Form60/61"
            ' sets IsForm60. Any other value leaves both flags False.
            IsPan = IIf((objOLEDR("PAN").ToString.Trim().ToUpper() = "PAN"), True, False)
            IsForm60 = IIf((objOLEDR("PAN").ToString.Trim().ToUpper() = "FORM60/61"), True, False)
            txtPODSumAssured.Text = objOLEDR("BASEPLANSUMASSURED")

        End While
        Finally
            ' This runs even when a cast in the loop throws, for example when CStr is given a
            ' DBNull column.
            If objOLEDR IsNot Nothing Then objOLEDR.Close()
            objOLECmd.Dispose()
            objOLEConn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' _ValidateData starts as False. True can only come back from the full-check branch when every
    ''' check passes and CalcModalPremium succeeds. Both other branches only recalculate and return
    ''' False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim _ValidateData As Boolean
        'check whether all values are entered 
        If LoadComplete = True And LoadEXE = True Then
            ' Full checks run only after at least one earlier pass and while no message is
            ' pending. After any message, the next call goes to the Else branch, which resets
            ' popUpCount and recalculates. The call after that validates again.
            If validateCount > 0 And popUpCount = 0 Then
                ' "HALF" is tested first, so "Half-Yearly" gives 2 and not 1. Any other non-empty
                ' text gives 12, and empty text gives 0.
                Dim payFrequency As Integer = 0
                If (cmbPremFreq.Text <> "") Then

                    If cmbPremFreq.Text.ToUpper.Contains("HALF") Then
                        payFrequency = 2
                    ElseIf cmbPremFreq.Text.ToUpper.Contains("YEARLY") Then
                        payFrequency = 1
                    Else
                        payFrequency = 12
                    End If

                End If
                Dim sPayOption As String
                ' Any pay option containing "ONE" selects code T39 with ppt 1. Everything else
                ' selects T38 with ppt 0.
                If cmbPayOption.Text.ToUpper.Contains("ONE") Then
                    sPayOption = "T39"
                    ppt = 1
                Else
                    sPayOption = "T38"
                    ppt = 0
                End If

                ' Both values are parsed before any check below runs, and Convert.ToInt32 throws
                ' on empty or non-numeric text.
                Dim iADB_SumAssured As Integer = Convert.ToInt32(txtADB.Text)
                Dim iTerm As Integer = Convert.ToInt32(cmbPODTermofIllustration.Text)

                _ValidateData = True
                ' The ElseIf chain stops at the first failure, so only one message appears per
                ' call.
                If bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then
                    _ValidateData = False
                ElseIf (iAge > iMaxAge) Then

                    MessageBox.Show("Applicant age cannot be more than " & iMaxAge, StrProductName)
                    popUpCount += 1
                    _ValidateData = False
                ElseIf iAge < iMinAge Then
                    MessageBox.Show("Applicant age cannot be less than " & iMinAge, StrProductName)
                    popUpCount += 1
                    _ValidateData = False


                ElseIf iAge + iTerm > iMaxMaturityAge Then


                    ' For example, age 50 with a term of 21 gives 71. Against a maximum maturity
                    ' age of 70 that fails, while a term of 20 passes.
                    MessageBox.Show("Max Maturity Age is " & iMaxMaturityAge, StrProductName)
                    popUpCount += 1
                    _ValidateData = False

                ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
                    ' iTerm has already been parsed from this combo's text, so this test only sees
                    ' a combo whose text is numeric but has no selected item.
                    MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
                    popUpCount += 1
                    cmbPODTermofIllustration.Focus()
                    _ValidateData = False

                ElseIf txtPODSumAssured.Text = "" Then
                    MessageBox.Show("Please Enter the Sum Assured", StrProductName)
                    popUpCount += 1
                    txtPODSumAssured.Focus()
                    _ValidateData = False
                ElseIf Int32.Parse(txtAnnualPremium.Text) < iMinAnnualPremium Then
                    ' The annual premium is compared as a whole number, and focus goes to the sum
                    ' assured box.
                    MessageBox.Show("Your Annual Premium cannot be less than Rs. " & iMinAnnualPremium, StrProductName)
                    popUpCount += 1
                    txtPODSumAssured.Focus()
                    _ValidateData = False

                ElseIf _ValidateData = True Then
                    ' This is reached only when every check above has passed, so the premium
                    ' calculation alone decides the result.
                    If CalcModalPremium() = False Then
                        _ValidateData = False
                    End If
                End If
            Else
                ' validateCount goes up here, so the next call can take the full-check branch.
                validateCount += 1
                popUpCount = 0
                ' A sum assured of 0 skips recalculation. Int32.Parse throws on empty text.
                If (Int32.Parse(txtPODSumAssured.Text) <> 0) Then
                    CalcModalPremium()
                    AllocateUpfrontValues()
                End If
            End If
        Else
            ' This runs before the form is fully loaded and only keeps the premium fields current.
            CalcModalPremium()
        End If
        Return _ValidateData

    End Function
    ''' <summary>
    ''' Returns False when the form is not ready, and True without any check when the base sum
    ''' assured is 0 or less. For example, with a base of 500000 a rider of 600000 fails, and so
    ''' does a rider of 0. Unlike ValidateInputData, it does not change popUpCount.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        ValidateSA = False
        If LoadComplete = False Or LoadEXE = False Then Exit Function
        ValidateSA = True


        If Int32.Parse(txtPODSumAssured.Text) > 0 Then
            If Int32.Parse(txtBox.Text) > Int32.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Int32.Parse(txtPODSumAssured.Text), StrProductName)
                ValidateSA = False
            ElseIf Int32.Parse(txtBox.Text) < dMinADBRSA Or Int32.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                ValidateSA = False
            End If
        Else
            Exit Function

        End If
    End Function

    ''' <summary>
    ''' The age proof type decides which total premium is listed. Round is Math.Round, which by
    ''' default rounds halves to the nearest even number.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, Round(dTotalFirstPremXRT), cmbPremFreq.Text, dBase_PremAmt)
        Else
            InsertIntoCombo(StrProductName, Round(dTotalPremiumWOXRT), cmbPremFreq.Text, dBase_PremAmt)
        End If
    End Sub

    ''' <summary>
    ''' The premium is recalculated first, so the service tax, cess and totals copied below reflect
    ''' the current inputs.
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

        EbiTrad.ServiceTaxFirstYear = System.Math.Round(dServiceTax)
        ' SinglePremium is filled from the rounded dEduCess value.
        EbiTrad.SinglePremium = System.Math.Round(dEduCess)
        EbiTrad.AnnualIncome_R1 = System.Math.Round(dTotalFirstPremXRT)
        ' The comparison is exact after upper-casing. Only "Single Pay" takes the premium option
        ' from txtPPo; every other option uses the frequency text.
        If cmbPayOption.Text.ToUpper = "SINGLE PAY" Then
            EbiTrad.PremiumOption = txtPPo.Text
        Else
            EbiTrad.PremiumOption = cmbPremFreq.Text
        End If

        ' Every row in ICII is deleted before the insert, so the table holds only the latest
        ' illustration.
        sarrdbsql(0) = "Delete * from ICII"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = ""

        sarrdbsql(0) = "Insert into ICII"
        ' Single quotes in text values are doubled so they do not end the SQL string literal.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & Replace(EbiTrad.FirstName, "'", "''") & "',' " & Replace(EbiTrad.LastName, "'", "''") & "','" & EbiTrad.Age & "','" & EbiTrad.Term & "','" & Replace(EbiTrad.PremiumOption, "'", "''") & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(EbiTrad.Gender, "'", "''") & "'," & System.Math.Round(EbiTrad.SumAssured) & "," & System.Math.Round(EbiTrad.ModalPremium) & ",'" & System.Math.Round(EbiTrad.AnnualPremium) & "','" & System.Math.Round(EbiTrad.ADBRSumAssured) & "',"
        ' The escaped slashes and the invariant culture keep the Jet date literal in #MM/dd/yyyy#
        ' form whatever the machine's culture. The last two columns are always 0.
        sarrdbsql(0) = sarrdbsql(0) & " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(EbiTrad.PremiumPayOption, "'", "''") & "','" & EbiTrad.ServiceTaxFirstYear & "','" & EbiTrad.SinglePremium & "','" & EbiTrad.AnnualIncome_R1 & "','" & Replace(cmbCoverageOption.Text, "'", "''") & "','" & 0 & "','" & 0 & "')"
        objDB.ExecuteNonSql(sarrdbsql)
    End Sub

    ''' <summary>
    ''' The policy term picks the column and counterY picks the row by policyYear. ExecuteScalar
    ''' returns the first column of the first row. If no row matches it returns Nothing, which
    ''' becomes 0 in the Double.
    ''' </summary>
    Public Function getDeathBenefitRate(ByVal searchStringDBR As String, ByVal counterY As Integer, ByVal payType As String, ByVal policyTerm As Integer) As Double
        Dim DbConnection1 As New OleDb.OleDbConnection

        Dim DbQuery1 As New OleDb.OleDbCommand
        Dim DbReader1 As OleDb.OleDbDataReader
        Dim DbCommand1 As New OleDb.OleDbCommand
        Dim i_LOC As Integer
        Dim payFreq As Double
        Dim dbPath As String

        ' This connection is built from dbUtility.getDbPath, not from the ConnectionString
        ' property that LoadDataonProduct uses.
        dbPath = dbUtility.getDbPath

        DbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbPath & ";Persist Security Info=False"
        DbConnection1.Open()

        DbQuery1.CommandText = "Select loanProtectDBFactor.[" & policyTerm & "] from loanProtectDBFactor Where policyYear=" & counterY
        DbQuery1.CommandType = CommandType.Text
        DbQuery1.Connection = DbConnection1

        payFreq = DbQuery1.ExecuteScalar

        DbQuery1.Dispose()
        DbConnection1.Close()
        Return payFreq
    End Function

End Class
