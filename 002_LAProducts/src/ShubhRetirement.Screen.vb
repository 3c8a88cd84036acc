' Handles the screen for a retirement product: it sets fixed age and premium limits, fills the
' drop-downs and the spouse birth-date picker, and recalculates annual and first premium whenever
' the payment mode changes. The LoadComplete flag blocks recalculation while the form is still
' being filled. When blnShowDeleteButton is False, the chosen payment mode and ECS city are copied
' into shared Product fields, and UpdateMode reads them back. EBI generation validates the input,
' adds the product to the combo list, fills an EBIInputParameters object, empties the SR table,
' and then calls GenerateEBI and the report.
Option Explicit On 
Imports LAODBAccess
Partial Public Class ShubhRetirement
    Inherits Product

    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' LoadComplete stays False until near the end, so the SelectedIndex assignments below
        ' raise change events whose getSumAssured calls do nothing yet.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If Common.blnSetData = True Then
            UpdateLASection()
        End If
        cmbPODPaymentMode.SelectedIndex = 0 'This Added To Solve Screen Flickering Problem 
        cmbInvesmentOption.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPremPayOption.SelectedIndex = 0
        cmbPolicyTerm.SelectedIndex = 0
        cmbAnnuityOption.SelectedIndex = 0
        txtModalPremium.Text = 24000
        ' objParameterToRead exists only during load; it is used for the spouse age limits and
        ' released just before LoadComplete is set.
        objParameterToRead = New EBIParameters
        cmbSalesChannel.SelectedIndex = 0

        ' ValidateInputData checks Age against iMinAge and iMaxAge, checks Age plus policy term
        ' against the maturity ages, and uses iMinAnnualPremium as the premium floor.
        iMinAge = 35
        iMaxAge = 70
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        iMinAnnualPremium = 24000
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75

        ' The sales channel list is cleared and refilled depending on B_OBTERO_SaleChannel, so the
        ' index must be set again afterwards.
        cmbSalesChannel.Items.Clear()

        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' Day and month indices are zero-based, hence the -1; the day is clamped further down once
        ' the year is known.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Years run oldest first, from the current year minus the maximum spouse age to the
        ' current year minus the minimum; with limits 18 and 60 that gives 43 entries.
        For i = int32.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To int32.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next

        cmbPODSPYear.SelectedIndex = 0
        ' The clamp only changes a 29 February default: with a non-leap year, DaysInMonth gives
        ' 28, so Min(28, 27) selects the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date is assembled as month/day/year and parsed with the invariant culture, so the
        ' result does not depend on the machine's regional settings.
        txtPODSpouseAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange() 'Added To enable spouse Related Information

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        ' The payment mode list depends on blnShowDeleteButton; the handler is then called
        ' directly so ECS city visibility and the shared base mode are set even if the index did
        ' not change.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True

        ' The first real premium calculation, using the default modal premium of 24000, runs only
        ' now that LoadComplete is True.
        getSumAssured()

        ' In edit mode the saved proposal is loaded after all defaults, so its values replace
        ' them.
        If objFrmProduct.Tag.ToString = "Edit" Then            'Added To Import the Proposal Details from the common table using Application No      
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the base product screen (no delete button) records its ECS city, and only under
        ' Monthly-ECS; UpdateMode later applies this index to other screens.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Product.BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub
    ''' <summary>
    ''' Rebuilds the mode list while keeping the previous choice through SetPayModeIndex; if the
    ''' base product pays Monthly-ECS, this screen's city is forced to the base city and locked.
    ''' </summary>
    Sub UpdateMode()
        Dim iMode As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iMode)

        cmbPODECSCity.Enabled = True
        If Product.BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = Product.BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' Computes annual premium as modal premium times instalments per year: 1 for Yearly, 2 for
    ''' Half-Yearly, 12 for any other mode. For example, 2000 monthly gives 24000. A parse error,
    ''' such as non-numeric modal premium text, is shown in a message box.
    ''' </summary>
    Private Function getSumAssured() As Double
        Try
            If LoadComplete = True Then

                Dim multiply As Integer = 0

                If cmbPODPaymentMode.Text <> "" Then
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        multiply = 1
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        multiply = 2
                    Else
                        multiply = 12
                    End If

                    dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * multiply)

                    txtPODAnnualPremium.Text = Math.Round(dblAnnualPremium)

                    ' The first collection is one instalment for Yearly and Half-Yearly, four for
                    ' the listed monthly modes, and two for any other monthly mode such as
                    ' Monthly-ECS, so 2000 Monthly-ECS gives 4000.
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 1)
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 1)
                    ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or _
                        cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 4)
                    Else
                        txtPODTotalFirstPremium.Text = Math.Round(Double.Parse(Double.Parse(txtModalPremium.Text)) * 2)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
     
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If      

    End Sub

    ''' <summary>
    ''' Recomputes sum assured multiples and premiums, but only after loading has finished.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            Fill_SumAssuredMultiple()
            getSumAssured()
        End If
    End Sub
    ''' <summary>
    ''' Only copies Age into iAge; no premium recalculation happens here.
    ''' </summary>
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

    ''' <summary>
    ''' The ECS city is shown only for Monthly-ECS and defaults to the first entry when nothing is
    ''' selected; the base screen also publishes its mode for UpdateMode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If blnShowDeleteButton = False Then
            Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        getSumAssured()
    End Sub
    ''' <summary>
    ''' Checks run in order and the first failure shows a message and returns False; the premium
    ''' multiplier is worked out the same way as in getSumAssured.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        Dim multiply As Integer = 0

        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                multiply = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                multiply = 2
            Else
                multiply = 12
            End If
        End If

        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * multiply)

        ' A True result from ValidateBasicInput stops validation here.
        If objFrmProduct.ValidateBasicInput Then
            Return False

        ElseIf dblAnnualPremium \ multiply < iMinAnnualPremium \ multiply Then
            Call MessageBox.Show("Modal Premium should not be less than " & Math.Round(iMinAnnualPremium \ multiply), StrProductName, MessageBoxButtons.OK)
            txtModalPremium.Text = Math.Round(iMinAnnualPremium \ multiply)
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            Call MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Age > iMaxAge Then
            Call MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < iMinAge Then
            Call MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age + Convert.ToInt64(cmbPolicyTerm.Text) > iMaxMaturityAge Then
            Call MessageBox.Show("Maximum Maturity Age is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age + Convert.ToInt64(cmbPolicyTerm.Text) < iMinMaturityAge Then
            Call MessageBox.Show("Minimum Maturity Age is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub EDRiders()
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        PopulateUpfront()
        getSumAssured()

    End Sub


    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    ''' <summary>
    ''' Empty text is replaced with 0 so that later Double.Parse calls on the box get a number.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then

            sender.Text = 0

        Else
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt") ' Call QPE Function to Initiate the QPE Process
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

     ''' <summary>
     ''' Combo is cleared before validation; if ShowPopUp returns True, focus goes to the combo
     ''' popup and no EBI is generated.
     ''' </summary>
     Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("SR")
                Cursor = Cursors.Default
            End If
        End If
    End Sub


     Public Overrides Sub InsertProdToCombo()

        If Common.AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODTotalFirstPremium.Text, cmbPODPaymentMode.Text, txtPODTotalFirstPremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' Adds the product to the combo list first, then builds a fresh EBIInputParameters from the
    ''' form fields and the premium computed during validation.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
      
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Int32.Parse(cmbPolicyTerm.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(txtPPTerm.Text))
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtModalPremium.Text))
        EbiInput.PremiumAmount = Convert.ToDouble(dblAnnualPremium)

        ' TeleSales Changes
        EbiInput.SalesChannel = cmbSalesChannel.Text

        ' Frequency codes are 0 for Yearly, 1 for Half-Yearly and 2 for every other mode, matching
        ' the multipliers 1, 2 and 12.
        If cmbPODPaymentMode.Text = "Yearly" Then
            EbiInput.PremiumPaymentFrequency = 0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            EbiInput.PremiumPaymentFrequency = 1
        Else
            EbiInput.PremiumPaymentFrequency = 2
        End If

        ' Any gender other than "MALE" in any letter case gets code 2 and the "Ms." prefix.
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

        ' The SR table is emptied before GenerateEBI, so CReport("SR") in the click handler shows
        ' only this run's rows.
        sarrdbsql(0) = "Delete * from SR"
        objDB.ExecuteNonSql(sarrdbsql)

        GenerateEBI()
    End Sub


End Class
