' Drives an annuity product form: it takes the modal premium and spouse details, validates inputs
' and generates the EBI. btnGenerateEBI_Click rounds the modal premium up to a whole hundred, runs
' ValidateInputData, then calls EBI_Generate. Changes to the life-assured controls all route
' through ChangeInLASection, which pushes the details to every product through objFrmProduct. The
' risk type, premium payment term and sales channel handlers share intMinAP as the current minimum
' annual premium. Calculation_Annuaty converts a purchase price into a modal annuity using
' joint-life rate tables and a size discount.
Imports System.Text
Partial Public Class RetirementBenefit
    Inherits LAProducts.Product

    ''' <summary>
    ''' Scales a modal premium to a yearly one by frequency code: 0 multiplies by 1, 1 by 2, and any
    ''' other code by 12. For example, 1500 with code 1 gives 3000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then 'Yearly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then  'Half Yearly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else 'Monthly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    ''' <summary>
    ''' Clears Product.Combo before building the illustration.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Product.Combo = False
        ' The remainder of the premium over 100 decides the rounding. For 12345 it is 45, so the
        ' offered premium is 12345 - 45 + 100 = 12400.
        Dim Value As Integer = Double.Parse(txtPODModalPremium.Text) Mod (100)
        If Value > 0 Then
            ' Whether the user accepts or cancels, execution continues to validation with whatever
            ' the box then holds.
            If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - Value + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - Value + 100
            Else
                txtPODModalPremium.Focus()
            End If
        End If
        ' EBI_Generate runs only after ValidateInputData succeeds, with the wait cursor shown
        ' while it runs.
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Empties the GSIP table and returns True, or False only if ExecuteNonSql throws.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ClearGSIP = True
        Dim SQLStr(1) As String
        Try
            SQLStr(0) = "Delete * from GSIP"

            objDB.ExecuteNonSql(SQLStr)
        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function
    ' This function will validate the basic inputs: a) premium payment term and term b) age c) annual premium d) death benefit
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String

        ' Each failed check appends a message ending in "; ", so an empty result means every check
        ' passed.
        Dim strErrMSg As New StringBuilder("")
        Dim bool_invalid As Boolean = True
        ' Only 7-year and 10-year payment terms are accepted.
        If (objTradInput.PremiumPaymentTerm <> 7) And (objTradInput.PremiumPaymentTerm <> 10) Then
            strErrMSg.Append("Premium Payment Term should be either 7 or 10 years; ")
            bool_invalid = False
        End If

        ' Terms are paired with payment terms, 7 with 15 and 10 with 20. The third branch is
        ' reached only when the payment term is neither 7 nor 10, and then requires a term of 15
        ' or 20.
        If (objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term <> 15) Then
            bool_invalid = False
            strErrMSg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term <> 20) Then
            bool_invalid = False
            strErrMSg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf ((objTradInput.Term <> 20) And (objTradInput.Term <> 15)) Then
            bool_invalid = False
            strErrMSg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf ((objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term = 20)) Then
            bool_invalid = True
        ElseIf ((objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term = 15)) Then
            bool_invalid = True
        End If

        ' Age must be 0 to 60 inclusive, and age plus term, the maturity age, must be at least 18.
        ' For example, age 2 with term 15 gives 17 and is rejected.
        If (objTradInput.Age >= 0 And objTradInput.Age <= 60) Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                bool_invalid = False
                strErrMSg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bool_invalid = False
            strErrMSg.Append("Invalid entry Age; ")
        End If
        If (objTradInput.AnnualPremium < 12000) Then
            bool_invalid = False
            strErrMSg.Append("Annual Premium cannot be less then 12000; ")
        End If
        If (objTradInput.AnnualPremium < 12000) And ((objTradInput.PremiumPaymentTerm = 10) And bool_invalid) Then
            bool_invalid = False
            strErrMSg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' The 18000 floor for 7-year terms is checked only while bool_invalid is still True, so no
        ' earlier check may have failed. For example, PPT 7, term 15, age 30 and premium 15000
        ' passes the 12000 floor, then fails here.
        If (objTradInput.AnnualPremium < 18000) And ((objTradInput.PremiumPaymentTerm = 7) And bool_invalid) Then
            bool_invalid = False
            strErrMSg.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal annual premium times payment term exactly, e.g. 20000 × 10 =
        ' 200000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            bool_invalid = False
            strErrMSg.Append("Invalid Death Benefit; ")
        End If
        Return strErrMSg.ToString
    End Function
    ''' <summary>
    ''' Clears blnSetData and refreshes this form's life-assured details before the product form
    ''' copies them to every product, so the copy sees current values.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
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
    ''' Loads the shared life-assured values into this form's controls and disables each one, making
    ''' the section read-only here. Setting SelectedIndex to a new value raises the
    ''' SelectedIndexChanged handlers above, which call ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False
        Me.cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False
        Me.cmbLAIdentityProof.SelectedIndex = intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False
        Me.cmbLAIncomeProof.SelectedIndex = intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False
        Me.MicrCode = strMICRCode
        Me.txtLAMICRCode.Enabled = False
        Me.PinCode = strPINCode
        Me.txtLAPinCode.Enabled = False
        Me.IsHtWtSubmitted = blnHTWT
        Me.chkLAHtWt.Enabled = False
        Me.IsNomPropAppointee = blnNominee
        Me.chkLANomProposerAppointee.Enabled = False

    End Sub
    ''' <summary>
    ''' Upfront values are allocated only once both LoadComplete and LoadEXE are True.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function

    ''' <summary>
    ''' The minimum set here from the payment term is replaced at once by Set_AnnualPremium, so the
    ''' final intMinAP follows the risk type. This handler has no Handles clause, so it runs only
    ''' where it is wired or called elsewhere.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objParameterToRead = New EBIParameters()
        If (cmbPODPPT.Text.ToString() = "7") Then
            intMinAP = 50000
        Else : intMinAP = 100000
        End If
        Set_AnnualPremium()
    End Sub

    ''' <summary>
    ''' Risk type index 2 gives 200000, index 1 gives 100000 and any other index gives 76000. The
    ''' sales channel text is also stored in strSalesChannel.
    ''' </summary>
    Public Sub Set_AnnualPremium()
        If (cmbRiskType.SelectedIndex = 2) Then
            intMinAP = 200000
        ElseIf (cmbRiskType.SelectedIndex = 1) Then
            intMinAP = 100000
        Else : intMinAP = 76000
        End If

        strSalesChannel = cmbSalesChannel.Text
    End Sub

    ''' <summary>
    ''' Payment term 7 sets term 15 and any other value sets 20, the pairs ValidateInputs_GSIP
    ''' accepts. Any risk index other than 0 or 1 gives 200000 here, so index -1 gives 200000 here
    ''' but 76000 in Set_AnnualPremium.
    ''' </summary>
    Private Sub cmbPODPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPPT.SelectedIndexChanged
        If (cmbPODPPT.Text.ToString() = "7") Then
            txtPODTerm.Text = 15
        Else
            txtPODTerm.Text = 20
        End If
        If (cmbRiskType.SelectedIndex = 0) Then
            intMinAP = 76000
        ElseIf (cmbRiskType.SelectedIndex = 1) Then
            intMinAP = 100000
        Else
            intMinAP = 200000
        End If
    End Sub
    ''' <summary>
    ''' The spouse date-of-birth inputs are shown only when MaritalStatus is "MARRIED" in any letter
    ''' case.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        If UCase(MaritalStatus) = "MARRIED" Then
            Me.cmbPODSPMonth.Visible = True
            Me.cmbPODSPDay.Visible = True
            Me.cmbPODSPYear.Visible = True
            Me.lblPODSpouseDataofBirth.Visible = True
            Me.txtPODSpouseAge.Visible = True
            Me.lblSpouseAGe.Visible = True
        Else
            Me.lblPODSpouseDataofBirth.Visible = False
            Me.cmbPODSPMonth.Visible = False
            Me.cmbPODSPDay.Visible = False
            Me.cmbPODSPYear.Visible = False
            Me.txtPODSpouseAge.Visible = False
            Me.lblSpouseAGe.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' An emptied box is reset to 0, so Double.Parse in btnGenerateEBI_Click never sees empty text.
    ''' The reset raises this event again, but "0" is not empty, so it stops there.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Shared by all three spouse date combos and ignored until LoadComplete is set. A day beyond
    ''' the month's length is rejected; for example, day 31 in month 4 fails because DaysInMonth
    ''' returns 30.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If Not LoadComplete Then
            Exit Sub
        End If
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' The date string is built month/day/year, and DateTime.Parse reads it with the invariant
        ' culture.
        txtPODSpouseAge.Text = ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))
        ' After the spouse age is recomputed, upfront values are refreshed.
        PopulateUpfront()
    End Sub


    ''' <summary>
    ''' Returns the modal annuity for a purchase price at the end of the given term, or 0 when
    ''' spouse data is incomplete, the age is below iMinAge or the annuity falls under the table
    ''' minimum.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double

        Dim insured_age1 As Integer
        Dim LTIAnnuaty As Double
        Dim PayorAge As Integer
        Dim PayorSex As Integer
        Dim insured_age As Integer
        Dim temp2 As Double
        Dim temp3 As Double
        Dim Factor As Double
        Dim JointLifeAge As Integer
        Dim PayorDOB As Date
        Dim InsuredDOB As Date
        Dim EbiInput_PayFreq As String
        Dim AgeDiff As Integer
        Dim SALAModalAnnuaty As Double
        Dim t As Integer = 0

        objParameterToRead = New EBIParameters()



        ' The frequency is fixed to Yearly, so t is 1 and the yearly rate table is used.
        EbiInput_PayFreq = Trim("Yearly")
        If EbiInput_PayFreq = "Yearly" Then
            t = 1
        ElseIf EbiInput_PayFreq = "Half-Yearly" Then
            t = 2
        ElseIf EbiInput_PayFreq = "Quarterly" Then
            t = 4
        ElseIf EbiInput_PayFreq = "Monthly" Then
            t = 12
        End If
        If Gender.ToUpper = "FEMALE" Then
            PayorSex = 2
        Else
            PayorSex = 1
        End If

        ' A married applicant must have all three spouse date parts. Otherwise a message is shown
        ' and the function returns its default 0.
        If UCase(MaritalStatus) = "MARRIED" Then
            If cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "" Then
                MessageBox.Show("Please Enter Complete Spouse Date of Birth", StrProductName)
                cmbPODSPYear.Focus()
                Exit Function
            Else
                InsuredDOB = DateOfBirth
                PayorDOB = DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)

                If PayorSex = 1 Then
                    AgeDiff = getAgeDifference(InsuredDOB, PayorDOB, PayorSex)
                Else
                    AgeDiff = getAgeDifference(InsuredDOB, PayorDOB, PayorSex)
                End If
                On Error GoTo 0
            End If
        Else
            ' Unmarried applicants are treated as having an age difference of 5.
            AgeDiff = 5
        End If
        ' insured_age1 is the applicant's age at the end of the term. insured_age is the spouse's
        ' age then, or the applicant's less 5 when unmarried.
        insured_age1 = Age + EbiInput_term
        If UCase(MaritalStatus) = "MARRIED" Then
            insured_age = ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)) + EbiInput_term
        Else
            insured_age = Age + EbiInput_term - 5
        End If
        ' For a female applicant the two ages swap, so insured_age1 holds the spouse's age and
        ' PayorSex becomes 1. From here on PayorSex is 1 in every case.
        If PayorSex = 2 Then
            Dim t_age As Integer
            t_age = insured_age1
            insured_age1 = insured_age
            insured_age = t_age
            PayorSex = 1
        End If

        ' If the age in insured_age1 is below iMinAge, the function returns 0.
        If PayorSex = 1 And insured_age1 < iMinAge Then
            SALAModalAnnuaty = 0
            Exit Function
        End If
        If PayorSex = 2 And insured_age1 + 4 < iMinAge Then
            SALAModalAnnuaty = 0
            Exit Function
        End If

        If PayorSex = 2 Then
            JointLifeAge = insured_age - 20
        Else
            ' The table row is insured_age1 minus 20; age 40 plus term 20 gives row 40.
            JointLifeAge = insured_age1 - 20
        End If
        ' The age difference picks the table column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10
        ' gives 7 and above 10 gives 9. An unmarried applicant therefore uses column 5.
        If AgeDiff <= 0 Then
            PayorAge = 3
        End If
        If AgeDiff > 0 And AgeDiff <= 5 Then
            PayorAge = 5
        End If
        If AgeDiff > 5 And AgeDiff <= 10 Then
            PayorAge = 7
        End If
        If AgeDiff > 10 Then
            PayorAge = 9
        End If
        Select Case EbiInput_PayFreq
            Case "Monthly"
                LTIAnnuaty = objParameterToRead.getValueForDArray("LTI_Monthly_12", CShort(JointLifeAge), CShort(PayorAge))
            Case "Half-Yearly"
                LTIAnnuaty = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", CShort(JointLifeAge), CShort(PayorAge))
            Case "Quarterly"
                LTIAnnuaty = objParameterToRead.getValueForDArray("LTI_Quarterly_12", CShort(JointLifeAge), CShort(PayorAge))
            Case "Yearly"
                LTIAnnuaty = objParameterToRead.getValueForDArray("LTI_Yearly_12", CShort(JointLifeAge), CShort(PayorAge))
        End Select
        ' temp2 estimates the annuity size before discount as price divided by rate, times 1000,
        ' rounded.
        temp2 = CDbl(Math.Round((Double.Parse(purchaseprice)) / LTIAnnuaty * 1000))


        ' Larger annuities earn a rate reduction: 0.4% from 24000, 0.6% from 48000 and 0.7% from
        ' 120000. Below 24000 the reduction stays 0.
        If temp2 >= 100 And temp2 < 24000 Then
            Factor = 0
        ElseIf temp2 >= 24000 And temp2 < 48000 Then
            Factor = 0.004
        ElseIf temp2 >= 48000 And temp2 < 120000 Then
            Factor = 0.006
        ElseIf temp2 >= 120000 Then
            Factor = 0.007
        End If

        Factor = 1 - Factor
        ' The reduction divides the rate by (1 - Factor). For example, a price of 1000000 at rate
        ' 12000 gives temp2 83333 and Factor 0.994, so the annuity is 1000000000 / (12000 × 0.994)
        ' ≈ 83837.
        LTIAnnuaty = (Double.Parse(purchaseprice) * 1000) / (LTIAnnuaty * Factor)

        ' An annuity below LTI_MinAnnuity entry 0 is refused with a message, and the function
        ' returns 0.
        If Math.Round(LTIAnnuaty) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
            Calculation_Annuaty = 0
        Else
            ' The yearly annuity is divided by t and rounded to whole units; with t 1 it is
            ' unchanged.
            temp3 = Math.Round(LTIAnnuaty / t, 0)
            SALAModalAnnuaty = temp3
            Calculation_Annuaty = SALAModalAnnuaty
        End If

        ' The parameter reader is released only on this path, not on the earlier exits.
        objParameterToRead = Nothing
    End Function
    ''' <summary>
    ''' The result is the spouse's birth year minus the applicant's birth year, or the reverse when
    ''' iGender is not 1, less one when the later birthday falls earlier in the year. Example with
    ''' iGender 1, applicant born June 1980 and spouse born March 1984: 4, minus 1 because June is
    ''' later than March, gives 3. A negative year difference is returned without that step.
    ''' </summary>
    Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        Dim Year As Integer
        Dim disobMonth As Integer
        Dim disobDay As Integer
        Dim spobMonth As Integer
        Dim spobDay As Integer
        If iGender = 1 Then
            Year = SpouseDOB.Year - appdob.Year
            disobMonth = appdob.Month
            disobDay = appdob.Day

            spobMonth = SpouseDOB.Month
            spobDay = SpouseDOB.Day
        Else
            Year = appdob.Year - SpouseDOB.Year
            disobMonth = SpouseDOB.Month
            disobDay = SpouseDOB.Day

            spobMonth = appdob.Month
            spobDay = appdob.Day

        End If
        If Year >= 0 Then
            If disobMonth > spobMonth Then
                Year = Year - 1
            ElseIf disobMonth < spobMonth Then
                ' The later birthday falls later in the year, so the year gap stands.
            Else
                If disobDay > spobDay Then
                    Year = Year - 1
                ElseIf disobDay < spobDay Then
                    ' The later birthday falls later in the month, so the year gap stands.
                End If
            End If
        End If
        Return Year
    End Function
    ''' <summary>
    ''' onlynumber's result becomes e.Handled, and a True result stops the key from reaching the
    ''' box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim lngKeyAscii As Integer
        lngKeyAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(lngKeyAscii)
    End Sub
    ''' <summary>
    ''' Same risk-type mapping as the payment-term handler: 0 gives 76000, 1 gives 100000 and any
    ''' other index gives 200000.
    ''' </summary>
    Private Sub cmbRiskType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRiskType.SelectedIndexChanged
        If (cmbRiskType.SelectedIndex = 0) Then
            intMinAP = 76000
        ElseIf (cmbRiskType.SelectedIndex = 1) Then
            intMinAP = 100000
        Else
            intMinAP = 200000
        End If
    End Sub
End Class
