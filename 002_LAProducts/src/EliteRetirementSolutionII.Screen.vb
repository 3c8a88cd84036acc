' Screen logic for the Elite Retirement Solution II product form: the load handler sets age and
' premium limits, fills the drop-downs and spouse date of birth, and then turns on LoadComplete.
' LoadComplete gates the planned-age list and the premium calculation, so neither does anything
' during load until the flag is set. When age, planned age or term change, the term is derived
' again and, in annual-income mode, the modal premium is recomputed from a factor table.
' ValidatePremium enforces the minimum annual premium and income. The Write methods copy the
' screen values into row 0 of DataSet tables, or into an appended product row.
Imports System.Math
Imports iTextSharp.text
Imports System.Decimal
Imports iTextSharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class EliteRetirementSolutionII
    Inherits Product



    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared first so that Fill_PlannedAge and Calculate_modal_prem, which run from the calls
        ' below and from control events, do nothing until the defaults are in place.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters()

        ' When existing data is being loaded, the applicant section is refreshed before the
        ' product defaults are applied.
        If blnSetData Then
            UpdateLASection()
        End If

        ' Entry limits used by Calculate_modal_prem (iMinAge to iMaxAge) and by ValidatePremium
        ' (intMinAP and iMinAnnuty, both Rs. 500000).
        iMaxVestingAge = 75
        iMaxAge = 65
        iMinAge = 15
        intMinAP = 500000
        iMinAnnuty = 500000

        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on the B_OBTERO_SaleChannel flag, and the first entry is
        ' preselected in either case.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' The payment mode list is filled and then locked to its first entry. UpdateMode later
        ' repopulates it while keeping the selection.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbPpo.SelectedIndex = 0
        cmbPortfolio.SelectedIndex = 1

        Dim i As Integer
        ' The spouse age bounds come from parameter arrays and set the range of years in the
        ' spouse birth-year list.
        iMinSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0))
        iMaxSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0))


        'Spouse dob dropdown
        cmbPODSPDay.SelectedIndex = DatePart("d", Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1
        ' Day and month default to today. Each index is the day or month number minus one.
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1

        Dim iYearEnd As Integer
        ' Years run from the oldest allowed spouse (current year minus max age) up to the youngest
        ' allowed spouse (current year minus min age). Index 0 is therefore the oldest year.
        iYearEnd = CInt(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMaxSpouseAge
        Dim iYearFrom As Integer
        iYearFrom = CInt(DatePart(DateInterval.Year, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) - iMinSpouseAge
        For i = iYearEnd To iYearFrom
            cmbPODSPYear.Items.Add(i)
        Next

        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month in the chosen year. For example, a 29
        ' February default in a non-leap year gives index 28, which becomes 27 (day 28), so the
        ' New Date below does not fail.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date is built from the year, month and day numbers, whatever the culture's date order.
        txtPODSpouseAge.Text = ageCalculation(New Date(CInt(cmbPODSPYear.Text), CInt(cmbPODSPMonth.Text), CInt(cmbPODSPDay.Text))).ToString

        ' The spouse fields are set before MaritalChange runs.
        MaritalChange()

        ' The default term is 10 years with a modal premium of 500000, which meets intMinAP for a
        ' yearly mode.
        txtPODTerm.Text = 10
        iTerm = Convert.ToInt32(txtPODTerm.Text)

        txtPODModalPremium.Text = 500000
        ' LoadComplete is still False here, so this call leaves the list untouched. The call after
        ' LoadComplete is set builds the list.
        Fill_PlannedAge()
        RDModal.Checked = True
        chkAnnualincome.Checked = False
        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = False
        txtAnnualIncome.Text = 0
        txtPODModalPremium.Text = 500000
        If RdbFundAllc.Checked = True Then
            PnlFundAllc.Visible = True
        End If
        LoadComplete = True

        Fill_PlannedAge()
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Builds the planned-age choices from the life assured's age and selects the first one. For
    ''' Age 50: from Max(45, 60) = 60 to Min(75, 70) = 70. For ages 15 to 45 the upper end is Age
    ''' plus iRowsPerPage_GSIP, capped at 75. Any other age gets the single choice Age + 10.
    ''' </summary>
    Sub Fill_PlannedAge()
        If LoadComplete = True Then
            cmbPlannedAge.Items.Clear()
            If Age >= 15 And Age <= 45 Then
                For iCount = CLng(Math.Max(45, Age + 10)) To CLng(Math.Min(75, Age + iRowsPerPage_GSIP))
                    cmbPlannedAge.Items.Add(iCount)
                Next
            ElseIf Age > 45 And Age <= 55 Then
                For iCount = CLng(Math.Max(45, Age + 10)) To CLng(Math.Min(75, Age + 20))
                    cmbPlannedAge.Items.Add(iCount)
                Next
            Else
                cmbPlannedAge.Items.Add(Age + 10)
            End If
            If cmbPlannedAge.Items.Count > 0 Then
                cmbPlannedAge.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the term and modal premium, then maps the payment mode text to a pair of counts:
    ''' Yearly 1/1, Half-Yearly 1/2, the four monthly variants 4/12, and any other mode 2/12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim iPaymentFrequency As Integer
        Dim iFreqCompound As Integer
        Dim dEffectiveRate As Double
        Dim dTotalFund As Double = 0
        Dim dfundBonus As Double = 0
        iPaymentFrequency = 1
        iFreqCompound = 1
        dEffectiveRate = 0.03
        dEffectiveRate = 1.03
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            If cmbPODPaymentMode.Text = "Yearly" Then
                iPaymentFrequency = 1
                iFreqCompound = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPaymentFrequency = 1
                iFreqCompound = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iPaymentFrequency = 4
                iFreqCompound = 12
            Else
                iPaymentFrequency = 2
                iFreqCompound = 12
            End If

        End If

    End Sub

    Private Sub PoPulateRiderTerms()
        Dim ua As Integer
    End Sub

    ''' <summary>
    ''' The term is the planned age minus Age. When no planned age is selected, the term is taken as
    ''' Age itself.
    ''' </summary>
    Private Function ExtendedTerm() As Integer

        If cmbPlannedAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = Int32.Parse(cmbPlannedAge.Text) - Age
        End If
        Return iTerm


    End Function

    Private Sub EDRiders()


    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Replaces an emptied box with 0 so that the later numeric parsing of its text has a value.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Generates the quotation report from the traditional QPE report file through the base
        ' class QPE method.
        Me.QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub


    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        ' Upfront values are refreshed only after the form has finished loading and only when
        ' LoadEXE is set.
        If LoadComplete And LoadEXE Then

            PopulateUpfront()
            AllocateUpfrontValues()
        End If

    End Sub


    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Runs when age or the PCD changes. It rebuilds the planned-age list, derives the term from
    ''' it, sets cmbPpo, and then recomputes the premium in that order, because the premium lookup
    ''' uses the new term.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        Fill_PlannedAge()
        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = Int32.Parse(cmbPlannedAge.Text) - Age
        End If

        ' For ages 56 to 65, cmbPpo is forced to its second entry and locked. Any other age resets
        ' it to the first entry and unlocks it.
        If Age > 55 And Age <= 65 Then
            cmbPpo.SelectedIndex = 1
            cmbPpo.Enabled = False
        Else
            cmbPpo.SelectedIndex = 0
            cmbPpo.Enabled = True
        End If
        Calculate_modal_prem()

    End Sub

    ''' <summary>
    ''' Looks up Prem_factor only while Age is within iMinAge to iMaxAge. Outside that range the
    ''' previous factor is kept.
    ''' </summary>
    Sub Calculate_modal_prem()
        Dim objEBI As EBIParameters

        If LoadComplete = True Then
            objEBI = New EBIParameters
            If Age <= iMaxAge And Age >= iMinAge Then
                ' The row is Age − 15 and the column is term − 9. For example, Age 30 with a
                ' 10-year term reads row 15, column 1.
                Prem_factor = objEBI.getValueForDArray("EL_Wealth_Retirment_factor", CShort(Age - 15), CShort(Int32.Parse(txtPODTerm.Text) - 9))
            End If

            ' With RDModal unchecked (annual-income mode), the modal premium is annual income ×
            ' Prem_factor, converted to a whole number. The income text must therefore parse as an
            ' integer.
            If RDModal.Checked = False Then
                txtPODModalPremium.Text = Convert.ToInt64((Convert.ToInt64(txtAnnualIncome.Text) * Prem_factor))
            End If

        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The pay mode update goes through the parent form only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Remembers the selected index, refills the list, and maps the old index onto the new list
    ''' through SetPayModeIndex.
    ''' </summary>
    Sub UpdateMode()
        Dim sPMode As Short
        sPMode = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(sPMode)
    End Sub


    Private Function ValidatePremium() As Boolean
        Dim iMultiplier As Short = 0, dblAnnualizedModalPremium As Double = 0, dblAnnualPremium As Double = 0
        Dim bCheckPremium As Boolean = True
        Dim iRem As Integer
        iTerm = Int32.Parse(txtPODTerm.Text)


        ' The annual premium is the modal premium × 1 for Yearly, × 2 for Half-Yearly, and × 12
        ' for any other mode.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dblAnnualizedModalPremium = iMultiplier * Double.Parse(txtPODModalPremium.Text)
            dblAnnualPremium = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dblAnnualizedModalPremium = iMultiplier * Double.Parse(txtPODModalPremium.Text) * 2
            dblAnnualPremium = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            dblAnnualizedModalPremium = iMultiplier * Double.Parse(txtPODModalPremium.Text) * 12
            dblAnnualPremium = Double.Parse(txtPODModalPremium.Text) * 12
        End If
        ' In annual-income mode, an income below iMinAnnuty is reset to that minimum and the check
        ' fails.
        If chkAnnualincome.Checked = True Then
            If Double.Parse(txtAnnualIncome.Text) < iMinAnnuty Then
                bCheckPremium = False
                MessageBox.Show("Minimum Annual Income Should be Rs." & iMinAnnuty, StrProductName)
                txtAnnualIncome.Text = iMinAnnuty
            End If
        End If

        ' When the annual premium is short and income mode is on, the income is derived back from
        ' the minimum and both values are rounded up to the next 1000. With Prem_factor 0.7:
        ' 500000 / 0.7 gives 714286, which becomes 715000. Then 715000 × 0.7 = 500500, which
        ' becomes 501000.
        If dblAnnualPremium < intMinAP Then
            bCheckPremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            If chkAnnualincome.Checked = True Then

                txtAnnualIncome.Text = Math.Round(intMinAP / Prem_factor)
                ' The remainder mod 1000 decides whether to round up. An exact multiple of 1000 is
                ' left unchanged.
                iRem = CInt(Double.Parse(txtAnnualIncome.Text) Mod 1000)
                If iRem > 0 Then
                    txtAnnualIncome.Text = Double.Parse(txtAnnualIncome.Text) - iRem + 1000
                End If


                txtPODModalPremium.Text = Convert.ToInt64((Double.Parse(txtAnnualIncome.Text) * Prem_factor))
                iRem = CInt(Double.Parse(txtPODModalPremium.Text) Mod 1000)
                If iRem > 0 Then
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - iRem + 1000
                End If

            End If

        End If
        Return bCheckPremium
    End Function

#Region "Premium Calculation"

    ''' <summary>
    ''' Uses the same multipliers as ValidatePremium: × 1 for Yearly, × 2 for Half-Yearly, and × 12
    ''' for any other mode.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer) As Object
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If
    End Function

#End Region

#Region "WriteXML"
    'Write the XML for each element 
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Every field is written into the first row of each table, so that row must already exist.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Proof flags are stored as the strings "true" or "false". A proof described as "Not
        ' Submitted" counts as not provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")

        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus


        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(CStr(AgeProof)) = True, "Non Standard", "Standard")

        ' Only the first true flag, in the order PAN, Form 60/61, NRI declaration, is written. If
        ' none is set, the field keeps its existing value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant rows as unchanged after the writes.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overloads Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 overwrites the existing first product row. Any other ID appends a new row
        ' with Application_Id 0 and products_Id set to that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "ERS1"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dSumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' The maturity age is the entry age plus the term in years. For example, 30 + 10 = 40.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf((AgeProofType(CStr(AgeProof))) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' All premium columns on the new row carry the modal premium text, the same values as
            ' in the first-row branch.
            Dim dr As DataRow = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = "ERS1"
            dr("basePlanSumAssured") = dSumAssured
            dr("basePremium") = txtPODModalPremium.Text
            dr("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalPremiumXRT") = txtPODModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalFirstPremiumXRT") = txtPODModalPremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = txtPODTerm.Text
            dr("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf((AgeProofType(CStr(AgeProof))) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dr)
        End If
        ' Accepts all pending changes to the products table, including any newly added row.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

End Class
