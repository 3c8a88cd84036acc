' Runs the premium screen for one product. On load it reads age, term and sum-assured limits from
' a parameter object, fills the channel, pay-mode and proof drop-downs, and sets default premium
' and maturity values. Changing the payment mode derives sum assured from the modal premium and
' premium-paying term, then recomputes service tax, cess and the first-instalment amount shown on
' screen. ValidatePremium and CalcTotalPre keep base-plus-rider totals and backdating arrears in
' fields, which WriteProductData and WriteApplicantData copy into the DataSet. Payment mode and
' ECS city are shared with other product screens through Product's shared fields.
Partial Public Class GSIPLakhpati
    Inherits Product


#Region "Main Form Events"


    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False until the end so that handlers raised while controls are
        ' filled, such as the payment-mode change below, skip PopulateUpfront and
        ' AllocateUpfrontValues.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' The parameter reader exists only for this method and is set to Nothing at the end.
        objParameterToRead = New EBIParameters
        If Common.blnSetData = True Then
            UpdateLASection()
        End If

        ' Which channel list is shown depends on a flag in Common; either way the first entry is
        ' selected further down.
        cmbSalesChannel.Items.Clear()
        If Common.B_OBTERO_SaleChannel = False Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If


        ' Every limit is read at index 0 of its named parameter.
        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)

        ' The ADBR and ABR minimums reuse the base plan's minimum sum assured, and their maximums
        ' share SnPR_MaxRiderSA.
        dMinADBRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("SnPR_MinCIRRiderSA", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSa", 0)

        iMaxVestingAge = objParameterToRead.getValueForSArray("SnPR_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("SnPR_MinVestingAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("SnPR_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("SnPR_MaxTerm", 0)
        iMaxAge = objParameterToRead.getValueForSArray("SnPR_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("SnPR_MinApplicantAge", 0)
        ' Minimum annual premium that ValidatePremium enforces for premium-paying terms of 7 and
        ' 10.
        intMinAP = 12000.0
        cmbSalesChannel.SelectedIndex = 0
        ' The PPT and the 18000 modal premium are set before the payment-mode index. The
        ' mode-change handler derives sum assured from both and writes 0 instead when either is
        ' empty.
        cmbPODPPT.SelectedIndex = 0
        txtPODModalPremium.Text = 18000
        txtMaturity.Text = 250000
        MaxFundValue = 10000000.0
        MinFundValue = 250000.0
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' Selecting index 0 raises cmbPODPaymentMode_SelectedIndexChanged when the index changes,
        ' which recomputes sum assured and premiums from the defaults above.
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Seeds the first rider's sum assured, term and coverage age from the base plan; with Age
        ' 30 and term 15 the coverage age shows 45. Convert.ToInt32 throws if the term box is
        ' empty or not numeric.
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = Age + iTerm
        txtSnPPremInst.Text = txtPODModalPremium.Text
        dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
        ' PremiumSTCalc repeats this rider seeding and fills the tax and first-premium boxes from
        ' the default modal premium.
        Set_AnnualPremium()
        PremiumSTCalc()
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub



#End Region

#Region " Helper Functions"

    ''' <summary>
    ''' Derives service tax, cess and the first collection from the modal premium box alone, without
    ''' rider premiums, unlike CalcTotalPre. When that box is empty only the rider seeding runs.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim lTotalPremium As Double = 0.0, fServiceTax As Double, fEduCess As Double
        Dim lAnnualPremium As Double = 0.0
        Dim iQty As Int32 = 1
        Dim iPaymentsPerYear As Integer = 1 ' contain annual Quantity for sa calculation

        ' Service tax is 3% of the rounded modal premium, and education cess is 3% of that tax.
        fServiceTax = 0.03
        fEduCess = 1.03
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = Age + iTerm
        txtSnPPremInst.Text = txtPODModalPremium.Text
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            txtPremInst.Text = txtPODModalPremium.Text
            ' With a premium of 18000, tax is Round(18000 × 0.03) = 540, and cess is ExcelRound
            ' applied to 16.2.
            txtServiceTax.Text = Val(Math.Round(Val(Math.Round(dSNPPremDouble)) * fServiceTax, 0))
            txtEduCess.Text = Val(ExcelRound(0.03 * Val(txtServiceTax.Text)))
            txtSTCess.Text = Val(txtServiceTax.Text) + Val(txtEduCess.Text)

            ' iQty is the number of instalments collected with the first premium, and
            ' iPaymentsPerYear is instalments per year. Monthly cash, cheque, draft and PDC collect 4
            ' up front. Any other mode not named here, such as Monthly-ECS, collects 2.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iQty = 1
                iPaymentsPerYear = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iQty = 1
                iPaymentsPerYear = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iQty = 4
                iPaymentsPerYear = 12
            Else
                iQty = 2
                iPaymentsPerYear = 12
            End If
            ' Each instalment carries its own tax and cess, so the first collection is qty ×
            ' (premium + tax + cess). For Monthly-ECS with a 1500 premium, tax is 45 and cess
            ' comes from 1.35, giving 2 × (1500 + 45 + cess).
            lTotalPremium = (dSNPPremDouble * iQty) + (Convert.ToDouble(txtServiceTax.Text) * iQty) + (Convert.ToDouble(txtEduCess.Text) * iQty)
            txtTotFirstPrem.Text = Math.Round(lTotalPremium).ToString
            ' Annual premium is the modal premium times instalments per year, e.g. 1500 × 12 =
            ' 18000.
            txtAnnualPremium.Text = iPaymentsPerYear * Convert.ToDouble(txtPODModalPremium.Text)
        End If
    End Sub

    Private Sub PoPulateRiderTerms()
        Dim i As Int32
    End Sub

    Private Function ExtendedTerm() As Integer

    End Function

    Private Sub EDRiders()

    End Sub
#End Region

#Region " Rider Validation Events "

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured1.Validated
        'this function check SA of all the Riders including Family riders
        PoPulateRiderTerms()
    End Sub


    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

#End Region


#Region " Basic Input Events "

    ''' <summary>
    ''' Shared by the maturity and sum-assured boxes. When onlynumber returns True the key is marked
    ''' handled and the character is not entered.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
       txtMaturity.KeyPress, _
       txtPODSumAssured.KeyPress

        Dim KeyAscii As Int32 = CInt(Asc(e.KeyChar))
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
       txtPODSumAssured.TextChanged

        ' An emptied box is reset to 0 so it never stays blank. The reassignment raises
        ' TextChanged once more, which then finds text and stops. sender is late-bound, so Text is
        ' resolved at run time.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If

    End Sub
    Public Overrides Sub PopulateTerm()

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the instance without a delete button publishes its ECS city, and only while its
        ' mode is Monthly-ECS; UpdateMode on other instances reads it back.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Product.BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The ECS city selector is shown only for Monthly-ECS and defaults to its first entry when
        ' nothing is selected.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' The instance without a delete button publishes its mode, which UpdateMode compares with
        ' Monthly-ECS.
        If blnShowDeleteButton = False Then
            Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        Call Set_AnnualPremium()
        ' PopulateUpfront runs only after loading has finished and when Product.LoadEXE is set.
        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()
        End If
        ' Sum assured is the total premium over the PPT: Yearly 18000 × 10 = 180000, Half-Yearly
        ' 9000 × 2 × 10 = 180000, and any other mode counts the premium as monthly, 1500 × 12 × 10
        ' = 180000. Both boxes must hold whole numbers for Integer.Parse.
        If txtPODModalPremium.Text.Length > 0 And cmbPODPPT.Text.Length > 0 Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text)
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text)
            Else
                txtPODSumAssured.Text = Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text)
            End If
            PremiumSTCalc()
        Else
            txtPODSumAssured.Text = 0
        End If
    End Sub

#End Region


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        ' After loading, a term change refreshes upfront values and then allocates them, in that
        ' order.
        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If
    End Sub
    'NOT IN USE- CHECK WITH CORPORATE

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()

    End Sub

#Region "Written data base"

    ''' <summary>
    ''' Handles validation of both the mode and city selectors; only the instance without a delete
    ''' button pushes its pay mode to objFrmProduct.UpdatePayMode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        ' The selected index is saved before the list is rebuilt and mapped back through
        ' SetPayModeIndex, so the selection survives the rebuild.
        Dim shtSelectedPayMode As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(shtSelectedPayMode)
        cmbPODECSCity.Enabled = True
        ' When the shared base mode is Monthly-ECS this screen takes the same city and locks the
        ' selector; otherwise the city stays editable.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CalcTotalPre runs first, so every validation also refreshes the stored totals that
    ''' WriteProductData writes. Only PPT 7 and 10 are checked against the minimum; any other PPT
    ''' passes.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim sPCD As Int16 = 0
        Dim dTotalPremium As Double = 0.0, dAnnualPremium As Double = 0.0
        Dim blnPremValid As Boolean = True
        iTerm = Int32.Parse(txtPODTerm.Text)
        sPCD = Int32.Parse(cmbPODPPT.Text)

        Call CalcTotalPre()

        ' The modal premium is scaled by 1, 2 or 12 by mode, so a monthly premium of 900 gives
        ' 10800, below 12000, and shows the message.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dTotalPremium = sPCD * Double.Parse(txtPODModalPremium.Text)
            dAnnualPremium = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalPremium = sPCD * Double.Parse(txtPODModalPremium.Text) * 2
            dAnnualPremium = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            dTotalPremium = sPCD * Double.Parse(txtPODModalPremium.Text) * 12
            dAnnualPremium = Double.Parse(txtPODModalPremium.Text) * 12
        End If
        Set_AnnualPremium() 'MTS Task No. EBIL-SUP-134
        If sPCD = 10 And dAnnualPremium < intMinAP Then
            blnPremValid = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, strProductName)
        ElseIf sPCD = 7 And dAnnualPremium < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, strProductName)
            blnPremValid = False
        End If
        Return blnPremValid
    End Function

    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        ' Mode names are compared case-insensitively, and anything other than Yearly or
        ' Half-Yearly is treated as monthly, e.g. 1500 gives 18000.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If
    End Function

    ''' <summary>
    ''' Combines base and rider premiums into the stored totals used by WriteProductData.
    ''' dSNPPremDouble must already hold the modal premium set by PremiumSTCalc.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim fServiceTax As Double = 0.03
        Dim fSTEduCess As Double = 1.03
        Dim iBackDatedMonth As Integer

        iBackDatedMonth = BackDatedMonth(Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)

        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble

        ' Tax, totals and arrears are recomputed when rider premiums together are below 30% of the
        ' base premium, e.g. under 5400 for an 18000 base.
        If (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) >= (0.3 * dSNPPremDouble) Then
        Else
            dNSAPCharges = 0.0

            ' Riders are taxed at 12% and the base at 3%, rounded together: base 18000 with riders
            ' 1000 gives Round(540 + 120) = 660, and cess is ExcelRound of 19.8.
            dServiceTax = Math.Round(dSNPPremDouble * fServiceTax + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12)
            dEduCess = ExcelRound(0.03 * dServiceTax)

            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            ' NSAP charges are zeroed just above, so in this branch the XRT and WOXRT totals are
            ' equal.
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess
            If iBackDatedMonth <> 0 Then
                ' For a non-standard age proof the arrear is computed on the premium plus NSAP
                ' charges.
                If Common.AgeProofType(AgeProof) Then
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium + dNSAPCharges, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)
                Else
                    dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)
                End If

                If dPremiumArrear <> 0 Then

                    ' The tax-and-cess arrear is one instalment's rounded tax plus cess times the
                    ' backdated months, e.g. (660 + 20) × 3 = 2040. Half-Yearly charges a single
                    ' instalment instead.
                    If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then

                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * iBackDatedMonth
                        dInterestAmount = InterestAmt(dPremiumArrear, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)

                    Else

                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = InterestAmt(dPremiumArrear, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)

                    End If
                Else

                    dSTEduCessArrear = 0.0
                    dInterestAmount = 0.0

                End If

            Else
                ' Without backdating all three arrear parts are zero, so the first premium uses
                ' only the current instalment totals.
                dPremiumArrear = 0.0
                dSTEduCessArrear = 0.0
                dInterestAmount = 0.0
            End If

        End If


        ' The premium arrear, tax arrear and interest are passed as one sum with each instalment
        ' total.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)
        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Date.Now.Day.ToString, Date.Now.Month.ToString, Date.Now.Year.ToString)

    End Sub

    ''' <summary>
    ''' Writing in Base dataset
    ''' </summary>
    ''' <param name="dt">dataset</param>
    ''' <remarks>For Writing Application data into the dataset</remarks>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' Writes into the first existing row of each table, so both tables must already hold a
        ' row.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Proof flags are the strings "false" or "true", and they are "false" only when the
        ' description is exactly Not Submitted.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")

        '---- PAN Details
        If IsPan = True Then
            ' PAN takes precedence over Form 60/61, then the NRI declaration; if none is set the
            ' existing value is left as it is.
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table is committed; the Application row keeps its pending change.
        dt.Tables("applicant").AcceptChanges()

    End Sub


    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Int32 = 1)
        ' ProductID 0 overwrites the first row with a fixed code and name. Any other ID appends a
        ' row with strProductCode and strProductName, keyed by products_Id with Application_Id 0,
        ' and leaves annualPremium unset.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = "AQ"
            dt.Tables("products").Rows(0).Item("productName") = "Lakhpati Solution"
            dt.Tables("products").Rows(0).Item("productSubName") = "AQ01"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
            dt.Tables("products").Rows(0).Item("annualPremium") = dFinalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT

            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is entry age plus term, e.g. 30 + 15 = 45; the term box must hold a
            ' whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""

            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium

            ' A non-standard age proof selects the XRT first-premium total, otherwise the WOXRT
            ' total.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)

        Else
            Dim dr As DataRow = dt.Tables("products").NewRow()

            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = strProductName
            dr("productSubName") = "AQ01"
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = dFinalPremium
            dr("totalPremiumWOXRT") = dTotalPremiumWOXRT

            dr("totalPremiumXRT") = dTotalPremiumXRT
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dr("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo

            dr("productTerm") = txtPODTerm.Text
            dr("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dr("productVestingAge") = ""

            dr("modalPremium") = dFinalPremium

            dr("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(dr)
        End If

        ' Commits the overwritten or appended row so the products table reads as unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region


End Class
