' Drives the GSIP premium screen. On load it reads product limits from EBIParameters, fills the
' sales channel, payment mode, proof and start-date lists, and seeds a default modal premium of
' 18000. Changing the payment mode, premium paying term or start date recomputes the sum assured,
' service tax, education cess and first-premium totals, and calls PopulateUpfront once
' LoadComplete and LoadEXE are both true. Rider checkboxes 2 to 4 control whether their
' sum-assured boxes can be edited, while rider 1 copies the base term and sum assured. When the
' delete button is hidden, BaseProdPaymentMode and BaseProdECSCityIndex record the chosen payment
' mode and ECS city, and UpdateMode puts them back.
#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
#End Region

Partial Public Class GSIP
    Inherits Product

#Region " Function Definitions "

    ''' <summary>
    ''' LoadComplete stays False until the end of this handler, so the SelectedIndexChanged handlers
    ''' fired by the selections below skip PopulateUpfront while the form is still being filled.
    ''' </summary>
    Private Sub GSIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        ' The parameter reader is needed only during load and is released once all limits are
        ' read.
        objParameterToRead = New EBIParameters

        Dim blnDataSet As Boolean = Common.blnSetData
        If blnDataSet = True Then
            UpdateLASection()
        End If

        cmbSalesChannel.Items.Clear()

        ' When B_OBTERO_SaleChannel is False, three generic channels are offered; otherwise a
        ' different five-entry list is used. Index 0 is selected either way.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)

        ' The ADB and AB rider limits reuse the base minimum key and a shared rider maximum key;
        ' only the CIR rider has its own minimum key. Every read passes index 0.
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
        ' This fixed minimum annual premium is the only floor ValidatePremium checks, and it
        ' applies only for a PPT of 7 or 10.
        intMinAP = 12000
        cmbSalesChannel.SelectedIndex = 0
        ' The PPT and modal premium must be set before the payment mode is selected, because that
        ' selection's handler multiplies them to get the sum assured.
        cmbPODPPT.SelectedIndex = 0
        txtPODModalPremium.Text = 18000
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' Selecting index 0 raises cmbPODPaymentMode_SelectedIndexChanged, which sets the sum
        ' assured. For example, Yearly with 18000 and a PPT of 10 gives 180000. It also runs
        ' PremiumSTCalc.
        cmbPODPaymentMode.SelectedIndex = 0
        ' The main payment-mode list passes blnShowDeleteButton as its third argument; the other
        ' lists always pass True.
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The day and month lists are zero-based, so their index is the value minus one. For
        ' example, the 15th selects index 14, and month 4 selects index 3.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", VB.Format(Now, "dd/MMMM/yyyy")) - 1

        ' From month 4 onward only the current year is offered. In months 1 to 3 the previous year
        ' is added as a second entry. The current year stays selected in both cases.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        ' Convert.ToInt32 throws if the term box does not hold a whole number.
        iTerm = Convert.ToInt32(txtPODTerm.Text)

        ' Calling the checkbox handler once makes every unchecked rider box read-only and zeroed
        ' before the rider 1 values are copied in.
        chkFRDRider_CheckedChanged(sender, e)

        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString()
        ' Rider 1 coverage age is entry age plus term. For example, age 30 with term 20 gives 50.
        txtFRDRiderCoverageAge1.Text = Age + iTerm
        txtSnPPremInst.Text = txtPODModalPremium.Text

        dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)

        ' Annual premium and the tax totals are refreshed last, after every input they read has
        ' been set.
        Set_AnnualPremium()
        PremiumSTCalc()
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Recomputes service tax, education cess, the first-premium total and the annual premium from
    ''' the modal premium, and refreshes the rider 1 mirror fields. Nothing is computed when the
    ''' modal premium box is empty.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dTotalPremi As Double = 0
        Dim iTotalServiceTax As Double = 0

        Dim iMul1, iMul2 As Integer
        Dim sngST, sngEduCess As Double
        iMul1 = 1
        iMul2 = 1
        sngST = 0.03
        sngEduCess = 1.03

        iTerm = Convert.ToInt32(txtPODTerm.Text)

        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString()
        txtFRDRiderCoverageAge1.Text = Age + iTerm
        txtSnPPremInst.Text = txtPODModalPremium.Text
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            txtPremInst.Text = txtPODModalPremium.Text
            ' With NoServiceTax set, all three tax boxes show 0, so the totals below reduce to
            ' premium times multiplier.
            If NoServiceTax = True Then
                txtServiceTax.Text = 0
                txtEduCess.Text = 0
                txtSTCess.Text = 0
            Else
                ' Tax is 3% of the rounded premium, rounded to a whole number. For example, 18000
                ' gives 540. Cess is ExcelRound of 3% of that tax (16.2 here), and txtSTCess holds
                ' their sum.
                txtServiceTax.Text = Val(Math.Round(Val(Math.Round(dSNPPremDouble)) * sngST, 0))
                txtEduCess.Text = Val(ExcelRound(0.03 * (Val(txtServiceTax.Text))))
                txtSTCess.Text = Val(txtServiceTax.Text) + Val(txtEduCess.Text)
            End If


            ' iMul1 scales the first-premium total and iMul2 converts modal to annual premium.
            ' Yearly gives 1 and 1, Half-Yearly gives 1 and 2, the four non-ECS monthly modes give
            ' 4 and 12, and any other mode, such as Monthly-ECS, gives 2 and 12.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iMul1 = 1
                iMul2 = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iMul1 = 1
                iMul2 = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" _
                Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iMul1 = 4
                iMul2 = 12
            Else
                iMul1 = 2
                iMul2 = 12
            End If
            ' The first total is (premium + tax + cess) × iMul1. For example, Monthly-Cash with
            ' 1500, tax 45 and cess 1.35 gives about 6185.4, displayed rounded as 6185.
            dTotalPremi = dSNPPremDouble * iMul1 + Convert.ToDouble(txtServiceTax.Text) * iMul1 + Convert.ToDouble(txtEduCess.Text) * iMul1
            txtTotFirstPrem.Text = Math.Round(dTotalPremi).ToString()
            txtAnnualPremium.Text = iMul2 * Convert.ToDouble(txtPODModalPremium.Text)
        End If
    End Sub

    Private Sub PoPulateRiderTerms()

    End Sub

    Private Function ExtendedTerm() As Integer

    End Function

    ''' <summary>
    ''' Enables riders 2 to 4 only when Age lies within the rider entry-age limits read at load.
    ''' Outside that range they are also unchecked, which raises chkFRDRider_CheckedChanged and
    ''' zeroes their fields.
    ''' </summary>
    Private Sub EDRiders()
        If Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge Then
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True
            chkFRDRider4.Enabled = True
        Else
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False
            chkFRDRider4.Enabled = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Shared by riders 2 to 4, and each rider is handled on its own. A checked rider becomes
    ''' editable only when Age is within the rider entry limits; when Age is outside them its box
    ''' keeps its current state. An unchecked rider is made read-only, removed from tab order, and
    ''' has its sum assured, coverage age and term reset to "0".
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged, _
                                                                                                        chkFRDRider3.CheckedChanged, _
                                                                                                        chkFRDRider4.CheckedChanged
        If chkFRDRider2.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured2.ReadOnly = False
                txtFRDRiderSumAssured2.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured2.ReadOnly = True
            txtFRDRiderSumAssured2.Text = "0"
            txtFRDRiderCoverageAge2.Text = "0"
            txtFRDRiderCoverageTerm2.Text = "0"
            txtFRDRiderSumAssured2.TabStop = False

        End If
        If chkFRDRider3.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured3.ReadOnly = False
                txtFRDRiderSumAssured3.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured3.ReadOnly = True
            txtFRDRiderSumAssured3.Text = "0"
            txtFRDRiderSumAssured3.TabStop = False
            txtFRDRiderCoverageAge3.Text = "0"
            txtFRDRiderCoverageTerm3.Text = "0"

        End If
        If chkFRDRider4.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSumAssured4.ReadOnly = False
                txtFRDRiderSumAssured4.TabStop = True
            End If
        Else
            txtFRDRiderSumAssured4.ReadOnly = True
            txtFRDRiderSumAssured4.Text = "0"
            txtFRDRiderCoverageAge4.Text = "0"
            txtFRDRiderCoverageTerm4.Text = "0"
            txtFRDRiderSumAssured4.TabStop = False
        End If
    End Sub

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, _
                                                                              txtFRDRiderSumAssured3.Validated, _
                                                                              txtFRDRiderSumAssured4.Validated
        ' The sender is dispatched by its Name through late binding. PopulateUpfront runs only
        ' when the matching rider is checked and ValidateSA passes.
        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If chkFRDRider2.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' When a rider is unchecked and its sum assured has just become 0, upfront values are rebuilt,
    ''' provided Age is within the applicant limits. Integer.Parse throws on non-numeric text.
    ''' </summary>
    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.TextChanged, _
                                                                                                     txtFRDRiderSumAssured3.TextChanged, _
                                                                                                     txtFRDRiderSumAssured4.TextChanged

        Select Case sender.Name
            Case "txtFRDRiderSumAssured2"
                If (chkFRDRider2.Checked = False) AndAlso (Integer.Parse(txtFRDRiderSumAssured2.Text)) = 0 AndAlso Age >= iMinAge AndAlso Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured3"
                If (chkFRDRider3.Checked = False) AndAlso (Integer.Parse(txtFRDRiderSumAssured3.Text)) = 0 AndAlso Age >= iMinAge AndAlso Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case "txtFRDRiderSumAssured4"
                If (chkFRDRider4.Checked = False) AndAlso (Integer.Parse(txtFRDRiderSumAssured4.Text)) = 0 AndAlso Age >= iMinAge AndAlso Age <= iMaxAge Then
                    PopulateUpfront()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Also covers rider 1, so leaving any rider sum-assured box calls PoPulateRiderTerms.
    ''' </summary>
    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, _
                                                                         txtFRDRiderSumAssured3.Validated, _
                                                                         txtFRDRiderSumAssured4.Validated, _
                                                                         txtFRDRiderSumAssured1.Validated
        PoPulateRiderTerms()
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, _
                                                                                                                 txtFRDRiderSumAssured2.KeyPress, _
                                                                                                                 txtFRDRiderSumAssured3.KeyPress, _
                                                                                                                 txtFRDRiderSumAssured4.KeyPress
        ' Setting e.Handled to True discards the key, so onlynumber decides which keystrokes reach
        ' the box.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged, _
                                                                                                    txtFRDRiderSumAssured2.TextChanged, _
                                                                                                    txtFRDRiderSumAssured3.TextChanged, _
                                                                                                    txtFRDRiderSumAssured4.TextChanged
        ' An emptied box is immediately set to 0. This raises TextChanged again with "0", so other
        ' TextChanged handlers on these boxes can parse the text as a number.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub

#End Region

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is recorded only for the Monthly-ECS mode and only while the delete
        ' button is hidden; UpdateMode later restores it.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The ECS city picker is shown only for Monthly-ECS, and it defaults to the first city if
        ' none is chosen yet.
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

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        Set_AnnualPremium()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

        ' Sum assured is modal premium × installments per year × PPT. For example, Half-Yearly
        ' 9000 with a PPT of 10 gives 180000. If either input is empty, the sum assured becomes 0
        ' and PremiumSTCalc is not run.
        If txtPODModalPremium.Text.Length > 0 And cmbPODPPT.Text.Length > 0 Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * Integer.Parse(cmbPODPPT.Text))
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 2 * Integer.Parse(cmbPODPPT.Text))
            Else
                txtPODSumAssured.Text = (Integer.Parse(txtPODModalPremium.Text) * 12 * Integer.Parse(cmbPODPPT.Text))
            End If
            PremiumSTCalc()
        Else
            txtPODSumAssured.Text = 0
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    ''' <summary>
    ''' Rebuilds rider terms. Once loading is done and LoadEXE is set, it also recomputes the
    ''' upfront values and then allocates them, in that order.
    ''' </summary>
    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles cmbPODPCMonth.SelectedIndexChanged, _
                                                                                    cmbPODPCDay.SelectedIndexChanged, _
                                                                                    cmbPODPCYear.SelectedIndexChanged
        ' The date check below only warns the user, so PopulateUpfront still follows when the form
        ' is loaded and LoadEXE is set.
        AgeorPCDChange()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    Public Overrides Sub AgeorPCDChange()
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            ' Checks only when all three parts are selected, and the month text must parse as a
            ' number. For example, day 31 with month 4 exceeds 30 days, so a message is shown and
            ' focus returns to the day list.
            If (Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text)) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' While the delete button is hidden, leaving the payment mode or ECS city asks
        ' objFrmProduct to propagate the pay mode.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode list and maps the previous selection through SetPayModeIndex,
    ''' because the rebuilt list may differ. If the recorded mode is Monthly-ECS, the recorded city
    ''' is forced and the picker is locked; otherwise the picker stays enabled.
    ''' </summary>
    Sub UpdateMode()
        Dim iCurrentPayModeIndex As Short
        iCurrentPayModeIndex = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iCurrentPayModeIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Annualises the modal premium and rejects it with a message when it is below intMinAP for a
    ''' PPT of 10 or 7. For example, Monthly 900 gives 10800, which is below 12000. Other PPT values
    ''' always pass. CalcTotalPre and Set_AnnualPremium run as side effects.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim intPPT As Short = 0
        Dim sngPMult, sngPMult1 As Double

        sngPMult = 0
        sngPMult1 = 0

        Dim B_ValidMP As Boolean = True
        iTerm = Integer.Parse(txtPODTerm.Text)
        intPPT = CShort(Integer.Parse(cmbPODPPT.Text))
        CalcTotalPre()

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            sngPMult = intPPT * Double.Parse(txtPODModalPremium.Text)
            sngPMult1 = Double.Parse(txtPODModalPremium.Text)

        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            sngPMult = intPPT * Double.Parse(txtPODModalPremium.Text) * 2
            sngPMult1 = Double.Parse(txtPODModalPremium.Text) * 2

        Else
            sngPMult = intPPT * Double.Parse(txtPODModalPremium.Text) * 12
            sngPMult1 = Double.Parse(txtPODModalPremium.Text) * 12
        End If
        Set_AnnualPremium()
        If intPPT = 10 And sngPMult1 < intMinAP Then
            B_ValidMP = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)

        ElseIf intPPT = 7 And sngPMult1 < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            B_ValidMP = False
        End If
        Return B_ValidMP
    End Function

    ''' <summary>
    ''' The return type is not declared, so the result is an Object. The multiplier is 1 for Yearly,
    ''' 2 for Half-Yearly and 12 for every other mode. For example, 1500 with any monthly mode gives
    ''' 18000.
    ''' </summary>
    Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2

        Else
            Return intprem * 12
        End If
    End Function

    ''' <summary>
    ''' Builds the first-installment totals including back-dated arrears. The results are written to
    ''' shared fields rather than returned.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim sngST As Double = 0.03
        Dim sngEduCess As Double = 1.03
        Dim iArrMonths As Integer
        ' BackDatedMonth gives the number of months the start date lies in the past. Zero means no
        ' arrears.
        iArrMonths = Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble
        ' When the three rider premiums together reach 30% of the base premium, no tax, charge or
        ' arrear field is recomputed, so the totals at the end reuse whatever values those fields
        ' already hold.
        Dim dTmpPremiumWithoutST, dTmpPremiumWithST As Double

        'New Calculation

        If dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= 0.3 * dSNPPremDouble Then
        Else
            dNSAPCharges = 0

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
                sngST = 0
                sngEduCess = 0
            Else
                ' Base premium is taxed at 3% and rider premiums at 12%. For example, base 18000
                ' and riders 3000 give round(540 + 360) = 900, and cess is ExcelRound(27).
                dServiceTax = Math.Round(dSNPPremDouble * sngST + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12)
                dEduCess = ExcelRound(0.03 * dServiceTax)
            End If

            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            ' The XRT total adds dNSAPCharges, while the WOXRT total leaves them out. In this
            ' branch the charges are 0, so both come out equal.
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            If iArrMonths <> 0 Then
                ' AgeProofType decides whether NSAP charges are included in the premium passed to
                ' PremiumArear. The value is truncated to Integer.
                If Common.AgeProofType(AgeProof) Then
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, _
                                                         CInt(dFinalPremium + dNSAPCharges), _
                                                         cmbPODPCDay.Text, _
                                                         cmbPODPCMonth.Text, _
                                                         cmbPODPCYear.Text)
                Else
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, _
                                                         CInt(dFinalPremium), _
                                                         cmbPODPCDay.Text, _
                                                         cmbPODPCMonth.Text, _
                                                         cmbPODPCYear.Text)
                End If
                If dPremiumArrear <> 0 Then
                    ' Except for Half-Yearly, the rounded tax plus cess is charged once per arrear
                    ' month. For example, 927 over 3 months gives 2781. Half-Yearly charges it
                    ' once.
                    If cmbPODPaymentMode.Text.ToUpper() <> "HALF-YEARLY" Then
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * iArrMonths
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), _
                                                            cmbPODPCDay.Text, _
                                                            cmbPODPCMonth.Text, _
                                                            cmbPODPCYear.Text)
                    Else
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = Common.InterestAmt(CInt(dPremiumArrear), _
                                                            cmbPODPCDay.Text, _
                                                            cmbPODPCMonth.Text, _
                                                            cmbPODPCYear.Text)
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
        End If

        ' Both first-premium figures are built from the same combined arrear amount (premium
        ' arrear + tax arrear + interest). They differ only in the base total passed in.
        dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, _
                                                                    dTotalPremiumWOXRT, _
                                                                    dPremiumArrear + dSTEduCessArrear + dInterestAmount, _
                                                                    cmbPODPCDay.Text, _
                                                                    cmbPODPCMonth.Text, _
                                                                    cmbPODPCYear.Text)

        dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, _
                                                                    dTotalPremiumXRT, _
                                                                    dPremiumArrear + dSTEduCessArrear + dInterestAmount, _
                                                                    cmbPODPCDay.Text, _
                                                                    cmbPODPCMonth.Text, _
                                                                    cmbPODPCYear.Text)
    End Sub

End Class
