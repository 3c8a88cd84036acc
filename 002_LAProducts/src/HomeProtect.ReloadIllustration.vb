' Loads, checks and illustrates the HomeProtect product on its form, where the cover is tied to an
' outstanding loan amount and loan tenure. LoadDataonProduct fills the controls from a saved
' application. The Generate EBI button runs ValidateInputData, then EBI_Generate, which sets the
' shared EbiInput and EbiTrad objects, empties the HP table and calls EBI_Generate_Scenario_HP to
' write one row per illustration year before the "HP" report is built. Changes to any LA-section
' control go through ChangeInLASection so the shared LA details are pushed to every product.
Option Explicit On

Imports System.Math

Partial Public Class HomeProtect

    Inherits LAProducts.Product

    ''' <summary>
    ''' Retrieves the details of the Home protect from
    ''' PQ table based on the Application No
    ''' </summary>
    ''' <param name="strAppNo">ApplicationNo of the Household</param>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        ' The connection, reader and command are released in the Finally block, so they are closed
        ' even when the query or a field assignment throws.
        Dim objConn As New OleDb.OleDbConnection
        Dim objDR As OleDb.OleDbDataReader = Nothing
        Dim objCmd As New OleDb.OleDbCommand

        objConn.ConnectionString = ConnectionString
        Try
        objConn.Open()

        'Select the Data for HomeProtect
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where " & _
                             "APPLICATION_NUMBER = ?"
        ' OleDb binds "?" placeholders by position, not by name, so the parameter name does not
        ' matter. A Nothing application number is sent as an empty string.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        objCmd.Connection = objConn
        ' If several rows match, each one overwrites the controls, so the last row read is what
        ' the form shows.
        objDR = objCmd.ExecuteReader

        While objDR.Read
            'Assign the Data from the selection
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objDR.Item("MODEOFPAYMENT"), cmbPODPaymentMode)

            ' The ECS city combo and its label are shown only for "Monthly-ECS", and the city is
            ' read only in that case.
            If objDR.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(objDR.Item("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            txtPODSumAssured.Text = objDR.Item("BASEPLANSUMASSURED")

            ' An "LT" term is saved as the loan tenure it follows (PRODUCTTYPE).
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(IIf(objDR.Item("PRODUCTTERM").ToString = objDR.Item("PRODUCTTYPE").ToString, "LT", objDR.Item("PRODUCTTERM")), cmbPODTermofIllustration)
            'Assign From SAR
            txtFRDRiderSumAssured1.Text = objDR.Item("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = objDR.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = objDR.Item("T_COVERAGETILLAGE")

            ' These values go to members rather than controls. No SetLADetails call is made here.
            AppNo = objDR.Item("APPLICATION_FORM_NO")

            'LA Section

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objDR.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objDR.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objDR.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = objDR.Item("MICR_CODE")
            PinCode = objDR.Item("PIN_CODE")

            TotalFPD = objDR.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objDR.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly "Submitted", and False for
            ' any other value, including empty or DBNull.
            IsSignedBI = IIf(objDR.Item("EBI_PROOF").ToString = "Submitted", True, False)

            IsHtWtSubmitted = IIf(objDR.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDR.Item("NOM_AP").ToString = "Submitted", True, False)

            ' The outstanding loan amount is filled from the same BASEPLANSUMASSURED column as the
            ' sum assured, and the tenure is filled from PRODUCTTYPE.
            txtOutstandLoanAmt.Text = objDR.Item("BASEPLANSUMASSURED")
            txtLoanTenure.Text = objDR.Item("PRODUCTTYPE")

            ' After trimming and upper-casing, "PAN" sets IsPan and "FORM60/61" sets IsForm60. Any
            ' other value leaves both False.
            IsPan = IIf(objDR.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objDR.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
        End While

        Finally
            If objDR IsNot Nothing Then objDR.Close()
            objCmd.Dispose()
            objConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Validates HomeProtect Interface
    ''' </summary>
    ''' <returns>True or False</returns>
    Public Overrides Function ValidateInputData() As Boolean
        ' The tenure box must hold a whole number; empty or non-numeric text is reported and
        ' fails validation.
        Dim iTempTerm As Integer
        If Not Integer.TryParse(txtLoanTenure.Text, iTempTerm) Then
            MessageBox.Show("Please Enter a valid Loan Tenure", StrProductName, MessageBoxButtons.OK)
            txtLoanTenure.Focus()
            Return False
        End If
        ' iLoanTenure is the effective illustration term. It stays 0 until the term combo is read
        ' below.
        Dim iLoanTenure As Integer
        Dim bRetVal As Boolean = True

        ' This first chain reports at most one of: tenure below the product minimum, or a loan
        ' amount of zero or less. Convert.ToInt64 throws on a non-numeric amount.
        If iTempTerm < iMinLoanTenure Then
            MessageBox.Show("Minimum Loan tenure cannot be less than " & iMinLoanTenure.ToString, StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf iTempTerm < iLoanTenure Then
            MessageBox.Show("Policy term cannot be more than the outstanding loan tenure", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Convert.ToInt64(txtOutstandLoanAmt.Text) <= 0 Then
            MessageBox.Show("Loan Amount cannot be zero", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        End If

        ' Derives the illustration term from the term combo. "LT" clamps the typed tenure to the
        ' range 5 to 30 (35 gives 30, 4 gives 5, 12 stays 12). "5" and "10" are taken as is, and
        ' any other text leaves it at 0.
        If cmbPODTermofIllustration.Text = "LT" Then
            If Integer.Parse(txtLoanTenure.Text) > 30 Then
                iLoanTenure = 30
            ElseIf Integer.Parse(txtLoanTenure.Text) < 5 Then
                iLoanTenure = 5
            Else
                iLoanTenure = Integer.Parse(txtLoanTenure.Text)
            End If
        ElseIf cmbPODTermofIllustration.Text = "5" Then
            iLoanTenure = 5
        ElseIf cmbPODTermofIllustration.Text = "10" Then
            iLoanTenure = 10
        End If

        If iTempTerm < iLoanTenure Then
            MessageBox.Show("Policy term cannot be more than the outstanding loan tenure", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Convert.ToInt64(txtOutstandLoanAmt.Text) <= 0 Then
            MessageBox.Show("Loan Amount cannot be zero", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        End If

        ' Caps the term at the typed tenure. For example, term "10" with tenure 7 gives 7, and
        ' that value is used in the maturity-age checks.
        iLoanTenure = IIf(iLoanTenure > iTempTerm, iTempTerm, iLoanTenure)

        ' VB's And and Or evaluate both sides, so ValidateBasicInput runs every time this line is
        ' reached. The ElseIf chain then reports only the first check that matches.
        If objFrmProduct.ValidateBasicInput() And bRetVal Then
            bRetVal = False
        ElseIf Age < iMinAge Or Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Integer.Parse(txtLoanTenure.Text) > 30 Then
            MessageBox.Show("Invalid Loan Tenure, should be less than or equal to 30", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Integer.Parse(txtLoanTenure.Text) < 3 Then
            MessageBox.Show("Invalid Loan Tenure, should be equal or greater than 3", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Age + iLoanTenure < 21 Then
            MessageBox.Show("Min Maturity Age is 21", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf Age + iLoanTenure > 70 Then
            MessageBox.Show("Max Maturity Age is 70", StrProductName, MessageBoxButtons.OK)
            bRetVal = False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            bRetVal = False
        ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            bRetVal = False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            bRetVal = False
        ElseIf txtPODSumAssured.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured", StrProductName)
            txtPODSumAssured.Focus()
            bRetVal = False
        ElseIf Convert.ToInt64(txtPODSumAssured.Text) > Convert.ToInt64(txtOutstandLoanAmt.Text) Then
            MessageBox.Show("Sum Assured cannot be greater than Outstanding Loan Amount", StrProductName)
            txtPODSumAssured.Focus()
            bRetVal = False
        ElseIf bRetVal And Not CalcModalPremium() Then
            bRetVal = False
        End If
        Return bRetVal
    End Function

    ''' <summary>
    ''' Accepts any premium. The argument is not examined.
    ''' </summary>
    Public Function ValidPremium(ByVal Prem As Double) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Validates Sum Assured
    ''' </summary>
    ''' <param name="txtBox">Sum Assured Text Box</param>
    ''' <returns>True or False</returns>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        'Variable Declaration
        Dim bRetVal As Boolean

        ' Before the form has finished loading, this returns the default False without showing a
        ' message.
        If Not LoadComplete Or LoadEXE = False Then
            Return bRetVal
        End If

        'Set to default return value
        bRetVal = True

        ' Rider checks run only when the base sum assured is positive. Otherwise the rider is
        ' accepted, and an empty box makes Integer.Parse throw.
        If Integer.Parse(txtPODSumAssured.Text) > 0 Then
            If Integer.Parse(txtBox.Text) > Integer.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Integer.Parse(txtPODSumAssured.Text), StrProductName)
                bRetVal = False
            ElseIf Integer.Parse(txtBox.Text) < dMinADBRSA Or Integer.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinADBRSA, StrProductName)
                bRetVal = False
            ElseIf (txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3") And Integer.Parse(txtBox.Text) > dMaxADBRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxADBRSA, StrProductName)
                bRetVal = False
            ElseIf txtBox.Name = "txtFRDRiderSumAssured4" And Integer.Parse(txtBox.Text) > 1000000 Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & 1000000, StrProductName)
                bRetVal = False
            End If
        End If
        Return bRetVal
    End Function

    ''' <summary>
    ''' Inserts the premium calculated to Common Product Combo
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        'Insert into Common Grid and Update the combo
        If AgeProofType(AgeProof) Then
            ' The total premium used depends on AgeProofType(AgeProof): dTotalFirstPremXRT when it
            ' is true, dTotalPremiumWOXRT otherwise. The base premium is passed in both cases.
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dBase_PremAmt)
        Else
            InsertIntoCombo(StrProductName, dTotalPremiumWOXRT, cmbPODPaymentMode.Text, dBase_PremAmt)
        End If
    End Sub

    ''' <summary>
    ''' Generates the EBI (Benefit Illustration)
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        'Needed for EBI 
        CalcModalPremium()

        ' CalcModalPremium runs first so the premiums placed in the combo and read below are
        ' current.
        InsertProdToCombo()

        sName_HP = FirstName & " " & LastName

        'Populate Data for Particular EBI
        EbiInput.Gender = Gender.toupper
        iAge_HP = Age
        EbiInput.Age = Age
        EbiInput.Term = iTerm
        ' The premium payment term is fixed at 3 years, matching the three premium years computed
        ' in the scenario.
        EbiInput.PremiumPaymentTerm = 3
        'Set the proper data in EbiTrad Object
        EbiTrad.Age = Age
        EbiTrad.Term = iTerm
        EbiTrad.FirstName = FirstName
        EbiTrad.LastName = LastName
        EbiTrad.Gender = Gender.toupper

        EbiTrad.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)


        strIllustrateTerm = Convert.ToString(cmbPODTermofIllustration.SelectedItem)

        ' Any gender text other than "MALE" gets GenderID 2.
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 1
            EbiTrad.GenderID = 1
        Else
            EbiInput.GenderID = 2
            EbiTrad.GenderID = 2
        End If
        EbiTrad.PremiumPaymentTerm = 3
        EbiTrad.PremiumPayOption = cmbPayOption.Text
        EbiTrad.LoanTenure = Convert.ToInt32(txtLoanTenure.Text)
        EbiTrad.LoanAmountOS = Convert.ToDouble(txtOutstandLoanAmt.Text)
        EbiTrad.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        If strIllustrateTerm = "LT" Then
            iTerm_HP = EbiTrad.LoanTenure
        Else
            ' A non-"LT" term is the combo text, "5" or "10", read as a number.
            iTerm_HP = Convert.ToInt32(strIllustrateTerm)
        End If
        dSumAssuredAmt = Integer.Parse(txtPODSumAssured.Text)
        dPremiumAmount_HP = dBase_PremAmt
        bIsLifeTime_HP = False

        ' The HP table is emptied before the scenario writes its rows, so only the current
        ' illustration remains for the report.
        sarrdbsql(0) = "Delete * from HP"
        objDB.ExecuteNonSql(sarrdbsql)

        EBI_Generate_Scenario_HP()
    End Sub

    Sub EBI_Generate_Scenario_HP()
        Dim PV_SAF, PV_PS, Premium_factor, SA_Reduce As Double
        ' Holds one row per loan month, indexed from 0, plus one spare row. The columns are month
        ' number, year, outstanding balance, interest, recoupment and reducing sum assured.
        Dim MF_SA_AGE_GRP_FM(EbiTrad.LoanTenure * 12, 5) As Object
        Dim factor_m, factor_a As Double

        Dim TradOuts_css(), TradOuts_css_1() As TraditionalOutputParameters
        Dim iPPT_HP, iQtr, BaseAge_TYP, iTotal As Integer
        Dim objEBIParam As New EBIParameters()

        ' A ReDim bound is the upper index, so Term + 1 slots exist. The year loop writes indexes
        ' up to iTerm_HP - 1.
        ReDim TradOuts_css(EbiTrad.Term)
        ReDim TradOuts_css_1(EbiTrad.Term)

        EbiInput.Term = iTerm_HP

        Dim sProdSuffixForOutput As String = "HP_"

        'Note Level is considered if  SAOption = level
        EbiTrad.SAOption = cmbSAOption.Text
        ' The suffix is built from cover type, term, pay option and gender. For example, Level
        ' cover with option II for a male gives "HP_LSA_LT_II_M".
        If cmbSAOption.Text = "Level" Then
            sProdSuffixForOutput = sProdSuffixForOutput & "LSA_"
        Else
            sProdSuffixForOutput = sProdSuffixForOutput & "RSA_"
        End If

        If cmbSAOption.Text = "Level" Then
            sProdSuffixForOutput = sProdSuffixForOutput & "LT_"
        Else
            sProdSuffixForOutput = sProdSuffixForOutput & cmbPODTermofIllustration.Text & "_"
        End If

        sProdSuffixForOutput = sProdSuffixForOutput & cmbPayOption.Text & "_"

        If Gender.ToUpper = "FEMALE" Then
            sProdSuffixForOutput = sProdSuffixForOutput & "F"
        Else
            sProdSuffixForOutput = sProdSuffixForOutput & "M"
        End If

        BaseAge_TYP = Age
        iPPT_HP = iTerm - 2


        Dim baseyearly, basemonthly As Double
        ' Works as a level-instalment loan at 20% a year. factor_a is the monthly instalment per
        ' unit of loan, r / (1 - v^n). With a one-year tenure, n = 12, r ≈ 0.016667 and v^12 ≈
        ' 0.820, so factor_a ≈ 0.0926, about 9,260 a month on a loan of 100,000.
        baseyearly = 0.2
        basemonthly = baseyearly / 12
        factor_m = 1 / (1 + basemonthly)
        factor_a = (basemonthly / (1 - (factor_m ^ (EbiTrad.LoanTenure * 12))))
        PV_PS = 0
        PV_SAF = 0
        SA_Reduce = 0
        iQtr = 0
        For i = 1 To EbiTrad.LoanTenure

            For iTotal = 1 To 12
                MF_SA_AGE_GRP_FM(iQtr, 0) = iQtr + 1
                MF_SA_AGE_GRP_FM(iQtr, 1) = i
                ' The first month starts from the sum assured. Each later month starts from the
                ' previous balance less the previous month's recoupment, so the rows must be
                ' filled in order.
                If i = 1 And iTotal = 1 Then
                    MF_SA_AGE_GRP_FM(iQtr, 2) = EbiTrad.SumAssured
                Else
                    MF_SA_AGE_GRP_FM(iQtr, 2) = MF_SA_AGE_GRP_FM(iQtr - 1, 2) - MF_SA_AGE_GRP_FM(iQtr - 1, 4)
                End If
                'interest[Policy SA] 
                MF_SA_AGE_GRP_FM(iQtr, 3) = MF_SA_AGE_GRP_FM(iQtr, 2) * (basemonthly)
                'Recoupment
                MF_SA_AGE_GRP_FM(iQtr, 4) = factor_a * EbiTrad.LoanAmountOS - MF_SA_AGE_GRP_FM(iQtr, 3)
                'sa reduce factor 
                SA_Reduce = objEBIParam.getValueForDArray("HP_SA_REDUCE", i - 1, EbiTrad.LoanTenure - 2)
                'Reducing Rider SA
                MF_SA_AGE_GRP_FM(iQtr, 5) = SA_Reduce * EbiTrad.SumAssured

                iQtr = iQtr + 1
            Next
        Next

        ' For "LT" the illustration runs for the loan tenure. Otherwise EbiTrad.Term takes the
        ' chosen term.
        If strIllustrateTerm = "LT" Then
            iTerm_HP = EbiTrad.LoanTenure
        Else
            EbiTrad.Term = iTerm_HP
        End If

        ' iTerm becomes the shorter of the term and the loan tenure. It selects the surrender
        ' factor below.
        iTerm = IIf(EbiTrad.Term > EbiTrad.LoanTenure, EbiTrad.LoanTenure, EbiTrad.Term)

        'Poulate the Benefit Elements Year by Year
        For i = 1 To iTerm_HP
            TradOuts_css_1(i - 1) = New TraditionalOutputParameters()
            TradOuts_css_1(i - 1).Year = CShort(i)
            TradOuts_css_1(i - 1).Age = CShort(EbiTrad.Age + i - 1)

            'Regular Premium Payment.. We have to calculate the Premium Factor here.
            If EbiTrad.PremiumPayOption = "I" Then
                Premium_factor = 1
            ElseIf EbiTrad.PremiumPayOption = "II" And i = 1 Then
                Premium_factor = 1
            ElseIf EbiTrad.PremiumPayOption = "II" And i = 2 Then
                Premium_factor = 0.33
            ElseIf EbiTrad.PremiumPayOption = "II" And i = 3 Then
                Premium_factor = 0.33
            ElseIf EbiTrad.PremiumPayOption = "III" And i = 1 Then
                Premium_factor = 1
            ElseIf EbiTrad.PremiumPayOption = "III" And i = 2 Then
                Premium_factor = 0.125
            ElseIf EbiTrad.PremiumPayOption = "III" And i = 3 Then
                Premium_factor = 0.125
            End If

            If i = 1 Then
                TradOuts_css_1(i - 1).AnnualPremium = dBasePremium
            ElseIf (i < 4) Then
                ' For example, a base premium of 12,000 under option II gives 12,000, 3,960 and
                ' 3,960, and PV_PS reaches 19,920 by year 3.
                TradOuts_css_1(i - 1).AnnualPremium = dBasePremium * Premium_factor
            Else
                TradOuts_css_1(i - 1).AnnualPremium = 0
            End If
            PV_PS = PV_PS + TradOuts_css_1(i - 1).AnnualPremium
            ' The factor depends only on iTerm, so every year reads the same value.
            PV_SAF = objEBIParam.getValueForDArray("HP_SA_FACTOR", CShort(iTerm - 1), 1)
            If EbiTrad.SAOption = "Level" Then
                TradOuts_css_1(i - 1).DeathBenefit = (EbiTrad.SumAssured)
            Else
                ' Reducing cover takes the rider sum assured at row (i-1)*12+1, which is the
                ' second month of policy year i.
                TradOuts_css_1(i - 1).DeathBenefit = MF_SA_AGE_GRP_FM(((i - 1) * 12) + 1, 5)
            End If
            If i = 1 Then
                TradOuts_css_1(i - 1).EstSurrenderValue6 = 0
            Else
                'the below calculation for base surrender value.
                TradOuts_css_1(i - 1).EstSurrenderValue6 = ((PV_PS) * (EbiTrad.Term - (i - 1)) / (EbiTrad.Term)) * PV_SAF
            End If
        Next

        For i = 1 To iTerm_HP
            sarrdbsql(0) = ""
            ' The values are positional, so their order must match the HP table's column order.
            sarrdbsql(0) = "Insert into HP"
            ' Single quotes in names are doubled so they stay inside the SQL string literal.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & CInt(TradOuts_css_1(i - 1).Year) & "','" & _
                                                            Replace(EbiTrad.FirstName, "'", "''") & " " & Replace(EbiTrad.LastName, "'", "''") & "','" & _
                                                            CInt(TradOuts_css_1(i - 1).Age) & "','" & _
                                                            EbiTrad.Term & "','" & _
                                                            EbiTrad.PremiumPaymentTerm & "',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiTrad.Gender & "'," & _
                                                             Math.Round(EbiTrad.SumAssured) & "," & _
                                                             Math.Round(TradOuts_css_1(i - 1).AnnualPremium) & ",'" & _
                                                             Math.Round(TradOuts_css_1(i - 1).DeathBenefit) & "','" & _
                                                             Math.Round(TradOuts_css_1(i - 1).EstSurrenderValue6) & "',"
            ' The date of birth goes in as a #MM/dd/yyyy# literal. The escaped slashes and
            ' InvariantCulture keep it in that form whatever the machine's date separator.
            sarrdbsql(0) = sarrdbsql(0) & " #" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EbiTrad.PremiumPayOption & "','" & _
                                                            IIf(EbiTrad.SAOption = "Level", "Fixed Cover", " Reducing Cover") & "','" & _
                                                            EbiTrad.PremiumPaymentFrequencyDesc & "'," & _
                                                            EbiTrad.LoanTenure & ")"
            objDB.ExecuteNonSql(sarrdbsql)
        Next

    End Sub

#Region "LA Section Changed"

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation and generation run.
        Combo = False
        'Validate input data
        If ValidateInputData() Then
            ' When ShowPopUp returns True, the popup on the product form gets focus and no
            ' illustration is generated.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                ' The wait cursor covers both generation and report building. It is reset only
                ' after CReport returns.
                Me.Cursor = Cursors.WaitCursor
                'Generate EBI
                EBI_Generate()

                'Generate the Report
                CReport("HP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails runs. UpdateLADataINALLPRODUCT then passes the
        ' LA details on to the other products.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' Every LA-section control event below ends in ChangeInLASection. Setting these controls
        ' from code, as LoadDataonProduct does, fires them too.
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

#End Region

End Class
