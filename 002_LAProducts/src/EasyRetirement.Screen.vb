' Runs the entry screen for a retirement product: loading sets age, maturity and premium limits,
' fills the dropdowns and spouse birth years, then computes premiums. Changing the payment mode
' recomputes the annual and first premiums through getSumAssured. When the delete button is
' hidden, it also records the mode for the parent form. Generating an illustration calls
' ValidateInputData, then EBI_Generate, which copies the controls into an EBIInputParameters
' object, clears the ER table and calls GenerateEBI before CReport("ER") runs. LoadComplete stays
' False during setup so premium recalculations that handlers request are skipped until setup
' finishes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class EasyRetirement
    Inherits Product

#Region "Declaration"
    'Min and Max age of spouse

#End Region

#Region "Product Event"
    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting indexes below raises SelectedIndexChanged handlers, and getSumAssured does
        ' nothing while this flag is False.
        Me.LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        If blnSetData Then UpdateLASection() 'Load LA details if product is loaded from existing BI

        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPremPayOption.SelectedIndex = 0
        cmbPolicyTerm.SelectedIndex = 0
        cmbAnnuityOption.SelectedIndex = 0

        ' The default modal premium equals the minimum annual premium set below.
        txtModalPremium.Text = 48000
        objParameterToRead = New EBIParameters

        cmbSalesChannel.SelectedIndex = 0
        ' The age, maturity and premium limits are checked in ValidateInputData.
        iMinAge = 35
        iMaxAge = 70
        iMinMaturityAge = 45
        iMaxMaturityAge = 80
        iMinAnnualPremium = 48000
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75

        ' The sales channel list is rebuilt here, so the index set earlier applied to the old
        ' items and is set again after the refill.
        cmbSalesChannel.Items.Clear()
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        'Setting the defaults
        Dim i As Integer
        ' The spouse age bounds are read from the parameter object before it is released at the
        ' end of loading.
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' The index is the day of the month minus one, so item 0 must be day 1 and the month list
        ' must start at January in the same way.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        Dim year As Integer
        Dim MinYear As Integer
        ' For example, with a current year Y and spouse bounds of 21 and 60, the list runs from
        ' Y-60 up to Y-21 in ascending order.
        year = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        MinYear = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For i = year To MinYear
            cmbPODSPYear.Items.Add(i)
        Next
        ' Index 0 is the earliest year, which is the oldest spouse allowed.
        cmbPODSPYear.SelectedIndex = 0
        ' The date is built from its year, month and day parts.
        txtPODSpouseAge.Text = ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        MaritalChange()

        ' The allowed terms run from 10 to 30 in steps of 5. Age plus term is checked against the
        ' maturity limits, so age 35 with term 10 gives 45.
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.Items.Add(15)
        cmbPolicyTerm.Items.Add(20)
        cmbPolicyTerm.Items.Add(25)
        cmbPolicyTerm.Items.Add(30)
        cmbPolicyTerm.SelectedIndex = 0

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        ' Unlike the other dropdowns, the payment mode list depends on blnShowDeleteButton.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        ' The handler is called directly because setting an index that is already 0 raises no
        ' SelectedIndexChanged. This ensures the ECS city visibility and BaseProdPaymentMode are
        ' set.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        ' The flag is set before getSumAssured so that this call actually fills the premium boxes.
        Me.LoadComplete = True
        getSumAssured()


        ' In edit mode, saved data is loaded after the defaults, so it replaces them.
        If objFrmProduct.Tag.ToString = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is stored only for the base product when the mode is Monthly-ECS.
        ' UpdateMode later copies it.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the base product pushes its mode to the parent form.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Rebuilds the payment mode list and maps the previous index through SetPayModeIndex. If the
    ''' base product uses Monthly-ECS, it copies the base city and locks the combo.
    ''' </summary>
    Public Sub UpdateMode()
        Dim SelectedIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(SelectedIndex)

        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Left empty; the policy term list is filled in the Load handler.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' Annual premium is the modal premium times 1, 2 or 12 depending on the mode. The first
    ''' premium is one modal premium for Yearly or Half-Yearly, four for the PDC, cash, demand draft
    ''' and cheque monthly modes, and two otherwise. For example, 4000 on Monthly-ECS gives an
    ''' annual premium of 48000 and a first premium of 8000.
    ''' </summary>
    Private Function getSumAssured() As Double
        Dim i As Integer
        Try


            If Me.LoadComplete Then
                i = 0
                If cmbPODPaymentMode.Text <> "" Then
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        i = 1
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        i = 2
                    Else
                        i = 12
                    End If
                    dblAnnualPremium = CType(CType(txtModalPremium.Text, Double) * i, String)
                    txtPODAnnualPremium.Text = Math.Round(dblAnnualPremium)

                    If cmbPODPaymentMode.Text = "Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(CType(CType(txtModalPremium.Text, Double), Double) * 1)
                    ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                        txtPODTotalFirstPremium.Text = Math.Round(CType(CType(txtModalPremium.Text, Double), Double) * 1)
                    ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                        txtPODTotalFirstPremium.Text = Math.Round(CType(CType(txtModalPremium.Text, Double), Double) * 4)
                    Else
                        txtPODTotalFirstPremium.Text = Math.Round(CType(CType(txtModalPremium.Text, Double), Double) * 2)
                    End If
                End If

            End If


        Catch ex As Exception
            ' Non-numeric premium text throws here and is shown as a message instead of
            ' propagating.
            MessageBox.Show(ex.Message)

        End Try
    End Function
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Recomputes the premiums, and refreshes the upfront values only when loading is complete
        ' and LoadEXE is set.
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub
#End Region

