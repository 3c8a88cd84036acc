' Loads a saved application into the Pinnacle Super product form, pushes life-assured (LA) details
' to the other products, and recalculates the waiver-of-premium rider whenever its inputs change.
' LoadDataonProduct fills the controls from PQS_LA_PRODUCT_DETAILS, and the control assignments it
' makes raise the change handlers below. Those handlers run ChangeInLASection,
' CmbPPo_SelectedIndexChanged or CalculateRider3. The LoadComplete flag is shared state:
' CalculateRider3 and the rider checkbox handler do nothing until it is True. UpdateLASection
' works the other way round, copying shared LA values into this form and locking them.
Imports System.Data.OleDb
Imports DocumentFormat.OpenXml.Office2010.Excel
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class PinnacleSuper
    Inherits LAProducts.Product

#Region "Stage-1 Functions"

#Region "Loads the data on the product (in edit mode)."

    ''' <summary>
    ''' Fills the form for one application number. A Nothing number is sent as an empty string.
    ''' Every returned row overwrites the same controls, so if several rows match, the last one read
    ''' decides what is shown.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        'Declare a variable of Command type.
        Dim objCmd As OleDbCommand

        'Declare a variable of Connection type.
        Dim objConn As New OleDbConnection

        'Declare a variable of DataReader type.
        Dim rsPinnacleSuper As OleDbDataReader = Nothing

        ' The connection is opened before the Try, so if Open fails the Finally block does not run
        ' and the reader and command are never created or cleaned up.
        objCmd = New OleDbCommand
        'set Connection String property of Connection object.
        objConn.ConnectionString = ConnectionString
        'Open the Connection
        objConn.Open()
        Try

        'Write a SQL Query to get data from PQS_LA_PRODUCT_DETAILS Table using DataReader Object
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb matches positional "?" markers by order, not by name, so this single parameter
        ' feeds the only marker.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))

        'Associate Connection object to the Command Object
        objCmd.Connection = objConn

        'Associate Command object with DataReader.
        'Execute the Command using DataReader Object.
        rsPinnacleSuper = objCmd.ExecuteReader()

        With rsPinnacleSuper
            'Loop through the DataReader Object and assign the values to the Form Controls.
            While .Read

                ' The payment mode combo is set from the stored MODEOFPAYMENT; a single-pay row
                ' (saved as "Single Pay", not in the list) keeps the first entry.
                cmbPODPaymentMode.SelectedIndex = Math.Max(GetComboText(.Item("MODEOFPAYMENT").ToString, cmbPODPaymentMode), 0)
                ' Only "Monthly-ECS" shows the ECS city picker. For any other mode the picker is
                ' hidden but keeps whatever selection it had.
                If .Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                    cmbPODECSCity.Visible = True
                    lblPODECSCity.Visible = True
                    cmbPODECSCity.SelectedIndex = GetComboText(.Item("ECSCITY_UI"), cmbPODECSCity)
                Else
                    cmbPODECSCity.Visible = False
                    lblPODECSCity.Visible = False
                End If
                ' These assignments rely on implicit conversion of the column values to text. A
                ' DBNull in any of these columns is not given a default here, unlike the fund
                ' columns further down.
                txtPODModalPremium.Text = .Item("MODALPREMIUM")
                txtPODTerm.Text = .Item("PRODUCTTERM")
                txtPODAnnualPremium.Text = .Item("ANNUALPREMIUM")
                txtPODSumAssured.Text = .Item("BASEPLANSUMASSURED")
                txtPODTotalFirstpremium.Text = .Item("TOTAL_FIRST_PREMIUM")
                cmbSalesChannel.SelectedIndex = Common.GetComboText(rsPinnacleSuper("SalesChannel"), cmbSalesChannel)


                ' Assign globlas from loaded data
                AppNo = .Item("APPLICATION_FORM_NO")

                ' Setting these proof combos raises their SelectedIndexChanged handlers when the
                ' index changes. Each handler calls ChangeInLASection, which copies LA details to
                ' the other products while the row is still being loaded.
                cmbLAAddressProof.SelectedIndex = GetComboText(.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
                cmbLAIdentityProof.SelectedIndex = GetComboText(.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
                cmbLAIncomeProof.SelectedIndex = GetComboText(.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
                MicrCode = .Item("MICR_CODE")
                PinCode = .Item("PIN_CODE")
                TotalFPD = .Item("COLLECTEDPRODUCTFPD")
                cmbLAPayModeFPD.SelectedIndex = GetComboText(.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

                'Assign DataBase values for Bank Intimation section
                IsSignedBI = IIf(.Item("EBI_PROOF").ToString = "Submitted", True, False)
                IsHtWtSubmitted = IIf(.Item("HT_WT").ToString = "Submitted", True, False)
                IsNomPropAppointee = IIf(.Item("NOM_AP").ToString = "Submitted", True, False)

                ' A stored payment term of 5 selects index 1, and any other value selects index 0.
                ' When this changes the selection, CmbPPo_SelectedIndexChanged runs and rewrites
                ' the PPT, sum assured and product code.
                If Convert.ToDouble(.Item("PAYMENTTERM")) = 5 Then
                    CmbPPo.SelectedIndex = 1
                Else
                    CmbPPo.SelectedIndex = 0
                End If

                txtPODAnnualPremium.Text = .Item("ANNUALPREMIUM")
                cmbSalesChannel.SelectedIndex = Common.GetComboText(rsPinnacleSuper("SalesChannel"), cmbSalesChannel)
                txtFRDGrowth.Text = .Item("MAXIMISER")
                txtFRDBalance.Text = .Item("BALANCER")
                txtFRDProtecter.Text = .Item("PROTECTOR")
                txtFRDPreserver.Text = .Item("PRESERVER")
                ' Nullable fund columns fall back to 0, so the fund boxes always show a number.
                txtFRDMultiplier.Text = IIf(IsDBNull(.Item("MULTIPLIER")), 0, .Item("MULTIPLIER"))
                txtFRDRICH.Text = IIf(IsDBNull(.Item("RICH")), 0, .Item("RICH"))
                txtFRDFlexiBal.Text = IIf(IsDBNull(.Item("FLEXIBAL")), 0, .Item("FLEXIBAL"))
                txtFRDNAVB.Text = IIf(IsDBNull(.Item("NAVB")), 0, .Item("NAVB"))

                txtFRDRGFFund5.Text = IIf(IsDBNull(.Item("RGF5")), 0, .Item("RGF5"))
                txtFRDRGFFund10.Text = IIf(IsDBNull(.Item("RGF10")), 0, .Item("RGF10"))
                txtFRDMaxV.Text = IIf(IsDBNull(.Item("MAXIMISER5")), 0, .Item("MAXIMISER5"))
                ' The second fund panel is shown only when RGF5 or RGF10 holds a positive amount.
                ' Otherwise it is not made visible here and its boxes are not loaded.
                If Convert.ToDouble(txtFRDRGFFund5.Text) > 0 Or Convert.ToDouble(txtFRDRGFFund10.Text) > 0 Then
                    SecondPanel.Visible = True
                    txtFRDGrowth2.Text = .Item("MAXIMISER2")
                    txtFRDBalance2.Text = .Item("BALANCER2")
                    txtFRDProtecter2.Text = .Item("PROTECTOR2")
                    txtFRDPreserver2.Text = .Item("PRESERVER2")
                    txtFRDMultiplier2.Text = IIf(IsDBNull(.Item("MULTIPLIER2")), 0, .Item("MULTIPLIER2"))
                    txtFRDRICH2.Text = IIf(IsDBNull(.Item("RICH2")), 0, .Item("RICH2"))
                    txtFRDFlexiBal2.Text = IIf(IsDBNull(.Item("FLEXIBAL2")), 0, .Item("FLEXIBAL2"))
                End If
                chkFRDRider3.Checked = False

                ' The rider box is first cleared and is then ticked only when Gender is set and
                ' the stored WOPR sum assured is above zero. A stored value of 0 leaves the rider
                ' off.
                If Not IsNothing(Gender) Then
                    chkFRDRider3.Checked = IIf(.Item("WOPR_SA") > 0, True, False)
                End If

                ' Writes the stored rider sum assured and term after the checkbox is set. With
                ' LoadComplete True, the recalculation raised by ticking the box would have
                ' overwritten these boxes, and these stored values now replace that result.
                txtFRDRiderSA3.Text = .Item("WOPR_SA")
                txtFRDRiderTerm3.Text = .Item("WOPR_TERM")
                ' Assign globlas from loaded data
                AppNo = .Item("APPLICATION_FORM_NO")

                cmbLAAddressProof.SelectedIndex = GetComboText(.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)

                cmbLAIdentityProof.SelectedIndex = GetComboText(.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)

                cmbLAIncomeProof.SelectedIndex = GetComboText(.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)

                MicrCode = .Item("MICR_CODE")
                PinCode = .Item("PIN_CODE")
                TotalFPD = .Item("COLLECTEDPRODUCTFPD")

                cmbLAPayModeFPD.SelectedIndex = GetComboText(.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

                'Assign DataBase values for Bank Intimation section
                IsSignedBI = IIf(.Item("EBI_PROOF").ToString = "Submitted", True, False)
                IsHtWtSubmitted = IIf(.Item("HT_WT").ToString = "Submitted", True, False)
                IsNomPropAppointee = IIf(.Item("NOM_AP").ToString = "Submitted", True, False)



                cmbPortfolio.SelectedIndex = Common.GetComboText(.Item("LSRP_PORTFOLIO").ToString(), cmbPortfolio)

                ' The PAN column is one of three values: "PAN", "FORM60/61" or the NRI declaration
                ' text. The check is made after trimming and upper-casing, and at most one of the
                ' three flags ends up True.
                IsPan = IIf(.Item("PAN").ToString.Trim.ToUpper() = "PAN", True, False)
                IsForm60 = IIf(.Item("PAN").ToString.Trim.ToUpper() = "FORM60/61", True, False)
                chkNRI.Checked = IIf(.Item("PAN").ToString.Trim.ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)


            End While
        End With

        Finally
        ' The reader may still be Nothing if the query failed, hence the check. The command and
        ' connection are released after it.
        If rsPinnacleSuper IsNot Nothing Then rsPinnacleSuper.Close()
        objCmd.Dispose()
        'Close the Connection
        objConn.Close()
        End Try
    End Sub

#End Region

#Region "Update La Details in all products "

    ''' <summary>
    ''' Common path for every edit in the LA section. It clears blnSetData, calls SetLADetails, then
    ''' asks the parent product form to spread the LA data across all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Each handler in this region forwards to ChangeInLASection, so any change to a proof type,
    ''' MICR, PIN or check box is propagated at once.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, _
 ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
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

    ''' <summary>
    ''' Reverse of ChangeInLASection. It takes the shared LA values held outside this form and shows
    ''' them here, disabling each control so the LA section can only be edited from where the values
    ''' came from.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False


        'Assign DataBase values for La section cmbLAAddressProof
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

        'Assign DataBase values for Bank Intimation section
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub



    ''' <summary>
    ''' Switches between the single-pay and limited-pay versions of the plan. For "Single pay", PPT
    ''' becomes 1 and sum assured becomes 1.25 × annual premium (for example 100000 gives 125000).
    ''' Otherwise PPT becomes 5 and sum assured becomes 10 × annual premium. The riders are then
    ''' refreshed and recalculated against the new sum assured.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbPPo.SelectedIndexChanged

        If CmbPPo.Text = "Single pay" Then

            txtPODPPT.Text = 1
            ' Convert.ToInt64 throws if the annual premium box is empty or not a whole number.
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
            strProductCode = "U92"
            StrProductName = "Pinnacle Super SP"
            lblInfo.Text = "OBTERO Talnerix Pinnacle Super (U92) - unit linked insurance plan"


        Else
            txtPODPPT.Text = 5
            ' Both age branches currently apply the same multiple of 10.
            If Age < 45 Then
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            Else
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            End If
            strProductCode = "U93"
            StrProductName = "Pinnacle Super LP"
            lblInfo.Text = "OBTERO Talnerix Pinnacle Super (U93) - unit linked insurance plan"
        End If
        ' EDRiders runs before dSumAssured is updated, and CalculateRider3 runs after it.
        EDRiders()
        dSumAssured = txtPODSumAssured.Text
        CalculateRider3()
    End Sub
    ''' <summary>
    ''' Any change to the sum assured, including the ones made by CmbPPo_SelectedIndexChanged,
    ''' reruns the rider calculation through the checkbox handler.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

        chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the top-up dialog, creating it only on first use, so its entries survive between
    ''' clicks until the dialog sets CloseMe.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click

        If IsNothing(frmtopup_PINSUP) = True Then
            frmtopup_PINSUP = New frmTopUpNew
            frmtopup_PINSUP.CloseMe = False
        End If
            frmtopup_PINSUP.ProductTerm = txtPODTerm.Text
            frmtopup_PINSUP.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_PINSUP.PensionProduct = False

            Dim intSelectedIndex As Integer
            Dim intTopUpterm, intYear, ppt As Integer
            ' For each of the ten top-up year combos, the current choice is remembered, the list
            ' is rebuilt as 1 to the policy term, and the old choice is restored but capped at the
            ' last item. For example, a previous "12" with a term of 10 gives index 11, which is
            ' capped to 9, i.e. year 10.
            For intYear = 1 To 10

                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).Items.Count > 0 Then
                    ' If a year's combo is empty, intSelectedIndex keeps the value from the
                    ' previous year, or 0 for the first year.
                    intSelectedIndex = CInt(Val(frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).Text)) - 1
                End If
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).Items.Clear()
                For intTopUpterm = 1 To Integer.Parse(txtPODTerm.Text)
                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).Items.Add(intTopUpterm)
                Next
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).SelectedIndex = Math.Min(intSelectedIndex, frmtopup_PINSUP.GetRequiredTopUp_YearCombo(intYear).Items.Count - 1)
            Next

        frmtopup_PINSUP.ShowDialog()
        ' The button colour shows the state: white after a successful save, and grey once the
        ' dialog has asked to be closed and has been discarded.
        If frmtopup_PINSUP.SavedSuccessfully Then
            btntopup.BackColor = Color.White
        End If
        If frmtopup_PINSUP.CloseMe = True Then
            frmtopup_PINSUP.Dispose()
            frmtopup_PINSUP = Nothing
            btntopup.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Only the "Fixed" portfolio lets the user see and enter individual fund allocations. Every
    ''' other portfolio hides them.
    ''' </summary>
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If

    End Sub


    ''' <summary>
    ''' Toggles all fund labels and boxes together. The RGF boxes stay read-only whether shown or
    ''' not.
    ''' </summary>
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

        lblFRDNAVB.Visible = show
        lblFRDRGFFund5.Visible = show
        lblFRDRGFFund10.Visible = show

        txtFRDNAVB.Visible = show
        txtFRDRGFFund5.Visible = show
        txtFRDRGFFund5.Enabled = False
        txtFRDRGFFund10.Visible = show
        txtFRDRGFFund10.Enabled = False

        ' On hide, every fund box is reset to 0 (NAVA and NAVC included, though their visibility
        ' is not toggled here), so a hidden fund cannot carry an allocation.
        If show = False Then
            txtFRDBalance.Text = 0
            txtFRDFlexiBal.Text = 0
            txtFRDGrowth.Text = 0
            txtFRDMultiplier.Text = 0
            txtFRDPreserver.Text = 0
            txtFRDProtecter.Text = 0
            txtFRDRICH.Text = 0
            txtFRDNAVA.Text = 0
            txtFRDNAVB.Text = 0
            txtFRDNAVC.Text = 0
            txtFRDRGFFund5.Text = 0
            txtFRDRGFFund10.Text = 0
        End If

    End Sub


#Region "Rider Calculatons"


    ''' <summary>
    ''' Works out the waiver-of-premium rider premium and fills its breakdown boxes. Nothing happens
    ''' until LoadComplete is True, so handlers raised during loading do not calculate.
    ''' </summary>
    Public Sub CalculateRider3()
        Dim dRider1SumAssured As Double

        Dim dRiderPremiumRate As Double
        Dim iAge As Integer
        Dim dAnnualRiderPremium, dServiceTax, dEducationCess As Double
        Dim dEBI1 As EBIParameters
        Dim dRiderModalPremium As Double
        Dim dNSAGE As Double
        Dim dRider1Premiumrate As Double
        Dim dNSAGERate As Double
        Dim dFreq As Double
        Dim dEBI2 As EBIParameters


        If LoadComplete = False Then
            Exit Sub
        End If

        dEBI1 = New EBIParameters
        dNSAGERate = 0
        dNSAGE = 0

        ' The fields are cleared first; a rider outside the entry age range is unchecked
        ' below.
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""

        If chkFRDRider3.Checked = True Then
            ' If the insured's Age is outside the allowed entry range, unticking the box raises
            ' CheckedChanged. That handler reruns this method, which takes the unticked branch and
            ' sets every rider box to 0.
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then


                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()

            Else
                chkFRDRider3.Checked = False
                Exit Sub
            End If


            ' The rider sum assured is the annual premium.
            txtFRDRiderSA3.Text = txtPODAnnualPremium.Text

            iAge = ageCalculation(DateOfBirth)

            ' A loading applies only when AgeProofType(AgeProof) is True. The rate is 0.15 up to
            ' age 40, 0.25 from 41 to 55, and 0.35 above 55. Otherwise the rate is 0.
            If AgeProofType(AgeProof) = True Then

                If Age <= 40 Then
                    dNSAGERate = 0.15
                Else
                    If Age <= 55 Then
                        dNSAGERate = 0.25
                    Else
                        dNSAGERate = 0.35
                    End If

                End If
            Else
                dNSAGERate = 0
            End If


            dEBI2 = New EBIParameters
            If Gender.ToUpper = "MALE" Then
                ' The rate table is chosen by gender, with the rider term minus 4 and Age as
                ' lookup keys (a term of 10 gives 6). Anything other than "MALE" uses the female
                ' table.
                dRider1Premiumrate = Math.Round(dEBI2.getValueLookUp("WOPCIR_MALE_RATE", CShort(Convert.ToInt64(txtFRDRiderTerm3.Text) - 4), Age), 2)
            Else
                dRider1Premiumrate = Math.Round(dEBI2.getValueLookUp("WOPCIR_FEMALE_RATE", CShort(Convert.ToInt64(txtFRDRiderTerm3.Text) - 4), Age), 2)
            End If


            dFreq = 0
            ' Premium frequency factor: Yearly uses 1, Half-Yearly uses 0.535, and every other
            ' mode uses 0.0933.
            If cmbPODPaymentMode.Text = "Yearly" Then
                dFreq = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                dFreq = 0.535
            Else
                dFreq = 0.0933
            End If

            ' Worked example for a yearly payer aged 50 with the loading: a sum assured of 50000
            ' at a rate of 2.5 gives 50000 × 2.5 / 1000 × 1 = 125. The loading is 125 × 0.25 =
            ' 31.25, service tax is 156.25 × 0.12 = 18.75, and cess is 18.75 × 0.03 = 0.5625.
            dRiderModalPremium = Convert.ToDouble(txtFRDRiderSA3.Text) * dRider1Premiumrate / 1000 * dFreq

            dNSAGE = dRiderModalPremium * dNSAGERate

            dServiceTax = (dRiderModalPremium + dNSAGE) * 0.12
            dEducationCess = dServiceTax * 0.03


            ' The rounded rider total (176 in the example above) must not exceed 30% of the modal
            ' premium. Otherwise the rider is zeroed and unticked.
            If (Convert.ToInt64(txtPODModalPremium.Text) * 0.3) < Math.Round(dRiderModalPremium + dNSAGE + dServiceTax + dEducationCess) Then

                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0

                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            Else
                txtFRDRiderPremium3.Text = ExcelRound(dRiderModalPremium)
                txtFRDRiderNSAGE.Text = ExcelRound(dNSAGE)
                txtFRDRiderST.Text = ExcelRound(dServiceTax)
                txtFRDRiderEC.Text = ExcelRound(dEducationCess)
                ' The total is the sum of the individually rounded parts, so it matches the boxes
                ' shown rather than the unrounded figure.
                txtFRDRiderTotalPremium.Text = ExcelRound(dRiderModalPremium) + ExcelRound(dNSAGE) + ExcelRound(dServiceTax) + ExcelRound(dEducationCess)

            End If

            ' A second cap applies only when AgeProofType is True: a rider sum assured above
            ' 1000000 is rejected. This check runs after the 30% check, whose reset to 0 cannot
            ' trigger it.
            If Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000 And AgeProofType((AgeProof)) = True Then
                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0

                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            End If
        Else
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' The upfront figures for this product come only from the rider calculation.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        CalculateRider3()
    End Sub


    ''' <summary>
    ''' Ignores changes made before loading completes. After that, every tick or untick, and every
    ''' sum-assured change forwarded here, recalculates the rider.
    ''' </summary>
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFRDRider3.CheckedChanged
        If LoadComplete = False Then
            Exit Sub
        Else

            CalculateRider3()
        End If

    End Sub

#End Region

#End Region 'Stage1




End Class
