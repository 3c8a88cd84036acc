' Handles the screen logic for one product form that inherits LAProducts.Product. Load fills the
' combos, sets the age and premium limits, builds the spouse birth-date pickers, sets SAOption
' from Age, and then, in edit mode, reloads saved data. The LoadComplete and LoadEXE flags are
' shared by the handlers: recalculation through PopulateUpfront waits until load has set both.
' ValidateInputData turns the payment-frequency text into a count and a loading, then checks age
' and minimum modal premium before EBI generation runs.
Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text.pdf
Partial Public Class IncomeForever2
Inherits LAProducts.Product

#Region " Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load"

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Handlers that test LoadComplete skip their work while the controls are being filled
		' here; the flag is set back to True near the end of load.
		LoadComplete = False

        Dim strMonth As String
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then
            UpdateLASection()
        End If

        EbiInput.PremiumPaymentFrequencyDesc = "Yearly"
        ' Age bands for SAOption: 35–54 gives 10, 55–60 gives 7, and any other age gives 0, so Age
        ' 40 gives 10 and Age 61 gives 0. AgeorPCDChange repeats these bands, and the two must be
        ' changed together.
        If Age >= 35 And Age <= 54 Then

            EbiInput.SAOption = 10
        ElseIf Age >= 55 And Age <= 60 Then

            EbiInput.SAOption = 7
        Else
            EbiInput.SAOption = 0
        End If
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0
        cmbCashBenefitMode.SelectedIndex = 0

        ' ValidateInputData reads these limits, and the premium box starts at the minimum annual
        ' premium.
        iMinAnnualPremium = 80000
        iMinAge = 25
        iMaxAge = 50
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        txtPODModalPremium.Text = iMinAnnualPremium
        ' The channel list is rebuilt from B_OBTERO_SaleChannel, so the index set above is lost
        ' and is set again once the list is refilled.
        cmbSalesChannel.Items.Clear()
		If B_OBTERO_SaleChannel = False Then
			cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
		Else
			cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
		End If
		cmbSalesChannel.SelectedIndex = 0
        ' The base payment mode is recorded only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
        End If

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        iMaxSpouseAge = 99
        iMinSpouseAge = 20
        ' Combo indexes are zero-based, so today's day and month minus one select the current day
        ' and month.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        strMonth = Format(Now(), "dd/MMMM/yyyy")
        cmbPODSPMonth.SelectedIndex = DatePart("M", strMonth) - 1
        Dim MaxAge As Integer
        ' With current year Y, the year combo holds Y-99 up to Y-20 in ascending order, so index 0
        ' selects the oldest year.
        MaxAge = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim intYear As Integer
        For intYear = MaxAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(intYear)
        Next

        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month, so day 31 becomes 30 in a 30-day month
        ' and 28 in a non-leap February.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date text is parsed under the invariant culture, so the machine's regional settings
        ' do not change how it is read.
        txtPODSpouseAge.Text = Common.ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        MaritalChange()
        ' The parameter object created at the start is needed only during load.
        objParameterToRead = Nothing
		LoadComplete = True
		LoadEXE = True

        ' Upfront values are allocated only after both flags are True.
        AllocateUpfrontValues()

        ' Saved data for the application is loaded last, so it overwrites the defaults set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
		End If
	End Sub

#End Region

#Region " Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)"

    'This function occur when Payment mode has been change from Yealy to monthly ECS
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The parent form updates the payment mode only while the delete button is hidden.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

#End Region

#Region " Sub UpdateMode()"

    Public Sub UpdateMode()

    End Sub

#End Region

#Region " Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)"

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' SAOption is recomputed on every change, but upfront values are repopulated only after
        ' load has finished.
        AgeorPCDChange()
		If LoadComplete And LoadEXE Then
			PopulateUpfront()
		End If
	End Sub

#End Region

#Region " Public Overrides Sub AgeorPCDChange()"

    Public Overrides Sub AgeorPCDChange()
        If Age >= 35 And Age <= 54 Then

            EbiInput.SAOption = 10
        ElseIf Age >= 55 And Age <= 60 Then

            EbiInput.SAOption = 7
        Else
            EbiInput.SAOption = 0
        End If
    End Sub

#End Region

#Region " Private Function ValidateSA(ByVal txtBox As TextBox)"

    ''' <summary>
    ''' Accepts every input.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

#End Region

    'This function occur when Payment mode has been change from Yealy to monthly ECS
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Changes are ignored until load has finished.
        If LoadComplete = True Then
            If EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then

            Else

            End If
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If

            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If
            ' The annual premium box mirrors the modal premium box.
            txtAnnualPremium.Text = txtPODModalPremium.Text

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If

        End If

    End Sub


#Region " Public Function ValidateInputData() As Boolean     'validation for all input which has been fill in FATH"

    'validation for all input which has been fill in FATH
    Public Overrides Function ValidateInputData() As Boolean

        ' The match ignores case. Yearly or Annual gives 1 payment with no loading, half-yearly
        ' gives 2 with 0.025, and every listed monthly mode gives 12 with 0.045. Unrecognised text
        ' falls back to yearly.
        Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            Case "Yearly".ToUpper, "Annual".ToUpper
                intPremiumFrequency = 1
                dblMode = 0
            Case "half-yearly".ToUpper
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "monthly-cash/cheque".ToUpper, "monthly-cash".ToUpper, "monthly-cheque".ToUpper,
                "monthly-demand draft".ToUpper, "monthly-pdc".ToUpper
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "monthly-credit card".ToUpper, "monthly-direct debit".ToUpper, "monthly-ecs".ToUpper,
                "monthly-cc".ToUpper, "monthly-dd".ToUpper
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select
        ' A True result from ValidateBasicInput stops validation here.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(txtPODModalPremium.Text) < Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            ' The box is reset to the minimum so the user can resubmit.
            txtPODModalPremium.Text = Round(iMinAnnualPremium / intPremiumFrequency)
            Return False
        End If

        Return True
    End Function

#End Region

#Region " Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)"

    'This function occur when Sum Assured has been change
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

#End Region

#Region " Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)"

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Integer
        key = Asc(e.KeyChar)
        ' Setting Handled to the result of onlynumber stops the key from reaching the box when
        ' onlynumber returns True.
        e.Handled = onlynumber(key)

    End Sub

#End Region

#Region " Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs)"

	Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs)
		' The report path is relative and is handed to QPE together with the parent form.
		QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
	End Sub

#End Region

#Region " Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed"

	Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		objParameterToRead = Nothing
	End Sub

#End Region

#Region " Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click"

	Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click
		' Combo is cleared before generation, and generation runs only when validation passes.
		Combo = False
		If ValidateInputData() = True Then
			Me.Cursor = Cursors.WaitCursor
			EBI_Generate()
			Me.Cursor = Cursors.Default
		End If
	End Sub

#End Region

    Public Overrides Sub InsertProdToCombo()
        ' Both branches make the same call, so the age-proof check does not change the outcome.
        ' The modal premium is passed in both amount positions, and CInt throws on non-numeric
        ' text.
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), EbiInput.PremiumPaymentFrequencyDesc, CInt(txtPODModalPremium.Text))
        Else
			InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), EbiInput.PremiumPaymentFrequencyDesc, CInt(txtPODModalPremium.Text))
		End If
    End Sub

End Class
