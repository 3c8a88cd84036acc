' Computes the Crisis Cover premium from form inputs and parameter tables, then saves the result
' as the one row of the CRIS table behind the illustration report. CalcModalPremium validates the
' inputs, prices the mortality and morbidity parts separately and fills the shared premium and tax
' fields. It calls CalcTotalPre only on success, which adjusts the first-instalment total for
' back-dated arrears. EBI_Generate then reads those fields, so it relies on a successful
' CalcModalPremium having run first.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class CrisisCover
    Inherits Product

#Region "To Decalre Variables which are common"

#End Region

#Region "To Declare Maximum and Minimum variables for GUI and Calculation"
#End Region

#Region "Load Status"
#End Region

#Region "To Declare Variables necessary for this module"
#End Region

#Region "To Calculate Premium for Illustration"
    ''' <summary>
    ''' Returns True only when every check passes and the shared fields are filled; any early exit
    ''' returns the default False. bShowMessage switches off most message boxes so the check can run
    ''' silently, but the Sum Assured limits always show theirs.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        'creating reference for EBIParameters class:
        '   - To get Parameters table as 2 dimentional arrays
        '   - To access all functions for getting values from Database
        '   - To read and write value in all or columns of Tables
        If (Not LoadComplete) Or (LoadEXE = False) Then
            ' Leaving here returns False without touching any of the shared premium fields.
            Exit Function
        End If

        Dim dCalculatedServiceTax As Double
        Dim dMorALR As Double
        Dim dMortALR As Double
        Dim dMorbALR As Double
        Dim dMortSAFact As Double
        Dim dMorbSAFact As Double
        Dim dMortSADisc As Double
        Dim dMorbSADisc As Double
        Dim dMortPremium As Double
        Dim dMorbPremium As Double
        Dim iPayingFreq As Integer
        Dim iRemoveAge As Integer
        Dim dPayAdjFact As Double
        Dim iAdjFact As Short
        Dim iMinLabel As Integer
        Dim iPensionAdjFact As Integer
        Dim iMinLabelHY As Integer
        Dim iTerms As Integer
        Dim iMinAP As Integer
        Dim iMaturityAge As Integer
        Dim iMinApplicantAge As Integer
        Dim iMaxApplicantAge As Integer

        dBase_PremAmt = 0.0
        dMorbSAFact = 0.0
        dMortSAFact = 0.0
        dPayAdjFact = 0.0
        dCalculatedServiceTax = 0.0
        dMorALR = 0.0

        ' A fresh parameter reader is created on each call and released at the end of a successful
        ' run.
        objParameterToRead = New EBIParameters
        iMinLabelHY = objParameterToRead.getValueForSArray("CRIS_MinHalfYearlyPremium", 0)
        iMinLabel = objParameterToRead.getValueForSArray("CRIS_MinMonthlyPremium", 0)
        iMinApplicantAge = objParameterToRead.getValueForSArray("CRIS_MinApplicantAge", 0)
        iMaxApplicantAge = objParameterToRead.getValueForSArray("CRIS_MaxApplicantAge", 0)
        iMaturityAge = objParameterToRead.getValueForSArray("CRIS_MaxVestingAge", 0)
        iMinAP = objParameterToRead.getValueForSArray("CRIS_MinAP", 0)

        ' Both age variables hold the same value: iAge feeds the maturity check and the shared
        ' fields, and iRemoveAge drives the table lookups.
        iAge = Me.Age
        iRemoveAge = Me.Age
        ' Integer.Parse throws if the term box is empty or not numeric; this is not caught here.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        If iRemoveAge < iMinApplicantAge Then
            If bShowMessage Then
                MessageBox.Show("Min Applicant age should be " & iMinAge & " years", StrProductName)
            End If
            CalcModalPremium = False : Exit Function
        End If

        If iRemoveAge > iMaxApplicantAge Then
            If bShowMessage Then
                MessageBox.Show("Max Applicant age should be " & iMaxAge & " years", StrProductName)
            End If
            CalcModalPremium = False : Exit Function
        End If

        If Integer.Parse(txtPODSumAssured.Text) < iMinSA Then
            MessageBox.Show("Sum Assured cannot be less then " & iMinSA, StrProductName)
            txtPODSumAssured.Focus()
            CalcModalPremium = False : Exit Function
        End If

        If Integer.Parse(txtPODSumAssured.Text) > iMaxSA Then
            MessageBox.Show("Sum Assured cannot be greater than " & iMaxSA, StrProductName)
            txtPODSumAssured.Focus()
            CalcModalPremium = False : Exit Function
        End If

        If LoadComplete And LoadEXE Then
            ' Entry age plus term must not pass the vesting age, e.g. age 50 with a 15-year term
            ' gives 65, which is rejected when the limit is 60.
            If (iAge + iTerm) > iMaturityAge Then
                If bShowMessage Then
                    MessageBox.Show(" Maximum Maturity Age can not exceed " & iMaturityAge & "years", StrProductName)
                End If
                CalcModalPremium = False : Exit Function
            End If

            ' Instalments per year; any mode not matched, such as the Monthly variants, counts as
            ' 12.
            If UCase(cmbPODPaymentMode.Text) = "YEARLY" Then
                iPayingFreq = 1
            ElseIf UCase(cmbPODPaymentMode.Text) = "HALF-YEARLY" Then
                iPayingFreq = 2
            ElseIf UCase(cmbPODPaymentMode.Text) = "QUARTERLY" Then
                iPayingFreq = 4
            Else
                iPayingFreq = 12
            End If

            ' Row index into CRIS_ModalDisc_AdjFactor: 0 yearly, 1 half-yearly, 2 the three listed
            ' monthly modes, and 4 for anything else, such as quarterly.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                iAdjFact = 0
            ElseIf cmbPODPaymentMode.Text.Trim.ToUpper = "HALF-YEARLY" Then
                iAdjFact = 1
            ElseIf cmbPODPaymentMode.Text.Trim.ToUpper = "MONTHLY-ECS" Or cmbPODPaymentMode.Text.Trim = "Monthly-Credit Card" Or cmbPODPaymentMode.Text.Trim = "Monthly-Direct Debit" Then
                iAdjFact = 2
            Else
                iAdjFact = 4
            End If

            ' Column 1 is the modal loading on the rate and column 2 a multiplier on the Sum
            ' Assured part.
            dPayAdjFact = objParameterToRead.getValueForDArray("CRIS_ModalDisc_AdjFactor", iAdjFact, 1)
            dMortSAFact = objParameterToRead.getValueForDArray("CRIS_ModalDisc_AdjFactor", iAdjFact, 2)
            ' Rates are chosen by the band that holds the Sum Assured, with column 2 for mortality
            ' and column 3 for morbidity.
            dMortSADisc = objParameterToRead.getValueRangeLookUp("CRIS_SADiscountFactor", 0, 1, 2, Val(txtPODSumAssured.Text))
            dMorbSADisc = objParameterToRead.getValueRangeLookUp("CRIS_SADiscountFactor", 0, 1, 3, Val(txtPODSumAssured.Text))
            ' Any Gender value other than "Male" uses the female tables; rates are keyed by entry
            ' age and term.
            If Gender = "Male" Then
                dMortALR = objParameterToRead.getValueByRowColLookup("CRIS_MaleMortality", iRemoveAge, Val(cmbPODTermofIllustration.Text))
                dMorbALR = objParameterToRead.getValueByRowColLookup("CRIS_MaleMorbidity", iRemoveAge, Val(cmbPODTermofIllustration.Text))
            Else
                dMortALR = objParameterToRead.getValueByRowColLookup("CRIS_FemaleMortality", iRemoveAge, Val(cmbPODTermofIllustration.Text))
                dMorbALR = objParameterToRead.getValueByRowColLookup("CRIS_FemaleMorbidity", iRemoveAge, Val(cmbPODTermofIllustration.Text))
            End If

            ' Staff get 0.1 taken off the modal loading factor before the SA discount is
            ' subtracted.
            If Staff = True Then
                isdf = 0.1      ' 10%
            Else
                isdf = 0.0
            End If

            ' Rate per 1000 of Sum Assured, e.g. ALR 2.0 with factor 1.0, no staff rebate and
            ' discount 0.1 gives 1.9; with an SA of 500000 and multiplier 1 that is 950.
            dMortPremium = (((dMortALR) * (dPayAdjFact - isdf)) - dMortSADisc)
            dMortPremium = dMortPremium * Val(txtPODSumAssured.Text) * dMortSAFact / 1000

            dMorbPremium = (((dMorbALR) * (dPayAdjFact - isdf)) - dMorbSADisc)
            dMorbPremium = dMorbPremium * Val(txtPODSumAssured.Text) * dMortSAFact / 1000

            If Common.AgeProofType(Me.AgeProof) Then
                dNSAPChargesMorb = 0
            Else
                dNSAPChargesMorb = 0
            End If
            If Common.AgeProofType(Me.AgeProof) Then
                dNSAPChargesMor = 0
            Else
                dNSAPChargesMor = 0
            End If
            ' Sum of the two table rates only, kept apart from the rupee premium in dBase_PremAmt.
            dBasePremium = (dMorbALR + dMortALR)
            ' Each part is rounded before adding, so the total can differ by 1 from rounding the
            ' unrounded sum.
            dBase_PremAmt = Math.Round(dMorbPremium, 0) + Math.Round(dMortPremium, 0)

            dMortPrem = Math.Round(dMortPremium, 0)
            ' Tax is 12% of the rounded premium and cess 3% of that tax, each rounded, e.g. 950
            ' gives 114 and 3, for a total of 1067.
            dMortST = Math.Round(dMortPrem * (12 / 100), 0)
            dMortEC = Math.Round((3 / 100 * dMortST), 0)
            dMortTot = (dMortPrem + dMortST + dMortEC) + dNSAPChargesMor

            dMorbPrem = Math.Round(dMorbPremium, 0)
            dMorbST = Math.Round(dMorbPrem * (12 / 100), 0)
            dMorbEC = Math.Round((3 / 100 * dMorbST), 0)
            dMorbTot = (dMorbPrem + dMorbST + dMorbEC) + dNSAPChargesMorb


            ' On its own the product checks minimums by frequency; as part of a combo the
            ' annualised premium must reach iMinAP whatever the mode.
            If Combo = False Then
                If iPayingFreq = 1 Then
                    If dBase_PremAmt = 0 Or Math.Round(dBase_PremAmt * iPayingFreq, 0) < iMinAP Then
                        If bShowMessage = True Then
                            MessageBox.Show("The premium has to be greater than or equal to Rs. " & iMinAP & " per annum.", StrProductName)
                        End If
                        CalcModalPremium = False : Exit Function
                    End If
                End If
                ' Half-yearly and monthly instalments have their own minimums; quarterly has no
                ' per-instalment check here.
                If (iPayingFreq = 2 And Math.Round(dBase_PremAmt) < iMinLabelHY) Or (iPayingFreq = 12 And Math.Round(dBase_PremAmt) < iMinLabel) Then
                    If bShowMessage = True Then
                        If iPayingFreq = 2 Then
                            MessageBox.Show("The premium has to be greater than or equal to Rs. " & iMinLabelHY, StrProductName)
                        ElseIf iPayingFreq = 12 Then
                            MessageBox.Show("Monthly premium for Crisis Cover can not be less than Rs." & iMinLabel, StrProductName)
                        End If
                    End If
                    CalcModalPremium = False
                    Exit Function
                End If
            ElseIf Combo = True Then
                If dBase_PremAmt = 0 Or Math.Round(dBase_PremAmt * iPayingFreq, 0) < iMinAP Then
                    If bShowMessage = True Then
                        MessageBox.Show("The premium has to be greater than or equal to Rs. " & iMinAP & " per annum.", StrProductName)
                    End If
                    CalcModalPremium = False : Exit Function
                End If
            End If
            ' These totals are what EBI_Generate writes and CalcTotalPre starts from.
            dFinalPremium = Math.Round(dBase_PremAmt, 0)
            dServiceTax = dMortST + dMorbST
            dEduCess = dMortEC + dMorbEC
            dTotalFirstPremium = dMortTot + dMorbTot
            CalcModalPremium = True
        End If
        ' Reached only on success, so CalcTotalPre always sees this run's tax and premium figures.
        CalcTotalPre()
        objParameterToRead = Nothing
    End Function

