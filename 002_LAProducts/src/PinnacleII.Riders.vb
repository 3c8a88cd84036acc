' Loads a saved application's product details into the form and keeps the LA proof and flag
' controls linked to the owning form, which is told about every change. It also fills in the sum
' assured and term for riders 1 and 2 and works out rider 3's premium from annual and modal
' premium, age, gender, age proof and payment mode. Rider work is skipped until LoadComplete is
' set. The PAN and Form 60 checkboxes are enabled or cleared from the collected first premium and
' its payment mode.
Imports System.Data.OleDb
Imports iTextSharp.text.pdf
Partial Public Class PinnacleII
    Inherits Product

#Region " Common Variables"

    'For Rider 

#End Region

#Region " Component  Designer generated code "

#End Region

#Region "LoadDataonProduct"

    ''' <summary>
    ''' Every row that matches the application number is read, and each one overwrites the same
    ''' controls, so the last row wins. The connection is opened before the Try, so a failed Open
    ''' leaves nothing for Finally to close.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim Cn As New OleDbConnection
        Dim Cm As New OleDbCommand
        Dim Dr As OleDbDataReader = Nothing

        Cn.ConnectionString = ConnectionString
        Cn.Open()
        Try
        Cm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to the ?, so the name given here is only a label; a
        ' Nothing argument is sent as an empty string.
        Cm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        Cm.Connection = Cn
        Dr = Cm.ExecuteReader

        Do While Dr.Read

            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(Dr("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city controls are shown only when the saved mode is exactly "Monthly-ECS";
            ' for any other mode they are hidden and the city is not loaded.
            If Dr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True

                cmbPODECSCity.SelectedIndex = Common.GetComboText(Dr("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            ' These columns are assigned without ToString, so a DBNull in any of them raises a
            ' conversion error, unlike the proof columns, which go through ToString.
            txtPODModalPremium.Text = Dr("MODALPREMIUM")
            txtPODTerm.Text = Dr("PRODUCTTERM")
            txtPODAnnualPremium.Text = Dr("ANNUALPREMIUM")
            txtPODSumAssured.Text = Dr("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = Dr("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(Dr("SalesChannel"), cmbSalesChannel)
            AppNo = Dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(Dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(Dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(Dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = Dr("MICR_CODE")
            PinCode = Dr("PIN_CODE")
            TotalFPD = Dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(Dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other text,
            ' or a null, gives False.
            IsSignedBI = IIf(Dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(Dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(Dr("NOM_AP").ToString = "Submitted", True, False)
        Loop
        Finally
        ' Runs even if a read or a conversion throws, so the reader, command and connection are
        ' released on every path.
        If Dr IsNot Nothing Then Dr.Close()
        Cm.Dispose()
        Cn.Close()
        End Try

    End Sub

#End Region

#Region "Update LA section"
    ''' <summary>
    ''' Shared by all eight LA control handlers: blnSetData is cleared and SetLADetails runs before
    ''' objFrmProduct.UpdateLADataINALLPRODUCT is called.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        Me.SetLADetails()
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
    ''' Copies the shared LA values into this product and disables each control. Assigning
    ''' SelectedIndex raises SelectedIndexChanged when the index changes, which calls
    ''' ChangeInLASection again.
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
#End Region

#Region "Populate Upfront"
    ''' <summary>
    ''' Check changes made while the form is still loading are ignored, so loading does not
    ''' recalculate the rider.
    ''' </summary>
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then Exit Sub
        CalculateRider3()
    End Sub

    Public Overrides Sub PopulateUpfront()
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' Rider 3's sum assured is the annual premium. The premium is sum assured × rate / 1000 ×
    ''' frequency factor; on top of that come a loading from the age band, 12% tax on premium plus
    ''' loading, and 3% of that tax. The rider is refused when the rounded total is more than 30% of
    ''' the modal premium.
    ''' </summary>
    Public Sub CalculateRider3()

        If Not LoadComplete Then Exit Sub
        Dim obj As New EBIParameters
        Dim Rider6115WOP As Double
        Dim Rider6115WOP_FS As Double = 0
        Dim RBPwops As Double = 0
        Dim AgeAtEntry As Integer
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""

        If chkFRDRider3.Checked Then

            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If

            txtFRDRiderSA3.Text = txtPODAnnualPremium.Text

            AgeAtEntry = Common.ageCalculation(DateOfBirth)
            
            ' The loading is used only when AgeProofType is true: 0.15 up to age 40, 0.25 from 41
            ' to 55, and 0.35 above 55.
            If Common.AgeProofType(AgeProof) Then
                If Age <= 40 Then
                    Rider6115WOP_FS = 0.15
                ElseIf Age <= 55 Then
                    Rider6115WOP_FS = 0.25
                Else
                    Rider6115WOP_FS = 0.35
                End If
            Else
                Rider6115WOP_FS = 0
            End If

            ' Gender is compared without regard to case; any value other than "MALE", including an
            ' empty one, uses the female rate table.
            If Gender.ToUpper = "MALE" Then
                Rider6115WOP = obj.getValueLookUp("WOPCIR_MALE_RATE", 1, Age)
            Else
                Rider6115WOP = obj.getValueLookUp("WOPCIR_FEMALE_RATE", 1, Age)
            End If


            Dim FreqfactorWOP As Double
            FreqfactorWOP = 0
            ' Yearly gives 1 and Half-Yearly gives 0.535; any other mode text, including an empty
            ' one, gives 0.0933.
            If cmbPODPaymentMode.Text = "Yearly" Then
                FreqfactorWOP = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                FreqfactorWOP = 0.535
            Else
                FreqfactorWOP = 0.0933
            End If

            Dim SPWOP As Double
            Dim SPbeforeswwop As Double
            Dim StaxWOP As Double
            Dim ECWOP As Double


            ' The annual premium text must be numeric. Example: sum assured 50000, rate 2 and
            ' Yearly give 100; at age 45 with the loading on, 25 is added, tax is 15 and its 3% is
            ' 0.45, so the rounded total is 140.
            SPWOP = Convert.ToDouble(txtFRDRiderSA3.Text) * Rider6115WOP / 1000 * FreqfactorWOP

            RBPwops = SPWOP * Rider6115WOP_FS
            SPbeforeswwop = SPWOP + RBPwops

            StaxWOP = SPbeforeswwop * 0.12
            ECWOP = StaxWOP * 0.03

            ' The modal premium text must parse as a whole number. With the total of 140 above, a
            ' modal premium of 467 passes (140.1 ≥ 140) and 466 fails (139.8 < 140).
            If Convert.ToInt64(txtPODModalPremium.Text) * 0.3 < Math.Round(SPWOP + RBPwops + StaxWOP + ECWOP) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                ' Unchecking raises chkFRDRider3_CheckedChanged, which reruns CalculateRider3
                ' through its unchecked branch before control returns here; the sum assured is
                ' then "0", so the check below does not trip.
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            Else
                txtFRDRiderPremium3.Text = ExcelRound(SPWOP)
                txtFRDRiderNSAGE.Text = ExcelRound(RBPwops)
                txtFRDRiderST.Text = ExcelRound(StaxWOP)
                txtFRDRiderEC.Text = ExcelRound(ECWOP)
                ' The total adds the four parts after each one is passed through ExcelRound, so it
                ' can differ from the Math.Round total tested in the 30% check.
                txtFRDRiderTotalPremium.Text = ExcelRound(SPWOP) + ExcelRound(RBPwops) + ExcelRound(StaxWOP) + ExcelRound(ECWOP)
            End If

            ' Runs after the premium step, and only when AgeProofType is true; sums assured above
            ' 1000000 are then refused and every rider 3 field is zeroed.
            If Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000 And Common.AgeProofType(AgeProof) Then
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
            ' When the rider is unchecked, every rider 3 field shows 0 instead of the empty values
            ' set at the start.
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If
    End Sub
#End Region

#Region "Populate Rider Terms"
    ''' <summary>
    ''' Returns 0 before loading finishes or when the policy term is empty. If term plus age stays
    ''' within intRiderExitAge, the policy term is used, but only for an in-range entry age.
    ''' Otherwise the term is cut to the years left, with no entry-age check: exit age 70, age 50
    ''' and term 25 give 20.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        Dim Term As Integer
        If Not LoadComplete Then Exit Function
        If Not txtPODTerm.Text = "" Then
            If Integer.Parse(txtPODTerm.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    Term = Integer.Parse(txtPODTerm.Text)
                Else
                    Term = 0
                End If
            Else
                Term = intRiderExitAge - Age
            End If
            Return Term
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Within the exit age and entry range, the result is 30 when the policy term is 30 or more,
    ''' else 5. Past the exit age, the years left are capped at 30: exit 75, age 40 and term 40 give
    ''' 35, capped to 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim Term As Integer
        If Not LoadComplete Then Exit Function
        If Not txtPODTerm.Text = "" Then
            If Integer.Parse(txtPODTerm.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(txtPODTerm.Text) >= 30 Then Term = 30 Else Term = 5
                Else
                    Term = 0
                End If
            Else
                Term = intRiderExitAge - Age
                If Term >= 30 Then Term = 30
            End If
            Return Term
        Else
            Return 0
        End If
    End Function

#End Region

    ''' <summary>
    ''' An emptied box is set to 0, which raises TextChanged again with "0", so the three rider
    ''' handlers run on both paths.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals((Me.txtPODSumAssured.Text), String.Empty) Then
            Me.txtPODSumAssured.Text = 0
        Else
            Call chkFRDRider1_CheckedChanged(sender, e)
            Call chkFRDRider2_CheckedChanged(sender, e)
            Call chkFRDRider3_CheckedChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The sum assured box is editable and filled only for an in-range entry age. The second
    ''' comparison always assigns after the first, so the value left is the base sum assured capped
    ''' at intMaxRiderSA: 800000 against a cap of 500000 gives 500000. The term is filled even when
    ''' the age is out of range.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged

        If Not LoadComplete Then Exit Sub

        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""


        If chkFRDRider1.Checked Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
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

    ''' <summary>
    ''' Like rider 1, but the sum assured cap is fixed at 1000000.
    ''' </summary>
    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged

        If Not LoadComplete Then Exit Sub

        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""


        If chkFRDRider2.Checked Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= 1000000 Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = 1000000
                End If
            End If
            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If
    End Sub

    Private Sub txtFRDRiderTerm2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderTerm2.TextChanged

    End Sub

    Private Sub txtFRDRiderTerm1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderTerm1.TextChanged

    End Sub

    Private Sub GPILN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPILN.Enter

    End Sub

    Private Sub txtFRDRiderSA1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.TextChanged

    End Sub

    Private Sub txtFRDRiderSA2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA2.TextChanged

    End Sub

    ''' <summary>
    ''' Both handlers rerun Enable_PAn, which reads TotalFPD rather than this box's text.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty; otherwise it must be numeric. Both checkboxes are
    ''' enabled only when the first-premium mode is at index 0 and TotalFPD is 45000 or more; in
    ''' every other case they are disabled and both flags are cleared.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' IsPan and IsForm60 are kept exclusive: setting one clears the other through these two
    ''' handlers.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
        End If
    End Sub
End Class
