' Loads, edits and prices the life-assured details and riders for one product form.
' LoadDataonProduct fills the controls from the stored application row. The change handlers push
' any life-assured edit out through ChangeInLASection, and UpdateLASection copies shared values in
' and locks those controls. The Regular and Limited check boxes pick the product code and the
' allowed terms. CalculateRider3 prices rider 3 from the modal premium, age, gender and payment
' mode, and only runs once LoadComplete is set, so it must follow form loading.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Resources
Imports System.xml
Imports LAProducts.Common
Partial Public Class LifeTimePremier
    Inherits LAProducts.Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conn As New OleDb.OleDbConnection
        Dim cmd As New OleDb.OleDbCommand
        conn.ConnectionString = ConnectionString
        conn.Open()
        ' OleDb binds the ? marker by position, so the parameter name is only a label; a Nothing
        ' application number is sent as an empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmd.Connection = conn
        Dim rst As OleDb.OleDbDataReader = Nothing
        Try
        rst = cmd.ExecuteReader
        ' Every matching row overwrites the same controls, so with several rows the last one read
        ' decides what is shown.
        While rst.Read
            ' Setting SelectedIndex here raises the combo handlers, so loading can already trigger
            ' ChangeInLASection and other change logic.
            cmbPODPaymentMode.SelectedIndex = GetComboText(rst("MODEOFPAYMENT"), cmbPODPaymentMode)
            If rst("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(rst("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = rst("MODALPREMIUM")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(rst("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            ' Only the exact text "5" ticks ChkLimited, which runs SetPrimiumPayingterm and
            ' replaces the term list with the single limited term. Any other value leaves both
            ' check boxes as they are.
            If rst("PAYMENTTERM") = "5" Then
                ChkLimited.Checked = True
            End If
            txtPODAnnualPremium.Text = rst("ANNUALPREMIUM")
            txtPODSumAssured.Text = rst("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = rst("TOTAL_FIRST_PREMIUM")

            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(rst("LSRP_PORTFOLIO"), cmbPODPortfolioStratergy)
            txtMultiCapGrowth.Text = rst("MAXIMISER")
            txtMultiBalaced.Text = rst("BALANCER")
            txtIncome.Text = rst("PROTECTOR")
            txtMoneyMarket.Text = rst("PRESERVER")
            ' The three newer fund columns may be DBNull and show as 0; the other fund columns are
            ' read without that guard.
            txtbluechip.Text = IIf(IsDBNull(rst("MULTIPLIER")), 0, rst("MULTIPLIER"))
            txtOpportunity.Text = IIf(IsDBNull(rst("RICH")), 0, rst("RICH"))
            txtDynamic.Text = IIf(IsDBNull(rst("FLEXIBAL")), 0, rst("FLEXIBAL"))
            cmbSalesChannel.SelectedIndex = GetComboText(rst("SalesChannel"), cmbSalesChannel)
            AppNo = rst("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(rst("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(rst("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(rst("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = rst("MICR_CODE")
            PinCode = rst("PIN_CODE")
            TotalFPD = rst("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(rst("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' The flags are true only for the exact text "Submitted"; any other value, including
            ' an empty one, gives False.
            IsSignedBI = IIf(rst("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rst("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rst("NOM_AP").ToString = "Submitted", True, False)
            chkFRDRider3.Checked = IIf(rst("WOPR_SA") > 0, True, False)
            IsPan = IIf(rst("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(rst("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            ' PAN text is trimmed and upper-cased and then matched exactly, so at most one of the
            ' three flags can be true.
            IsPanDeclarationNRI = IIf(rst("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        ' The reader is closed before the command and connection, and this also runs when a column
        ' read throws part way through the loop.
        If rst IsNot Nothing Then rst.Close()
        cmd.Dispose()
        conn.Close()
        End Try
    End Sub
    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails runs, and only then is the result copied to
        ' every product through the parent form.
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
    ''' Copies the shared life-assured values into this form and disables each control, so they can
    ''' be changed only where they were first entered. A SelectedIndex assignment that changes the
    ''' value still raises the handlers above.
    ''' </summary>
    Public Overloads Sub UpdateLASection()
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

    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click
        ' The top-up form is kept between clicks so its entries survive, and it is created again
        ' only after it has asked to close.
        If IsNothing(frmtopup_PW) Then
            frmtopup_PW = New frmTopUpNew
            frmtopup_PW.CloseMe = False
        End If
            ' Top-up years run from 1 to the illustration term minus 5. A term of 15 gives year
            ' choices 1 to 10.
            frmtopup_PW.ProductTerm = CDbl(cmbPODTermofIllustration.Text) - 5
            frmtopup_PW.AnnualPremium = CDbl(txtPODAnnualPremium.Text)

            frmtopup_PW.PensionProduct = False
            Dim SelectedIndex As Integer
            For Year As Integer = 1 To 10
                ' The old choice is read as text and turned into an index, and it is clamped below
                ' after the list is rebuilt. Going from term 20 to 15, an old choice of "14" gives
                ' index 13, which is cut to 9, the entry "10". When a combo is empty, the index
                ' from the previous year is used again, starting at 0.
                If frmtopup_PW.GetRequiredTopUp_YearCombo(Year).Items.Count > 0 Then
                    SelectedIndex = CInt(Val(frmtopup_PW.GetRequiredTopUp_YearCombo(Year).Text)) - 1
                End If
                frmtopup_PW.GetRequiredTopUp_YearCombo(Year).Items.Clear()
                For CntYear As Integer = 1 To Integer.Parse(CDbl(cmbPODTermofIllustration.Text) - 5)
                    frmtopup_PW.GetRequiredTopUp_YearCombo(Year).Items.Add(CntYear)
                Next
                frmtopup_PW.GetRequiredTopUp_YearCombo(Year).SelectedIndex = Math.Min(SelectedIndex, frmtopup_PW.GetRequiredTopUp_YearCombo(Year).Items.Count - 1)

            Next
        frmtopup_PW.ShowDialog()
        ' A white button marks saved top-up data. A gray button marks that the form was disposed
        ' and a new one will be built on the next click.
        If CBool(frmtopup_PW.SavedSuccessfully) Then
            btnTopUp.BackColor = Color.White
        End If
        If CBool(frmtopup_PW.CloseMe) Then
            frmtopup_PW.Dispose()
            frmtopup_PW = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

    Private Sub ChkLimited_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLimited.CheckedChanged
        SetPrimiumPayingterm()
    End Sub
    ''' <summary>
    ''' Both branches run when both boxes are ticked, so Limited wins because it runs second.
    ''' </summary>
    Private Sub SetPrimiumPayingterm()
        If ChkRegular.Checked = True Then
            Me.cmbPODTermofIllustration.Enabled = True
            Me.cmbPODTermofIllustration.Items.Clear()
            ' Regular offers terms 10, 15, 20, 25 and 30, and the premium paying term follows the
            ' chosen term.
            For intLoopCounter As Integer = 10 To 30 Step 5
                Me.cmbPODTermofIllustration.Items.Add(intLoopCounter.ToString)
            Next
            Me.cmbPODTermofIllustration.SelectedIndex = 0
            txtPODPremiumPayingTerm.Text = cmbPODTermofIllustration.Text
            lblInfo.Text = "OBTERO Talnerix Life Time Premier(U78)"
            strProductCode = "U78"
            StrProductName = "Life Time Premier"
            strPrductsubname = "Regular"
        End If
        If ChkLimited.Checked = True Then
            ' Limited fixes the term at 10 with a 5-year paying term and locks the combo.
            Me.cmbPODTermofIllustration.Items.Clear()
            Me.cmbPODTermofIllustration.Items.Add(10)
            Me.cmbPODTermofIllustration.SelectedIndex = 0
            txtPODPremiumPayingTerm.Text = 5
            Me.cmbPODTermofIllustration.Enabled = False
            lblInfo.Text = "OBTERO Talnerix Life Time Premier(U79)"
            strProductCode = "U79"
            StrProductName = "Life Time Premier"
            strPrductsubname = "Limited"
        End If

    End Sub
    Private Sub ChkRegular_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRegular.CheckedChanged
        SetPrimiumPayingterm()
    End Sub



    Private Sub chkFRDRGF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRGF.CheckedChanged
        If chkFRDRGF.Checked = True Then
            lblRGFTrenche.Visible = True
            cmbRGFTerm.Visible = True
            ' Ticking the box shows the term combo and selects its first entry. The combo must
            ' already have items, or this assignment throws.
            cmbRGFTerm.SelectedIndex = 0
        Else
            lblRGFTrenche.Visible = False
            cmbRGFTerm.Visible = False
        End If
    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then
            Exit Sub
        End If
        CalculateRider3()
    End Sub
    Public Overrides Sub PopulateUpfront()
        CalculateRider3()
    End Sub
    ''' <summary>
    ''' Outside the rider entry-age range, all three riders are unticked, disabled and cleared.
    ''' Inside it, the rider 1 and 2 terms are cut so that term plus age does not pass
    ''' intRiderExitAge.
    ''' </summary>
    Private Sub EDRiders()
        If (Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge) Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True

            If chkFRDRider1.Checked Then
                If (Integer.Parse(cmbPODTermofIllustration.Text) + Age > intRiderExitAge) Then
                    txtFRDRiderTerm1.Text = (intRiderExitAge - Age)
                End If
            End If
            If chkFRDRider2.Checked Then
                If ((Integer.Parse(cmbPODTermofIllustration.Text)) + Age > intRiderExitAge) Then
                    txtFRDRiderTerm2.Text = (intRiderExitAge - Age)
                End If
            End If
        Else
            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False
            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Works out the rider 3 premium as SA times the lookup rate divided by 1000, times the mode
    ''' factor, then adds loading, ST and GST on top. It writes each part and the total into the
    ''' rider text boxes, or zeros them all if a limit check fails.
    ''' </summary>
    Public Sub CalculateRider3()
        Dim sa As Double
        Dim GST As Double
        Dim calculatedAge As Integer
        Dim Extr As Double
        Dim Rate As Double
        If Not LoadComplete Then Exit Sub
        Dim objEBI As New EBIParameters
        Extr = 0
        sa = 0
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        If chkFRDRider3.Checked Then
            If ((Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge)) Then
                ' When the age is outside the entry range, the term box stays empty, and
                ' Convert.ToInt32 on the rate lookup below will then fail.
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If

            ' Rider 3's sum assured is always the modal premium.
            txtFRDRiderSA3.Text = txtPODModalPremium.Text
            calculatedAge = ageCalculation(DateOfBirth)
            ' The loading applies only when AgeProofType returns True, which the later message
            ' calls a non-standard age proof. It is 15% up to age 40, 25% up to 55 and 35% above
            ' that.
            If AgeProofType(AgeProof) Then
                If Age <= 40 Then
                    Extr = 0.15
                ElseIf Age <= 55 Then
                    Extr = 0.25
                Else
                    Extr = 0.35
                End If
            Else
                Extr = 0
            End If
            Dim ObjEBI1 As New EBIParameters
            If Gender.ToUpper = "MALE" Then
                ' The rate table is keyed by gender, with the rider term minus 4 and the age as
                ' the lookup keys, and the rate is rounded to 2 places.
                Rate = Math.Round(ObjEBI1.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)
            Else
                Rate = Math.Round(ObjEBI1.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)
            End If
            Dim ModeFactor As Double
            ModeFactor = 0
            If cmbPODPaymentMode.Text = "Yearly" Then
                ModeFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                ModeFactor = 0.535
            Else
                ' Any mode other than Yearly or Half-Yearly, such as Monthly-ECS, uses the 0.0933
                ' factor.
                ModeFactor = 0.0933
            End If

            ' For example, SA 10000, Rate 2.5 and Yearly give 10000*2.5/1000*1 = 25. A 15% loading
            ' gives 3.75, ST is (25+3.75)*0.12 = 3.45, and GST is 3.45*0.03 = 0.1035, so the
            ' rounded total is 32.
            Dim Premium As Double = ((Convert.ToDouble(txtFRDRiderSA3.Text) * Rate) / 1000) * ModeFactor
            sa = Premium * Extr
            Dim ST As Double = (Premium + sa) * 0.12
            GST = ST * 0.03
            ' The rounded total must not go over 30% of the modal premium. Convert.ToInt64 expects
            ' whole-number text here.
            If Convert.ToInt64(txtPODModalPremium.Text) * 0.3 < Math.Round(Premium + sa + ST + GST) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                ' Unticking the box raises chkFRDRider3_CheckedChanged, which calls
                ' CalculateRider3 again and zeros the fields through the Else branch.
                chkFRDRider3.Checked = False
            Else
                txtFRDRiderPremium3.Text = ExcelRound(Premium)
                txtFRDRiderNSAGE.Text = ExcelRound(sa)
                txtFRDRiderST.Text = ExcelRound(ST)
                txtFRDRiderEC.Text = ExcelRound(GST)
                ' Each part is rounded with ExcelRound before summing, so the total matches the
                ' shown parts rather than a rounded sum.
                txtFRDRiderTotalPremium.Text = ExcelRound(Premium) + ExcelRound(sa) + ExcelRound(ST) + ExcelRound(GST)
            End If
            ' This runs after the premium check. If that check already reset the SA to 0, it
            ' cannot fire.
            If (Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000) And AgeProofType(AgeProof) Then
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
    ''' Returns the illustration term when term plus age stays within intRiderExitAge and the age is
    ''' in the entry range. Otherwise it returns the years left to the exit age. It returns 0 before
    ''' loading completes or when the term is blank.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        If Not LoadComplete Then Exit Function
        Dim i As Integer
        If cmbPODTermofIllustration.Text <> "" Then
            If Integer.Parse(cmbPODTermofIllustration.Text) + Age <= intRiderExitAge Then
                If ((Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge)) Then
                    i = Integer.Parse(cmbPODTermofIllustration.Text)
                Else
                    i = 0
                End If
            Else
                i = (intRiderExitAge - Age)
            End If
            Return (i)
        Else
            Return (0)
        End If

    End Function
    ''' <summary>
    ''' Works like PopulateRiderTerm but uses the premium paying term and caps the result at 30.
    ''' With exit age 64, age 40 and paying term 30, 30+40 &gt; 64, so the result is 24.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If Not LoadComplete Then Exit Function
        Dim i As Integer
        If txtPODPremiumPayingTerm.Text <> "" Then
            If Integer.Parse(txtPODPremiumPayingTerm.Text) + Age <= intRiderExitAge Then
                If ((Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge)) Then
                    If Integer.Parse(txtPODPremiumPayingTerm.Text) >= 30 Then
                        i = 30
                    Else
                        i = Integer.Parse(txtPODPremiumPayingTerm.Text)
                    End If
                Else
                    i = 0
                End If
            Else
                i = (intRiderExitAge - Age)
                If i >= 30 Then
                    i = 30
                End If
            End If
            Return (i)
        Else
            Return (0)
        End If

    End Function
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""
        If chkFRDRider1.Checked Then
            If ((Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge)) Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                ' The second comparison overwrites the value set by the first, so only the
                ' intMaxRiderSA cap decides the shown default.
                If Double.Parse(txtPODSumAssured.Text) <= intMinRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMinRiderSA
                End If
                If Double.Parse(txtPODSumAssured.Text) <= intMaxRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxRiderSA
                End If
            End If
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If
    End Sub

    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""
        If chkFRDRider2.Checked Then
            If ((Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge)) Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                ' Rider 2 defaults to the base sum assured, capped at 1000000.
                If Double.Parse(txtPODSumAssured.Text) <= 1000000 Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = 1000000
                End If
            End If
            ' The term is filled even when the age is outside the entry range, through
            ' PopulateRiderTerm's exit-age branch or its 0 result.
            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If
    End Sub

    Private Sub txtPODPremiumPayingTerm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODPremiumPayingTerm.TextChanged
        ' A paying-term change, including the one SetPrimiumPayingterm makes, reprices rider 3
        ' once loading is complete.
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' Changes to the collected first premium or its payment mode re-run Enable_PAn.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub


    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
End Class
