' Loads a saved application's product details from the PQS_LA_PRODUCT_DETAILS table into this
' product screen, and keeps the screen's life-assured, fund, rider, top-up and PAN controls
' consistent as the user edits them. Most event handlers do nothing until LoadComplete is True, so
' values set while the screen is filling do not start recalculation. Edits to the life-assured
' fields go through ChangeInLASection, which passes them to the other products through
' objFrmProduct, while UpdateLASection does the reverse: it copies shared values from Common and
' locks those fields.
Imports System.Data.OleDb
Partial Public Class EliteLifeII
    Inherits Product
    ''' <summary>
    ''' Reads every row for the application number and writes it onto the controls and properties,
    ''' so if several rows match, the last row's values are the ones left on screen.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim myConnection As New OleDbConnection
        Dim myCommand As New OleDbCommand
        Dim myReader As OleDbDataReader
        myConnection.ConnectionString = ConnectionString
        ' The connection is opened before the Try, so if opening fails there is no reader or
        ' connection left to clean up in the Finally block.
        myConnection.Open()
        Try
        myCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to the ? marker, not by name; a Nothing application
        ' number is sent as an empty string.
        myCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        myCommand.Connection = myConnection
        myReader = myCommand.ExecuteReader()
        While myReader.Read
            ' The payment-mode combo is set from the saved record for each row. One pay saves
            ' "One pay", which the combo lacks, so it keeps the first entry as before.
            Me.cmbPODPaymentMode.SelectedIndex = Math.Max(0, Common.GetComboText(myReader("MODEOFPAYMENT"), cmbPODPaymentMode))
            ' Only the exact value "Monthly-ECS" shows the ECS city controls and loads their saved
            ' selection; any other mode hides them.
            If myReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(myReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = myReader("MODALPREMIUM")
            txtPODTerm.Text = myReader("PRODUCTTERM")
            txtPODAnnualPremium.Text = myReader("ANNUALPREMIUM")
            txtPODSumAssured.Text = myReader("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = myReader("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(myReader("SalesChannel"), cmbSalesChannel)
            Me.AppNo = myReader("APPLICATION_FORM_NO")
            cmbTerm.Text = myReader("PRODUCTTERM")
            'Adding Product Detais
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(myReader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(myReader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(myReader("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            Me.MicrCode = myReader("MICR_CODE")
            Me.PinCode = myReader("PIN_CODE")
            Me.TotalFPD = myReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(myReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' A proof flag is True only when the stored text is exactly "Submitted"; any other
            ' text, including an empty value, gives False.
            Me.IsSignedBI = IIf(myReader("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(myReader("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(myReader("NOM_AP").ToString = "Submitted", True, False)
            If Convert.ToDouble(myReader("PAYMENTTERM")) = 5 Then
                CmbPPo.SelectedIndex = 1
            Else
                CmbPPo.SelectedIndex = 0
            End If
            txtPODAnnualPremium.Text = myReader("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(myReader("SalesChannel"), cmbSalesChannel)
            txtFRDGrowth.Text = myReader("MAXIMISER")
            txtFRDBalance.Text = myReader("BALANCER")
            txtFRDProtecter.Text = myReader("PROTECTOR")
            txtFRDPreserver.Text = myReader("PRESERVER")
            ' MULTIPLIER, RICH and MAXIMISER5 show 0 when the column is null.
            txtFRDMultiplier.Text = IIf(IsDBNull(myReader("MULTIPLIER")), 0, myReader("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(myReader("RICH")), 0, myReader("RICH"))
            txtFRDRiderSA3.Text = myReader("WOPR_SA")
            txtFRDRiderTerm3.Text = myReader("WOPR_TERM")
            txtFRDMaxV.Text = IIf(IsDBNull(myReader("MAXIMISER5")), 0, myReader("MAXIMISER5"))
            Me.AppNo = myReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(myReader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(myReader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(myReader("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            Me.MicrCode = myReader("MICR_CODE")
            Me.PinCode = myReader("PIN_CODE")
            Me.TotalFPD = myReader("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(myReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            Me.IsSignedBI = IIf(myReader("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(myReader("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(myReader("NOM_AP").ToString = "Submitted", True, False)
            cmbPortfolio.SelectedIndex = Common.GetComboText(myReader("LSRP_PORTFOLIO").ToString(), cmbPortfolio)

            ' The PAN column is trimmed and upper-cased before it is compared, so at most one of
            ' these three flags can be True; a value that matches none of the three clears all of
            ' them.
            Me.IsPan = IIf(myReader("PAN").ToString().Trim.ToUpper() = "PAN", True, False)
            Me.IsForm60 = IIf(myReader("PAN").ToString().Trim.ToUpper() = "FORM60/61", True, False)
            Me.IsPanDeclarationNRI = IIf(myReader("PAN").ToString().Trim.ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        ' The reader may still be Nothing if ExecuteReader threw, so it is closed only when it was
        ' created.
        If myReader IsNot Nothing Then myReader.Close()
        myCommand.Dispose()
        myConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears Common.blnSetData, pushes this screen's life-assured values through SetLADetails, and
    ''' then has the product form copy them to every product, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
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

    ''' <summary>
    ''' Fills the life-assured fields from the values held in Common and disables each one, so that
    ''' on this product they can only be changed from the product that owns them. Setting a combo
    ''' index here can raise its SelectedIndexChanged handler above, which calls ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        Me.MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        Me.PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        Me.IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        Me.IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the term list when the premium payment option changes, but only after loading has
    ''' finished.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = True Then
            Me.PopulateTerm()
        End If
    End Sub

    ''' <summary>
    ''' The top-up form is created the first time only and kept between clicks, so its entries
    ''' survive until the form sets CloseMe and is disposed below.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click

        Dim iIndex As Integer
        If IsNothing(frmtopup_PINSUP) = True Then
            frmtopup_PINSUP = New frmTopUpNew

            frmtopup_PINSUP.CloseMe = False

            frmtopup_PINSUP.ProductTerm = Me.txtPODTerm.Text
            frmtopup_PINSUP.AnnualPremium = CDbl(Me.txtPODAnnualPremium.Text)
            frmtopup_PINSUP.PensionProduct = False
            Dim iRequireTopUpYears As Integer
            ' For each of the ten year combos, the selected index is noted, the items are replaced
            ' with the years 1 to the policy term, and the noted index is selected again. When a
            ' combo is empty, iIndex keeps the value from the previous combo, which starts at 0.
            ' For example, a term of 10 gives the items 1 to 10.
            For iRequireTopUpYears = 1 To 10
                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(iRequireTopUpYears).Items.Count > 0 Then
                    iIndex = frmtopup_PINSUP.GetRequiredTopUp_YearCombo(iRequireTopUpYears).SelectedIndex
                End If
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(iRequireTopUpYears).Items.Clear()
                ' Integer.Parse throws if the term box does not hold a whole number.
                For Count As Integer = 1 To Integer.Parse(Me.txtPODTerm.Text)
                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(iRequireTopUpYears).Items.Add(Count)
                Next
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(iRequireTopUpYears).SelectedIndex = iIndex
            Next

        End If
        frmtopup_PINSUP.ShowDialog()
        ' A white button shows that the top-up details were saved.
        If (CBool(frmtopup_PINSUP.SavedSuccessfully) = True) Then
            btntopup.BackColor = Color.White
        End If

        ' When the form asks to close, it is disposed and the field is reset, so the next click
        ' builds a new form and the button goes back to gray.
        If (frmtopup_PINSUP.CloseMe = True) Then
            frmtopup_PINSUP.Dispose()
            frmtopup_PINSUP = Nothing
            btntopup.BackColor = Color.Gray
        End If

    End Sub
    ''' <summary>
    ''' The "Fixed" portfolio shows the fund boxes for the user to fill in. Any other portfolio
    ''' hides them and applies the age-based split in showFunds.
    ''' </summary>
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If Me.LoadComplete = True Then
            If Me.cmbPortfolio.Text = "Fixed" Then
                showFunds(True)
            Else
                showFunds(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the fund labels and boxes and zeroes every fund box. When the boxes are
    ''' hidden, it writes a fixed Growth/Protector split for the age and sets the matching fractions
    ''' on EbiInput.
    ''' </summary>
    Private Sub showFunds(ByVal show As Boolean)
        Me.lblFRDBalanced.Visible = show
        Me.lblFRDGrowth.Visible = show
        Me.lblFRDMultiplier.Visible = show
        Me.lblFRDPreserver.Visible = show
        Me.lblFRDProtecter.Visible = show
        Me.lblFRDRICH.Visible = show
        Me.lblFRDMaxV.Visible = show
        Me.lblFundAllocation.Visible = show

        Me.txtFRDBalance.Visible = show
        Me.txtFRDGrowth.Visible = show
        Me.txtFRDMultiplier.Visible = show
        Me.txtFRDPreserver.Visible = show
        Me.txtFRDProtecter.Visible = show
        Me.txtFRDRICH.Visible = show
        Me.txtFRDMaxV.Visible = show

        Me.txtFRDBalance.Text = 0
        Me.txtFRDGrowth.Text = 0
        Me.txtFRDMultiplier.Text = 0
        Me.txtFRDPreserver.Text = 0
        Me.txtFRDProtecter.Text = 0
        Me.txtFRDRICH.Text = 0
        Me.txtFRDMaxV.Text = 0
        If Not (show) Then
            Me.txtFRDBalance.Text = 0
            Me.txtFRDGrowth.Text = 0
            Me.txtFRDMultiplier.Text = 0
            Me.txtFRDPreserver.Text = 0
            Me.txtFRDProtecter.Text = 0
            Me.txtFRDRICH.Text = 0
            Me.txtFRDMaxV.Text = 0
            Me.lblFundAllocation.Visible = False

            ' The Growth share falls by ten points for each ten-year age band, and Protector takes
            ' the rest. For example, Age 40 falls in the band from 36 up to 46 and gets 65 and 35,
            ' with EbiInput set to 0.65 and 0.35.
            If Me.Age < 26 Then
                Me.txtFRDGrowth.Text = 85
                Me.txtFRDProtecter.Text = 15
                EbiInput.MultiCapGrowthPCT = 0.85
                EbiInput.IncomePCT = 0.15
            ElseIf (Me.Age >= 26 And Age < 36) Then
                Me.txtFRDGrowth.Text = 75
                Me.txtFRDProtecter.Text = 25
                EbiInput.MultiCapGrowthPCT = 0.75
                EbiInput.IncomePCT = 0.25
            ElseIf (Me.Age >= 36 And Age < 46) Then
                Me.txtFRDGrowth.Text = 65
                Me.txtFRDProtecter.Text = 35
                EbiInput.MultiCapGrowthPCT = 0.65
                EbiInput.IncomePCT = 0.35
            ElseIf (Me.Age >= 46 And Age < 56) Then
                Me.txtFRDGrowth.Text = 55
                Me.txtFRDProtecter.Text = 45
                EbiInput.MultiCapGrowthPCT = 0.55
                EbiInput.IncomePCT = 0.45

            ElseIf (Me.Age >= 56 And Age < 66) Then
                Me.txtFRDGrowth.Text = 45
                Me.txtFRDProtecter.Text = 55
                EbiInput.MultiCapGrowthPCT = 0.45
                EbiInput.IncomePCT = 0.55
            ElseIf (Me.Age >= 66) Then
                Me.txtFRDGrowth.Text = 35
                Me.txtFRDProtecter.Text = 65
                EbiInput.MultiCapGrowthPCT = 0.35
                EbiInput.IncomePCT = 0.65
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the rider term: the premium paying term when the rider would end by the rider exit
    ''' age and the age is within the rider entry limits, 0 when the age is outside those limits, or
    ''' the years left until the exit age otherwise. For example, with an exit age of 65, a paying
    ''' term of 35 and Age 40, the sum 75 exceeds 65, so the result is 25.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer

        If LoadComplete = False Then
            ' Exit Function without a value returns 0 for an Integer function, so the rider term
            ' is 0 until loading has finished.
            Exit Function
        End If
        If Not (Me.txtPODPPT.Text = "") Then
            If Integer.Parse(Me.txtPODPPT.Text) + Me.Age <= Me.intRiderExitAge Then

                If Me.Age >= Me.intMinRiderEntryAge And Me.Age <= Me.intMaxRiderEntryAge Then
                    Return Integer.Parse(txtPODPPT.Text)
                Else
                    Return 0
                End If
            Else
                Return (Me.intRiderExitAge - Me.Age)
            End If
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Follows the same rules as PopulateRiderTerm, but every non-zero result is capped at 30. For
    ''' example, a paying term of 35 that fits within the exit age returns 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = False Then
            Exit Function
        End If
        If Not (Me.txtPODPPT.Text = "") Then
            If Integer.Parse(Me.txtPODPPT.Text) + Me.Age <= Me.intRiderExitAge Then
                If Me.Age >= Me.intMinRiderEntryAge And Me.Age <= Me.intMaxRiderEntryAge Then
                    If Integer.Parse(txtPODPPT.Text) >= 30 Then
                        Return 30
                    Else
                        Return Integer.Parse(txtPODPPT.Text)
                    End If
                Else
                    Return 0
                End If
            Else
                Dim iResult As Integer
                iResult = Me.intRiderExitAge - Me.Age
                If iResult >= 30 Then
                    iResult = 30
                End If
                Return iResult
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Riders are recalculated after the sum assured is accepted, and only when
    ''' SumAssuredSustability returns True.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If LoadComplete = True Then
            If SumAssuredSustability() = True Then
                Me.populateRider()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Common.onlynumber's result becomes e.Handled, and a True value stops the key from reaching
    ''' the fund box.
    ''' </summary>
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress, txtFRDPreserver.KeyPress
        Dim eChar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(eChar)
    End Sub
    ''' <summary>
    ''' Applies the new term's boundary values first, so the upfront figures and riders that follow
    ''' are worked out against them.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If LoadComplete = True Then
            setBoundaryValues()
            Me.PopulateUpfront()
            Me.populateRider()
        End If
    End Sub
    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        If LoadComplete = True Then
            Me.populatePremiumAmount()
        End If
    End Sub

    ''' <summary>
    ''' Any exception from PopulateUpfront is shown in a message box, not passed to the caller.
    ''' </summary>
    Public Sub CalculateSA()
        'UPFRONT BOOSTER ADDITION
        If LoadComplete = True Then
            Try
                Me.PopulateUpfront()
            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub
    ''' <summary>
    ''' After an age or date change, the term list is rebuilt first, then the boundaries, validation
    ''' and riders, each using the result of the step before.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            If cmbTerm.SelectedIndex > -1 Then
                Dim strTerm As Integer = 0
                strTerm = Convert.ToInt32(cmbTerm.SelectedItem)
            End If
            PopulateTerm()
            setBoundaryValues()
            Me.ValidateInputData()
            Me.populateRider()
        End If
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Me.Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged

        Me.Enable_PAn()

    End Sub
    ''' <summary>
    ''' PAN choices are offered only when the first-premium payment mode is the first combo entry
    ''' and TotalFPD is at least 45000. For example, 50000 enables the three boxes, while 40000
    ''' disables them and clears all three flags. An empty TotalFPD changes nothing, and text that
    ''' is not numeric makes Double.Parse throw.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
    ''' The three PAN options are kept mutually exclusive: setting one clears the other two flags.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' The override has an empty body, so the base class's InitLayout does not run for this class.
    ''' </summary>
    Protected Overrides Sub InitLayout()

    End Sub

    ''' <summary>
    ''' "YES" is matched without regard to case. Choosing it shows the income rider controls and
    ''' zeroes their values. Any other choice hides all rider controls, zeroes them, and unchecks
    ''' both rider boxes, and each uncheck that changes a box runs populateRider through the
    ''' handlers below.
    ''' </summary>
    Private Sub cmbRider_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRider.SelectedIndexChanged
        If LoadComplete = True Then
            If cmbRider.Text.ToUpper = "YES" Then
                Me.chkIncomeRider.Visible = True
                lblFRDinfo2.Visible = True
                lblFRDinfo3.Visible = True
                Me.txtIncomeSArider.Visible = True
                Me.txtIncomeriderTerm.Visible = True
                Me.txtFRDRiderSA3.Text = 0
                Me.txtFRDRiderTerm3.Text = 0
                Me.txtIncomeSArider.Text = 0
                Me.txtIncomeriderTerm.Text = 0
                Me.chkIncomeRider.CheckState = CheckState.Unchecked
            Else
                Me.chkAccidentrider.Visible = False
                Me.chkIncomeRider.Visible = False
                lblFRDinfo2.Visible = False
                lblFRDinfo3.Visible = False
                Me.txtFRDRiderSA3.Visible = False
                Me.txtFRDRiderTerm3.Visible = False
                Me.txtIncomeSArider.Visible = False
                Me.txtIncomeriderTerm.Visible = False
                Me.txtFRDRiderSA3.Text = 0
                Me.txtFRDRiderTerm3.Text = 0
                Me.txtIncomeSArider.Text = 0
                Me.txtIncomeriderTerm.Text = 0
                Me.chkAccidentrider.CheckState = CheckState.Unchecked
                Me.chkIncomeRider.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any change in either rider box recalculates the riders once loading has finished.
    ''' </summary>
    Private Sub chkAccidentrider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccidentrider.CheckedChanged
        If LoadComplete = True Then
            Me.populateRider()
        End If
    End Sub
    Private Sub chkIncomeRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncomeRider.CheckedChanged
        If LoadComplete = True Then
            Me.populateRider()
        End If
    End Sub

End Class
