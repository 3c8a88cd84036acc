' Runs the health-protection product screen. It reloads saved application details from an OLE DB
' table into the controls, enforces age, term and premium limits, fills benefit amounts from a
' rate table and writes one illustration row before a report is requested. Combo events chain in a
' fixed order: the pay option decides which coverage options exist, and the coverage option sets
' the product code, the visible spouse fields and the limits. CalcModalPremium and
' AllocateUpfrontValues then refresh premiums and benefits. Most work is gated on LoadComplete and
' LoadEXE, so events raised while the form is still being filled only recalculate or do nothing.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Data
Imports iTextSharp.text
Imports iTextSharp.text.pdf
#Region "HealthProtector"
Partial Public Class HealthProtector

    Inherits Product
    ''' <summary>
    ''' Reads the rows for one application number and copies each column into its control or
    ''' property. If several rows match, each pass overwrites the previous one, so the last row read
    ''' wins. A Nothing application number is sent as an empty string. OLE DB binds the ?
    ''' placeholder by position, so the parameter name is only a label. The Finally block closes the
    ''' reader, command and connection even when a conversion fails partway through a row.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim con As New OleDbConnection
        Dim cmd As New OleDbCommand
        con.ConnectionString = ConnectionString
        Dim dr As OleDbDataReader = Nothing
        Try
        con.Open()
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = con

        dr = cmd.ExecuteReader

        While dr.Read()
            cmbPODTermofIllustration.SelectedIndex = GetComboText(dr("PRODUCTTERM"), cmbPODTermofIllustration)
            ' Only the month of the stored commencement date reaches the combo, and Date.Parse
            ' reads that value using the current culture.
            cmbPODPCMonth.SelectedIndex = GetComboText(Date.Parse(dr("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)

            txtFRDRiderSumAssured1.Text = dr("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = dr("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = dr("T_COVERAGETILLAGE")
            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each checklist flag is True only when its column holds exactly Submitted. Any other
            ' text, including an empty value, gives False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            txtAnnualPremium.Text = dr("T_PREMIUM_INSTALLMENT")
            txtHolderIBR.Text = dr("PRODUCTTYPE")
            ' Both flags come from the same trimmed, upper-cased column, so at most one of them
            ' can be True. A stored pan sets IsPan, while any value other than PAN or FORM60/61
            ' leaves both False.
            IsPan = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            txtPODSumAssured.Text = dr("BASEPLANSUMASSURED")
        End While
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The function returns True only when every check passes and CalcModalPremium succeeds. Each
    ''' failed check shows one message, bumps popUpCount and exits with False. When nothing assigns
    ''' the result, the Boolean default of False is returned.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete And LoadEXE = True Then
            ' popUpCount gates repeated calls. After a message has been shown, the next call takes
            ' the Else branch, which skips the checks and clears the count. The call after that
            ' validates again. btnGenerateEBI_Click zeroes popUpCount first, so a button press
            ' always runs the checks.
            If validateCount > 0 And popUpCount = 0 Then
                Dim iTerm As Integer
                ' The term is read from the combo text before anything else, because the maturity
                ' check below adds it to the applicant's age.
                iTerm = Convert.ToInt32(cmbPODTermofIllustration.Text)
                ValidateInputData = True
                If bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then
                    ValidateInputData = False
                    Exit Function
                End If
                If iAge > iMaxAge Then
                    MessageBox.Show("Applicant age cannot be more than " & iMaxAge, StrProductName)
                    popUpCount = popUpCount + 1
                    ValidateInputData = False
                    Exit Function
                End If
                If iAge < iMinAge Then
                    MessageBox.Show("Applicant age cannot be less than " & iMinAge, StrProductName)
                    popUpCount = popUpCount + 1
                    ValidateInputData = False
                    Exit Function
                End If
                ' The parent limits are applied only under Option II. SetLabels assigns
                ' iMinParentAge and iMaxParentAge only for that option.
                If iAge_Parent > iMaxParentAge And cmbCoverageOption.Text.ToUpper.Contains("OPTION II") Then
                    MessageBox.Show("Parent age cannot be more than " & iMaxParentAge, StrProductName)
                    popUpCount = popUpCount + 1
                    ValidateInputData = False
                    Exit Function
                End If
                If iAge_Parent < iMinParentAge And cmbCoverageOption.Text.ToUpper.Contains("OPTION II") Then
                    MessageBox.Show("Parent age cannot be less than " & iMinParentAge, StrProductName)
                    popUpCount = popUpCount + 1
                    ValidateInputData = False
                    Exit Function
                End If
                ' Example: if iMaxMaturityAge were 65, an applicant aged 50 with a 20-year term
                ' gives 70, so this check fails.
                If (iAge + iTerm) > iMaxMaturityAge Then
                    MessageBox.Show("Max Maturity Age is " & iMaxMaturityAge, StrProductName)
                    popUpCount = popUpCount + 1
                    ValidateInputData = False
                    Exit Function
                End If
                If cmbPODTermofIllustration.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
                    popUpCount = popUpCount + 1
                    cmbPODTermofIllustration.Focus()
                    ValidateInputData = False
                    Exit Function
                End If

                ' The premium text must parse as a whole number. iMinAnnualPremium comes from
                ' SetLabels: 26700 for Option II and 13350 for Option I.
                If Integer.Parse(txtAnnualPremium.Text) < iMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium cannot be less than Rs. " & iMinAnnualPremium, StrProductName)
                    popUpCount = popUpCount + 1
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                    Exit Function
                End If
                If ValidateInputData = True Then
                    If Not CalcModalPremium() Then
                        ValidateInputData = False
                        Exit Function
                    End If
                End If
                ' When the base sum assured is non-zero, premiums and benefit boxes are recomputed
                ' after a successful validation.
                If Not Integer.Parse(txtPODSumAssured.Text) = 0 Then
                    CalcModalPremium()
                    AllocateUpfrontValues()
                End If
            Else
                ' This branch does no checking. It counts the call and resets popUpCount, which is
                ' how a call that follows a shown message stays silent.
                validateCount = validateCount + 1
                popUpCount = 0
            End If
        Else
            ' Before loading finishes, the call only refreshes the premium, and the result keeps
            ' its default False.
            CalcModalPremium()
        End If
    End Function
    ''' <summary>
    ''' This checks a rider amount against the base sum assured. Before loading finishes, it exits
    ''' with the default False. When the base sum assured is 0 or less, it returns True without
    ''' checking. Example: base 500000 with rider 600000 fails the first test. A rider of 0, or one
    ''' below dMinADBRSA, fails the second.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If LoadComplete = False Or LoadEXE = False Then
            Exit Function
        End If
        ValidateSA = True
        If Not Integer.Parse(txtPODSumAssured.Text) > 0 Then
            Exit Function
        End If
        If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
            ValidateSA = False
            Exit Function
        End If
        If Integer.Parse(txtBox.Text) < (dMinADBRSA) Or Integer.Parse(txtBox.Text) = 0 Then
            MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
            ValidateSA = False
        End If
    End Function
    ''' <summary>
    ''' AgeProofType(AgeProof) decides which total is listed. dTotalFirstPremXRT is used when it
    ''' returns True, and dTotalPremiumWOXRT otherwise. The base premium and frequency are passed
    ''' alongside either total.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPremFreq.Text, dBase_PremAmt)
        Else
            InsertIntoCombo(StrProductName, dTotalPremiumWOXRT, cmbPremFreq.Text, dBase_PremAmt)
        End If
    End Sub
    ''' <summary>
    ''' Premiums and benefit boxes are recomputed first, so the illustration fields read current
    ''' values from the text boxes below.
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
        ' Fields are filled from the benefit boxes that AllocateUpfrontValues just wrote.
        ' SumAssured is the health reimbursement, AnnualPremium is the spouse illness benefit, and
        ' ADBRSumAssured is the holder illness benefit.
        EbiTrad.SumAssured = Convert.ToDouble(txtHealthReimburse.Text)
        EbiTrad.ModalPremium = Convert.ToDouble(txtModalPremium.Text)
        EbiTrad.AnnualPremium = Convert.ToDouble(txtHolderParentIBR.Text)
        EbiTrad.ADBRSumAssured = Convert.ToDouble(txtHolderIBR.Text)

        EbiTrad.PremiumPayOption = cmbPayOption.Text
        ' Tax, cess and first-premium totals are rounded to whole units before they are stored.
        EbiTrad.ServiceTaxFirstYear = Math.Round(dServiceTax)
        EbiTrad.SinglePremium = Math.Round(dEduCess)
        EbiTrad.AnnualIncome_R1 = Math.Round(dTotalFirstPremXRT)
        EbiTrad.PremiumOption = cmbPremFreq.Text


        Dim strTitle As String
        If Gender.ToString.ToUpper.Contains("FEMALE") Then
            strTitle = "Ms."
        Else
            strTitle = "Mr."
        End If
        ' Deleting every row before the insert leaves ICII holding only this illustration for the
        ' report.
        sarrdbsql(0) = "Delete * from ICII"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = ""
        sarrdbsql(0) = "Insert into ICII"
        ' Single quotes in the names are doubled so they stay inside the SQL string literals. The
        ' title is prefixed straight onto the first name.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & strTitle & Replace(EbiTrad.FirstName, "'", "''") & "',' " & Replace(EbiTrad.LastName, "'", "''") & "','" & EbiTrad.Age & "','" & EbiTrad.Term & "','" & EbiTrad.PremiumOption & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & EbiTrad.Gender & "'," & Math.Round(EbiTrad.SumAssured) & "," & Math.Round(EbiTrad.ModalPremium) & ",'" & Math.Round(EbiTrad.AnnualPremium) & "','" & Math.Round(EbiTrad.ADBRSumAssured) & "',"
        ' The date of birth is written as a #MM/dd/yyyy# Jet date literal with the invariant
        ' culture, so the database reads month first on any machine. The parent age and the
        ' coverage option text are stored with it.
        sarrdbsql(0) = sarrdbsql(0) & " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & iAge_Parent.ToString & "','" & EbiTrad.ServiceTaxFirstYear & "','" & EbiTrad.SinglePremium & "','" & EbiTrad.AnnualIncome_R1 & "','" & cmbCoverageOption.Text & "','0','0')"
        objDB.ExecuteNonSql(sarrdbsql)
    End Sub
    ''' <summary>
    ''' Opens its own Jet connection to the path from dbUtility.getDbPath. It selects the column
    ''' named after the policy term from the row for the given policy year in loanProtectDBFactor
    ''' and returns that scalar as a Double.
    ''' </summary>
    Public Function getDeathBenefitRate(ByVal searchStringDBR As String, ByVal counterY As Integer, ByVal payType As String, ByVal policyTerm As Integer) As Double
        Dim con As New OleDb.OleDbConnection
        Dim cmd As New OleDbCommand
        Dim cmd2 As New OleDbCommand
        Dim retValue As Double
        Dim db2 As String = dbUtility.getDbPath()
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db2 & ";Persist Security Info=False"
        con.Open()
        cmd.CommandText = "Select loanProtectDBFactor.[" & policyTerm & "] from loanProtectDBFactor Where policyYear=" & counterY
        cmd.CommandType = CommandType.Text
        cmd.Connection = con
        retValue = cmd.ExecuteScalar()
        cmd.Dispose()
        con.Close()
        Return retValue
    End Function
    Public Function getPremium(ByVal saleschannel As String, ByVal term As Integer, ByVal coverageOption As String, _
    ByVal premFreq As String, ByVal payOption As String, ByVal gender As String, _
    ByVal sumAssured As Double, ByVal isStaff As Boolean, ByVal age As Integer) As Double
        Try
            Dim premiumPaid As Double
            If coverageOption.ToUpper.Contains("OPTION II") Then
                premiumPaid = 26700

            ElseIf coverageOption.ToUpper.Contains("OPTION I") Then

                premiumPaid = 13350
            Else
                premiumPaid = 0
            End If
            getPremium = premiumPaid
        Catch ex As Exception
            getPremium = 0
        End Try
    End Function
#Region " Events "
    ''' <summary>
    ''' Combo and popUpCount are cleared so that validation shows its messages on this press.
    ''' Generation and the report run only when validation returns True.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        popUpCount = 0
        If ValidateInputData() = False Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        EBI_Generate()
        ' The report code follows the coverage option, with II tested first for the same substring
        ' reason as above. Any other text requests no report.
        If cmbCoverageOption.Text.ToUpper.Contains("OPTION II") Then
            CReport("HPII")
        ElseIf cmbCoverageOption.Text.ToUpper.Contains("OPTION I") Then
            CReport("HPI")
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Any edit to the proof, MICR, PIN or checklist controls clears blnSetData, calls SetLADetails
    ''' and then objFrmProduct.UpdateLADataINALLPRODUCT, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
#End Region
    ''' <summary>
    ''' Copies the shared LA values into this product's controls and properties, then disables each
    ''' control so they can't be edited here.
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
    ''' <summary>
    ''' Runs only after loading, and only while iAge lies within the current option's limits. The
    ''' spouse age text must parse as a number. Premium boxes are written first, then benefits are
    ''' looked up in the HPRates dataset by age.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        If LoadComplete = True And iAge >= iMinAge And iAge <= iMaxAge Then

            Dim siSpouseAge As Integer

            siSpouseAge = Convert.ToInt16(txtPODSpouseAge.Text)

            txtModalPremium.Text = Math.Round(dBase_PremAmt)
            txtAnnualPremium.Text = Math.Round(dAnnualPremium)

            Dim ds As New DataSet
            Dim dblHealthReimburse, dblIllnessBenefit, dblSpouseIllnessBenefit As Double
            ds = dbUtility.fillDataset("HPRates", "")

            If cmbCoverageOption.Text.ToUpper.Contains("OPTION II") And siSpouseAge <= iMaxParentAge And siSpouseAge >= iMinParentAge Then
                ' Example: if the table gave 5000 for the holder and 4000 for the spouse, the
                ' reimbursement is 5000 + 4000 + 1000 = 10000.
                dblHealthReimburse = getHealthReimburse(Age, ds) + getHealthReimburse(siSpouseAge, ds) + 1000
                dblIllnessBenefit = getIllnessBenefit(Age, ds)
                dblSpouseIllnessBenefit = getIllnessBenefit(siSpouseAge, ds)
            ElseIf cmbCoverageOption.Text.ToUpper.Contains("OPTION I") Then
                dblHealthReimburse = getHealthReimburse(Age, ds)
                dblIllnessBenefit = getIllnessBenefit(Age, ds)
                dblSpouseIllnessBenefit = 0
            End If

            txtHealthReimburse.Text = dblHealthReimburse
            txtHolderIBR.Text = dblIllnessBenefit
            txtHolderParentIBR.Text = dblSpouseIllnessBenefit

        End If
    End Function
    ''' <summary>
    ''' This takes the first row whose Age equals the argument and returns its second column. The
    ''' table must hold a row for that age, or indexing the empty result throws. getIllnessBenefit
    ''' below does the same but reads the third column.
    ''' </summary>
    Public Function getHealthReimburse(ByVal age As Integer, ByVal ds As DataSet) As Double
        getHealthReimburse = ds.Tables(0).Select("Age=" & age)(0).Item(1)
    End Function
    Public Function getIllnessBenefit(ByVal age As Integer, ByVal ds As DataSet) As Double
        getIllnessBenefit = ds.Tables(0).Select("Age=" & age)(0).Item(2)
    End Function

    ''' <summary>
    ''' Leaving the annual premium box recomputes the premium and reruns PopulateUpfront.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        CalcModalPremium()
        PopulateUpfront()
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. The PAN and Form 60 boxes are enabled only for pay
    ''' mode index 0 with a collected amount of 45000 or more. Example: 50000 under index 0 enables
    ''' both, while 30000 disables both and clears their flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler and the one below keep PAN and Form 60 mutually exclusive: setting one clears
    ''' the other.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
        End If
    End Sub

    ''' <summary>
    ''' onlynumber decides whether the key is swallowed. Handled = True stops the character from
    ''' reaching the sum assured or premium box.
    ''' </summary>
    Private Sub txtADB_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtAnnualPremium.KeyPress
        Dim key As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(key)
    End Sub
    ''' <summary>
    ''' One Pay offers only Option I, while Regular Pay offers both options. Setting SelectedIndex
    ''' to 0 selects the first entry, which raises the coverage combo's change event.
    ''' </summary>
    Private Sub SetCoverageOptions()
        If cmbPayOption.Text = "One Pay" Then
            cmbCoverageOption.Items.Clear()
            cmbCoverageOption.Items.Add("Option I")
        ElseIf cmbPayOption.Text = "Regular Pay" Then
            cmbCoverageOption.Items.Clear()

            cmbCoverageOption.Items.Add("Option I")
            cmbCoverageOption.Items.Add("Option II")
        End If
        cmbCoverageOption.SelectedIndex = 0
    End Sub
    Private Sub SetLabels()
        If cmbCoverageOption.Text.ToUpper.Contains("OPTION II") Then
            strProductCode = "T42"
            lblInfo.Text = "OBTERO Pru Health Protector (T42)"
            txtHolderParentIBR.Text = "0"
            lblPODParentDateofBirth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPMonth.Visible = True
            cmbPODSPYear.Visible = True
            lblFRDSpouseAge.Visible = True
            txtPODSpouseAge.Visible = True
            iMinAge = 18
            iMaxAge = 60
            iMinParentAge = 18
            iMaxParentAge = 60
            iMinAnnualPremium = 26700

        ElseIf cmbCoverageOption.Text.ToUpper.Contains("OPTION I") Then
            strProductCode = "T42"
            lblInfo.Text = "OBTERO Pru Health Protector (T42)"
            txtHolderParentIBR.Text = "0"
            lblPODParentDateofBirth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPYear.Visible = False
            lblFRDSpouseAge.Visible = False
            txtPODSpouseAge.Visible = False

            iMinAge = 18
            iMaxAge = 60
            iMinAnnualPremium = 13350
        Else
            strProductCode = "T42"
            lblInfo.Text = "OBTERO Pru Health Protector (T42)"
        End If
    End Sub
    ''' <summary>
    ''' The order matters: the term list, then the coverage list, then the limits, then premium and
    ''' benefits. PopulateUpfront follows only once loading is done.
    ''' </summary>
    Private Sub cmbPayOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPayOption.SelectedIndexChanged
        PopulateTerm()
        SetCoverageOptions()
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' After loading, validation and a full recalculation run. Then the frequency combo is shown
    ''' for Regular Pay, while One Pay hides it, forces the first frequency and shows txtPPo
    ''' instead.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            CalcModalPremium()
            AllocateUpfrontValues()
        End If
        If LoadComplete Then
            If cmbPayOption.Text = "Regular Pay" Then
                cmbPremFreq.Visible = True
                txtPPo.Visible = False
            ElseIf cmbPayOption.Text = "One Pay" Then
                cmbPremFreq.Visible = False
                cmbPremFreq.SelectedIndex = 0
                txtPPo.Visible = True
                cmbPremFreq.SelectedIndex = 0
            End If
        End If
    End Sub
    Private Sub cmbCoverageOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCoverageOption.SelectedIndexChanged
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    ''' <summary>
    ''' The ECS city fields appear only for Monthly-ECS. BaseProdPaymentMode is updated before the
    ''' recalculation that follows.
    ''' </summary>
    Private Sub cmbPremFreq_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged

        If cmbPremFreq.Text = ("Monthly-ECS") Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True

        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        BaseProdPaymentMode = cmbPremFreq.Text
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete And LoadEXE = True Then
            CalcModalPremium()
            AllocateUpfrontValues()
            PopulateUpfront()

        End If
    End Sub

    ''' <summary>
    ''' This fires for the day, month and year combos alike. It recomputes the spouse age into both
    ''' txtPODSpouseAge and iAge_Parent, because AllocateUpfrontValues reads the text box while
    ''' validation reads the field.
    ''' </summary>
    Private Sub cmbPODSPDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged

        If LoadComplete Then
            ' The date is built month first and read month first whatever the culture.
            txtPODSpouseAge.Text = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            iAge_Parent = Convert.ToInt16(txtPODSpouseAge.Text)
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' After loading, the new sales channel index is reported under the key saleschannel, together
    ''' with the total first premium text.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(cmbSalesChannel.SelectedIndex, "saleschannel", txtTotFirstPrem.Text)
        End If
    End Sub
    ''' <summary>
    ''' The same notification is sent for the premium frequency, under the key ppMode.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged

        If LoadComplete Then
            NotifyPropertyChange.Invoke(cmbPremFreq.SelectedIndex, "ppMode", txtTotFirstPrem.Text)
        End If
    End Sub

End Class
#End Region
