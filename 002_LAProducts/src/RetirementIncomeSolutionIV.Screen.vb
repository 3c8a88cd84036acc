' Drives the entry screen for one retirement income product. On load it sets default selections,
' age and premium limits, the sales channel list, a spouse birth-year range and the proof and
' payment dropdowns. After load, changing the payment mode recomputes the annual premium and sum
' assured, and ValidateInputData checks the entered values before an EBI is generated.
' LoadComplete is false during load, which keeps the change handlers from recomputing against
' half-filled controls. iMinAnnualPremium and intPremiumFrequency are shared: the mode handler
' sets them and validation reads them.
Option Strict Off
Option Explicit On 
Imports System.Windows.Forms

Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton


        If Common.blnSetData Then UpdateLASection()
        cmbPODPaymentMode.SelectedIndex = 0
        objParameterToRead = New EBIParameters()


        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.Enabled = False
        cmbPremiumPaymentOption.SelectedIndex = 0
        cmbPremiumPaymentTerm.SelectedIndex = 0
        cmbPolicyTerm.SelectedIndex = 0
        ' The planned retirement age is the current age plus the policy term; for example, age 40
        ' with term "20" shows 60.
        txtPlannedRetiredAge.Text = Age + Convert.ToInt64(cmbPolicyTerm.Text)

        ' These limits are the Yearly defaults; the payment mode handler later replaces
        ' iMinAnnualPremium for other modes, and ValidateInputData checks Age against iMinAge and
        ' iMaxAge.
        iMinAnnualPremium = 50000
        iMinAge = 30
        iMaxAge = 55
        iMinMaturityAge = 45
        iMaxMaturityAge = 70

        If Not blnShowDeleteButton Then Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        txtPODModalPremium.Text = iMinAnnualPremium

        ' The list is cleared and refilled, so the selection made earlier is lost and has to be
        ' set again below.
        cmbSalesChannel.Items.Clear()
        If Not Common.B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        cmbSAMult.SelectedIndex = 0
        ' The spouse age limits must be read before objParameterToRead is released near the end of
        ' this method.
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)


        'Step 2: Date Pickers
        cmbPODSPDay.SelectedIndex = DatePart("d", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        ' The day and month combos are zero-based, so the 15th of a month selects index 14.
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1

        Dim iYearMax As Integer
        ' The year range runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum. If the minimum exceeds the maximum, no years are added and
        ' selecting index 0 throws.
        iYearMax = Int32.Parse(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMaxSpouseAge
        Dim iYear As Integer
        Dim iYearMin As Integer
        iYearMin = Int32.Parse(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMinSpouseAge

        For iYear = iYearMax To iYearMin
            cmbPODSPYear.Items.Add(iYear)
        Next
        cmbPODSPYear.SelectedIndex = 0

        MaritalChange()

        Me.PopulatePayModeRP(Me.cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        Me.PopulatePayModeRP(Me.cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        Me.PopulatePayModeRP(Me.cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        Me.PopulatePayModeRP(Me.cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)


        Me.PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        cmbPODECSCity.SelectedIndex = 0


        Me.PopulatePayModeRP(Me.cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = 0
        objParameterToRead = Nothing
        ' LoadComplete is set only after every default selection, so the SelectedIndexChanged
        ' handlers skip their recomputation during load.
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()
        ' In edit mode, saved data is applied after the defaults, so it overwrites them.
        If objFrmProduct.Tag.ToString() = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub



    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The parent form is notified of the new pay mode only when the delete button is hidden,
        ' which matches the BaseProdPaymentMode updates elsewhere.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()
        Dim PosPayMode As Int16
        ' The old index is kept because repopulating the list resets it; SetPayModeIndex maps it
        ' to the position in the new list.
        PosPayMode = cmbPODPaymentMode.SelectedIndex()
        Me.PopulatePayModeRP(Me.cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(PosPayMode)
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ' Upfront values are refreshed only once load has finished and LoadEXE is set.
        If LoadComplete = True And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub DateOfBirthChange()
        txtPlannedRetiredAge.Text = Age + Convert.ToInt64(cmbPolicyTerm.Text)
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' The sum-assured multiplier depends on age. From 45 to 54 the user may choose it. Under
        ' 45 it is fixed at 10, and at 55 or over at 7. For example, age 40 with an annual premium
        ' of 50000 gives 500000.
        If Age >= 45 And Age <= 54 Then
            cmbSAMult.Enabled = True
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
        ElseIf Age < 45 Then
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 1
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 10
        Else
            cmbSAMult.Enabled = False
            cmbSAMult.SelectedIndex = 0
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * 7
        End If
    End Sub

    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        Return True
    End Function


    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            If cmbPODPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False

            End If
            If LoadComplete = True And LoadEXE Then PopulateUpfront()

            ' Any mode other than Yearly or Half-Yearly counts as monthly. The minimum modal
            ' premium keeps the yearly total near 50000: 25000 × 2 is 50000 and 4167 × 12 is
            ' 50004.
            If cmbPODPaymentMode.Text = "Yearly" Then
                intPremiumFrequency = 1
                iMinAnnualPremium = 50000
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                intPremiumFrequency = 2
                iMinAnnualPremium = 25000
            Else
                intPremiumFrequency = 12
                iMinAnnualPremium = 4167
            End If
            ' Annual premium is modal premium times frequency; for example, Half-Yearly at 25000
            ' gives 50000, and then the sum assured is that times the selected multiplier.
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
            If Not blnShowDeleteButton Then Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        Dim strData As String

        strData = cmbPODPaymentMode.Text.ToUpper

        ' The mode text is upper-cased before matching. It sets the frequency and a loading
        ' factor: 0 for annual, 0.025 for half-yearly and 0.045 for any listed monthly form. Any
        ' other text is treated as annual with no loading.
        If strData = "ANNUAL" Or strData = "YEARLY" Then
            intPremiumFrequency = 1
            dblMode = 0
        ElseIf strData = "HALF-YEARLY" Then
            intPremiumFrequency = 2
            dblMode = 0.025
        ElseIf strData = "MONTHLY-CASH/CHEQUE" Or strData = "MONTHLY-CASH" Or
            strData = "MONTHLY-CHEQUE" Or strData = "MONTHLY-DEMAND DRAFT" Or
            strData = "MONTHLY-PDC" Then
            intPremiumFrequency = 12
            dblMode = 0.045
        ElseIf strData = "MONTHLY-CREDIT CARD" Or strData = "MONTHLY-DIRECT DEBIT" Or
            strData = "MONTHLY-ECS" Or strData = "MONTHLY-CC" Or
            strData = "MONTHLY-DD" Then
            intPremiumFrequency = 12
            dblMode = 0.045
        Else
            intPremiumFrequency = 1
            dblMode = 0
        End If

        ' A True result from ValidateBasicInput stops validation here. Under Option Strict Off the
        ' return of 0 becomes False and 1 becomes True.
        If objFrmProduct.ValidateBasicInput Then Return 0


        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return 0
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return 0
        End If


        ' Checks run in order, and only the first failure is reported and focused.
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return 0

        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return 0

        ElseIf Integer.Parse(txtPODModalPremium.Text) < iMinAnnualPremium Then
            MessageBox.Show("Modal Premium should not be less than " & iMinAnnualPremium, StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = iMinAnnualPremium
            Return 0
        End If

        Return 1
    End Function

    Private Sub txtSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.SelectedIndexChanged
        ' Until load completes, changes to the multiplier do not recompute the sum assured.
        If LoadComplete Then txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)
    End Sub


    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        ' The EBI is generated only when validation passes, with the wait cursor shown while it
        ' runs.
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(Me.AgeProof) Then
            ' The modal premium from the textbox is passed both as the premium and as the last
            ' argument, along with the current mode text.
            Me.InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        Else
            Me.InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        End If
    End Sub
End Class