#End Region

#Region "Calculation for First year Premium"
    ''' <summary>
    ''' Works out arrears, their tax and interest for a back-dated policy start, then passes them
    ''' with the base total to the shared routine that gives the amount due with the first
    ''' instalment.
    ''' </summary>
    Private Sub CalcTotalPre()

        Dim dTPremium As Double
        Dim dSerTax As Double
        ' BackDatedMonth serves as a test here and as a month count further down, so a zero result
        ' means the start date is not back-dated. The month box index is zero-based, hence the +1.
        If (Common.BackDatedMonth(Me.cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text)) Then
            dPremiumArrear = Val(Common.PremiumArear(Me.cmbPODPaymentMode.Text, CInt(dFinalPremium), Me.cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text))
            ' A nonzero arrear counts as True; a zero arrear clears the tax and interest arrears.
            If (dPremiumArrear) Then
                ' Tax arrears are the per-instalment tax times the back-dated month count, except
                ' for half-yearly mode, which takes a single instalment's tax.
                If (UCase(Me.cmbPODPaymentMode.Text) <> "HALF-YEARLY") Then
                    dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text)
                    dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), Me.cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text)
                Else
                    dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                    dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), Me.cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text)
                End If
            Else
                dSTEduCessArrear = 0
                dInterestAmount = 0
            End If
        Else
            dPremiumArrear = 0
            dSTEduCessArrear = 0
            dInterestAmount = 0
        End If
        dTotalFirstPremium = dTotalFirstPremium
        dTotalFirstPremium = Common.DisplayFInstAmtwrtPremFreqNew(Me.cmbPODPaymentMode.Text, dTotalFirstPremium, (dPremiumArrear + dSTEduCessArrear + dInterestAmount), Me.cmbPODPCDay.Text, cmbPODPCMonth.SelectedIndex + 1, Me.cmbPODPCYear.Text)
    End Sub
#End Region

#Region "This will generate EBI for this Product"
    ''' <summary>
    ''' Registers this product with the rounded first-instalment total and the base premium, for
    ''' combo handling.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        Me.InsertIntoCombo(StrProductName, CInt(dTotalFirstPremium), Me.cmbPODPaymentMode.Text, CInt(dBase_PremAmt))
    End Sub

    ''' <summary>
    ''' Relies on fields set by a successful CalcModalPremium and rewrites the report table each
    ''' time.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        ' The table is cleared first so the report only ever reads the latest illustration.
        sarrdbsql(0) = "Delete * from CRIS"
        objDB.ExecuteNonSql(sarrdbsql)
        sarrdbsql(0) = "Insert into CRIS"

        ' Column order is positional and must match the CRIS table; apostrophes in names are
        ' doubled so the SQL literal stays well formed.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & Replace(CStr(FirstName), "'", "''") & " " & Replace(CStr(LastName), "'", "''") & "','" & DateOfBirth & "','" & iAge & "','" & Gender & "','" & cmbPODPaymentMode.Text.ToString & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & iTerm & "','" & Double.Parse(Trim(txtPODSumAssured.Text)) & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & dMortPrem & "','" & dMortST & "','" & dMortEC & "','" & dMortTot & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & dMorbPrem & "','" & dMorbST & "','" & dMorbEC & "','" & dMorbTot & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & dFinalPremium & "','" & dServiceTax & "','" & dEduCess & "','" & dTotalFirstPremium & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & StrProductName & "','" & strProductCode & "'," & dNSAPChargesMor + dNSAPChargesMorb & ")"
        objDB.ExecuteNonSql(sarrdbsql)


    End Sub

#End Region
    ''' <summary>
    ''' Combo is cleared so this product's own frequency minimums apply, not the combo rule.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            ' When ShowPopUp returns True, focus moves to the combo pop-up and no report is made
            ' here.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("CRIS")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
End Class
