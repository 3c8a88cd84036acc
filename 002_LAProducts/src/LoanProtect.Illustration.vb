' Loads a saved loan-protection application into the form, checks the illustration inputs, and
' writes a year-by-year benefit illustration into the local LP table, which is then reported.
' btnGenerateEBI_Click runs ValidateInputData and two more checks, then EBI_Generate fills EbiTrad
' and clears LP. For each policy year it asks getPremium for a premium-table rate and
' getDeathBenefitRate for a death-benefit factor, then inserts one row, and finally CReport("LP")
' is called. The methods share the form controls and class fields such as Age, premium and
' dBase_PremAmt. Changes to the proof combos, MICR and PIN boxes and the EBI checkbox push the
' life-assured details to all products through ChangeInLASection.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class LoanProtect
	Inherits Product
	
	''' <summary>
	''' Reads the product row for the application and copies its columns into controls and class
	''' fields. Each row read overwrites the previous one, so if several rows match, the last row's
	''' values remain. Under Option Strict Off, columns assigned straight to Text or fields are
	''' converted late-bound at run time.
	''' </summary>
	Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        cn.ConnectionString = ConnectionString
        cn.Open()
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds ? placeholders by position, so the parameter name is only a label. A Nothing
        ' application number is sent as an empty string rather than as a null parameter.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmd.Connection = cn
        Dim rs As OleDbDataReader = Nothing
        Try
        rs = cmd.ExecuteReader()

        Do While rs.Read()
            txtPODSumAssured.Text = rs("BASEPLANSUMASSURED")
            ' Loan type and pay option come from the product code the save writes (T34 and T35
            ' mortgage, T34 and T36 one pay). They and the loan tenure set the terms offered, so
            ' they come before the term.
            cmbLoantype.SelectedIndex = IIf(rs("PRODUCT_CODE") = "T34" Or rs("PRODUCT_CODE") = "T35", 0, 1)
            cmbPayOption.SelectedIndex = IIf(rs("PRODUCT_CODE") = "T34" Or rs("PRODUCT_CODE") = "T36", 0, 1)
            ' The stored text is mapped to a combo position through GetComboText, and the result
            ' becomes the selection.
            cmbDeathBenefit.SelectedIndex = GetComboText(rs("PREMIUM_TYPE").ToString, cmbDeathBenefit)
            ' The PRODUCTTYPE column carries the loan tenure in years.
            txtLoanTenure.Text = rs("PRODUCTTYPE")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(rs("PRODUCTTERM"), cmbPODTermofIllustration)
            ' T_AMOUNTOFCOVER feeds both the rider sum assured here and the outstanding loan
            ' amount further down.
            txtFRDRiderSumAssured1.Text = rs("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = rs("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = rs("T_COVERAGETILLAGE")
            AppNo = rs("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(rs("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(rs("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(rs("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = rs("MICR_CODE")
            PinCode = rs("PIN_CODE")
            TotalFPD = rs("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CType(rs("MODEOFPAYMENTFPD"), String), cmbLAPayModeFPD)
            ' These three flags are True only when the column text is exactly "Submitted"; any
            ' other value, including an empty one, gives False.
            IsSignedBI = IIf(rs("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rs("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rs("NOM_AP").ToString = "Submitted", True, False)
            txtOutstandLoanAmt.Text = rs("T_AMOUNTOFCOVER")
            ' The PAN column is trimmed and upper-cased before comparing, so "pan " sets IsPan. At
            ' most one of IsPan and IsForm60 can be True.
            IsPan = IIf(rs("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(rs("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
        Loop
        Finally
        ' The reader, command and connection are released even when a read or a conversion above
        ' throws.
        If rs IsNot Nothing Then rs.Close()
        cmd.Dispose()
        cn.Close()
        End Try
	End Sub
	
	''' <summary>
	''' Both conversions throw if the tenure box or the term combo text is not a whole number. A
	''' term longer than the tenure, or a loan amount of zero or less, sets bln to False; only the
	''' loan-amount case shows a message.
	''' </summary>
	Public Overrides Function ValidateInputData() As Boolean
        Dim iLoanTenure As Integer = Convert.ToInt32(txtLoanTenure.Text)
        Dim iTerm As Integer
        Dim bln As Boolean = True
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        If iLoanTenure < iTerm Then
            bln = False
        ElseIf Convert.ToInt64(txtOutstandLoanAmt.Text) <= 0 Then
            MessageBox.Show("Loan Amount cannot be zero", StrProductName, MessageBoxButtons.OK)
            bln = False
        End If

        ' The term is capped at the loan tenure before the maturity-age checks. For example,
        ' tenure 10 with term 15 is checked as 10.
        iTerm = IIf(iTerm > iLoanTenure, iLoanTenure, iTerm)

        If objFrmProduct.ValidateBasicInput() And bln = True Then
            ValidateInputData = False
        ElseIf CType(Age, Object) < iMinAge Then
            MessageBox.Show("Minimum Age should be 18 Years.", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
        ElseIf CType(Age, Object) > iMaxAge Then
            MessageBox.Show("Maximum Age should be 65 Years.", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
        ElseIf CType(Age + iTerm, Object) < 23 Then
            Call MessageBox.Show("Min Maturity Age is 23", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf CType(Age + iTerm, Object) > 70 Then
            Call MessageBox.Show("Max Maturity Age is 70", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            Call MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        ElseIf txtPODSumAssured.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured", StrProductName)
            txtPODSumAssured.Focus()
            ValidateInputData = False
        Else
            ' Reached only when every earlier branch passed, so the result is the term and
            ' loan-amount outcome held in bln.
            ValidateInputData = bln
        End If
    End Function
	
    ''' <summary>
    ''' Every premium is accepted; the argument is not inspected.
    ''' </summary>
    Public Function ValidPremium(ByVal Prem As Double) As Boolean
        Return True
    End Function
	
	''' <summary>
	''' Returns False, with no message, until the form has finished loading, because the function
	''' exits before any value is set. When the base sum assured is zero or less, it returns True
	''' without checking the rider. Otherwise, a rider above the base (for example 600000 against
	''' 500000) fails, and so does a rider that is zero or below dMinADBRSA.
	''' </summary>
	Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If Not LoadComplete Or LoadEXE = False Then Exit Function
        ValidateSA = True
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            If Integer.Parse(txtBox.Text) > (Integer.Parse(txtPODSumAssured.Text)) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                ValidateSA = False
                Exit Function
            ElseIf Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & (dMinADBRSA), StrProductName)
                ValidateSA = False
            Else
                Exit Function
            End If
        Else
            Exit Function
        End If
    End Function
	
	''' <summary>
	''' Adds this product's totals to the shared combo. dTotalFirstPremXRT is used when AgeProofType
	''' accepts the current AgeProof, and dTotalPremiumWOXRT otherwise. CInt rounds each amount to a
	''' whole number.
	''' </summary>
	Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, CInt(dTotalFirstPremXRT), txtPaymentMode.Text, CInt(dBase_PremAmt))
        Else
            InsertIntoCombo(StrProductName, CInt(dTotalPremiumWOXRT), txtPaymentMode.Text, CInt(dBase_PremAmt))
        End If
    End Sub
	
	
	''' <summary>
	''' The product combo entry is added before anything else, so it reflects the premiums already
	''' calculated.
	''' </summary>
	Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        Dim strPPT As String
        Dim dblDBRate As Double
        Dim dblSOSVLoan As Double
        Dim iCntrY As Integer
        Dim strDeathBenf As String
        Dim dbSumAsr As Double
        Dim iTerm As Integer
        Dim iPPT As Integer
        sName_HP = FirstName & " " & LastName
        EbiInput.Gender = Gender.toupper
        EbiTrad.Age = CInt(Age)
        EbiTrad.Term = Convert.ToDouble(cmbPODTermofIllustration.Text)
        EbiTrad.FirstName = CStr(FirstName)
        EbiTrad.LastName = CStr(LastName)
        EbiTrad.Gender = Gender.toupper
        EbiTrad.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        strIllustrateTerm = Convert.ToString(cmbPODTermofIllustration.SelectedItem)
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 1
            EbiTrad.GenderID = 1
        Else
            EbiInput.GenderID = 2
            EbiTrad.GenderID = 2
        End If
        EbiTrad.PremiumPaymentTerm = Convert.ToInt32(txtPPT.Text)
        EbiTrad.PremiumPayOption = txtPaymentMode.Text
        EbiTrad.LoanTenure = Convert.ToInt32(txtLoanTenure.Text)
        EbiTrad.LoanAmountOS = Convert.ToDouble(txtOutstandLoanAmt.Text)
        EbiTrad.PremiumPaymentFrequencyDesc = txtPaymentMode.Text

        ' Choosing "LT" in the term combo sets the illustrated term to the loan tenure; any other
        ' choice is read as a number of years.
        If strIllustrateTerm = "LT" Then
            iTerm_HP = EbiTrad.LoanTenure
        Else
            iTerm_HP = Convert.ToInt32(strIllustrateTerm)
        End If
        dSumAssuredAmt = Int32.Parse(txtPODSumAssured.Text)
        dPremiumAmount_HP = dBase_PremAmt
        bIsLifeTime_HP = False
        ' Clears rows left from an earlier run, so the report shows only this illustration.
        sarrdbsql(0) = "Delete * from LP"
        objDB.ExecuteNonSql(sarrdbsql)
        ' Writes one LP row per policy year, from 1 to EbiTrad.Term.
        For counterY As Integer = 1 To EbiTrad.Term
            iTerm = EbiTrad.Term
            dbSumAsr = Convert.ToDouble(txtPODSumAssured.Text)
            iPPT = EbiTrad.PremiumPaymentTerm
            dblSOSVLoan = Convert.ToDouble(txtOutstandLoanAmt.Text)
            iCntrY = counterY
            If cmbLoantype.Text.ToLower = "mortgage loan" Then
                ' Builds the premium-table key. The first letter is L or M for a mortgage loan (N
                ' or O otherwise), chosen by whether the payment term is 1. Then come the
                ' two-digit term, M or F for gender, and F for fixed cover or R otherwise. For
                ' example, a mortgage with a payment term of 1, term 15, male and fixed cover
                ' gives "L15MF". getPremium then appends the sum-assured band.
                strPPT = CStr(IIf(iPPT = 1, "L", "M")) & Convert.ToInt32(cmbPODTermofIllustration.Text).ToString("00") & CStr(IIf(Gender = "Male", "M", "F")) & CStr(IIf(cmbDeathBenefit.Text.ToLower = "fixed cover", "F", "R"))
            Else
                strPPT = CStr(IIf(iPPT = 1, "N", "O")) & Convert.ToInt32(cmbPODTermofIllustration.Text).ToString("00") & CStr(IIf(Gender = "Male", "M", "F")) & CStr(IIf(cmbDeathBenefit.Text.ToLower = "fixed cover", "F", "R"))
            End If
            If counterY <= iPPT Then
                ' Table rates are per 1000 of sum assured, as in CalcModalPremium.
                ' Premium is charged only within the payment term and is 0 after it.
                premium = getPremium(strPPT, iTerm, iPPT, CDbl(Age), dbSumAsr, Gender) * dbSumAsr / 1000
            Else
                premium = 0.0
            End If
            strDeathBenf = cmbDeathBenefit.Text.ToLower
            ' The death benefit is the year's factor times the sum assured. Fixed cover always has
            ' factor 1, so the full sum assured appears every year.
            dblDBRate = getDeathBenefitRate(strDeathBenf, counterY, CStr(iPPT), iTerm) * dbSumAsr
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into LP"
            ' The row is inserted without a column list, so the value order must match the LP
            ' table's column order. Single quotes in text values are doubled so that names such as
            ' O'Neil stay inside their literals.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & CStr(counterY) & "','" & Replace(EbiTrad.FirstName, "'", "''") & " " & Replace(EbiTrad.LastName, "'", "''") & "','" & EbiTrad.Age & "','" & EbiTrad.Term & "','" & EbiTrad.PremiumPaymentTerm & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(EbiTrad.Gender, "'", "''") & "'," & RoundOFF(EbiTrad.SumAssured) & "," & RoundOFF(premium) & ",'" & RoundOFF(dblDBRate) & "','" & RoundOFF(0.0) & "',"
            ' Jet date literals are delimited by # and read month first.
            sarrdbsql(0) = sarrdbsql(0) & " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(EbiTrad.PremiumPayOption, "'", "''") & "','" & Replace(cmbDeathBenefit.Text, "'", "''") & "','" & Replace(EbiTrad.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            ' The attained age is Age + (year − 1), so year 1 shows the current age. The last
            ' value is 0 when NoServiceTax is set and 14 otherwise.
            sarrdbsql(0) = sarrdbsql(0) & EbiTrad.LoanTenure & "," & NoServiceTax & "," & Age + (counterY - 1) & ",'" & Replace(cmbLoantype.Text, "'", "''") & "','" & Replace(cmbDeathBenefit.Text, "'", "''") & "','" & dServiceTax & "','" & dEduCess & "','" & IIf(NoServiceTax, 0, 14) & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next

    End Sub
	
	''' <summary>
	''' Fixed cover returns 1 without touching the database. Any other cover opens the Jet file from
	''' dbUtility.getDbPath and reads loanProtectDBFactor. The column is named by the policy term,
	''' and the row ID is counterY × 12 − 11, so year 1 reads ID 1 and year 3 reads ID 25. The
	''' scalar is converted to Double implicitly.
	''' </summary>
	Public Function getDeathBenefitRate(ByVal searchStringDBR As String, ByVal counterY As Integer, ByVal payType As String, ByVal policyTerm As Integer) As Double
        Dim cn As New OleDbConnection
        Dim cmd1 As New OleDbCommand
        Dim cmd2 As New OleDbCommand
        Dim DBPath As String
        Dim rowCounter As Integer
        Dim DBRate As Double

        If searchStringDBR = "fixed cover" Then
            getDeathBenefitRate = 1
        Else
            rowCounter = ((counterY * 12) - 11)

            DBPath = dbUtility.getDbPath()
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0" & _
            ";Data Source=" & DBPath & _
            ";Persist Security Info=False"
            cn.Open()
            cmd2.CommandText = "Select loanProtectDBFactor.[" & policyTerm & "] " & "from loanProtectDBFactor" & " Where ID=" & CStr(rowCounter)
            cmd2.CommandType = CommandType.Text
            cmd2.Connection = cn
            DBRate = cmd2.ExecuteScalar
            cmd2.Dispose()
            cn.Close()
            getDeathBenefitRate = DBRate
        End If
    End Function
	
	''' <summary>
	''' Maps the sum assured to a band from 1 to 42 and appends it to the key. Bands step by 500,000
	''' from 500,000 up to 10,000,000, then by 1,000,000 up to 20,000,000, then by 2,500,000 up to
	''' 50,000,000. Anything at or above 50,000,000 is band 42. A sum below 500,000 leaves the band
	''' at 0, so the key ends in "0". For example, 1,200,000 is band 2, which turns "L15MF" into
	''' "L15MF2".
	''' </summary>
	Public Function getPremium(ByVal searchString As String, ByVal policyTerm As Integer, ByVal payType As Integer, ByVal Age As Double, ByVal sumAssured As Double, ByVal gender As String) As Double
        Dim cn As New OleDbConnection
        Dim cmd1 As New OleDbCommand
        Dim cmd2 As New OleDbCommand
        Dim DBPath As String
        Dim dbRate As Double
        Dim iSA As Integer

        If sumAssured >= 500000 And sumAssured < 1000000 Then
            iSA = 1
        ElseIf sumAssured >= 1000000 And sumAssured < 1500000 Then
            iSA = 2
        ElseIf sumAssured >= 1500000 And sumAssured < 2000000 Then
            iSA = 3
        ElseIf sumAssured >= 2000000 And sumAssured < 2500000 Then
            iSA = 4
        ElseIf sumAssured >= 2500000 And sumAssured < 3000000 Then
            iSA = 5
        ElseIf sumAssured >= 3000000 And sumAssured < 3500000 Then
            iSA = 6
        ElseIf sumAssured >= 3500000 And sumAssured < 4000000 Then
            iSA = 7
        ElseIf sumAssured >= 4000000 And sumAssured < 4500000 Then
            iSA = 8
        ElseIf sumAssured >= 4500000 And sumAssured < 5000000 Then
            iSA = 9
        ElseIf sumAssured >= 5000000 And sumAssured < 5500000 Then
            iSA = 10
        ElseIf sumAssured >= 5500000 And sumAssured < 6000000 Then
            iSA = 11
        ElseIf sumAssured >= 6000000 And sumAssured < 6500000 Then
            iSA = 12
        ElseIf sumAssured >= 6500000 And sumAssured < 7000000 Then
            iSA = 13
        ElseIf sumAssured >= 7000000 And sumAssured < 7500000 Then
            iSA = 14
        ElseIf sumAssured >= 7500000 And sumAssured < 8000000 Then
            iSA = 15
        ElseIf sumAssured >= 8000000 And sumAssured < 8500000 Then
            iSA = 16
        ElseIf sumAssured >= 8500000 And sumAssured < 9000000 Then
            iSA = 17
        ElseIf sumAssured >= 9000000 And sumAssured < 9500000 Then
            iSA = 18
        ElseIf sumAssured >= 9500000 And sumAssured < 10000000 Then
            iSA = 19
        ElseIf sumAssured >= 10000000 And sumAssured < 11000000 Then
            iSA = 20
        ElseIf sumAssured >= 11000000 And sumAssured < 12000000 Then
            iSA = 21
        ElseIf sumAssured >= 12000000 And sumAssured < 13000000 Then
            iSA = 22
        ElseIf sumAssured >= 13000000 And sumAssured < 14000000 Then
            iSA = 23
        ElseIf sumAssured >= 14000000 And sumAssured < 15000000 Then
            iSA = 24
        ElseIf sumAssured >= 15000000 And sumAssured < 16000000 Then
            iSA = 25
        ElseIf sumAssured >= 16000000 And sumAssured < 17000000 Then
            iSA = 26
        ElseIf sumAssured >= 17000000 And sumAssured < 18000000 Then
            iSA = 27
        ElseIf sumAssured >= 18000000 And sumAssured < 19000000 Then
            iSA = 28
        ElseIf sumAssured >= 19000000 And sumAssured < 20000000 Then
            iSA = 29
        ElseIf sumAssured >= 20000000 And sumAssured < 22500000 Then
            iSA = 30
        ElseIf sumAssured >= 22500000 And sumAssured < 25000000 Then
            iSA = 31
        ElseIf sumAssured >= 25000000 And sumAssured < 27500000 Then
            iSA = 32
        ElseIf sumAssured >= 27500000 And sumAssured < 30000000 Then
            iSA = 33
        ElseIf sumAssured >= 30000000 And sumAssured < 32500000 Then
            iSA = 34
        ElseIf sumAssured >= 32500000 And sumAssured < 35000000 Then
            iSA = 35
        ElseIf sumAssured >= 35000000 And sumAssured < 37500000 Then
            iSA = 36
        ElseIf sumAssured >= 37500000 And sumAssured < 40000000 Then
            iSA = 37
        ElseIf sumAssured >= 40000000 And sumAssured < 42500000 Then
            iSA = 38
        ElseIf sumAssured >= 42500000 And sumAssured < 45000000 Then
            iSA = 39
        ElseIf sumAssured >= 45000000 And sumAssured < 47500000 Then
            iSA = 40
        ElseIf sumAssured >= 47500000 And sumAssured < 50000000 Then
            iSA = 41
        ElseIf sumAssured >= 50000000 Then
            iSA = 42
        End If

        searchString = searchString & iSA
        DBPath = dbUtility.getDbPath()
        cn.Close()
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0" & _
            ";Data Source=" & DBPath & _
            ";Persist Security Info=False"
        cn.Open()
        ' The rate column is named by the age, so Age 35 reads column [35]. Only the key is bound
        ' as a parameter, and the scalar becomes a rate that EBI_Generate scales per 1000.
        cmd2.CommandText = "Select lpPremRate.[" & Age & "] " & "from " & " lpPremRate Where key=?"
        cmd2.Parameters.AddWithValue("@key", searchString)
        cmd2.CommandType = CommandType.Text
        cmd2.Connection = cn
        dbRate = cmd2.ExecuteScalar
        cmd2.Dispose()
        cn.Close()
        getPremium = dbRate
    End Function
	
    Private Sub btnGenerateEBI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False

        ' VB's And does not short-circuit, so all three checks run and each can show its own
        ' message even after one has failed. Generation happens only when all three return True.
        If ValidateInputData() And validateLoanTerm() And checkSumAssured() Then
            ' When ShowPopUp reports a pending popup, focus moves to it and no illustration is
            ' produced.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("LP")
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub
	
	''' <summary>
	''' Clears Common.blnSetData before SetLADetails copies the life-assured fields, then asks the
	''' product form to push them to every product.
	''' </summary>
	Private Sub ChangeInLASection()
        'update LA Section data in all products
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
	
    ''' <summary>
    ''' These handlers all route to ChangeInLASection. For the three proof combos, setting
    ''' SelectedIndex in LoadDataonProduct also raises them.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
	
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
	
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
	
	Private Sub txtLAMICRCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
	
	Private Sub txtLAPinCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
	
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
	
End Class
