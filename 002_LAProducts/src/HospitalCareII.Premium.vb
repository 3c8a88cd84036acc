' Calculates and displays the HospitalCare II premium from the form's inputs, and keeps the
' family-member and shared LA fields in step with the form's controls. CalcModalPremium picks the
' rating age and gender, checks the age and term limits, and looks up base, child and ADHB rates
' by plan column. It then applies the payment-mode factor and any staff discount, adds tax and
' cess, and writes every figure to the form's text boxes. The spouse and child checkbox handlers
' chain the boxes so Child2 needs Child1 and Child3 needs Child2, refresh ages, and rerun the
' calculation on each change. The LA-section handlers forward edits through ChangeInLASection,
' while UpdateLASection pulls values back from Common and locks those controls.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
#End Region

Partial Public Class HospitalCareII
    Inherits LAProducts.Product

#Region "All Other Procedures"

#Region "CalcModalPremium"
    ''' <summary>
    ''' Returns True only when every check passes. With bShowMessage False the two applicant-age
    ''' checks and the family-floater checks are skipped silently, but the maturity-age check still
    ''' returns False. A minimum-premium failure does not stop the method: it sets errFlag, still
    ''' fills in every output box, and then returns False.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim errFlag As Boolean = False
        ' Before the form has finished loading this returns the default False without touching any
        ' field.
        If LoadComplete = False Then Exit Function
        ' Reset on every call, and nothing in this method sets it True, so the institutional
        ' discount branch below only sees False.
        blnInstitutionalSales = False
        dBase_PremAmt = 0
        Dim strGenderAge As String
        dVolume_Discount = 0
        dModal_Adjust_Factor = 0
        dModal_Discount = 0
        objParameterToRead = New EBIParameters
        ' The older of applicant and spouse sets the rating age and gender, but only for a married
        ' applicant with the spouse box checked and a spouse age entered. For example, an
        ' applicant of 40 with a spouse of 45 is rated at 45 using the spouse's upper-cased
        ' gender.
        If MaritalStatus = "Married" And chkSpouse.Checked And Not txtSpouseCurrentAge.Text = "" Then
            If Int32.Parse(txtSpouseCurrentAge.Text) > Age Then
                iAge = Int32.Parse(txtSpouseCurrentAge.Text)
                strGenderAge = cmbSpouseGender.Text.ToUpper()
            Else
                iAge = Age
                strGenderAge = Gender
            End If
        Else
            iAge = Age
            strGenderAge = Gender
        End If

        ' Int32.Parse throws if the term combo's text is not a whole number.
        iTerm = Int32.Parse(cmbPODTermofIllustration.Text)

        If iAge < iMinAge Then
            If bShowMessage = True Then
                System.Windows.Forms.MessageBox.Show("Min Applicant age should be " & iMinAge & " years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If
        If iAge > iMaxAge Then
            If bShowMessage = True Then
                System.Windows.Forms.MessageBox.Show("Max Applicant age should be " & iMaxAge & " years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If

        ' This test uses the applicant's own Age, not the rating age, and applies only when
        ' messages are shown, so a silent recalculation never rejects a family floater.
        If chkChild1.Checked = True Or chkChild2.Checked = True Or chkChild3.Checked = True Or chkSpouse.Checked = True Then
            If bShowMessage = True Then
                If Age < iMinApplicantAgeFamilyFloater Then
                    System.Windows.Forms.MessageBox.Show("Min Applicant age in case of Family Floater is " & iMinApplicantAgeFamilyFloater, StrProductName, MessageBoxButtons.OK)
                    CalcModalPremium = False
                    Exit Function
                ElseIf chkSpouse.Checked = True And Int32.Parse(Val(txtSpouseCurrentAge.Text)) < iMinApplicantAgeFamilyFloater Then
                    System.Windows.Forms.MessageBox.Show("Min Spouse age in case of Family Floater is " & iMinApplicantAgeFamilyFloater, StrProductName, MessageBoxButtons.OK)
                    CalcModalPremium = False
                    Exit Function
                End If
            End If
        End If

        ' Example: rating age 45 with a 20-year term gives maturity at 65, which must not exceed
        ' iMaxMaturityAge.
        If (iAge + iTerm) > iMaxMaturityAge Then
            If bShowMessage = True Then System.Windows.Forms.MessageBox.Show(" Maximum Maturity Age can not exceed " & iMaxMaturityAge & "years", StrProductName)
            CalcModalPremium = False
            Exit Function
        End If

        ' iPremium_Frequency counts instalments per year and iFPDFactor counts instalments
        ' collected with the first premium. The three named modes match without regard to case,
        ' and any other text is treated as monthly. Monthly cash, cheque or demand draft collects
        ' 4 instalments up front, and other monthly modes collect 2.
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Then
            iPremium_Frequency = 1
            iFPDFactor = 1
        ElseIf cmbPODPaymentMode.Text.ToUpper() = "HALF-YEARLY" Then
            iPremium_Frequency = 2
            iFPDFactor = 1
        ElseIf cmbPODPaymentMode.Text.ToUpper() = "QUARTERLY" Then
            iPremium_Frequency = 4
        Else
            iPremium_Frequency = 12
            If cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                iFPDFactor = 4
            Else
                iFPDFactor = 2
            End If
        End If

        ' Setting Modal Adjust Factor
        If cmbPODPaymentMode.Text = "Yearly" Then
            dModal_Adjust_Factor = 1.0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            dModal_Adjust_Factor = 0.54
        Else
            dModal_Adjust_Factor = 0.09666666666666665
        End If

        '*********************************************************
        'Child Count Logic.
        iChildCount = 0
        ' Counts the ticked child boxes. A box in the Indeterminate state matches no branch, which
        ' leaves the count at 0.
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 3
        ElseIf chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 2
        ElseIf chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 2
        ElseIf chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 1
        ElseIf chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 2
        ElseIf chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 1
        ElseIf chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 1
        ElseIf chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 0
        ElseIf chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 2
        ElseIf chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 3
        End If

        '*********************************************************

        Dim iPrimaryLifeNumberOfMember As Short = 0
        ' Carries the spouse choice as the text "Yes" or "No".
        strSpouseSelected = "No"
        If chkSpouse.Checked = True Then
            iPrimaryLifeNumberOfMember = 1
            strSpouseSelected = "Yes"
        End If

        ' Copies the spouse and child details into the member fields before rating. Integer.Parse
        ' there throws if a checked member's date combos are not numeric.
        SetFamilyMembersDetail()

        '*********************************************************
        Dim iPlan As Int16
        '2.1 Primary Life Premium 
        '2.1.1 Base premium
        If chkSpouse.Checked = False Then
            ' The rate-table column is the plan's position plus an offset: 1 for male and 5 for
            ' female without a spouse, 9 and 13 with a spouse. Example: a female with a spouse on
            ' the second plan (SelectedIndex 1) reads column 14.
            If strGenderAge.ToString.ToUpper = "MALE" Then
                iPlan = cmbPODPlan.SelectedIndex + 1
            Else
                iPlan = cmbPODPlan.SelectedIndex + 5
            End If
        Else
            If strGenderAge.ToString.ToUpper = "MALE" Then
                iPlan = cmbPODPlan.SelectedIndex + 9
            Else
                iPlan = cmbPODPlan.SelectedIndex + 13
            End If
        End If
        ' Rows are indexed by age minus one, so age 30 reads row 29. Children add a flat rate from
        ' row 1 of the child table, multiplied by the child count regardless of their ages.
        dBasePremium = objParameterToRead.getValueForDArray("HCII_PremiumRates", iAge - 1, iPlan)
        dChildBasePremium = iChildCount * objParameterToRead.getValueForDArray("HCII_ChildRates", 1, cmbPODPlan.SelectedIndex + 1)
        dPrimaryLifeBasePremium = dBasePremium + dChildBasePremium

        ' The ADHB premium is included only when the option reads "YES" in any case, and it uses
        ' the same age row and plan column as the base premium.
        If cmbPODADHBOption.Text.ToUpper = "YES" Then
            dADHBBasePremium = objParameterToRead.getValueForDArray("HCII_ADHBPremiumRates", iAge - 1, iPlan)
            dADHBChildPremium = iChildCount * objParameterToRead.getValueForDArray("HCII_ADHBChildRates", 1, cmbPODPlan.SelectedIndex + 1)
            dADHBPrimaryPremium = dADHBBasePremium + dADHBChildPremium
        Else
            dADHBPrimaryPremium = 0
        End If

        ' The modal factor is applied to the combined applicant-plus-children amount. Example:
        ' 10000 on Half-Yearly becomes 5400.
        dPrimaryLifeBasePremium = dPrimaryLifeBasePremium * dModal_Adjust_Factor

        dADHBPrimaryPremium = dADHBPrimaryPremium * dModal_Adjust_Factor

        ' Staff pay 90% of the premium after the modal factor. dblDiscountFactor stays 0 when no discount
        ' applies.
        If Staff = True Then
            dblDiscountFactor = 0.9
            dPrimaryLifeBasePremium = dPrimaryLifeBasePremium * dblDiscountFactor
            dADHBPrimaryPremium = dADHBPrimaryPremium * dblDiscountFactor
        ElseIf blnInstitutionalSales = True Then
            dblDiscountFactor = 0.9
            dPrimaryLifeBasePremium = dPrimaryLifeBasePremium * dblDiscountFactor
            dADHBPrimaryPremium = dADHBPrimaryPremium * dblDiscountFactor
        Else
            dblDiscountFactor = 0
        End If

        If Combo = False Then
            If iPremium_Frequency = 1 Then
                ' The minimum-premium checks use dBasePremium, the raw table rate for the
                ' applicant alone, before children, ADHB, modal factor or discount are applied. A
                ' zero rate, such as a blank table cell, also counts as below the minimum.
                If dBasePremium = 0 Or Math.Round((dBasePremium * iPremium_Frequency), 0) < Val(iMinPrem) Then
                    If bShowMessage = True Then
                        System.Windows.Forms.MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinPrem) & " per annum.", StrProductName)
                    End If
                    CalcModalPremium = False
                    errFlag = True
                End If
            End If
            ' And binds tighter than Or here, so this reads as (half-yearly and below the
            ' half-yearly minimum) or (monthly and below the monthly minimum). Quarterly is not
            ' checked in this path.
            If iPremium_Frequency = 2 And Math.Round(dBasePremium) < iMinHalfYearlyPrem Or iPremium_Frequency = 12 And Math.Round(dBasePremium) < iMinMonthlyPrem Then
                If bShowMessage = True Then
                    If iPremium_Frequency = 2 Then
                        System.Windows.Forms.MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinHalfYearlyPrem), StrProductName)
                    ElseIf iPremium_Frequency = 12 Then
                        System.Windows.Forms.MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinMonthlyPrem) & " per month.", StrProductName)
                    End If
                End If
                CalcModalPremium = False
                errFlag = True
            End If
        Else
            If Combo = True Then
                ' In the Combo path one annual check covers every payment mode. For example, a
                ' monthly rate of 500 is tested as 6000 against iMinPrem.
                If dBasePremium = 0 Or Math.Round((dBasePremium * iPremium_Frequency), 0) < Val(iMinPrem) Then
                    If bShowMessage = True Then
                        MsgBox("The premium has to be greater than or equal to Rs. " & Val(iMinPrem) & " per annum.", MsgBoxStyle.Information, "ModalPremium")
                    End If
                    CalcModalPremium = False
                    errFlag = True
                End If
            End If
        End If
        '------------------------------------------------------------------------------------------------------------------------------------------------------
        dFinalPremium = Math.Round(dPrimaryLifeBasePremium, 0)
        dFinalADHBPremium = Math.Round(dADHBPrimaryPremium)
        dServiceTax = Math.Round(((dPrimaryLifeBasePremium + dADHBPrimaryPremium) * 0.12))
        dEduCess = Math.Round(dServiceTax * 0.03)

        txtFinalPremium.Text = dFinalPremium
        txtADHBPremium.Text = dFinalADHBPremium
        txtST.Text = dServiceTax
        txtEduCess.Text = dEduCess

        ' Both branches set the charge to 0.
        If Common.AgeProofType(AgeProof) = True Then
            dNSAPCharges = 0
        Else
            dNSAPCharges = 0
        End If
        txtNSAP.Text = dNSAPCharges

        dTotalModalPremium = dFinalPremium + dFinalADHBPremium + dServiceTax + dEduCess

        txtTotalModalPremium.Text = dTotalModalPremium

        ' The first payment is the modal total times the number of instalments collected up front.
        ' For example, a monthly-cash total of 600 gives 2400.
        dTotalFirstPremium = dTotalModalPremium * iFPDFactor

        ' For modes other than Yearly and Half-Yearly, the yearly figure undoes the up-front
        ' factor and multiplies by 12. Monthly 2400 / 4 * 12 gives 7200, and a quarterly mode is
        ' multiplied by 12 as well.
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtTotalYearlyPremium.Text = dTotalFirstPremium
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtTotalYearlyPremium.Text = dTotalFirstPremium * 2
        Else
            txtTotalYearlyPremium.Text = dTotalFirstPremium / iFPDFactor * 12
        End If

        txtTotalFirstPre.Text = dTotalFirstPremium
        ' The return value was already set to False when errFlag was raised, so exiting here keeps
        ' that result.
        If errFlag = True Then
            Exit Function
        End If
        CalcModalPremium = True
    End Function
#End Region

#Region "Other Functions"
    ''' <summary>
    ''' Clears every spouse and child field to blanks, a placeholder date and age 0, then refills
    ''' only the members whose boxes are checked. A member unticked since the last call therefore
    ''' loses its old values. The plan and ADHB texts are captured on every call.
    ''' </summary>
    Private Sub SetFamilyMembersDetail()
        strSpouseName = ""
        strSpouseGender = ""
        dtSpouseDOB = "01/01/9999"
        intSpouseAge = 0

        strChild1Name = ""
        strChild1Gender = ""
        dtChild1DOB = "01/01/9999"
        intChild1Age = 0

        strChild2Name = ""
        strChild2Gender = ""
        dtChild2DOB = "01/01/9999"
        intChild2Age = 0

        strChild3Name = ""
        strChild3Gender = ""
        dtChild3DOB = "01/01/9999"
        intChild3Age = 0

        bchkSpouse = False
        bchkChild1 = False
        bchkChild2 = False
        bchkChild3 = False

        strPlan = cmbPODPlan.Text
        strADHB = cmbPODADHBOption.Text

        If chkSpouse.Checked = True Then
            strSpouseName = txtSpouse.Text
            strSpouseGender = cmbSpouseGender.Text
            dtSpouseDOB = New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))
            ' The age text box is converted implicitly to the number. For an infant it holds
            ' months rather than years (see the child handlers), and that number is copied as is.
            intSpouseAge = txtSpouseCurrentAge.Text
            bchkSpouse = True
        End If

        If chkChild1.Checked = True Then
            strChild1Name = txtChild1.Text
            strChild1Gender = cmbChild1Gender.Text
            dtChild1DOB = New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))
            intChild1Age = txtChild1CurrentAge.Text
            bchkChild1 = True
        End If

        If chkChild2.Checked = True Then
            strChild2Name = txtChild2.Text
            strChild2Gender = cmbChild2Gender.Text
            dtChild2DOB = New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))
            intChild2Age = txtChild2CurrentAge.Text
            bchkChild2 = True
        End If

        If chkChild3.Checked = True Then
            strChild3Name = txtChild3.Text
            strChild3Gender = cmbChild3Gender.Text
            dtChild3DOB = New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))
            intChild3Age = txtChild3CurrentAge.Text
            bchkChild3 = True
        End If
    End Sub
