' Partial form class that prices this health product from the form's inputs and keeps the
' life-assured section in step with the other product forms. Checkbox handlers fill in each family
' member's age and then call CalcModalPremium. That method picks the age and payment mode,
' refreshes the family fields through SetFamilyMembersDetail, looks up table rates, applies the
' modal factor, staff discount, minimum-premium checks and taxes, and writes the amounts into the
' result text boxes. Life-assured edits are pushed out through ChangeInLASection only while
' TabIndex is 1, and UpdateLASection pulls the shared values back in and locks the controls.
Partial Public Class MediAssure
    Inherits LAProducts.Product
    ''' <summary>
    ''' Returns True only when every check passes. When the form is still loading it returns the
    ''' default False before doing any work. Shown messages can be turned off with bShowMessage so
    ''' callers can recalculate silently.
    ''' </summary>
    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean
        Dim bAgeNotValid As Boolean
        Dim SpouseCount As Short
        If LoadComplete = False Then Exit Function 'If Form is still loading then dont calculate
        bAgeNotValid = False
        dBase_PremAmt = 0
        dVolume_Discount = 0
        dModal_Adjust_Factor = 0
        dModal_Discount = 0
        ' Val keeps the leading number in the units text and gives 0 when there is none. The table
        ' lookups further down use the combo's SelectedIndex instead, not this value.
        iBPSA = CInt(Val(cmbPODNoOfUnits.Text))
        objParameterToRead = New EBIParameters

        ' The rating age is the older of applicant and spouse, but only when the applicant is
        ' married, the spouse box is ticked and a spouse age has been filled in. Spouse age 48
        ' with applicant age 45 gives iAge = 48.
        If MaritalStatus = "Married" And chkSpouse.Checked = True And txtSpouseCurrentAge.Text <> "" Then
            If Integer.Parse(txtSpouseCurrentAge.Text) > Age Then
                iAge = Integer.Parse(txtSpouseCurrentAge.Text)
            Else
                iAge = Age
            End If
        Else
            iAge = Age
        End If
        ' Integer.Parse throws when the term combo is empty or not numeric, so a term must be
        ' selected before any recalculation.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        'CHECK MIN AGE
        If iAge < iMinAge Then
            ' The minimum and maximum age checks stop the calculation only inside the bShowMessage
            ' branch. A silent call carries on past them.
            If bShowMessage Then
                MessageBox.Show("Min Applicant age should be " & iMinAge & " years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If

        'CHECK MAX AGE
        If iAge > iMaxAge Then
            If bShowMessage Then
                MessageBox.Show("Max Applicant age should be " & iMaxAge & " years", StrProductName)
                CalcModalPremium = False
                Exit Function
            End If
        End If

        'Maximum maturity age check
        If (iAge + iTerm) > iMaxMaturityAge Then
            If bShowMessage Then
                MessageBox.Show(" Maximum Maturity Age can not exceed " & iMaxMaturityAge & "years", StrProductName)
            End If
            ' This maturity check ends the calculation whether or not a message is shown. With
            ' iAge 60 and iTerm 10, 70 is compared to iMaxMaturityAge.
            CalcModalPremium = False
            Exit Function
        End If


        ' YEARLY / HALF-YEARLY / QUARTERLY / MONTHLY
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Then
            ' iPremium_Frequency is the number of instalments per year and feeds the
            ' minimum-premium checks. iFPDFactor is the number of instalments collected as the
            ' first premium: Monthly-Cash, Monthly-Cheque and Monthly-Demand Draft take 4, other
            ' monthly modes take 2, and yearly and half-yearly take 1.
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

        'Assignment of Modal factor
        If cmbPODPaymentMode.Text = "Yearly" Then
            ' The modal factor turns the annual table premium into one instalment. Yearly keeps
            ' the full amount, Half-Yearly takes 55 percent, and every other mode takes 0.10425 of
            ' the annual figure.
            dModal_Adjust_Factor = 1.0
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            dModal_Adjust_Factor = 0.55
        Else
            dModal_Adjust_Factor = 0.10425
        End If

        ' Child selected?
        iChildCount = 0
        ' The result is the number of child boxes that are Checked, from 0 to 3. Combinations with
        ' an indeterminate box match no branch and leave the count at 0.
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 3
        End If
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 2
        End If
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 2
        End If
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 1
        End If
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 2
        End If
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 1
        End If
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 1
        End If
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 0
        End If
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Unchecked Then
            iChildCount = 2
        End If
        If chkChild1.CheckState = CheckState.Checked And chkChild2.CheckState = CheckState.Checked And chkChild3.CheckState = CheckState.Checked Then
            iChildCount = 3
        End If

        ' Spouse selected?
        SpouseCount = 0
        ' SpouseCount multiplies the spouse table rate, so an unticked spouse adds nothing to the
        ' premium.
        strSpouseSelected = "No"
        If chkSpouse.Checked = True Then
            SpouseCount = 1
            strSpouseSelected = "Yes"
        End If

        ' This runs before pricing so the shared family fields match the controls at the time of
        ' every calculation.
        SetFamilyMembersDetail()
        ' CLASSIC and PREMIUM each read their own set of rate tables. Each table is indexed by age
        ' row and unit column, and the column is SelectedIndex + 1 of the units combo.
        If cboSilverGold.Text.ToUpper() = "CLASSIC" Then
            If chkMAServicing.Checked = True Then
                ' With servicing ticked, the primary life carries no base premium, while spouse
                ' and children are still priced.
                dPrimaryLifeBasePremium = 0
            Else
                If iAge > 65 Then
                    ' The row is iAge - 18, so age 18 maps to row 0 and age 65 to row 47. Any
                    ' older age reuses row 47, the age-65 rate.
                    dPrimaryLifeBasePremium = objParameterToRead.getValueForDArray("MA_PRB_NMG1", 47, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
                Else
                    dPrimaryLifeBasePremium = objParameterToRead.getValueForDArray("MA_PRB_NMG1", CShort(iAge - 18), CShort(cmbPODNoOfUnits.SelectedIndex + 1))
                End If
            End If
            If iAge > 65 Then
                ' The spouse is rated at iAge, which may be the applicant's age, not the spouse's
                ' own age.
                dSpouseBasePremium = SpouseCount * objParameterToRead.getValueForDArray("MA_PRB_Female_NMG1", 47, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            Else
                dSpouseBasePremium = SpouseCount * objParameterToRead.getValueForDArray("MA_PRB_Female_NMG1", CShort(iAge - 18), CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            End If
            ' Children use a single fixed row 1 whatever their ages, times the number of ticked
            ' children.
            dChildBasePremium = iChildCount * objParameterToRead.getValueForDArray("MA_PRB_Children1_NMG1", 1, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            dBasePremium = dPrimaryLifeBasePremium + dSpouseBasePremium + dChildBasePremium
        ElseIf cboSilverGold.Text.ToUpper() = "PREMIUM" Then
            If chkMAServicing.Checked = True Then
                dPrimaryLifeBasePremium = 0
            Else
                If iAge > 65 Then
                    dPrimaryLifeBasePremium = objParameterToRead.getValueForDArray("MA_PRB_MMG1", 47, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
                Else
                    dPrimaryLifeBasePremium = objParameterToRead.getValueForDArray("MA_PRB_MMG1", CShort(iAge - 18), CShort(cmbPODNoOfUnits.SelectedIndex + 1))
                End If
            End If
            If iAge > 65 Then
                dSpouseBasePremium = SpouseCount * objParameterToRead.getValueForDArray("MA_PRB_Female_MMG1", 47, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            Else
                dSpouseBasePremium = SpouseCount * objParameterToRead.getValueForDArray("MA_PRB_Female_MMG1", CShort(iAge - 18), CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            End If
            dChildBasePremium = iChildCount * objParameterToRead.getValueForDArray("MA_PRB_Children1_MMG1", 1, CShort(cmbPODNoOfUnits.SelectedIndex + 1))
            dBasePremium = dPrimaryLifeBasePremium + dSpouseBasePremium + dChildBasePremium
        End If
        ' Staff take a 15 percent discount on the modal premium.
        If Staff = True Then
            dStaffDiscountRate = 0.15
        Else
            dStaffDiscountRate = 0.0
        End If
        ' Worked case: annual base 12000, monthly mode and staff gives 12000 × 0.10425 = 1251,
        ' then 1251 × 0.85 = 1063.35, which rounds to 1063. Math.Round with no digits rounds
        ' halves to the even number, so 1042.5 becomes 1042.
        dBase_PremAmt = dBasePremium * dModal_Adjust_Factor
        dBase_PremAmt = System.Math.Round(dBase_PremAmt * Double.Parse(CStr(1 - dStaffDiscountRate)))

        'Minimum Base Premium Amount check
        If Combo = False Then
            ' Without Combo, yearly mode compares the annual amount with iMinPrem, and a zero
            ' premium also fails. A failed check only marks the result invalid: the amounts below
            ' are still written to the form.
            If iPremium_Frequency = 1 Then 'Yearly
                If dBase_PremAmt = 0 Or System.Math.Round(dBase_PremAmt * iPremium_Frequency, 0) < Val(iMinPrem) Then
                    If bShowMessage = True Then MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinPrem) & " per annum.", StrProductName)
                    CalcModalPremium = False
                    bAgeNotValid = True
                End If
            End If
            ' And binds tighter than Or here, so this reads as half-yearly below its
            ' per-instalment minimum, or monthly below its per-month minimum. Quarterly has no
            ' minimum check on this branch.
            If iPremium_Frequency = 2 And System.Math.Round(dBase_PremAmt) < iMinHalfYearlyPrem Or iPremium_Frequency = 12 And System.Math.Round(dBase_PremAmt) < iMinMonthlyPrem Then
                If bShowMessage = True Then
                    If iPremium_Frequency = 2 Then 'Half-Yearly
                        MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinHalfYearlyPrem), StrProductName)
                    ElseIf iPremium_Frequency = 12 Then 'Monthly
                        MessageBox.Show("The premium has to be greater than or equal to Rs. " & Val(iMinMonthlyPrem) & " per month.", StrProductName)
                    End If
                End If
                CalcModalPremium = False
                bAgeNotValid = True
            End If
        Else
            'Minimum Modal Premium Amount check
            If Combo = True Then
                ' With Combo, every mode is annualised as instalment × iPremium_Frequency and
                ' compared with iMinPrem. A monthly 1063 gives 12756 against the minimum.
                If dBase_PremAmt = 0 Or System.Math.Round(dBase_PremAmt * iPremium_Frequency, 0) < Val(iMinPrem) Then
                    If bShowMessage = True Then MsgBox("The premium has to be greater than or equal to Rs. " & Val(iMinPrem) & " per annum.", MsgBoxStyle.Information, "ModalPremium")
                    CalcModalPremium = False
                    bAgeNotValid = True
                End If
            End If
        End If

        dFinalPremium = System.Math.Round(dBase_PremAmt, 0)
        ' Service tax is 12 percent of the rounded premium, rounded again. Education cess is 3
        ' percent of that rounded tax. For 1063: the tax is 127.56, which rounds to 128, and the
        ' cess is 3.84, which rounds to 4.
        dServiceTax = Val(System.Math.Round(Val(System.Math.Round(dBase_PremAmt, 0)) * 0.12, 0))
        dEduCess = Val(System.Math.Round(0.03 * Val(System.Math.Round(Val(System.Math.Round(dBase_PremAmt, 0)) * 0.12, 0)), 0))
        txtFinalPremium.Text = CStr(dFinalPremium)
        txtST.Text = CStr(dServiceTax)
        txtEduCess.Text = CStr(dEduCess)

        ' The total per instalment is premium plus service tax plus cess, so 1063 + 128 + 4 =
        ' 1195.
        dTotalModalPremium = dFinalPremium + dServiceTax + dEduCess
        txtTotalModalPre.Text = CStr(dTotalModalPremium)
        ' The first premium collects iFPDFactor instalments, so Monthly-Cash collects 1195 × 4 =
        ' 4780.
        dTotalFirstPremium = (dFinalPremium + dServiceTax + dEduCess) * iFPDFactor
        'Premium For First Year
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtTotalYearly.Text = CStr(dTotalFirstPremium)
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtTotalYearly.Text = CStr(dTotalFirstPremium * 2)
        Else
            ' Dividing by iFPDFactor undoes the first-premium multiple before annualising, so 4780
            ' / 4 × 12 = 14340. Quarterly also lands here and is multiplied by 12.
            txtTotalYearly.Text = CStr((dTotalFirstPremium / iFPDFactor) * 12)
        End If

        txtTotalFirstPre.Text = CStr(dTotalFirstPremium)

        ' bAgeNotValid carries a failed minimum-premium check to this point. The result boxes are
        ' filled first and False is returned only afterwards.
        If bAgeNotValid = True Then
            Exit Function
        End If
        CalcModalPremium = True

    End Function


    ''' <summary>
    ''' Resets every shared spouse and child field to its empty default, then copies name, gender,
    ''' birth date and age for each ticked member. Unticked members keep the defaults, so fields
    ''' left over from an earlier selection are cleared.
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

        bchkSpouse = False : bchkChild1 = False : bchkChild2 = False : bchkChild3 = False

        ' The plan and zone text are stored here too, so they refresh on every premium
        ' calculation.
        strSilveGold = cboSilverGold.Text
        strZone = cboZone.Text

        If chkSpouse.Checked = True Then
            strSpouseName = txtSpouse.Text
            strSpouseGender = cmbSpouseGender.Text
            ' Dates are built from the year, month and day combos, as the checkbox handlers do.
            dtSpouseDOB = New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))
            ' The age text is copied as-is. For a child under one year the handlers put months in
            ' that box, so the stored age is then a month count.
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

    ''' <summary>
    ''' Clears Common.blnSetData, stores this form's life-assured details, then asks the product
    ''' form to copy them into all products. The handlers below call it only while TabIndex is 1.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        Call SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' The TabIndex check stops edits from spreading back out while UpdateLASection is filling
        ' these controls from Common.
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Reverse of ChangeInLASection: it reads the shared Common values into this form and disables
    ''' each control, so here they can only be changed from the form where TabIndex is 1.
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


    ''' <summary>
    ''' Ticking or unticking the spouse resets the spouse fields and clears children 2 and 3.
    ''' Setting their Checked to False raises their own handlers when the value changes, so several
    ''' recalculations can run for one click.
    ''' </summary>
    Private Sub chkSpouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpouse.CheckedChanged
        DisablEnableOnChkSpouse()
        txtSpouseCurrentAge.Text = ""
        ' Child boxes are opened one at a time: ticking the spouse enables child 1, child 1
        ' enables child 2, and child 2 enables child 3.
        chkChild2.Enabled = False : chkChild3.Enabled = False
        chkChild2.Checked = False : chkChild3.Checked = False
        If chkSpouse.Checked = True Then
            chkChild1.Enabled = True
            ' The age box is filled only when CheckDOB accepts the day, month and year. Otherwise
            ' it stays empty, and CalcModalPremium then rates on the applicant's age alone.
            If CheckDOB(cmbSpouseDay.Text, cmbSpouseMonth.Text, cmbSpouseYear.Text) = True Then
                ' The date is built from its year, month and day parts, so the culture does not matter.
                txtSpouseCurrentAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))).ToString()
            End If
        End If
        Call CalcModalPremium()
    End Sub

    ''' <summary>
    ''' Works like the spouse handler one level down: it resets child 1, clears children 2 and 3,
    ''' enables child 2 when ticked, computes the age and recalculates.
    ''' </summary>
    Private Sub chkChild1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild1.CheckedChanged
        DisablEnableOnChkChild1()
        txtChild1CurrentAge.Text = ""
        chkChild2.Enabled = False : chkChild3.Enabled = False
        chkChild2.Checked = False : chkChild3.Checked = False
        lblChild1Month.Visible = False
        If chkChild1.Checked = True Then
            chkChild2.Enabled = True
            If CheckDOB(cmbChild1Day.Text, cmbChild1Month.Text, cmbChild1Year.Text) = True Then
                txtChild1CurrentAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))).ToString()
                ' The age text is compared with 0 by implicit conversion. A child under one year
                ' gets the month label shown and its age given in months.
                If txtChild1CurrentAge.Text = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = Common.ageInMonthsCalculation(New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))).ToString()
                End If
            End If
        End If
        Call CalcModalPremium()
    End Sub

    Private Sub chkChild2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild2.CheckedChanged
        ' Ticking child 2 without child 1 only shows a message. The box stays ticked and no
        ' recalculation runs.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
        Else
            chkChild3.Enabled = False
            chkChild3.Checked = False
            DisablEnableOnChkChild2()
            txtChild2CurrentAge.Text = ""
            lblChild2Month.Visible = False
            If chkChild2.Checked = True Then
                chkChild3.Enabled = True
                If CheckDOB(cmbChild2Day.Text, cmbChild2Month.Text, cmbChild2Year.Text) = True Then
                    txtChild2CurrentAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))).ToString()
                    If txtChild2CurrentAge.Text = 0 Then
                        lblChild2Month.Visible = True
                        txtChild2CurrentAge.Text = Common.ageInMonthsCalculation(New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))).ToString()
                    End If
                End If
            End If
            Call CalcModalPremium()
        End If
    End Sub

    Private Sub chkChild3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChild3.CheckedChanged
        ' Child 3 needs both child 1 and child 2. Either gap shows its own message and skips the
        ' recalculation.
        If chkChild1.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
        ElseIf chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child2", StrProductName, MessageBoxButtons.OK)
        Else
            DisablEnableOnChkChild3()
            txtChild3CurrentAge.Text = ""
            lblChild3Month.Visible = False
            If chkChild3.Checked = True Then
                If CheckDOB(cmbChild3Day.Text, cmbChild3Month.Text, cmbChild3Year.Text) = True Then
                    txtChild3CurrentAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))).ToString()
                    If txtChild3CurrentAge.Text = 0 Then
                        lblChild3Month.Visible = True
                        txtChild3CurrentAge.Text = Common.ageInMonthsCalculation(New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))).ToString()
                    End If
                End If
            End If
            Call CalcModalPremium()
        End If
    End Sub

    ''' <summary>
    ''' Clears the spouse name and locks all spouse inputs, then unlocks name, day, month and year
    ''' when the box is ticked. The gender combo stays disabled in both cases.
    ''' </summary>
    Private Sub DisablEnableOnChkSpouse()
        txtSpouse.Text = ""
        txtSpouse.Enabled = False : cmbSpouseDay.Enabled = False : cmbSpouseMonth.Enabled = False : cmbSpouseYear.Enabled = False : cmbSpouseGender.Enabled = False
        If chkSpouse.CheckState = CheckState.Checked Then
            txtSpouse.Enabled = True : cmbSpouseDay.Enabled = True : cmbSpouseMonth.Enabled = True : cmbSpouseYear.Enabled = True
        End If
    End Sub

End Class
