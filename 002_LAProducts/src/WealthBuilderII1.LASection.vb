' Loads a saved application's product and LA details from PQS_LA_PRODUCT_DETAILS into this product
' form, and reacts to edits made on it afterwards. Edits to the LA proof, MICR, PIN and checkbox
' controls all go through ChangeInLASection, which calls SetLADetails and then has objFrmProduct
' push LA data to every product. UpdateLASection works the other way: it copies shared values into
' this form and locks those controls. Most other handlers act only once LoadComplete is True, so
' filling controls during loading does not start recalculations such as PopulateTerm,
' PopulateUpfront, UpDatePremiumAmount or populateRider. Sum assured comes from the annual premium
' and the SA percentage, and AgeorPCDChange checks the age against the chosen term before calling
' calculateSAmultiple.
Partial Public Class WealthBuilderII1
    Inherits LAProducts.Product

    ''' <summary>
    ''' Every row matching the application number is applied in turn, so if several rows match, the
    ''' last one's values stay on the form. If no row matches, the controls keep whatever they
    ''' already held. A Nothing strAppNo is sent as String.Empty, so the parameter always has a
    ''' value.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim objConnection As New OleDb.OleDbConnection
        Dim objcmd As New OleDb.OleDbCommand
        Dim objDataReader As OleDb.OleDbDataReader = Nothing

        objConnection.ConnectionString = ConnectionString
        ' The connection is opened before the Try, so if Open throws, the Finally block never runs
        ' and there is nothing to close.
        objConnection.Open()
        Try
        ' OleDb binds the ? placeholders by position, so the name given to AddWithValue is only a
        ' label and the order of the Parameters is what matters.
        objcmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objcmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objcmd.Connection = objConnection
        objDataReader = objcmd.ExecuteReader
        Do While objDataReader.Read
            ' The payment mode combo is set from the stored MODEOFPAYMENT, which also decides the
            ' ECS city visibility.
            cmbPODPaymentMode.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            If objDataReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(objDataReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            ' These assignments convert the column value straight to text, so a DBNull here throws
            ' InvalidCastException and leaves every later field unset. Only MULTIPLIER and RICH
            ' further down are guarded against DBNull.
            txtPODModalPremium.Text = objDataReader("MODALPREMIUM")
            txtPODAnnualPremium.Text = objDataReader("ANNUALPREMIUM")
            txtPODSumAssured.Text = objDataReader("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = objDataReader("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(objDataReader("SalesChannel"), Me.cmbSalesChannel)
            AppNo = objDataReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objDataReader("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDataReader("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDataReader("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)

            MicrCode = objDataReader("MICR_CODE")
            PinCode = objDataReader("PIN_CODE")
            TotalFPD = objDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted". Any other text,
            ' or a DBNull (whose ToString is empty), gives False.
            IsSignedBI = IIf(objDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader("NOM_AP").ToString = "Submitted", True, False)


            ' The premium option is mapped to a CmbPPo index: "Regular pay" gives 0. Any other
            ' option with PAYMENTTERM 5 gives 1, and with any other term, such as 10, gives 2.
            If objDataReader("Premium_Option") = "Regular pay" Then
                CmbPPo.SelectedIndex = 0
            Else
                If Convert.ToDouble(objDataReader("PAYMENTTERM")) = 5 Then
                    CmbPPo.SelectedIndex = 1
                Else
                    CmbPPo.SelectedIndex = 2
                End If

            End If
            cmbTerm.SelectedIndex = GetComboText(objDataReader("PRODUCTTERM"), Me.cmbTerm)
            txtPODAnnualPremium.Text = objDataReader("ANNUALPREMIUM")

            cmbSalesChannel.SelectedIndex = GetComboText(objDataReader("SalesChannel"), Me.cmbSalesChannel)
            txtFRDGrowth.Text = objDataReader("MAXIMISER")
            txtFRDBalance.Text = objDataReader("BALANCER")
            txtFRDProtecter.Text = objDataReader("PROTECTOR")
            txtFRDPreserver.Text = objDataReader("PRESERVER")

            ' A DBNull MULTIPLIER or RICH is shown as 0 instead of throwing.
            txtFRDMultiplier.Text = IIf(IsDBNull(objDataReader("MULTIPLIER")), 0, objDataReader("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(objDataReader("RICH")), 0, objDataReader("RICH"))


            txtFRDRiderSA3.Text = objDataReader("WOPR_SA")
            txtFRDRiderTerm3.Text = objDataReader("WOPR_TERM")
            AppNo = objDataReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objDataReader("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDataReader("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDataReader("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)

            MicrCode = objDataReader("MICR_CODE")
            PinCode = objDataReader("PIN_CODE")
            TotalFPD = objDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            IsSignedBI = IIf(objDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader("NOM_AP").ToString = "Submitted", True, False)

            ' cmbPortfolio's change handler only rearranges the fund fields once LoadComplete is
            ' True, so loading this value leaves the fund text boxes as just read.
            cmbPortfolio.SelectedIndex = GetComboText(objDataReader("LSRP_PORTFOLIO").ToString, Me.cmbPortfolio)

            ' The PAN column is trimmed and upper-cased before comparing, so " pan " sets IsPan.
            ' Because the three target texts differ, at most one of the three flags can come out
            ' True. The NRI text must match exactly, including its typographic apostrophe.
            IsPan = IIf(objDataReader("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objDataReader("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objDataReader("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        Loop
        Finally
            ' The reader is Nothing if ExecuteReader threw, hence the check. It is closed before
            ' the connection.
            If objDataReader IsNot Nothing Then objDataReader.Close()
            objcmd.Dispose()
            objConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The LA detail handlers below call this without checking LoadComplete. So when
    ''' LoadDataonProduct or UpdateLASection moves one of the LA combos to a different index, the
    ''' change is also sent to all products.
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

    ''' <summary>
    ''' Copies the shared LA values into this product and disables each matching control, leaving
    ''' them read-only on this form. An intAddressOrPhotoProof, intIdentityProof or intIncomeProof
    ''' outside -1 to the combo's last index throws ArgumentOutOfRangeException.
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

    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If LoadComplete Then
            If Me.CmbPPo.Text = "Regular pay" Then
                txtPODPPT.Text = Convert.ToString(Me.cmbTerm.SelectedItem)
                cmbTerm.Text = txtPODPPT.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The form is disposed and set to Nothing at the end of every click, so each click builds a
    ''' new top-up form from the current annual premium and term. CDbl throws if txtPODAnnualPremium
    ''' is empty or not numeric.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btntopup.Click
        If IsNothing(frmtopup_WB) Then
            Dim intIndex As Integer
            frmtopup_WB = New frmTopUpNew
            frmtopup_WB.CloseMe = False

            frmtopup_WB.AnnualPremium = CDbl(Me.txtPODAnnualPremium.Text)
            frmtopup_WB.PensionProduct = False


            ' Each of the 10 year combos is refilled with years 1 up to the term while its
            ' selected index is kept; a term of "15" gives items 1 to 15. intIndex starts at 0 and
            ' carries over from the previous combo when a combo is empty. If the kept index is
            ' past the new item count, for example 12 with a term of 10, setting SelectedIndex
            ' throws.
            For iCount As Integer = 1 To 10
                If frmtopup_WB.GetRequiredTopUp_YearCombo(iCount).Items.Count > 0 Then
                    intIndex = frmtopup_WB.GetRequiredTopUp_YearCombo(iCount).SelectedIndex
                End If
                frmtopup_WB.GetRequiredTopUp_YearCombo(iCount).Items.Clear()

                For Loopvar As Integer = 1 To Integer.Parse(Me.cmbTerm.Text)
                    frmtopup_WB.GetRequiredTopUp_YearCombo(iCount).Items.Add(Loopvar)
                Next
                frmtopup_WB.GetRequiredTopUp_YearCombo(iCount).SelectedIndex = intIndex
            Next
        End If
        ' Both checks run after the modal dialog closes, so when SavedSuccessfully and CloseMe are
        ' both True the button ends up gray.
        frmtopup_WB.ShowDialog()
        If frmtopup_WB.SavedSuccessfully Then
            btntopup.BackColor = System.Drawing.Color.White

        End If
        If frmtopup_WB.CloseMe = True Then
            btntopup.BackColor = System.Drawing.Color.Gray
        End If
        ' This always runs, so the IsNothing test above is always True on the next click.
        frmtopup_WB.Dispose()
        frmtopup_WB = Nothing
    End Sub

    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If LoadComplete Then
            ' "LifeCycle Based" hides the manual fund fields and sets a fixed growth/protector
            ' split by age band. The same values go both into the text boxes and into EbiInput.
            If cmbPortfolio.Text = "LifeCycle Based" Then
                lblFundAllocation.Visible = False
                lblFRDGrowth.Visible = False
                lblFRDMultiplier.Visible = False
                lblFRDRICH.Visible = False
                lblFRDPreserver.Visible = False
                lblFRDProtecter.Visible = False
                Me.Label14.Visible = False
                lblFRDBalanced.Visible = False
                txtFRDBalance.Visible = False
                txtFRDGrowth.Visible = False
                txtFRDMultiplier.Visible = False
                txtFRDPreserver.Visible = False
                txtFRDProtecter.Visible = False
                txtFRDRICH.Visible = False
                txtMaximiserV.Visible = False

                ' Each band includes its upper age, and the growth share falls by 0.10 per band.
                ' Age 26 gives 0.85/0.15, age 30 gives 0.75/0.25, and age 70 gives 0.35/0.65. An
                ' age of 18 or less matches no band and leaves the previous values in place.
                If Age > 18 And Age <= 26 Then
                    txtFRDGrowth.Text = 0.85
                    txtFRDProtecter.Text = 0.15
                    EbiInput.MultiCapGrowthPCT = 0.85
                    EbiInput.IncomePCT = 0.15
                ElseIf Age > 26 And Age <= 36 Then
                    txtFRDGrowth.Text = 0.75
                    txtFRDProtecter.Text = 0.25

                    EbiInput.MultiCapGrowthPCT = 0.75
                    EbiInput.IncomePCT = 0.25
                ElseIf Age > 36 And Age <= 46 Then
                    txtFRDGrowth.Text = 0.65
                    txtFRDProtecter.Text = 0.35

                    EbiInput.MultiCapGrowthPCT = 0.65
                    EbiInput.IncomePCT = 0.35
                ElseIf Age > 46 And Age <= 56 Then
                    txtFRDGrowth.Text = 0.55
                    txtFRDProtecter.Text = 0.45

                    EbiInput.MultiCapGrowthPCT = 0.55
                    EbiInput.IncomePCT = 0.45
                ElseIf Age > 56 And Age <= 66 Then
                    txtFRDGrowth.Text = 0.45
                    txtFRDProtecter.Text = 0.55

                    EbiInput.MultiCapGrowthPCT = 0.45
                    EbiInput.IncomePCT = 0.55
                ElseIf Age > 66 Then
                    txtFRDGrowth.Text = 0.35
                    txtFRDProtecter.Text = 0.65

                    EbiInput.MultiCapGrowthPCT = 0.35
                    EbiInput.IncomePCT = 0.65
                End If
            Else
                ' Any other portfolio shows every fund field again and zeroes them all, so the
                ' allocation has to be entered again by hand.
                lblFundAllocation.Visible = True
                lblFRDGrowth.Visible = True
                lblFRDMultiplier.Visible = True
                lblFRDRICH.Visible = True
                lblFRDPreserver.Visible = True
                lblFRDProtecter.Visible = True
                Me.Label14.Visible = True
                lblFRDBalanced.Visible = True
                txtFRDBalance.Visible = True
                txtFRDGrowth.Visible = True
                txtFRDMultiplier.Visible = True
                txtFRDPreserver.Visible = True
                txtFRDProtecter.Visible = True
                txtFRDRICH.Visible = True
                txtMaximiserV.Visible = True
                txtFRDBalance.Text = 0
                txtFRDGrowth.Text = 0
                txtFRDMultiplier.Text = 0
                txtFRDPreserver.Text = 0
                txtFRDProtecter.Text = 0
                txtFRDRICH.Text = 0
                txtMaximiserV.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' SinglePayValidity must return a string, never Nothing, or Length throws. On a non-empty
    ''' message the sum assured is reset to 1.25 times the annual premium, for example 100000
    ''' becomes 125000. Setting the text fires txtPODSumAssured_TextChanged.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim msgInvalidSA As String = SinglePayValidity()
        If msgInvalidSA.Length > 0 Then
            MessageBox.Show(msgInvalidSA, StrProductName)
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        End If
    End Sub

    Private Sub txtFRDRGFFund_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' onlynumber's result becomes Handled, and True stops the key from reaching the box. This
    ''' covers five fund boxes; txtFRDBalance is not among them.
    ''' </summary>
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress
        Dim incode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(incode)
    End Sub

    ''' <summary>
    ''' Upfront values are repopulated before validation runs, so ValidateInputData sees the values
    ''' for the new term.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If LoadComplete Then
            PopulateUpfront()
            ValidateInputData()
        End If
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty, and a non-numeric TotalFPD throws FormatException. The
    ''' three boxes are enabled only for the first FPD payment mode with TotalFPD of 45000 or more:
    ''' "50000" enables them. "44999.99", or any other mode, disables them and clears all three
    ''' flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True

            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Together with the two handlers below, this keeps at most one of IsPan, IsForm60 and
    ''' IsPanDeclarationNRI True. Whichever becomes True clears the other two, while a flag becoming
    ''' False changes nothing else.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    ''' <summary>
    ''' For Age above 50 the SA percentage is locked to its first item. Changing that index fires
    ''' cmbPODSAPerc_SelectedIndexChanged, and so CalculateSA runs again. calculateSAmultiple runs
    ''' whatever the age or load state.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If Me.Age > 50 Then
            Me.cmbPODSAPerc.Enabled = False
            ' A combo with no selection is left without one. Only an existing selection is moved
            ' to index 0.
            If cmbPODSAPerc.SelectedIndex > -1 Then
                cmbPODSAPerc.SelectedIndex = 0
            End If

        Else
            Me.cmbPODSAPerc.Enabled = True
        End If

        If LoadComplete Then
            If Me.cmbTerm.SelectedIndex > -1 Then
                Dim intProductTerm As Integer = 0
                intProductTerm = Convert.ToInt32(cmbTerm.SelectedItem)
                ' Age plus term is checked against intMaxAgeAtMaturity; for example, age 55 with a
                ' 20-year term gives 75. Going over only shows a warning and changes no value.
                If Me.Age + intProductTerm > intMaxAgeAtMaturity Then
                    MessageBox.Show(String.Concat("Invalid Age, Min Entry Age is ", intMinAge.ToString(), " and  maturity allowed age is ", intMinAgeAtMaturity.ToString(), " yrs"), StrProductName)
                End If
            End If
        End If

        calculateSAmultiple()
    End Sub

    ''' <summary>
    ''' The comparison ignores case because of ToUpper. Either branch sets the rider amounts and
    ''' terms to 0. Unchecking chkIncomeRider fires its handler, which calls populateRider when the
    ''' state actually changes.
    ''' </summary>
    Private Sub cmbRider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRider.SelectedIndexChanged
        If LoadComplete Then
            If cmbRider.Text.ToUpper = "YES" Then
                Me.chkIncomeRider.Visible = True
                lblFRDinfo2.Visible = True
                lblFRDinfo3.Visible = True
                txtIncomeSArider.Visible = True
                txtIncomeriderTerm.Visible = True
                txtFRDRiderSA3.Clear()
                txtFRDRiderTerm3.Clear()
                Me.txtIncomeSArider.Clear()
                Me.txtIncomeriderTerm.Clear()
                Me.chkIncomeRider.CheckState = CheckState.Unchecked

                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0
            Else
                Me.chkAccidentrider.Visible = False
                Me.chkIncomeRider.Visible = False
                lblFRDinfo2.Visible = False
                lblFRDinfo3.Visible = False
                txtFRDRiderSA3.Visible = False
                txtFRDRiderTerm3.Visible = False
                Me.txtIncomeSArider.Visible = False
                Me.txtIncomeriderTerm.Visible = False
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty modal premium is replaced by 0, so UpDatePremiumAmount always gets numeric text.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            End If
            UpDatePremiumAmount()
        End If
    End Sub

    ''' <summary>
    ''' After loading, a new premium payment option rebuilds the term list through PopulateTerm.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        If LoadComplete Then
            PopulateTerm()
        End If
    End Sub

    ''' <summary>
    ''' Both rider checkboxes feed the same populateRider recalculation once loading is complete.
    ''' </summary>
    Private Sub chkAccidentrider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAccidentrider.CheckedChanged
        If LoadComplete Then
            populateRider()
        End If
    End Sub

    Private Sub chkIncomeRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncomeRider.CheckedChanged
        If LoadComplete Then
            populateRider()
        End If
    End Sub

    ''' <summary>
    ''' Only after loading does a new SA percentage recalculate the sum assured. The changes that
    ''' AgeorPCDChange makes to this combo come back here too.
    ''' </summary>
    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        If LoadComplete Then
            CalculateSA()
        End If
    End Sub

    ''' <summary>
    ''' AgeorPCDChange runs first, so for Age above 50 the percentage may already have been reset
    ''' before it is read. "125" gives 1.25 times the annual premium and anything else gives 10
    ''' times, so 100000 becomes 125000 or 1000000. Writing the text fires
    ''' txtPODSumAssured_TextChanged, so AgeorPCDChange and its warning can run again.
    ''' </summary>
    Public Sub CalculateSA()
        AgeorPCDChange()
        If cmbPODSAPerc.Text = "125" Then
            txtPODSumAssured.Text = Convert.ToInt64(Me.txtPODAnnualPremium.Text) * 1.25
        Else
            txtPODSumAssured.Text = Convert.ToInt64(Me.txtPODAnnualPremium.Text) * 10
        End If
    End Sub

    ''' <summary>
    ''' Any sum assured change after loading, typed or computed, re-runs the age checks and
    ''' calculateSAmultiple.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If LoadComplete Then
            AgeorPCDChange()
        End If
    End Sub

End Class
