' A product entry screen that sets age and premium limits on load, fills its combos, and derives
' the policy term from the chosen income start and end ages. It looks up minimum and maximum
' annual premium factors by age, checks the entered premium against a minimum annual amount, and
' writes applicant details into a DataSet. The load handler keeps LoadComplete false while combos
' are filled and sets it true just before the first premium calculation; change handlers test it,
' and sometimes LoadEXE, so they act only after load. Shared fields such as iTerm, Age and the
' income factor fields are written by some methods and read by others.
Partial Public Class MultipleWealthBuilder
    Inherits LAProducts.Product



    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeps AgeorPCDChange and Calculate_modal_prem inert while the combos below are filled
        ' and their selection events fire.
        LoadComplete = False


        btnDelete.Visible = blnShowDeleteButton

        ' This parameter reader is used for the spouse age limits and released with Nothing at the
        ' end of the handler.
        objParameterToRead = New EBIParameters


        If blnSetData = True Then UpdateLASection()

        ' Entry age runs from 0 to 60 and maturity may not pass 75; AgeorPCDChange tests maturity
        ' against intMaxAgeAtMaturity, and ValidatePremium uses intMinAP as the minimum annual
        ' premium.
        iMaxVestingAge = 75
        intMaxAgeAtMaturity = 75
        iMaxAge = 60
        iMinAge = 0
        intMinAP = 50000
        cmbSalesChannel.Items.Clear()

        ' One of two fixed channel lists is offered depending on B_OBTERO_SaleChannel, and the
        ' first entry is preselected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' The payment mode is fixed to the first entry of the list and cannot be changed on this
        ' screen.
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0


        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)



        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' Combo indexes are zero based, so today's day and month number minus one preselect them.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1

        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        Dim intYear, iFromYear, iToYear As Int32

        ' The year combo lists birth years giving a spouse age within the configured range; for
        ' example, with limits of 18 and 60, it runs from the current year minus 60 up to the
        ' current year minus 18.
        iFromYear = (Integer.Parse(DatePart(DateInterval.Year, Now))) - iMaxSpouseAge
        iToYear = (Integer.Parse(DatePart(DateInterval.Year, Now))) - iMinSpouseAge

        For intYear = iFromYear To iToYear
            cmbPODSPYear.Items.Add(intYear)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the preselected day to the length of the chosen month, so that 31 becomes 30 for
        ' a 30-day month and the Date built below is valid.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The birth date is built from the year, month and day combos.
        txtPODSpouseAge.Text = ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        MaritalChange()

        ' The default term is 10; iTerm is read back from the box so the field and the text agree.
        txtPODTerm.Text = 10

        iTerm = Convert.ToInt32(txtPODTerm.Text)

        '  Populate Fund
        cmbFunds.SelectedIndex = 0

        ' The income start and end age combos must be filled before Calculate_modal_prem parses
        ' them.
        Fill_incomeStartAge()

        Fill_incomeEndAge()

        CmbPPT.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
        CmbAtpFund.SelectedIndex = 0
        RDModal.Checked = True
        chkAnnualincome.Checked = False

        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = False
        ' Set only here, after all defaults are in place, so that the call just below actually
        ' computes the premium range.
        LoadComplete = True
        LoadEXE = True

        Calculate_modal_prem()
        ' The minimum annual premium found by Calculate_modal_prem becomes the starting modal
        ' premium.
        txtPODModalPremium.Text = txtMinIncome.Text
        txtAnnualIncome.Text = 0


        Calculate_PayoutTable()
        objParameterToRead = Nothing

    End Sub
    ''' <summary>
    ''' Picks two multipliers from the payment mode text: yearly gives 1 and 1, half-yearly 1 and 2,
    ''' the four monthly modes 4 and 12, and any other mode 2 and 12. The typed premium is stored in
    ''' dSNPPremDouble, and nothing is set when the premium box is empty.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim intMultiplierforLPPT As Int32
        Dim intMultiplierforPremFreq As Int32


        Dim dSNPServicetax As Double


        Dim dTotalPremTobePaid As Double = 0
        dSNPServicetax = 0

        Dim dCommCharge As Double
        Dim dPolFeeCharge As Double

        intMultiplierforPremFreq = 1
        intMultiplierforLPPT = 1
        dCommCharge = 3 / 100

        dPolFeeCharge = 1.03

        iTerm = Convert.ToInt32(txtPODTerm.Text)

        If txtPODModalPremium.Text.Length > 0 Then


            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)


            If cmbPODPaymentMode.Text = "Yearly" Then
                intMultiplierforPremFreq = 1
                intMultiplierforLPPT = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                intMultiplierforPremFreq = 1
                intMultiplierforLPPT = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                intMultiplierforPremFreq = 4
                intMultiplierforLPPT = 12
            Else
                intMultiplierforPremFreq = 2
                intMultiplierforLPPT = 12
            End If

        End If
    End Sub


    Private Sub PoPulateRiderTerms()
    End Sub


    ''' <summary>
    ''' Sets iTerm to the years from the current age until the income start age, or to Age when no
    ''' start age is chosen.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        If cmbincomestartAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = Integer.Parse(cmbincomestartAge.Text) - Age
        End If
    End Function

    Private Sub EDRiders()

    End Sub


    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
    End Sub
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        Return True
    End Function
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Int32 = CType(Asc(e.KeyChar), Int32)

        ' onlynumber's result decides whether the keystroke is suppressed.
        e.Handled = onlynumber(KeyAscii)


    End Sub


    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box is reset to 0, so that numeric parsing elsewhere always has a value.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If

    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub


    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        ' Upfront values are refreshed only once loading has finished.
        If LoadComplete And LoadEXE Then

            PopulateUpfront()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        AgeorPCDChange()
        If LoadComplete And LoadEXE Then

            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Derives the term as years until income starts plus payout years minus 5. For example, age 30
    ''' with income from 45 to 59 gives 15 + 15 - 5 = 25, and a maturity age of 55 passes the 75
    ''' limit.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        Dim txtTerm As Int32
        Dim Minterm As Int32
        Dim To_month As Int32
        Dim From_term As Int32
        If LoadComplete = True Then
            Fill_incomeStartAge()
            ' Nothing is recalculated unless the input data validates.
            If ValidateInputData() Then
                If LoadComplete = True Then
                    From_term = Integer.Parse(cmbincomestartAge.Text) - Age
                    To_month = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
                    Minterm = From_term
                    txtTerm = From_term + To_month - 5
                End If
                If cmbincomestartAge.Text = "" Then
                    txtPODTerm.Text = Age
                Else
                    txtPODTerm.Text = txtTerm

                End If

                If txtPODTerm.Text <> "" Then
                    Dim intTerm As Integer = 0
                    intTerm = Convert.ToInt32(txtPODTerm.Text)

                    ' An over-limit maturity only shows a message; the term box keeps the new
                    ' value, but SumAssuredSustability is skipped.
                    If Age + intTerm > intMaxAgeAtMaturity Then
                        MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString() & " yrs", StrProductName)
                    Else
                        SumAssuredSustability(intTerm)
                    End If

                End If
            End If
        End If
    End Sub


    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated

        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the payment mode list and maps the old selection through SetPayModeIndex, so the
    ''' user's choice survives the refill.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iTempModeIndex As Int16
        iTempModeIndex = cmbPODPaymentMode.SelectedIndex


        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iTempModeIndex)
    End Sub
    ''' <summary>
    ''' Column YP comes from the years until income starts (10, 15, 20 or 25 map to 2, 6, 9 or 11)
    ''' plus the payout length (10 to 25 add 0 to 3), less one. For example, 15 years to start and
    ''' 20 years of payout give 6 + 2 - 1 = 7, and the tables are read at row Age, column 7.
    ''' </summary>
    Public Sub Calculate_modal_prem()
        If LoadComplete Then

            Dim EBI As New EBIParameters
            Dim YP As Int32
            Dim from_Year As Int32
            Dim to_Year As Int32
            from_Year = Integer.Parse(cmbincomestartAge.Text) - Age
            to_Year = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1

            If from_Year = 10 Then
                YP = 2
            ElseIf from_Year = 15 Then
                YP = 6
            ElseIf from_Year = 20 Then
                YP = 9
            ElseIf from_Year = 25 Then
                YP = 11
            End If
            If to_Year = 10 Then
                YP = YP + 0
            ElseIf to_Year = 15 Then
                YP = YP + 1
            ElseIf to_Year = 20 Then
                YP = YP + 2
            ElseIf to_Year = 25 Then
                YP = YP + 3
            End If
            YP = YP - 1
            ' Outside the 0 to 60 entry age range no factors are read, and the min and max boxes
            ' keep their earlier values.
            If Age <= iMaxAge And Age >= iMinAge Then
                ' A premium paying term of 5 uses the five-year tables; any other term uses the
                ' ten-year ones.
                If CmbPPT.Text = "5" Then
                    WB_Min_Income_factor = EBI.getValueForDArray("MW_MinimumValue5", Age, YP)
                    WB_Max_Income_factor = EBI.getValueForDArray("MW_MaximumValue5", Age, YP)
                Else
                    WB_Min_Income_factor = EBI.getValueForDArray("MW_MinimumValue10", Age, YP)
                    WB_Max_Income_factor = EBI.getValueForDArray("MW_MaximumValue10", Age, YP)
                End If
                ' The labels and the min/max boxes are updated only in modal premium mode.
                If RDModal.Checked = True Then
                    Label7.Text = "Minimum Annual Premium allowed"
                    Label8.Text = "Maximum Annual Premium allowed"

                    txtMinIncome.Text = Math.Round(WB_Min_Income_factor)
                    txtMaxIncome.Text = Math.Round(WB_Max_Income_factor)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Annualises the modal premium with 1, 2 or 12 instalments and checks it against intMinAP. For
    ''' example, 4,000 paid monthly is 48,000 a year, which fails, shows a message and resets the
    ''' box to 50,000. The check applies only when the premium paying term is 5 or 10.
    ''' </summary>
    Private Function ValidatePremium() As Boolean

        Dim AnnualPrem As Double
        Dim dBasePrem As Double
        Dim ibaseZ As Short = 0
        dBasePrem = 0
        AnnualPrem = 0
        ValidatePremium = True

        iTerm = Integer.Parse(txtPODTerm.Text)
        ibaseZ = Integer.Parse(CmbPPT.Text)


        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dBasePrem = ibaseZ * Double.Parse(txtPODModalPremium.Text)
            AnnualPrem = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dBasePrem = ibaseZ * Double.Parse(txtPODModalPremium.Text) * 2
            AnnualPrem = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            dBasePrem = ibaseZ * Double.Parse(txtPODModalPremium.Text) * 12
            AnnualPrem = Double.Parse(txtPODModalPremium.Text) * 12
        End If
        If ibaseZ = 10 And AnnualPrem < intMinAP Then
            ValidatePremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            txtPODModalPremium.Text = intMinAP

        ElseIf ibaseZ = 5 And AnnualPrem < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            ValidatePremium = False
            txtPODModalPremium.Text = intMinAP
        End If
    End Function
    ''' <summary>
    ''' Any mode other than yearly or half-yearly is counted as 12 instalments a year.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Int32)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            CalcAnnualPremium = intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            CalcAnnualPremium = intprem * 2
        Else
            CalcAnnualPremium = intprem * 12
        End If
    End Function
    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both rows must already exist.
    ''' Boolean flags are stored as the strings "true" and "false", and proof codes come from
    ''' FindProofCode applied to each description.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Address and identity proofs count as provided unless their description is exactly "Not
        ' Submitted".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        dt.Tables("applicant").Rows(0)("gender") = Gender

        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName


        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        'Marital Status
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")

        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration;
        ' when none is set, the column is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"

        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"

        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"

        End If
        ' Marks the applicant table's edits as accepted; the Application table's change is not
        ' accepted here.
        dt.Tables("applicant").AcceptChanges()

    End Sub

End Class
