' Drives the data-entry screen for a single-premium product. The load handler fills the combos,
' sets fixed age, maturity and premium limits, and builds a spouse birth-year list, then turns
' LoadComplete on. Premium totals are computed in getSumAssured, which does nothing while
' LoadComplete is False, so change events raised during loading leave the totals alone.
' ValidateInputData checks premium, age, maturity age and a 100% split across two fund boxes. EBI
' generation needs that check to pass and no popup to be shown; it then fills an
' EBIInputParameters object, empties the ERSP table and calls GenerateEBI and CReport.
Imports System.Math

Partial Public Class EasyRetirementSP
    Inherits Product

#Region "   Global Variables to Product "

#End Region

#Region " Generate EBI Global Declaration  "


#End Region

#Region "     PureProtect_Load/Disposed  "
    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Kept False until the end of the load so that getSumAssured and AgeorPCDChange skip work
        ' while the combos are being filled.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If Common.blnSetData Then
            UpdateLASection()
        End If
        cmbPolicyTerm.SelectedIndex = 0
        cmbAnnuityOption.SelectedIndex = 0
        ' Matches iMinAnnualPremium set below, so the default premium passes the minimum-premium
        ' check.
        txtModalPremium.Text = 48000

        objParameterToRead = New EBIParameters

        cmbSalesChannel.SelectedIndex = 0
        ' Limits read by ValidateInputData, where maturity age is Age plus the selected term: age
        ' 35 with term 10 gives 45, exactly the minimum maturity age.
        iMinAge = 35
        iMaxAge = 80
        iMinMaturityAge = 45
        iMaxMaturityAge = 90
        iMinAnnualPremium = 48000
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        ' Cleared before refilling so that the channel list reflects only the current Common flag.
        cmbSalesChannel.Items.Clear()

        If Not (Common.B_OBTERO_SaleChannel) Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        cmbPPO.SelectedIndex = 0

        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        'User information
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' The year combo runs in ascending order from the current year minus the maximum spouse
        ' age up to the current year minus the minimum. With bounds of 18 and 60 that is 43 years,
        ' and index 0 is the oldest allowed birth year.
        Dim SpouseYear As Int32 = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim i As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        Dim iCounter As Integer
        For iCounter = SpouseYear To i
            cmbPODSPYear.Items.Add(iCounter)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' The date is built from the year, month and day combo texts.
        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString

        MaritalChange()

        'Populating Policy Terms

        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.Items.Add(15)
        cmbPolicyTerm.Items.Add(20)
        cmbPolicyTerm.Items.Add(25)
        cmbPolicyTerm.Items.Add(30)

        cmbPolicyTerm.SelectedIndex = 0

        PopulatePayModeRP(Me.cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(Me.cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(Me.cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(Me.cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' Called directly to set BaseProdPaymentMode to "Single Premium" unless the delete button
        ' is shown; its getSumAssured call is a no-op here because LoadComplete is still False.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        objParameterToRead = Nothing


        LoadComplete = True
        ' First call that actually fills the annual and total premium boxes, now that LoadComplete
        ' is True.
        getSumAssured()
        ' Saved data is loaded after all defaults are set, so stored values overwrite them.
        If objFrmProduct.Tag.ToString() = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' The payment mode is pushed to the parent form only when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnShowDeleteButton <> True Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' The frequency is fixed at 1, so the annual premium equals the modal premium: 48000 entered
    ''' shows 48000 in both boxes, rounded. Parse failures are reported in a message box rather than
    ''' raised.
    ''' </summary>
    Private Function getSumAssured() As Double
        Try
            If LoadComplete Then
                Dim iPremiumFreq As Integer = 0
                iPremiumFreq = 1
                dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * iPremiumFreq)
                txtAnnualPremium.Text = Math.Round(dblAnnualPremium)
                txtTotalPremium.Text = Math.Round(dblAnnualPremium)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ' PopulateUpfront runs only when both LoadComplete and LoadEXE are True.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()

        If LoadComplete Then
            Fill_SumAssuredMultiple()
            getSumAssured()
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        ' CInt rounds Age to the nearest integer, with halves going to the even number.
        iAge = CInt(Age)
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub SumAssured_Changed()
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not (blnShowDeleteButton) Then
            BaseProdPaymentMode = "Single Premium"
        End If
        getSumAssured()

    End Sub

    ''' <summary>
    ''' Checks run in order and only the first failure is reported. A True result from
    ''' ValidateBasicInput counts as a failure here.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim Total As Integer = 0
        Total = (Convert.ToInt64(TxtBalancedFund.Text) + Convert.ToInt64(TxtSecureFund.Text))

        Dim iPremiumFreq As Integer = 0
        iPremiumFreq = 1
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * iPremiumFreq)
        If (objFrmProduct.ValidateBasicInput()) Then
            Return False
        ElseIf ((dblAnnualPremium) \ iPremiumFreq) < (iMinAnnualPremium \ iPremiumFreq) Then
            MessageBox.Show("Modal Premium should not be less than " & Math.Round(iMinAnnualPremium \ iPremiumFreq), StrProductName, MessageBoxButtons.OK)
            txtModalPremium.Text = Math.Round(iMinAnnualPremium \ iPremiumFreq)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf ((Age + Convert.ToInt64(cmbPolicyTerm.Text)) > iMaxMaturityAge) Then
            MessageBox.Show("Maximum Maturity Age is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf ((Age + Convert.ToInt64(cmbPolicyTerm.Text)) < iMinMaturityAge) Then
            MessageBox.Show("Minimum Maturity Age is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Total = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            TxtBalancedFund.Focus()
            Return False
        ElseIf Total <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " & Total & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function

    Private Sub EDRiders()


    End Sub


    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        PopulateUpfront()
        getSumAssured()
    End Sub

#Region "   Enabling Numeric TextBox "
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Common.onlynumber decides the Handled flag; when it is True the key is discarded.
        Dim KeyAsc As Integer : KeyAsc = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAsc)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalancedFund.TextChanged, TxtSecureFund.TextChanged
        ' An emptied fund box is set back to 0 so the Int64 and Double conversions in validation
        ' and EBI generation always get a number.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else

        End If
    End Sub

#End Region

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP_ERSP.rpt")
    End Sub

#Region "       Disposing the  Object    "
    ''' <summary>
    ''' Drops the parameter reference when the screen is disposed.
    ''' </summary>
    Private Sub PureProtect_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

#End Region

#Region "  GenerateEBI "
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        Combo = False

        If ValidateInputData() Then
            ' When ShowPopUp returns True, focus moves to the parent form's combo popup and
            ' nothing is generated.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("ERSP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, txtModalPremium.Text, "Single Premium", txtModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtModalPremium.Text, "Single Premium", txtModalPremium.Text)
        End If
    End Sub

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()

        ' A fresh input object is created for each run, so no field carries over from the previous
        ' generation.
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True


        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        EbiInput.PremiumPaymentTerm = 1
        EbiInput.PremiumPaymentFrequencyDesc = "Single Premium"
        EbiInput.ModalPremium = Val(txtModalPremium.Text)
        EbiInput.PremiumAmount = dblAnnualPremium
        EbiInput.SalesChannel = cmbSalesChannel.Text
        EbiInput.Term = Val(cmbPolicyTerm.Text)
        EbiInput.PremiumPaymentFrequency = 0

        ' Fund percentages become fractions, so entries of 70 and 30 give 0.7 and 0.3.
        EbiInput.ProtectorPCT = Convert.ToDouble(TxtSecureFund.Text) / 100
        EbiInput.BalancerPCT = Convert.ToDouble(TxtBalancedFund.Text) / 100

        ' UCase makes the test case-insensitive. Any other value is coded as 2, and the title
        ' prefix overwrites the FirstName assigned above.
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = 1
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = 2
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.RequiredYield = True

        ' The ERSP table is emptied before GenerateEBI, so each run starts with no rows from
        ' earlier runs.
        sarrdbsql(0) = "Delete * from ERSP"
        objDB.ExecuteNonSql(sarrdbsql)

        GenerateEBI()
    End Sub

#End Region

End Class
