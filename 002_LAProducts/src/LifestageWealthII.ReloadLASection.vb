' Loads, edits and recalculates the life-assured (LA) and premium section of a unit-linked product
' form. The Load handler first sets limits, fills the drop-downs and applies defaults. In edit
' mode it then calls LoadDataonProduct, which overwrites the controls from the saved
' PQS_LA_PRODUCT_DETAILS row, and LoadComplete stays False until this finishes. Edits to the LA
' proof, MICR, PIN and checkbox controls all go through ChangeInLASection, which sends the section
' back to the parent form so other products can share it. Changes to the term, payment option and
' payment mode flow through UpDatePremiumAmount, which recomputes the first-year premium, annual
' premium and sum assured.
Imports System.Data.OleDb
Partial Public Class LifestageWealthII
    Inherits Product

    ''' <summary>
    ''' Runs a parameterised query for the application number and copies each returned row into the
    ''' controls. If several rows match, the last one wins because every pass overwrites the same
    ''' controls; if none match, nothing changes. The Finally block closes the reader, command and
    ''' connection even when a column conversion throws part way through.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim conProduct As New OleDbConnection
        Dim cmdProductPoint As New OleDbCommand

        conProduct.ConnectionString = ConnectionString
        conProduct.Open()
        cmdProductPoint.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is bound as an empty string, so the positional parameter
        ' always has a value.
        cmdProductPoint.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdProductPoint.Connection = conProduct
        Dim rdProductPoint As OleDbDataReader = Nothing
        Try
        rdProductPoint = cmdProductPoint.ExecuteReader
        While rdProductPoint.Read = True

            ' The payment mode is selected before the ECS city test so the city controls'
            ' visibility matches the stored mode.
            cmbPODPaymentMode.SelectedIndex = GetComboText(rdProductPoint("MODEOFPAYMENT"), cmbPODPaymentMode)
            If rdProductPoint("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(rdProductPoint("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            cmbPODTermOfIllustration.Text = rdProductPoint("PAYMENTTERM")
            txtPODModalPremium.Text = rdProductPoint("MODALPREMIUM")
            txtPODTotalFirstPremium.Text = rdProductPoint("TOTAL_FIRST_PREMIUM")
            ' Selecting the term fires cmbTerm_SelectedIndexChanged, which may rewrite the
            ' illustration term set above and recalculate premiums from the current payment
            ' option.
            cmbTerm.SelectedIndex = GetComboText(rdProductPoint("PRODUCTTERM"), cmbTerm)

            ' Maps the stored option and payment term to a CmbPPo index. "Regular pay" gives 0,
            ' while terms "5", "7" and "10" give 1, 2 and 3. For example, a non-regular row with
            ' PAYMENTTERM "7" selects index 2, and its change handler then sets the illustration
            ' term to 7. Any other term falls back to 0.
            If rdProductPoint("Premium_Option") = "Regular pay" Then
                CmbPPo.SelectedIndex = 0
            Else

                If rdProductPoint("PAYMENTTERM") = "5" Then
                    CmbPPo.SelectedIndex = 1
                ElseIf rdProductPoint("PAYMENTTERM") = "7" Then
                    CmbPPo.SelectedIndex = 2
                ElseIf rdProductPoint("PAYMENTTERM") = "10" Then
                    CmbPPo.SelectedIndex = 3
                Else
                    CmbPPo.SelectedIndex = 0
                End If
            End If

            txtPODAnnualPremium.Text = rdProductPoint("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(rdProductPoint("SalesChannel"), cmbSalesChannel)
            txtFRDGrowth.Text = rdProductPoint("MAXIMISER")
            txtFRDBalance.Text = rdProductPoint("BALANCER")
            txtFRDProtecter.Text = rdProductPoint("PROTECTOR")
            txtFRDPreserver.Text = rdProductPoint("PRESERVER")
            ' A DBNull allocation for these newer fund columns is shown as 0 instead of failing
            ' the text assignment.
            txtFRDMultiplier.Text = IIf(IsDBNull(rdProductPoint("MULTIPLIER")), 0, rdProductPoint("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(rdProductPoint("RICH")), 0, rdProductPoint("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(rdProductPoint("FLEXIBAL")), 0, rdProductPoint("FLEXIBAL"))
            ' Clearing first makes CheckedChanged fire when the stored rider value is positive,
            ' even if the box was already ticked.
            chkFRDRider3.Checked = False
            chkFRDRider3.Checked = IIf(rdProductPoint("WOPR_SA") > 0, True, False)
            AppNo = rdProductPoint("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(rdProductPoint("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(rdProductPoint("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(rdProductPoint("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = rdProductPoint("MICR_CODE")
            PinCode = rdProductPoint("PIN_CODE")
            TotalFPD = rdProductPoint("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(rdProductPoint("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each status column sets its flag only when it holds exactly "Submitted"; any other
            ' text, including an empty value, gives False.
            IsSignedBI = IIf(rdProductPoint("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rdProductPoint("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rdProductPoint("NOM_AP").ToString = "Submitted", True, False)
            cmbPortfolio.SelectedIndex = GetComboText(rdProductPoint("LSRP_PORTFOLIO").ToString, cmbPortfolio)
            ' The RGF box is ticked when PREMIUM_TYPE is "YES", ignoring case and surrounding
            ' spaces.
            chkFRDRGF.Checked = IIf((rdProductPoint("PREMIUM_TYPE").ToString.Trim.ToUpper = "YES"), True, False)
            ' The PAN column sets at most one of the three document flags; a value matching none
            ' of them leaves all three False.
            IsPan = IIf((rdProductPoint("PAN").ToString.Trim.ToUpper = "PAN"), True, False)
            IsForm60 = IIf((rdProductPoint("PAN").ToString.Trim.ToUpper = "FORM60/61"), True, False)
            IsPanDeclarationNRI = IIf((rdProductPoint("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)"), True, False)
            cmbPODPaymentMode.SelectedIndex = GetComboText(rdProductPoint("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' Sum assured is written last because the term and payment option selections above run
            ' UpDatePremiumAmount, which recomputes txtPODSumAssured; writing it here keeps the
            ' stored figure.
            txtPODSumAssured.Text = rdProductPoint("BASEPLANSUMASSURED")
        End While
        Finally
        ' The reader is still Nothing if ExecuteReader threw, so it is closed only when it was
        ' created.
        If rdProductPoint IsNot Nothing Then rdProductPoint.Close()
        cmdProductPoint.Dispose()
        conProduct.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears blnSetData, which the Load handler checks before applying shared LA values, then
    ''' copies this form's LA fields through SetLADetails and asks the parent form to push them to
    ''' every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each LA control handler below routes to ChangeInLASection, including changes made in code
    ''' while loading or in UpdateLASection.
    ''' </summary>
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

    ''' <summary>
    ''' Copies the shared LA values held in the module fields into this form and disables each LA
    ''' control so they cannot be edited here. Setting the combo indexes fires their
    ''' SelectedIndexChanged handlers and so ChangeInLASection.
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
    ''' The top-up dialog is kept between clicks, so earlier entries survive until the dialog sets
    ''' CloseMe, which disposes it here.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click


        Dim i As Integer
        Dim jj As Integer
        If IsNothing(frmtopup_LSWII) = True Then
            frmtopup_LSWII = New frmTopUpNew
            frmtopup_LSWII.CloseMe = False
        End If
            frmtopup_LSWII.ProductTerm = cmbPODTermOfIllustration.Text

            frmtopup_LSWII.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_LSWII.PensionProduct = False 'pension products not there in uilp
            ' For each of the ten year combos, the selected year is remembered as a zero-based
            ' index, the list is refilled with years 1 to the illustration term, and the index is
            ' restored clamped to the new range. For example, year 25 with a new term of 20 gives
            ' jj 24 against 20 items, so index 19 (year 20) is selected. An empty combo reuses jj
            ' from the previous combo, or 0 for the first.
            For i = 1 To 10
                If frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then
                    jj = CInt(Val(frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).Text)) - 1
                End If
                frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).Items.Clear()
                For y As Integer = 1 To Integer.Parse(cmbPODTermOfIllustration.Text)
                    frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).Items.Add(y)
                Next
                frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).SelectedIndex = Math.Min(jj, frmtopup_LSWII.GetRequiredTopUp_YearCombo(i).Items.Count - 1)
            Next

        frmtopup_LSWII.ShowDialog()
        ' A white button marks saved top-ups; gray marks a discarded dialog.
        If frmtopup_LSWII.SavedSuccessfully = True Then
            btntopup.BackColor = Color.White
        End If
        If frmtopup_LSWII.CloseMe = True Then
            frmtopup_LSWII.Dispose()
            frmtopup_LSWII = Nothing
            btntopup.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Index 0 of CmbPPo makes the illustration term follow the policy term, while indexes 1 to 3
    ''' fix it at 5, 7 or 10 years. Premiums and the waiver rider are then recalculated for the new
    ''' term.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If CmbPPo.SelectedIndex = 0 Then
            cmbPODTermOfIllustration.Text = cmbTerm.Text
        ElseIf CmbPPo.SelectedIndex = 1 Then
            cmbPODTermOfIllustration.Text = 5
        ElseIf CmbPPo.SelectedIndex = 2 Then
            cmbPODTermOfIllustration.Text = 7
        ElseIf CmbPPo.SelectedIndex = 3 Then
            cmbPODTermOfIllustration.Text = 10
        End If
        UpDatePremiumAmount()
        chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Fund allocation fields are shown only for the "Fixed" portfolio.
    ''' </summary>
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If
    End Sub
    Private Sub showFunds(ByVal show As Boolean)
        lblFRDBalanced.Visible = show
        lblFRDFlexiBal.Visible = show
        lblFRDGrowth.Visible = show
        lblFRDMultiplier.Visible = show
        lblFRDPreserver.Visible = show
        lblFRDProtecter.Visible = show
        lblFRDRICH.Visible = show

        txtFRDBalance.Visible = show
        txtFRDFlexiBal.Visible = show
        txtFRDGrowth.Visible = show
        txtFRDMultiplier.Visible = show
        txtFRDPreserver.Visible = show
        txtFRDProtecter.Visible = show
        txtFRDRICH.Visible = show
        ' Hidden fund fields are reset to 0 so allocations from a previous "Fixed" choice are not
        ' kept.
        If Not show Then
            txtFRDBalance.Text = 0
            txtFRDFlexiBal.Text = 0
            txtFRDGrowth.Text = 0
            txtFRDMultiplier.Text = 0
            txtFRDPreserver.Text = 0
            txtFRDProtecter.Text = 0
            txtFRDRICH.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Uses the same option-to-term mapping as cmbTerm_SelectedIndexChanged, then revalidates the
    ''' modal premium and rider. Any exception is shown to the user instead of escaping the event.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        Try
            If CmbPPo.SelectedIndex = 0 Then
                cmbPODTermOfIllustration.Text = cmbTerm.Text
            ElseIf CmbPPo.SelectedIndex = 1 Then
                cmbPODTermOfIllustration.Text = 5
            ElseIf CmbPPo.SelectedIndex = 2 Then
                cmbPODTermOfIllustration.Text = 7
            ElseIf CmbPPo.SelectedIndex = 3 Then
                cmbPODTermOfIllustration.Text = 10
            End If

            ValidateModalPremium()
            CalculateRider3()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The tranche choice can be changed only while RGF is ticked.
    ''' </summary>
    Private Sub chkFRDRGF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRGF.CheckedChanged
        Try
            If chkFRDRGF.Checked Then
                cmbRGFTranch.Enabled = True
            Else
                cmbRGFTranch.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub txtFRDRiderSA3_r_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA3.TextChanged

    End Sub

    ''' <summary>
    ''' Returns 0 until the form has finished loading, because Exit Function leaves the default
    ''' result. Otherwise it multiplies a looked-up rate by the annual premium. The female rate is
    ''' indexed by age minus 17 and term minus 4, so age 30 with a 20-year term reads position (13,
    ''' 16).
    ''' </summary>
    Private Function CalculateWOPCIRPremium(ByVal dblAnnualPremium As Double, ByVal strGender As String, ByVal intAge As Integer, ByVal intTerm As Integer) As Double
        If Not LoadComplete Then Exit Function
        Dim dblTemp As Double
        Dim intTempYear As Integer
        Dim objEBIParam As New EBIParameters
        If strGender.ToUpper = "MALE" Then
            dblTemp = objEBIParam.getValueLookUp("WOPCIR_MALE_RATE", 1, 1.0)
        Else
            dblTemp = objEBIParam.getValueLookUp("WOPCIR_FEMALE_RATE", intAge - 17, intTerm - 4)
        End If
        CalculateWOPCIRPremium = dblTemp * dblAnnualPremium
    End Function

    ''' <summary>
    ''' Any change to the illustration term, typed or set by the term handlers, reruns the waiver
    ''' rider logic.
    ''' </summary>
    Private Sub cmbPODTermOfIllustration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermOfIllustration.TextChanged

        chkFRDRider3_CheckedChanged(sender, e)

    End Sub

    Private Sub GPSKNULRP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSKNULRP.Enter

    End Sub




    ''' <summary>
    ''' Order matters in this handler: limits and defaults come first, then lists and selections,
    ''' whose change handlers recompute premiums, then saved data in edit mode. LoadComplete is set
    ''' only at the end.
    ''' </summary>
    Private Sub LifeStageWealth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        flgRGF = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New EBIParameters()

        '-- Populate Sales Channel
        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on B_OBTERO_SaleChannel; index 0 of whichever list is
        ' loaded is selected further down.
        If (Not B_OBTERO_SaleChannel) Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        '-- set Min and Max values to global variables
        intMinAge = 7
        intMaxAge = objParameterToRead.getValueForSArray("LSWII_MaxApplicantAge", 0)

        intMinTerm = 5
        intMaxTerm = 30
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75

        ' Minimum sum assured is the larger of 10 times the annual premium and a factor times the
        ' term times the premium. The factor is 0.5 below age 45 and 0.25 otherwise. For example,
        ' a premium of 24000 with a 30-year term at age 30 gives 240000 against 360000, so 360000
        ' is used.
        If Integer.Parse(Age) < 45 Then
            If CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10 > (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text) Then
                intMinSA = CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10
            Else
                intMinSA = (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        Else
            If CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10 > (0.25 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text) Then
                intMinSA = CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10
            Else
                intMinSA = (0.25 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        End If

        intMinAP = 24000
        intMaxAP = 100000
        intMinMaturityAge = 18
        intMaxMaturityAge = 75
        ' The payment-mode list is built with blnShowDeleteButton, so the offered modes can differ
        ' between the base product and added products.
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)

        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        txtPODSumAssured.Text = intMinSA.ToString
        txtPODModalPremium.Text = intMinAP.ToString
        objParameterToRead = Nothing

        cmbPODTermOfIllustration.Text = 20
        chkFRDRGF.Visible = flgRGF
        lblTranch.Visible = flgRGF
        cmbRGFTranch.Visible = flgRGF
        btntopup.Visible = flgTopUp
        dblMinRiderCIRSA = 50000
        dblMaxRiderCIRSA = 1000000

        dblMinRiderADBRSA = 50000
        dblMaxRiderADBRSA = 2500000

        cmbPortfolio.SelectedIndex = 0
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If
        ' The policy term is offered in steps of 5 from 10 to 30. Selecting index 0 fires the term
        ' handler, which sets the illustration term and recalculates premiums.
        cmbTerm.Items.Clear()

        cmbTerm.Items.Add(10)
        cmbTerm.Items.Add(15)
        cmbTerm.Items.Add(20)
        cmbTerm.Items.Add(25)
        cmbTerm.Items.Add(30)
        cmbTerm.SelectedIndex = 0
        cmbRGFTranch.SelectedIndex = 0
        cmbPODTermOfIllustration.Text = cmbTerm.Text
        cmbSalesChannel.SelectedIndex = 0
        CmbPPo.SelectedIndex = 0
        ' Saved data is loaded after all defaults so the stored values replace them. Rider
        ' premiums computed during this step return 0 because LoadComplete is still False.
        If objFrmProduct.Tag.ToString = "Edit" Then
            'fill screen with loaded data
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
        LoadComplete = True
        objParameterToRead = Nothing

    End Sub
    Private Sub btnWithDrawal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWithDrawal.Click

    End Sub

    ''' <summary>
    ''' The ECS city is shared through Product only from the base product (delete button hidden) and
    ''' only for the Monthly-ECS mode.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Product.BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' An empty modal premium is set to 0 so the Double.Parse calls in UpDatePremiumAmount do
        ' not throw.
        If String.Equals(txtPODModalPremium.Text, String.Empty) = True Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        ' Only the base product publishes its payment mode to Product.
        If Not blnShowDeleteButton Then
            Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    ''' <summary>
    ''' Shows the ECS city only for Monthly-ECS and defaults it to the first city. It then sets mf,
    ''' the number of payments per year, and the first premium collected. Yearly and half-yearly
    ''' collect one instalment, the cash, cheque and draft monthly modes collect four, and every
    ''' other mode, including Monthly-ECS, collects two. For example, Monthly-Cash with a modal
    ''' premium of 2000 gives a first premium of 8000 and an annual premium of 24000.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        Dim mf As Short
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
        If cmbPODPaymentMode.Text = "Yearly" Then
            mf = 1
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            mf = 2
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            mf = 12
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
        Else
            mf = 12
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If

        ' The string from Convert.ToString is turned back into a number by the multiplication, so
        ' Text receives the numeric annual premium.
        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text)) * mf

        Dim objEBIParam As New EBIParameters()
        ' The maximum sum-assured multiple is read from the parameter table by age and forced to
        ' 10 above age 55. The maximum is that multiple times the annual premium.
        Dim sum_assure_multiple As Integer = CInt(objEBIParam.getValueLookUp("LSWII_SumAssuredMultiple", 1, CDbl(Age)))

        If Age > 55 Then
            sum_assure_multiple = 10
        End If
        intMaxSA = CDbl(txtPODAnnualPremium.Text) * sum_assure_multiple

        ' Sets the sum assured to the same minimum rule used in the Load handler, using the annual
        ' premium just computed.
        If (Integer.Parse(Age) < 45) Then
            If (CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10 > (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)) Then
                txtPODSumAssured.Text = CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10
            Else
                txtPODSumAssured.Text = (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        Else
            If (CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10 > (0.25 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)) Then
                txtPODSumAssured.Text = CDbl(Convert.ToString(Double.Parse(txtPODAnnualPremium.Text))) * 10
            Else
                txtPODSumAssured.Text = (0.25 * Integer.Parse(cmbPODTermOfIllustration.Text)) * Integer.Parse(txtPODAnnualPremium.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the rider controls and recalculates the waiver rider when the base class asks for
    ''' the term to be repopulated.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()
        CalculateRider3()
    End Sub


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click

        ' Generates the QPE from the parent product form using the ULIP report template.
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")


    End Sub
End Class
