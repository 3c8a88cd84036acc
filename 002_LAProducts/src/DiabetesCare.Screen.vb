' Prices one product screen and produces its report data. On load it reads age, term, maturity and
' sum-assured limits from an EBIParameters object, fills the drop-downs and selects their first
' entries, with LoadComplete held False until loading ends. Both report buttons run
' ValidateInputData, which ends in CalcModalPremium; that method fills the shared premium fields,
' and EBI_Generate then writes them as one row of the DC table before the report opens. When
' blnShowDeleteButton is False, payment mode and ECS city are recorded in BaseProdPaymentMode and
' BaseProdECSCityIndex; when it is True, they are copied back from those fields and locked.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Net.Mail
Imports LAProducts.CommonModule
Imports System.Data.SqlClient
Imports LANewBusinessObserverEntities


Partial Public Class DiabetesCare
    Inherits Product


    ''' <summary>
    ''' Late-bound owner form: ValidateBasicInput, ComboShowPopUpFocus and UpdatePayMode are called
    ''' on it, so it must be assigned before validation, report buttons or the Validated handler
    ''' run, or those calls fail on Nothing.
    ''' </summary>
    Public objFrmProduct As Object



    Private Sub DiabetesCare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Kept False while the combos are filled, so ValidateInputData exits early and
        ' CalcModalPremium skips its pricing branch for any events raised during loading.
        LoadComplete = False

        ''''At time of Loading Form
        btnDelete.Visible = blnShowDeleteButton



        ' One parameter reader serves the whole load and is released at the end of this handler.
        objParameterToRead = New EBIParameters


        ' The limits are taken from index 0 of each named array; PopulateTerm and CalcModalPremium
        ' use them, so they must be read before PopulateTerm runs below.
        iMinAge = objParameterToRead.getValueForSArray("DB_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("DB_MaxApplicantAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("DB_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("DB_MaxTerm", 0)
        iMaxMaturity = objParameterToRead.getValueForSArray("DB_MaturityAge", 0)
        ''''Minimum SA array
        ''''Maximum SA array

        cmbPODSumAssured.Items.Clear()
        ' Exactly three sum-assured choices are offered: the minimum, half the maximum and the
        ' maximum (a maximum of 200 gives 100 as the middle entry). CalcModalPremium matches these
        ' exact values to pick rate tables.
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DB_MinSA", 0))
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DB_MaxSA", 0) / 2)
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DB_MaxSA", 0))

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        ' Sets the product name before PopulateTerm and the later messages use it.
        ProductChange()
        PopulateTerm()

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Setting an index raises SelectedIndexChanged when the index actually changes, so the
        ' product and payment-mode handlers run here and set the ECS visibility.
        cmbPODSumAssured.SelectedIndex = 0
        cmbPODProductType.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0

        If blnSetData Then
            UpdateLASection()
        End If

        ' A second instance of this screen inherits the base product's ECS city and may not change
        ' it.
        If blnShowDeleteButton And BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        objParameterToRead = Nothing

        ' Only from here on can validation and pricing proceed.
        LoadComplete = True
    End Sub

    ''' <summary>
    ''' If the owner reports a pending pop-up, it gets focus and no report is built; otherwise the
    ''' DC row is written and then the report is shown.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        Combo = False
        If ValidateInputData() = False Then Exit Sub

        If ShowPopUp() Then
            objFrmProduct.ComboShowPopUpFocus()

        Else
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("DC")
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Returns False while loading because the Exit Function comes before the True assignment. A
    ''' True result comes only from CalcModalPremium, which also fills the premium fields that
    ''' EBI_Generate and InsertProdToCombo read, so it must run before them.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete = False Or LoadEXE = False Then Exit Function


        ValidateInputData = True

        ' The owner's check returns True when the basic input is wrong, so True here means
        ' failure.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If


        If cmbPODProductType.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Product Type", strProductName)
            Return False
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Payment Mode", strProductName)

            Return False
        End If
        If cmbPODSumAssured.SelectedIndex = -1 Then
            MessageBox.Show("Please Enter Sum Assured ", strProductName)
            Return False

        End If

        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Term", strProductName)
            Return False

        End If

        ' A city is needed only for the Monthly-ECS mode; other modes hide the city combo.
        If cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then

            MessageBox.Show("Please Select ECS City", strProductName)
            Return False
        End If

        Return CalcModalPremium()

    End Function
    Public Overrides Sub InsertProdToCombo()
        ' Passes the first-instalment total, the mode and the base premium, all set by the last
        ' CalcModalPremium call.
        InsertIntoCombo(strProductName, dEBITotalFirstPrem, cmbPODPaymentMode.Text, dBasePremium1)
    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' Every earlier row is removed, so the table holds only the current illustration for the
        ' report.
        sarrdbsql(0) = "Delete * from DC"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = "Insert into DC"
        ' The insert has no column list, so the values must stay in the table's column order.
        ' Single quotes in names are doubled so they cannot end the SQL string.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & Replace(CStr(FirstName), "'", "''") & " " & Replace(CStr(LastName), "'", "''") & "','" & DateOfBirth & "','" & iAge & "','" & Gender & "','" & cmbPODPaymentMode.Text.ToString & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & iTerm & "','" & Double.Parse(Trim(cmbPODSumAssured.Text)) & "',"
        ' The rider sum is 10% of the sum assured when the rider is ticked, for example 200000
        ' gives 20000; otherwise it is 0.
        sarrdbsql(0) = sarrdbsql(0) & " '" & IIf(chkRiderPremium.Checked, "YES", "NO") & "','" & IIf(chkRiderPremium.Checked, Double.Parse(cmbPODSumAssured.Text) * 0.1, 0) & "',"
        ' Service tax and education cess are written as one summed column.
        sarrdbsql(0) = sarrdbsql(0) & " '" & dBasePremium1 & "','" & dBasePremium2 & "','" & dServiceTax + dEduCess & "','" & dEBINSAPCharges & "','" & dEBITotalFirstPrem & "','1236',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & dReducedPrem1 & "','" & dReducedPrem2 & "','" & dReducedPrem3 & "','" & dHigherPrem & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & strProductCode & "','" & strProductName & "','" & strHeader & "','" & iFPDFactor & "')"

        objDB.ExecuteNonSql(sarrdbsql)
    End Sub

    Public Overrides Sub PopulateTerm()
        cmbPODTermofIllustration.Items.Clear()
        ' Lists each term from iMinTerm to iMaxTerm inclusive, so 5 to 10 gives six entries. This
        ' needs iMinTerm <= iMaxTerm, because selecting index 0 of an empty list throws.
        For i As Int16 = iMinTerm To iMaxTerm
            cmbPODTermofIllustration.Items.Add(i)
        Next i
        cmbPODTermofIllustration.SelectedIndex = 0
    End Sub


    Private Sub ProductChange()

        ' The check ignores case; any other text, including empty, selects the Plus variant with
        ' its own code, name, label and header.
        If cmbPODProductType.Text.ToUpper = "DIABETES CARE" Then
            strProductCode = "T14"
            strProductName = "Diabetes Care"

            lblInfo.Text = "OBTERO Talnerix Diabetes Care (T14)"
            strHeader = "Critical Illness Insurance"
        Else
            strProductName = "Diabetes Care Plus"
            strProductCode = "T13"

            lblInfo.Text = "OBTERO Talnerix Diabetes Care Plus (T13)"
            strHeader = "Critical Illness Insurance + Life Insurance"
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the sum-assured text is numeric, loading is complete and the maturity
    ''' check passes; any other path reaches End Function and returns False. The premium fields it
    ''' sets are shared with EBI_Generate, InsertProdToCombo and EBINSAP.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean

        ProductChange()

        ' Reset first so that a sum assured matching none of the three choices leaves zero
        ' premiums and no values from an earlier run.
        dBase_PremAmt = 0
        dModal_Discount = 0
        dBasePremium1 = 0
        dBasePremium2 = 0

        Dim dPercentageDiscount1 As Double = 0
        Dim dPercentageDiscount2 As Double = 0
        Dim dPercentageDiscount3 As Double = 0
        Dim dPercentageDiscount4 As Double = 0


        objParameterToRead = New EBIParameters
        ''''''''''Base Premium
        iAge = Age
        ' Integer.Parse throws if no term text is present; ValidateInputData checks the term
        ' selection before calling this.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        If iAge < iMinAge Or iAge > iMaxAge Then
            If bShowMessage Then
                MessageBox.Show("Age should be between " & iMinAge & " to " & iMaxAge, strProductName)
                Return False
            End If

        End If
        If cmbPODSumAssured.Text <> "" And IsNumeric(cmbPODSumAssured.Text) = True And LoadComplete = True Then
            ' Age plus term is the age at maturity; for example, 40 + 20 = 60 is compared with
            ' iMaxMaturity.
            If iAge + iTerm > iMaxMaturity Then
                If bShowMessage Then
                    MessageBox.Show("Greater than Maximum Maturity Age", strProductName)
                End If
                Return False
            End If

            ' Column 1 of the base rate tables is read for male applicants and column 2 for female
            ' ones.
            Dim ua As Integer
            ua = 1
            If Gender.ToUpper = "FEMALE" Then ua = 2

            ' Yearly gives frequency 1 with factor 1, and half-yearly gives 2 with factor 1. Every
            ' other mode gives 12, with factor 4 for cash, cheque, demand draft or PDC and 2
            ' otherwise (for example ECS). Only the demand-draft text is compared
            ' case-sensitively.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                iPremium_Frequency = 1
                iFPDFactor = 1
            ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                iPremium_Frequency = 2
                iFPDFactor = 1
            Else
                iPremium_Frequency = 12
                iFPDFactor = If(cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC", 4, 2)
            End If

            ' The first payment mode reads column 1 of the modal factor table; every other mode
            ' reads column 2.
            dModal_Discount = objParameterToRead.getValueRangeLookUp("DB_ModalDiscFactor", 0, 0, 1, IIf(cmbPODPaymentMode.SelectedIndex = 0, cmbPODPaymentMode.SelectedIndex + 1, 2))

            ' The product selects the base-rate table family, and both products share the rider
            ' tables. The sum assured must equal one of the three loaded values exactly, so any
            ' other number keeps both premiums at zero.
            If cmbPODProductType.Text = "Diabetes Care Plus" Then
                If Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MinSA", 0) Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DBPL_PremiumRatesSA3L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider30K", 0, 0, 1, iAge)
                ElseIf Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MaxSA", 0) / 2 Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DBPL_PremiumRatesSA5L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider50K", 0, 0, 1, iAge)
                ElseIf Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MaxSA", 0) Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DBPL_PremiumRatesSA10L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider100K", 0, 0, 1, iAge)
                End If
            ElseIf cmbPODProductType.Text = "Diabetes Care" Then
                If Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MinSA", 0) Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesSA3L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider30K", 0, 0, 1, iAge)
                ElseIf Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MaxSA", 0) / 2 Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesSA5L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider50K", 0, 0, 1, iAge)
                ElseIf Integer.Parse(cmbPODSumAssured.Text) = objParameterToRead.getValueForSArray("DB_MaxSA", 0) Then
                    dBasePremium1 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesSA10L", 0, 0, ua, iAge)
                    dBasePremium2 = objParameterToRead.getValueRangeLookUp("DB_PremiumRatesRider100K", 0, 0, 1, iAge)

                End If

            End If

            ' The annual rate is divided by the frequency and then scaled by the modal factor:
            ' 1200 paid monthly with a factor of 1.05 gives 100 × 1.05 = 105.
            dBasePremium1 = (dBasePremium1 / iPremium_Frequency) * dModal_Discount

            ' An unticked rider contributes nothing to later totals.
            If chkRiderPremium.Checked Then dBasePremium2 = (dBasePremium2 / iPremium_Frequency) * dModal_Discount Else dBasePremium2 = 0

            If Staff = True Then
                ' Staff premiums are floored and then reduced by 10%: 105.7 becomes 105 and then
                ' 94.5.
                dBasePremium1 = Math.Floor(dBasePremium1) * Double.Parse(0.9)
                dBasePremium2 = Math.Floor(dBasePremium2) * Double.Parse(0.9)
            Else
                dBasePremium1 = dBasePremium1
                dBasePremium2 = dBasePremium2
            End If

            ' Each part is floored again before summing: 94.5 and 20.3 give 94 + 20 = 114.
            dBase_PremAmt = Math.Floor(dBasePremium1) + Math.Floor(dBasePremium2)

            ' Tax is 10.3% rounded to a whole number: 114 × 0.103 = 11.742 becomes 12. Math.Round
            ' sends exact halves to the even neighbour.
            dServiceTax = Math.Round(dBase_PremAmt * 0.103)

            ' The cess stays in the sums below even though it is zero here.
            dEduCess = 0

            dNSAPCharges = Math.Round(dNonStdAgeProofCharges(cmbPODPaymentMode.Text, Integer.Parse(cmbPODSumAssured.Text)))

            ' WOXRT totals leave out the non-standard age proof charge and XRT totals include it;
            ' EBINSAP later chooses which pair to use.
            dTotalPremiumWOXRT = dBase_PremAmt + dServiceTax + dEduCess
            dTotalPremiumXRT = dBase_PremAmt + dServiceTax + dEduCess + dNSAPCharges

            ' Today's day, month and year are passed so the first instalment can be worked out
            ' from the current date.
            dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, DatePart("d", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), DatePart("m", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), DatePart("yyyy", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
            dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumXRT, DatePart("d", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), DatePart("m", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), DatePart("yyyy", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))

            ''Discount
            If cmbPODProductType.Text = "Diabetes Care Plus" Then
                ' Ages 25–35, 36–50 and 51–60 read discount columns 1, 2 and 3. Ages outside these
                ' bands keep all four discounts at 0, so the reduced and higher premiums equal the
                ' rounded base premium.
                If iAge >= 25 And iAge <= 35 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DBPL_Discount", 1, 1)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DBPL_Discount", 2, 1)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DBPL_Discount", 3, 1)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DBPL_Discount", 4, 1)
                ElseIf iAge >= 36 And iAge <= 50 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DBPL_Discount", 1, 2)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DBPL_Discount", 2, 2)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DBPL_Discount", 3, 2)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DBPL_Discount", 4, 2)
                ElseIf iAge >= 51 And iAge <= 60 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DBPL_Discount", 1, 3)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DBPL_Discount", 2, 3)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DBPL_Discount", 3, 3)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DBPL_Discount", 4, 3)
                End If
            ElseIf cmbPODProductType.Text = "Diabetes Care" Then
                If iAge >= 25 And iAge <= 35 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DB_Discount", 1, 1)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DB_Discount", 2, 1)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DB_Discount", 3, 1)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DB_Discount", 4, 1)
                ElseIf iAge >= 36 And iAge <= 50 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DB_Discount", 1, 2)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DB_Discount", 2, 2)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DB_Discount", 3, 2)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DB_Discount", 4, 2)
                ElseIf iAge >= 51 And iAge <= 60 Then
                    dPercentageDiscount1 = objParameterToRead.getValueForDArray("DB_Discount", 1, 3)
                    dPercentageDiscount2 = objParameterToRead.getValueForDArray("DB_Discount", 2, 3)
                    dPercentageDiscount3 = objParameterToRead.getValueForDArray("DB_Discount", 3, 3)
                    dPercentageDiscount4 = objParameterToRead.getValueForDArray("DB_Discount", 4, 3)
                End If
            End If

            ' Discounts apply to dBasePremium1 after the staff step but before flooring: 94.5 with
            ' a 0.1 discount gives 85.05, rounded to 85. The fourth rate is added instead of
            ' subtracted.
            dReducedPrem1 = Math.Round(dBasePremium1 * (1 - dPercentageDiscount1), 0)
            dReducedPrem2 = Math.Round(dBasePremium1 * (1 - dPercentageDiscount2), 0)
            dReducedPrem3 = Math.Round(dBasePremium1 * (1 - dPercentageDiscount3), 0)
            dHigherPrem = Math.Round(dBasePremium1 * (1 + dPercentageDiscount4), 0)

            ' Must run after the totals above, because it copies one XRT or WOXRT pair into the
            ' values written to the DC row.
            EBINSAP()
            objParameterToRead = Nothing
            Return True

        End If

    End Function

    ''' <summary>
    ''' When AgeProofType accepts the recorded age proof, the non-standard charge and the total that
    ''' includes it are used; otherwise the charge is 0 and the total without it is used.
    ''' </summary>
    Private Sub EBINSAP()
        Dim strAgeProof As String
        strAgeProof = AgeProof
        If AgeProofType(strAgeProof) Then
            dEBINSAPCharges = dNSAPCharges
            dEBITotalFirstPrem = dTotalFirstPremXRT
        Else
            dEBINSAPCharges = 0
            dEBITotalFirstPrem = dTotalFirstPremWOXRT
        End If
    End Sub


    Private Sub cmbPODProductType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODProductType.SelectedIndexChanged
        ProductChange()
        ' Refreshes the product code, name and header before the upfront data is rebuilt for the
        ' new product.
        PopulateUpfront()

    End Sub

    ''' <summary>
    ''' Follows the same validation and pop-up path as the EBI button. The applicant data is
    ''' inserted and the report opened only when BREStatus returns True.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Combo = False
        If ValidateInputData() = False Then Exit Sub

        If ShowPopUp() Then
            objFrmProduct.ComboShowPopUpFocus()
        Else
            Me.Cursor = Cursors.WaitCursor
            ''''''''''''''''''''''Generation of the QPE Report
            GenerateQPE(False)
            ''''''''''''''''''''''''''Generation of the BRE Report
            If BREStatus(False) Then
                InsertApplicantData("QPE", 1)
                OpenReport("QPE\QPE_DC.rpt", IsIcareII)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the base instance records its ECS city, and only while Monthly-ECS is selected;
        ' second instances read that value back in Load and UpdateMode.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The base instance records its mode so that second instances can copy and lock the ECS
        ' city.
        If Not blnShowDeleteButton Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True

            ' The first city is picked when the combo first appears, so the ECS validation does
            ' not fail on an empty choice.
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Leaving either combo tells the owner form to propagate the base product's payment choice;
    ''' second instances do not send this notice.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

#Region "CopmboBox ReBind and Index Change Sub"

    ''' <summary>
    ''' Rebuilds the payment modes, restores the matching choice and re-applies the ECS lock from
    ''' the base product's recorded mode.
    ''' </summary>
    Public Sub UpdateMode()

        Dim iIndex As Short

        ' The position is saved before rebinding so SetPayModeIndex can map the old choice into
        ' the new list.
        iIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iIndex)
        ' Unlocked first so the city is editable again whenever the base mode is no longer
        ' Monthly-ECS.
        cmbPODECSCity.Enabled = True

        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub
#End Region

End Class