#End Region

#Region "PO - LA information Common"

#Region "ChangeInLAsection"
    ''' <summary>
    ''' Clears Common.blnSetData first, then gathers this form's LA details and pushes them to every
    ''' product through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
#End Region

#End Region

#Region "Leave LA Info Controls"

#Region "Address Proof"
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' Edits are forwarded only while this form's TabIndex is 1. The same guard is used by each
        ' LA-control handler below.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

#End Region

#Region "Identity Proof"
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "Income Proof"
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "MICR Code"
    Private Sub txtLAMICRCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "PinCode"
    Private Sub txtLAPinCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAPinCode.TextChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "EBI Proof Provided"
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "Height Weight"
    Private Sub chkLAHtWt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub
#End Region

#Region "Nominee Proposer"
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Loads the shared LA values from Common into this form and disables each control so the user
    ''' cannot edit it here. Setting a combo's SelectedIndex to a different value raises its
    ''' SelectedIndexChanged handler, which runs ChangeInLASection when TabIndex is 1.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

#End Region

#Region "Leave PO infoControls"

#Region "Spouse Check"
    ''' <summary>
    ''' Any change to the spouse box resets Child2 and Child3 to unchecked and disabled. Unchecking
    ''' them raises their own handlers, and each of those reruns the premium calculation.
    ''' </summary>
    Private Sub chkSpouse_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSpouse.CheckedChanged
        Call DisablEnableOnChkSpouse()
        txtSpouseCurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False
        If chkSpouse.Checked = True Then
            chkChild1.Enabled = True
            ' CInt throws if a date combo holds non-numeric text. The date is parsed as
            ' month/day/year with the invariant culture, whatever the machine's regional settings.
            If CheckDOB(CInt(cmbSpouseDay.Text), CInt(cmbSpouseMonth.Text), CInt(cmbSpouseYear.Text)) = True Then
                txtSpouseCurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
            End If
        End If
        ' Runs with messages on, so the user sees any age or premium error raised by the change.
        CalcModalPremium()
    End Sub
#End Region

#Region "Child 1 Check"
    ''' <summary>
    ''' Checking Child1 enables only Child2, so children must be added in order. Unchecking Child1
    ''' clears Child2 and Child3, which clears the whole chain below it.
    ''' </summary>
    Private Sub chkChild1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkChild1.CheckedChanged
        Call DisablEnableOnChkChild1()
        txtChild1CurrentAge.Text = ""
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        chkChild2.Checked = False
        chkChild3.Checked = False
        lblChild1Month.Visible = False
        If chkChild1.Checked = True Then
            chkChild2.Enabled = True
            If CheckDOB(CInt(cmbChild1Day.Text), CInt(cmbChild1Month.Text), CInt(cmbChild1Year.Text)) = True Then
                txtChild1CurrentAge.Text = (Common.ageCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture))).ToString()
                ' The text is compared with 0 by implicit conversion. A child under one year shows
                ' the "month" label and an age in months instead of years, so a 7-month-old
                ' displays 7.
                If txtChild1CurrentAge.Text = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = (Common.ageInMonthsCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture))).ToString()
                End If
            End If
        End If
        CalcModalPremium()
    End Sub


#End Region

#Region "Child2 Check"
    Private Sub chkChild2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkChild2.CheckedChanged

        ' Checking Child2 while Child1 is unchecked only shows a message and exits, so the age
        ' fields and premium are not refreshed.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked Then
            System.Windows.Forms.MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Child3 is reset on every change to Child2 and is re-enabled only when Child2 ends up
        ' checked.
        chkChild3.Enabled = False
        chkChild3.Checked = False
        Call DisablEnableOnChkChild2()
        txtChild2CurrentAge.Text = ""
        lblChild2Month.Visible = False
        If chkChild2.Checked = True Then
            chkChild3.Enabled = True
            If CheckDOB(CInt(cmbChild2Day.Text), CInt(cmbChild2Month.Text), CInt(cmbChild2Year.Text)) = True Then
                txtChild2CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                If txtChild2CurrentAge.Text = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                End If
            End If
        End If
        CalcModalPremium()
    End Sub
#End Region

#Region "Child3 Check"
    Private Sub chkChild3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkChild3.CheckedChanged
        ' Child3 requires both Child1 and Child2. Each failed guard shows its message and exits
        ' before the age and premium are refreshed.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            System.Windows.Forms.MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        If chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            System.Windows.Forms.MessageBox.Show("Please select the Child2", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        Call DisablEnableOnChkChild3()

        txtChild3CurrentAge.Text = ""
        lblChild3Month.Visible = False
        If chkChild3.Checked = True Then
            If CheckDOB(CInt(cmbChild3Day.Text), CInt(cmbChild3Month.Text), CInt(cmbChild3Year.Text)) = True Then
                txtChild3CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If txtChild3CurrentAge.Text = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            End If
        End If
        ' Recalculates so the child count from the three boxes is reflected in the child and ADHB
        ' child premiums.
        CalcModalPremium()
    End Sub
#End Region

#End Region


#End Region

End Class
