' Drives the input screen for a retirement product. On load it fills the sales-channel, term and
' spouse date-of-birth dropdowns, sets fixed limits for age, maturity age, premium and riders, and
' reloads a saved application when the product form is tagged "Edit". The generate-EBI button runs
' ValidateInputData and then ShowPopUp. After that, EBI_Generate adds the product to the combo
' list, fills an EBIInputParameters object from the screen, empties the SRSP table and calls
' GenerateEBI, and CReport("SRSP") shows the result. LoadComplete stays False during setup so that
' AgeorPCDChange skips recalculation until the screen is ready.
Option Strict Off
Option Explicit On
Imports System.math
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Partial Public Class ShubhRetirementSP
    Inherits Product
#Region "Variable Declaration"

#End Region
#Region "Form Events"

    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' While LoadComplete is False, AgeorPCDChange and the PCD handler do no recalculation as
        ' the dropdowns are being filled.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        cmbSalesChannel.Items.Clear()
        ' The flag decides which of the two sales-channel lists is offered. Either way, the first
        ' entry is selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        cmbCategory.Enabled = False
        ' Category is fixed at its second entry and disabled, so the user cannot change it.
        cmbCategory.SelectedIndex = 1
        cmbPolicyTerm.SelectedIndex = 0
        txtModalPremium.Text = 24000
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0
        cmbAnnuityOption.SelectedIndex = 0
        ' The term list is rebuilt as 10, 15, 20, 25 and 30. Because Clear resets the selection,
        ' index 0 (a 10-year term) is selected again on the next line.
        cmbPolicyTerm.Items.Clear() : cmbPolicyTerm.Items.Add(10) : cmbPolicyTerm.Items.Add(15) : cmbPolicyTerm.Items.Add(20) : cmbPolicyTerm.Items.Add(25) : cmbPolicyTerm.Items.Add(30)
        cmbPolicyTerm.SelectedIndex = 0
        ' ValidateInputData checks these limits. Age 70 with a 25-year term gives 95 and is
        ' rejected against the maximum of 90. Age 35 with a 10-year term reaches exactly 45 and
        ' passes.
        iMinAge = 35
        iMaxAge = 80
        iMinMaturityAge = 45
        iMaxMaturityAge = 90

        iMinAnnualPremium = 24000

        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75


        ' The spouse limits must be read before objParameterToRead is set to Nothing further down
        ' in this load.
        iMinSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0))
        iMaxSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0))

        ' Dropdown indexes are zero-based, so today's day and month minus one select the matching
        ' entries.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum. With limits 18 and 60 it holds 43 years, and index 0 is the
        ' oldest year.
        For iCount As Integer = Integer.Parse(DatePart(DateInterval.Year, Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(iCount)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' The day is clamped to the length of the chosen month so the date built next always
        ' exists. For example, a 31st in February of a non-leap year gives DaysInMonth 28, so the
        ' index becomes 27 (the 28th).
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The month/day/year string is parsed with the invariant culture, so the result does not
        ' depend on the machine's regional date order.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
        MaritalChange()
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' Yearly is forced as the base payment mode only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True
        ' Saved data is loaded after LoadComplete is True, so loaded values go through the normal
        ' recalculation paths.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ' Upfront values are refreshed only after load has finished and when LoadEXE is set.
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            Fill_SumAssuredMultiple()

        End If
    End Sub
    Public Overrides Sub DateOfBirthChange()
        iAge = Age
    End Sub
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub SumAssured_Changed()

    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        Dim iCount As Integer

        iCount = 1
        ' With iCount fixed at 1, the annual premium equals the modal premium. The product is
        ' illustrated only in yearly mode.
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * iCount)

        ' A True result from ValidateBasicInput stops validation here, before any product-specific
        ' check runs.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If
        If dblAnnualPremium < iMinAnnualPremium Then
            MessageBox.Show("Premium should not be less than " & iMinAnnualPremium, StrProductName, MessageBoxButtons.OK)
            ' The premium box is reset to the minimum, so the next attempt passes this check.
            txtModalPremium.Text = iMinAnnualPremium
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is  " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        ' Maturity age is entry age plus the selected term in years.
        If Age + Convert.ToInt64(cmbPolicyTerm.Text) > iMaxMaturityAge Then
            MessageBox.Show("Maximum Maturity Age   is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age + Convert.ToInt64(cmbPolicyTerm.Text) < iMinMaturityAge Then
            MessageBox.Show("Minimum Maturity Age  is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        ''''''''''''''''''''''''''''End of Base INPUT Vaidation '''''''''''''''''''''''''''

        Return True

    End Function

    Private Sub EDRiders()
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Integer
        keyascii = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied numeric box is set back to 0, so a later Double.Parse of its text never gets
        ' an empty string.
        If sender.Text = String.Empty Then
            sender.Text = 0
        Else

        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared because this path builds a single-product illustration.
        Combo = False
        If ValidateInputData() = True Then

            ' When ShowPopUp returns True, focus goes back to the product form and no illustration
            ' is generated.
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("SRSP")
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region

#Region "EBI Related Code"
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) = True Then
            ' The modal premium is passed as both the premium and the annual amount, with the mode
            ' Yearly. CInt rounds any fraction.
            InsertIntoCombo(StrProductName, CInt(txtModalPremium.Text), "Yearly", CInt(txtModalPremium.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtModalPremium.Text), "Yearly", CInt(txtModalPremium.Text))
        End If
    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        ' The premium payment term equals the policy term. Val yields 0 for text that is not
        ' numeric.
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(cmbPolicyTerm.Text))
        EbiInput.PremiumPaymentFrequencyDesc = UCase("Yearly")
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtModalPremium.Text))
        EbiInput.PremiumAmount = Convert.ToDouble(dblAnnualPremium)
        EbiInput.SalesChannel = cmbSalesChannel.Text
        EbiInput.PremiumPaymentFrequency = 0
        ' Any gender text other than "MALE" (compared in upper case) gets code 2 and the "Ms."
        ' prefix.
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
        ' Rows left in SRSP from earlier runs are deleted before GenerateEBI, which
        ' CReport("SRSP") is then run against.
        sarrdbsql(0) = "Delete * from SRSP"
        objDB.ExecuteNonSql(sarrdbsql)
        GenerateEBI()
    End Sub
#End Region

End Class