#Region "Product Specific Function"

    Public Overrides Sub AgeorPCDChange()
        ' Before loading completes, an age or PCD change does nothing.
        If Me.LoadComplete Then
            Fill_SumAssuredMultiple()
            getSumAssured()
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        ' Caches the current age in iAge.
        iAge = Age
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function
    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub SumAssured_Changed()
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' The ECS city is shown only for Monthly-ECS, and defaults to the first city if none is
        ' chosen.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' Only the base product records its mode in BaseProdPaymentMode, which UpdateMode reads.
        If Not blnShowDeleteButton Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        getSumAssured()

    End Sub
    Public Overrides Function ValidateInputData() As Boolean
        Dim SumofFund As Integer = 0
        Dim IntPremiumFrequency As Integer = 0

        ' The fund boxes never stay empty because the TextChanged handler puts 0 in them, so an
        ' empty box adds 0 here.
        SumofFund = CType(TxtBalancedFund.Text, Int64) + CType(TxtSecureFund.Text, Int64)
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                IntPremiumFrequency = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                IntPremiumFrequency = 2
            Else
                IntPremiumFrequency = 12
            End If
        End If
        dblAnnualPremium = CType(CType(txtModalPremium.Text, Double) * IntPremiumFrequency, String)
        ' ValidateBasicInput returning True means the shared checks failed.
        If objFrmProduct.ValidateBasicInput() Then Return False

        ' Both sides use integer division by the frequency. With monthly mode and a modal premium
        ' of 3999, the annual premium is 47988, 47988\12 = 3999 and 48000\12 = 4000, so the
        ' message shows and the modal premium is reset to 4000.
        If CType(dblAnnualPremium, Int64) \ IntPremiumFrequency < (iMinAnnualPremium \ IntPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than " + CType(Math.Round(iMinAnnualPremium \ (IntPremiumFrequency)), String), StrProductName, MessageBoxButtons.OK)
            txtModalPremium.Text = Math.Round(iMinAnnualPremium \ (IntPremiumFrequency))
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And (cmbPODPaymentMode.Text = "Monthly-ECS") Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " + CType(iMaxAge, String), StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < iMinAge Then
            MessageBox.Show("Minimum Age is " + CType(iMinAge, String), StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Age + CType(cmbPolicyTerm.Text, Long)) > iMaxMaturityAge Then
            MessageBox.Show("Maximum Maturity Age is " + CType(iMaxMaturityAge, String), StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Age + CType(cmbPolicyTerm.Text, Long)) < iMinMaturityAge Then
            MessageBox.Show("Minimum Maturity Age is " + CType(iMinMaturityAge, String), StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf SumofFund = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            TxtBalancedFund.Focus()
            Return False
        ElseIf SumofFund <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " + CType(SumofFund, String) + "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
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

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


        Dim KeyAscii As Int32 = Asc(e.KeyChar)
        ' A True result from Common.onlynumber marks the key handled, so it is not typed.
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub


    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalancedFund.TextChanged, TxtSecureFund.TextChanged
        ' Writing "0" raises TextChanged again, but the text is no longer empty, so the recursion
        ' stops there.
        If (sender.Text = String.Empty) Then
            sender.Text = 0
        End If

    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

#End Region
    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared so that this run is treated as a single-product illustration.
        Combo = False
        If ValidateInputData() Then

            ' If ShowPopUp returns True, focus goes to the parent form's popup and no illustration
            ' is generated.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("ER")
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) Then
            ' The product is added with its total first premium and payment mode.
            InsertIntoCombo(StrProductName, CType(txtPODTotalFirstPremium.Text, Integer), cmbPODPaymentMode.Text, CType(txtPODTotalFirstPremium.Text, Integer))
        Else
            InsertIntoCombo(StrProductName, CType(txtPODTotalFirstPremium.Text, Integer), cmbPODPaymentMode.Text, CType(txtPODTotalFirstPremium.Text, Integer))
        End If
    End Sub
    Public Overrides Sub EBI_Generate()
        ' The product is added to the combo before the input object is built.
        InsertProdToCombo()
        EbiInput = New EBIInputParameters

        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = CType(FirstName, String)
        EbiInput.LastName = CType(LastName, String)
        EbiInput.Age = CType(Age, Integer)
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        EbiInput.PremiumPaymentTerm = CType(Val(txtPPTerm.Text), Int16)
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.ModalPremium = CType(Val(txtModalPremium.Text), Double)
        EbiInput.PremiumAmount = dblAnnualPremium
        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' Term is assigned a second time with Val, which yields 0 instead of throwing on
        ' non-numeric text.
        EbiInput.Term = CType(Val(cmbPolicyTerm.Text), Integer)
        ' The frequency codes are 0 for Yearly, 1 for Half-Yearly and 2 for every other mode.
        If cmbPODPaymentMode.Text = "Yearly" Then
            EbiInput.PremiumPaymentFrequency = 0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            EbiInput.PremiumPaymentFrequency = 1
        Else
            EbiInput.PremiumPaymentFrequency = 2
        End If
        ' Fund percentages become fractions, so 60 becomes 0.6.
        EbiInput.ProtectorPCT = CType(TxtSecureFund.Text, Double) / 100
        EbiInput.BalancerPCT = CType(TxtBalancedFund.Text, Double) / 100
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = "1"
            EbiInput.GenderID = 1
            ' The first name set earlier is replaced with a title-prefixed name chosen by gender.
            EbiInput.FirstName = "Mr." & FirstName

        Else
            EbiInput.Gender = "2"
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName

        End If

        EbiInput.RequiredYield = True
        ' Rows already in the ER table are deleted before GenerateEBI runs, and the report then
        ' reads from that table.
        sarrdbsql(0) = "Delete * from ER"
        objDB.ExecuteNonSql(sarrdbsql)
        GenerateEBI()

    End Sub

End Class
