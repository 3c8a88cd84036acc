' Drives the ForeverIncome product screen. On load it reads product limits from an EBIParameters
' object, fills the sales channel, payment mode, proof and date combos, and works out the first
' premium figures. Payment mode, premium paying term and modal premium feed the mode change
' handler and PremiumSTCalc, which write sum assured, service tax, cess, first-year total and
' annual premium into text boxes. LoadComplete stays False while loading, so handlers fired by
' filling the combos skip PopulateUpfront; after load, and only with LoadEXE set, they call it.
' The payment mode and ECS city are copied to the shared BaseProd fields only while
' blnShowDeleteButton is False.
#Region "Namespace"
Imports LA_JV.PulseData
Imports System.Data.OleDb
Imports System.String
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region

Partial Public Class ForeverIncome
    Inherits Product

    Private Sub GSIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' Kept False until the initial values are set, so the SelectedIndexChanged handlers fired
        ' below by setting combo indexes do not call PopulateUpfront.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton ' delete button shows when opened from views else invisible

        ' The parameter object lives only for this load; it is set to Nothing at the end, so
        ' limits must all be read here.
        objParameterToRead = New EBIParameters

        If Common.blnSetData = True Then
            UpdateLASection()
        End If

        cmbSalesChannel.Items.Clear()

        ' The sales channel flag picks both the channel list here and, further down, the payment
        ' mode list and whether the mode combo is locked.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"ICICI Bank", "Bluechip", "ICICI Securities", "Brokers", "Bajaj Capital", "India Infoline", "IEP Insurance"})
        End If

        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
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
        ' The minimum annual premium is fixed here rather than read from the parameters, and the
        ' default modal premium below matches it.
        intMinAP = 40000
        intMinYearAP = intMinAP
        intMinMonthAP = 42000

        cmbSalesChannel.SelectedIndex = 0
        cmbPODPPT.SelectedIndex = 0
        txtPODModalPremium.Text = 40000

        RDModal.Checked = True
        RDAnnuty.Checked = False
        txtAnnuty.Enabled = False
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0)

        cmbPODPaymentMode.Items.Clear()
        If Common.B_OBTERO_SaleChannel = False Then
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeOnlyYrly, blnShowDeleteButton)
        Else
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeBluechip, blnShowDeleteButton)
            cmbPODPaymentMode.Enabled = False
        End If
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The day combo is indexed from zero, so index d - 1 selects day d of today.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1

        ' Now is formatted to a string and parsed back by DatePart, which gives the current month;
        ' minus one makes it a zero-based index.
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From month 4 onwards only the current year is offered; in months 1 to 3 the previous
        ' year is added after it. Index 0 is always the current year.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1

        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' The spouse birth years run from the oldest allowed to the youngest, so index 0 picks the
        ' oldest age. For example, limits 18 and 60 give 43 years.
        For i = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' The day is clamped to the length of the chosen month. Day 31 with February of a non-leap
        ' year gives Min(30, 27) = index 27, which is day 28, so the date parse below cannot fail.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        txtPODSpouseAge.Text = Common.ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange()
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        ' Called directly, with the load's arguments, so the rider 2 to 4 fields match their check
        ' boxes before the user touches them.
        chkFRDRider_CheckedChanged(sender, e)
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = Age + iTerm

        txtSnPPremInst.Text = txtPODModalPremium.Text
        dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
        Set_AnnualPremium()
        PremiumSTCalc()
        LoadComplete = True

        ' Runs after LoadComplete is True, so if the index actually changes, the mode handler
        ' recalculates sum assured and premiums with upfront population allowed.
        cmbPODPaymentMode.SelectedIndex = 0
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Derives tax and premium totals from the modal premium and payment mode. Rider 1 is also
    ''' reset to mirror the base sum assured and term, with coverage age Age plus term.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim iNoOfPremAbovePPT As Double = 0
        Dim TotFirstYrPre As Double = 0
        Dim iTempInstNo As Double
        Dim iTempBSPFactor As Integer = 1
        Dim iTempAnnFactor As Integer = 1
        Dim iTempInstFactor As Double
        Dim flServTaxRate As Double
        Dim flTotPremInstWithST As Double

        iTempInstNo = 0
        iNoOfPremAbovePPT = 0
        TotFirstYrPre = 0
        iTempBSPFactor = 1
        iTempAnnFactor = 1
        flServTaxRate = 0.03
        iTempInstFactor = 1.03
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        txtFRDRiderCoverageTerm1.Text = iTerm.ToString
        txtFRDRiderCoverageAge1.Text = Age + iTerm

        txtSnPPremInst.Text = txtPODModalPremium.Text
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            txtPremInst.Text = txtPODModalPremium.Text

            ' Service tax is 3% of the modal premium, rounded to a whole number. For example,
            ' 40000 gives 1200, and the cess below is ExcelRound of 36.
            txtServiceTax.Text = Val(System.Math.Round(Val(System.Math.Round(dSNPPremDouble)) * flServTaxRate, 0))
            txtEduCess.Text = Val(ExcelRound(0.03 * Val(txtServiceTax.Text)))
            txtSTCess.Text = Val(txtServiceTax.Text) + Val(txtEduCess.Text)

            ' BSP factor multiplies the installment total into the first-year premium; annual
            ' factor turns the modal premium into an annual one. Yearly 1/1, Half-Yearly 1/2, the
            ' four non-ECS monthly modes 4/12, and any other mode, such as Monthly-ECS, 2/12.
            If cmbPODPaymentMode.Text = "Yearly" Then
                iTempBSPFactor = 1
                iTempAnnFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iTempBSPFactor = 1
                iTempAnnFactor = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or _
                  cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iTempBSPFactor = 4
                iTempAnnFactor = 12
            Else

                iTempBSPFactor = 2
                iTempAnnFactor = 12
            End If

            ' The first-year total is (premium + service tax + cess) times the BSP factor. For
            ' example, 40000 monthly by cash with a cess of 36 gives (40000 + 1200 + 36) × 4 =
            ' 164944.
            TotFirstYrPre = dSNPPremDouble * iTempBSPFactor + Convert.ToDouble(txtServiceTax.Text) * iTempBSPFactor + Convert.ToDouble(txtEduCess.Text) * iTempBSPFactor
            txtTotFirstPrem.Text = Math.Round(TotFirstYrPre).ToString
            txtAnnualPremium.Text = iTempAnnFactor * Convert.ToDouble(txtPODModalPremium.Text)
        End If

    End Sub

    Private Sub PoPulateRiderTerms()
    End Sub

    Private Function ExtendedTerm() As Integer

    End Function

    ''' <summary>
    ''' Outside the rider entry-age range, riders 2 to 4 are disabled and unchecked; unchecking
    ''' fires chkFRDRider_CheckedChanged, which zeroes their fields.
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
    ''' A checked rider becomes editable only if Age is within the rider entry-age limits; otherwise
    ''' its field keeps its earlier state. Unchecking sets sum assured, coverage age and term to
    ''' "0", which fires the sum assured TextChanged handlers.
    ''' </summary>
    Private Sub chkFRDRider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider4.CheckedChanged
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

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured4.Validated
        ' The rider is found by the sender's control name through late binding, so renaming a text
        ' box breaks the match silently.
        Select Case sender.Name
            Case Is = "txtFRDRiderSumAssured2"
                If chkFRDRider2.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured3"
                If chkFRDRider3.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured4"
                If chkFRDRider4.Checked = True And ValidateSA(sender) = True Then
                    PopulateUpfront()
                End If
        End Select
    End Sub


    Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged
        Select Case sender.Name

            Case Is = "txtFRDRiderSumAssured2"
                ' Integer.Parse only runs for an unchecked rider, because AndAlso stops it when
                ' the box is checked. Upfront values are refreshed only when a cleared rider's sum
                ' is 0 and Age is within the applicant age limits.
                If Not chkFRDRider2.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured3"
                If Not chkFRDRider3.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
            Case Is = "txtFRDRiderSumAssured4"
                If Not chkFRDRider4.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 And Age >= iMinAge And Age <= iMaxAge Then
                    PopulateUpfront()
                End If
        End Select
    End Sub
    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured4.Validated, txtFRDRiderSumAssured1.Validated
        PoPulateRiderTerms()
    End Sub
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean 'checks the rider suma assured with the maximum value of frd sum assured.
        Return True
    End Function
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSumAssured2.KeyPress, txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured4.KeyPress
        Dim c As Integer
        c = Asc(e.KeyChar)
        ' The key is suppressed whenever Common.onlynumber returns True for its character code.
        e.Handled = Common.onlynumber(c)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured4.TextChanged
        ' An emptied field is set back to "0", so the Integer.Parse calls on these fields get a
        ' number. Setting it fires TextChanged again.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Public Overrides Sub PopulateTerm()
        ' The retirement age is Age plus 15 when PPT is 7, otherwise Age plus 20. For example, Age
        ' 30 with PPT 7 gives 45.
        If Convert.ToInt32(cmbPODPPT.Text.ToString) = 7 Then
            txtRetirementAge.Text = (Integer.Parse(Age) + 15)
        Else
            txtRetirementAge.Text = (Integer.Parse(Age) + 20)
        End If

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is shared with the base product only from a screen not opened from
        ' views, and only in Monthly-ECS mode; UpdateMode reads it back.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' Picks the first city when none is selected, so an ECS mode always has a city.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
            ' This annual premium is 12 times the modal premium only for ECS; every other mode
            ' copies the modal premium unchanged. txtAnnualPremium in PremiumSTCalc uses its own
            ' factors instead.
            txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text) * 12
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
            txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text)
        End If
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        Set_AnnualPremium()
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
        ' The sum assured is the premium for a year times PPT. For example, 40000 yearly with PPT
        ' 7 gives 280000, and half-yearly doubles that. Any mode other than Yearly or Half-Yearly
        ' multiplies by 12.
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

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        ' The upfront values are populated before AllocateUpfrontValues runs, and both run only
        ' after load.
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCDay.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCYear.SelectedIndexChanged
        AgeorPCDChange()

        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub


    Public Overrides Sub AgeorPCDChange()
        ' The day is checked only once all three proposal date combos have a selection. The month
        ' text must be numeric for Integer.Parse; day 31 with month 4 shows the message.
        If Not cmbPODPCMonth.SelectedIndex = -1 And Not cmbPODPCDay.SelectedIndex = -1 And Not cmbPODPCYear.SelectedIndex = -1 Then
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show(("The Date is not present on this month Please Select Another"), StrProductName)
                ' Focus returns to the day combo, but the invalid selection is left as it is.
                cmbPODPCDay.Focus()
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' The parent product form is told of a mode or ECS city change only when this screen was
        ' not opened from views.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Sub UpdateMode()
        Dim cmbSelectedIndex As Int16

        ' The old index is saved before the list is refilled with the PayModeRP list, then mapped
        ' to the new list through SetPayModeIndex.
        cmbSelectedIndex = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(cmbSelectedIndex)

        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this screen takes its stored ECS city index
        ' and locks the combo so the two cannot differ.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

End Class
