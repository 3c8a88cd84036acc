' Premium entry, validation and illustration generation for this product, plus syncing the
' life-assured details with the rest of the product form. Editing annual income, modal premium,
' planned age or payment option updates term, premium and sum assured through chained change
' handlers. The Generate button rounds amounts up to whole thousands, validates, then calls
' EBI_Generate. Life-assured controls push edits out through ChangeInLASection, and
' UpdateLASection pulls shared values back and locks them. Most handlers do nothing until
' LoadComplete is set, so the form must finish loading first. The annuity calculation reads a rate
' table through EBIParameters, using applicant and spouse ages at the end of the term.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class EliteRetirementSolutionII
    Inherits Product


    ''' <summary>
    ''' CalculateComboPremium runs first so that PinSup_Premium holds the current figure. That
    ''' figure is then passed as both amounts with frequency "Yearly". CInt rounds to the nearest
    ''' whole number, with halves going to the even one.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()

        InsertIntoCombo(strProductCode, CInt(PinSup_Premium), "Yearly", CInt(PinSup_Premium))
    End Sub

    ''' <summary>
    ''' Converts a per-instalment premium to an annual one: code 0 multiplies by 1, code 1 by 2, and
    ''' any other code by 12. For example, 5000 with code 1 gives 10000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then 'yearly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then 'Half Yearly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else 'Montly
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If

    End Function

    ''' <summary>
    ''' Clears Combo, rounds the entered amounts up to the next thousand with the user's consent,
    ''' and runs EBI_Generate under a wait cursor only if ValidateInputData passes.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Dim intAnnual As Integer
        Combo = False

        If chkAnnualincome.Checked Then
            If CDbl(txtAnnualIncome.Text) > 0 Then
                ' The remainder modulo 1000 decides the rounding. For example, 123456 leaves 456,
                ' so the offer is 123456 - 456 + 1000 = 124000. An exact multiple such as 124000
                ' leaves 0 and gets no prompt.
                intAnnual = CInt(CDbl(txtAnnualIncome.Text) Mod 1000)
                If intAnnual > 0 Then
                    If MessageBox.Show("Your Annual income has been rounded off to Rs. " & CDbl(txtAnnualIncome.Text) - intAnnual + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                        ' Assigning the text raises txtAnnualIncome_TextChanged1, which reruns
                        ' Calculate_modal_prem before the modal premium is checked below.
                        txtAnnualIncome.Text = CDbl(txtAnnualIncome.Text) - intAnnual + 1000
                    Else
                        ' Cancel only moves focus; execution still continues to the modal premium
                        ' rounding and validation.
                        txtAnnualIncome.Focus()
                    End If
                End If
            End If
        End If

        ' The modal premium is rounded in either entry mode, using the same remainder rule as the
        ' annual income.
        intAnnual = CInt(CDbl(txtPODModalPremium.Text) Mod 1000)
        If intAnnual > 0 Then
            If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & CDbl(txtPODModalPremium.Text) - intAnnual + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                ' This assignment raises txtPODModalPremium_TextChanged, which recomputes
                ' dSumAssured from the rounded premium.
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) - intAnnual + 1000
            Else
                txtPODModalPremium.Focus()
            End If
        End If
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor

            EBI_Generate()

            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Deletes every row of the GSIP table through objDB.ExecuteNonSql. The two-element array has
    ''' only its first entry filled. Any exception is swallowed, and the function returns False
    ''' instead of True.
    ''' </summary>
    Function ClearGSIP() As Boolean
        ClearGSIP = True
        Dim strSQL(1) As String

        Try
            strSQL(0) = "Delete * from GSIP"

            objDB.ExecuteNonSql(strSQL)

        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' <summary>
    ''' Builds one string of messages separated by semicolons, and an empty result means every check
    ''' passed. For example, PPT 7, term 15, age 30, premium 15000 and death benefit 105000 yield
    ''' only the 18000-minimum message.
    ''' </summary>
    Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strError As New System.Text.StringBuilder("")
        Dim flag As Boolean = True

        ' Only premium payment terms of 7 or 10 are accepted.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            strError.Append("Premium Payment Term should be either 7 or 10 years; ")
            flag = False
        End If
        ' The pairs are PPT 7 with term 15 and PPT 10 with term 20. The ElseIf chain adds at most
        ' one term message.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            flag = False
            strError.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            flag = False
            strError.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            flag = False
            strError.Append("Invalid Term, it should be 20 or 15 years; ")
        Else
            ' flag becomes True again only for a valid PPT/term pair. Other combinations that
            ' reach this branch leave it as it was.
            If objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
                flag = True
            ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
                flag = True
            End If

        End If

        ' Age must lie in 0..60 inclusive, and age plus term must be at least 18. For example, age
        ' 2 with term 15 gives 17 and is rejected.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                flag = False
                strError.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            flag = False
            strError.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            flag = False
            strError.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And flag Then
            flag = False
            strError.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' Because flag is tested here, this per-term minimum adds a message only when no earlier
        ' check has failed.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And flag Then
            flag = False
            strError.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the PPT exactly; for example,
        ' 18000 × 7 = 126000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            flag = False
            strError.Append("Invalid Death Benefit; ")
        End If

        Return strError.ToString
    End Function

    ''' <summary>
    ''' Every life-assured control handler below routes here. The order matters: blnSetData is
    ''' cleared, this screen's details are captured by SetLADetails, and only then is
    ''' UpdateLADataINALLPRODUCT called to spread them across products.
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

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub


    ''' <summary>
    ''' Copies the shared life-assured values into this screen and disables each control so it
    ''' cannot be edited here. Setting a combo's SelectedIndex to a different value raises its
    ''' SelectedIndexChanged handler, which calls ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        Me.cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        Me.IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        Me.MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        Me.PinCode = strPINCode
        txtLAPinCode.Enabled = False

        Me.IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        Me.IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs only when both LoadComplete and LoadEXE are set. AllocateUpfrontValues is called
    ''' whatever ValidateInputData returns.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function


    ''' <summary>
    ''' Has no Handles clause; the handler wired to cmbSalesChannel is
    ''' cmbSalesChannel_SelectedIndexChanged1.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strSalesChannel = cmbSalesChannel.Text
    End Sub

    ''' <summary>
    ''' The spouse date-of-birth combos, label and age box are shown only when MaritalStatus is
    ''' "MARRIED", compared without regard to case.
    ''' </summary>
    Public Overrides Sub MaritalChange()

        If UCase(MaritalStatus) = "MARRIED" Then

            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True

            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True
        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False

            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' One handler serves the year, day and month combos of the spouse's birth date, and it does
    ''' nothing until loading is complete.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If Not LoadComplete Then Exit Sub
        ' This rejects days the chosen month lacks, such as 31 in a 30-day month or 29 February in
        ' a non-leap year. The date is then built from the year, month and day numbers, whatever
        ' the current culture's date order.
        If Date.DaysInMonth(cmbPODSPYear.Text, cmbPODSPMonth.Text) < CInt(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The spouse age is recomputed and PopulateUpfront reruns, so upfront values follow
            ' the new date.
            txtPODSpouseAge.Text = ageCalculation_IA(New Date(CInt(cmbPODSPYear.Text), CInt(cmbPODSPMonth.Text), CInt(cmbPODSPDay.Text))).ToString
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Turns the premium into a yearly annuity. It takes the ages at the end of EbiInput_term,
    ''' picks a row from the older-age side and a column from the age gap, reads a rate from
    ''' LTI_Yearly_12, and applies a size discount. It returns 0 when the age or the result is too
    ''' low, or when a married applicant's spouse date is incomplete.
    ''' </summary>
    Private Function Calculation_Annuaty(ByVal purchaseprice As Double, ByVal EbiInput_term As Integer) As Double '' function used for Calculating annuity '' purchaseprice : Means Premium 
        Dim tmpAnnuaty As Double
        Dim TransAnuaty As Double
        Dim tmpDAnnuaty As Double
        Dim tmpDAnnuaty1 As Double
        Dim tmpFACTER As Double
        Dim ANAGE1 As Integer
        Dim NR_indiv As Integer
        Dim TERM As Integer
        objParameterToRead = New EBIParameters


        Dim dob1 As Date
        Dim diff As Integer = 0
        Dim dob2 As Date

        Dim IPp As Integer
        Dim Adr3 As Integer
        Dim Adr4 As Integer
        Dim ANAGE2 As Integer
        Dim NR_spouse As Integer
        Dim individualgender As Integer
        Dim spousegender As Integer
        Dim temp As Integer

        Dim dob As Date
        Dim param As String

        ' param is fixed to "Yearly", so IPp is 1 and the final division leaves the annuity
        ' unchanged.
        param = Trim("Yearly")
        Select Case param
            Case "Yearly"
                IPp = 1
            Case "Half-Yearly"
                IPp = 2
            Case "Quarterly"
                IPp = 4
            Case "Monthly"
                IPp = 12
        End Select

        ' Female maps to code 2; any other value maps to 1.
        If Gender.ToUpper = "FEMALE" Then
            individualgender = 2
        Else
            individualgender = 1
        End If

        If UCase(MaritalStatus) = "MARRIED" Then
            ' A married applicant with any spouse date part blank exits here, so the function
            ' returns the Double default of 0.
            If cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "" Then
                Exit Function
            Else

                dob1 = CDate(DateOfBirth)
                dob = New Date(CInt(cmbPODSPYear.Text), CInt(cmbPODSPMonth.Text), CInt(cmbPODSPDay.Text))

                ' Both branches make the same call. getAgeDifference uses the gender argument to
                ' choose the direction of the subtraction.
                If individualgender = 1 Then
                    diff = getAgeDifference(dob1, dob, individualgender)
                Else
                    diff = getAgeDifference(dob1, dob, individualgender)
                End If
                On Error GoTo 0
            End If
        Else
            diff = 5
        End If

        ' ANAGE1 is the applicant's age at the end of the term, and Adr4 is the spouse's age at
        ' the end of the term.
        ANAGE1 = (Age + EbiInput_term)
        If UCase(MaritalStatus) = "MARRIED" Then
            Adr4 = ageCalculation_IA(New Date(CInt(cmbPODSPYear.Text), CInt(cmbPODSPMonth.Text), CInt(cmbPODSPDay.Text))) + EbiInput_term
        Else
            Adr4 = Age + EbiInput_term - 5
        End If

        ' For a female applicant the two term-end ages are swapped and the gender code is set to
        ' 1. After this, ANAGE1 holds the spouse's age and Adr4 the applicant's.
        If individualgender = 2 Then
            temp = ANAGE1
            ANAGE1 = Adr4
            Adr4 = temp
            individualgender = 1
        End If

        'checking for minimum Age for Annuity purchase for the Individual
        If individualgender = 1 And ANAGE1 < iMinAge Then
            tmpDAnnuaty = 0
            Return tmpAnnuaty
        ElseIf individualgender = 2 And ANAGE1 + 4 < iMinAge Then
            tmpDAnnuaty = 0
            Return tmpAnnuaty
        End If

        ' The table row is the age offset by 20; for example, ANAGE1 60 reads row 40.
        If individualgender = 2 Then
            Adr3 = Adr4 - 20
        Else
            Adr3 = ANAGE1 - 20
        End If

        ' The gap picks the rate column: 0 or less gives 3, 1 to 5 gives 5, 6 to 10 gives 7, and
        ' above 10 gives 9. Since diff is an integer, these bands cover every value; the unmarried
        ' default of 5 lands in column 5.
        If diff <= 0 Then
            NR_indiv = 3
        End If

        If (diff > 0 And diff <= 5) Then
            NR_indiv = 5
        End If

        If (diff > 5 And diff <= 10) Then
            NR_indiv = 7
        End If

        If diff > 10 Then
            NR_indiv = 9
        End If

        ' The selector is the literal "Yearly", so only the LTI_Yearly_12 table is read.
        Select Case "Yearly"
            Case "Monthly"
                tmpAnnuaty = objParameterToRead.getValueForDArray("LTI_Monthly_12", Adr3, NR_indiv)
            Case "Half-Yearly"
                tmpAnnuaty = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", Adr3, NR_indiv)
            Case "Quarterly"
                tmpAnnuaty = objParameterToRead.getValueForDArray("LTI_Quarterly_12", Adr3, NR_indiv)
            Case "Yearly"
                tmpAnnuaty = objParameterToRead.getValueForDArray("LTI_Yearly_12", Adr3, NR_indiv)
        End Select

        ' A first estimate picks the discount band. For example, premium 1,000,000 with rate
        ' 25,000 gives 40,000, which falls in the 24,000–48,000 band (0.004), so the factor is
        ' 0.996 and the annuity is 1e9 / 24,900 ≈ 40,161. An estimate below 100 leaves the
        ' discount at 0.
        TransAnuaty = Math.Round(CDbl(purchaseprice / tmpAnnuaty * 1000))

        If TransAnuaty >= 100 And TransAnuaty < 24000 Then
            tmpFACTER = 0
        ElseIf TransAnuaty >= 24000 And TransAnuaty < 48000 Then
            tmpFACTER = 0.004
        ElseIf TransAnuaty >= 48000 And TransAnuaty < 120000 Then
            tmpFACTER = 0.006
        ElseIf TransAnuaty >= 120000 Then
            tmpFACTER = 0.007
        End If

        tmpFACTER = 1 - tmpFACTER
        tmpAnnuaty = CDbl(purchaseprice * 1000 / (tmpAnnuaty * tmpFACTER))

        ' The rounded annuity is compared with the first entry of LTI_MinAnnuity. If it is below
        ' that, the user sees the minimum and the function returns 0.
        If Math.Round(tmpAnnuaty) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
            Calculation_Annuaty = 0
        Else
            tmpDAnnuaty = Math.Round(tmpAnnuaty / IPp, 0)
            Calculation_Annuaty = tmpDAnnuaty
        End If

        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' For gender 1 this gives the spouse's birth year minus the applicant's; otherwise the
    ''' reverse. The gap is adjusted by month and day only when it is not negative. Example: gender
    ''' 1, applicant born March 1970, spouse born June 1975: 5, which stands because March is before
    ''' June.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer
        Dim MonDiff, DayDiff, YearDiff As Integer
        Dim iSpouseBirthMonth, iSpouseBirthDay As Integer
        Dim iAppBirthMonth, iAppBirthDay As Integer
        If iGender = 1 Then
            YearDiff = SpouseDOB.Year - appdob.Year
            iAppBirthMonth = appdob.Month
            iAppBirthDay = appdob.Day
            iSpouseBirthMonth = SpouseDOB.Month
            iSpouseBirthDay = SpouseDOB.Day
        Else
            YearDiff = appdob.Year - SpouseDOB.Year
            iAppBirthMonth = SpouseDOB.Month
            iAppBirthDay = SpouseDOB.Day
            iSpouseBirthMonth = appdob.Month
            iSpouseBirthDay = appdob.Day
        End If
        If YearDiff >= 0 Then
            ' Example for gender 1: applicant born November 1970 and spouse born March 1975 gives
            ' 5, reduced to 4 because March comes before November.
            If iAppBirthMonth > iSpouseBirthMonth Then
                YearDiff = YearDiff - 1
            ElseIf iAppBirthMonth < iSpouseBirthMonth Then
                ' The later birthday falls later in the year, so the year gap stands.
            Else
                If iAppBirthDay > iSpouseBirthDay Then
                    YearDiff = YearDiff - 1
                ElseIf iAppBirthDay < iSpouseBirthDay Then
                    ' The later birthday falls later in the month, so the year gap stands.
                End If
            End If
        End If
        getAgeDifference = YearDiff
    End Function

    Public Function CreatePG_Income_PDF(ByVal dsEBI As DataSet) As String

    End Function



    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' The PAN, Form 60 and NRI boxes are enabled only when the first pay mode is at index 0 and
    ''' TotalFPD is at least 45000; 45000 enables them and 44999 does not. Otherwise they are
    ''' disabled and all three flags cleared. A blank TotalFPD changes nothing.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If Me.cmbLAPayModeFPD.SelectedIndex = 0 And CDbl(CStr(TotalFPD)) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' When IsPan is set, the Form 60 and NRI flags are cleared; the two handlers below do the same
    ''' for their own flags.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub


    ''' <summary>
    ''' A change of sales channel reloads the planned-age choices through Fill_PlannedAge.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        Fill_PlannedAge()
    End Sub

    ''' <summary>
    ''' The term is the planned age minus the current age, for example 60 - 35 = 25; a blank choice
    ''' sets the term to Age. The modal premium is then recomputed.
    ''' </summary>
    Private Sub cmbPlannedAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPlannedAge.SelectedIndexChanged
        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = CInt(cmbPlannedAge.Text) - Age
        End If

        Dim objParameterToRead As EBIParameters
        objParameterToRead = New EBIParameters
        Calculate_modal_prem()
    End Sub

    ''' <summary>
    ''' In modal-premium mode, annual income is zeroed first, which raises its TextChanged handler.
    ''' The 500000 default premium is assigned afterwards so it is the value that remains, and that
    ''' assignment recomputes dSumAssured.
    ''' </summary>
    Private Sub RDModal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        If LoadComplete = True Then
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnualIncome.Enabled = False
                txtAnnualIncome.Text = 0
                txtPODModalPremium.Text = CStr(500000)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Annual-income mode locks the premium box and seeds income with 500000. That assignment
    ''' raises txtAnnualIncome_TextChanged1, which derives the modal premium.
    ''' </summary>
    Private Sub chkAnnualincome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
        If LoadComplete = True Then
            If chkAnnualincome.Checked = True Then
                txtPODModalPremium.Enabled = False
                txtAnnualIncome.Enabled = True
                txtAnnualIncome.Text = CStr(500000)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters keys for the modal premium and growth boxes through onlynumber. The annual income
    ''' box has its own filter in txtAnnualIncome_KeyPress1.
    ''' </summary>
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress, txtFRDGrowth.KeyPress
        Dim c As Integer
        c = Asc(e.KeyChar)
        e.Handled = onlynumber(c)
    End Sub

    Private Sub txtAnnualIncome_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtPODModalPremium.Text = Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * Prem_factor)
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFundName.Text = cmbFunds.Text
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
        Else
            IncomeFundPer = 100
        End If
    End Sub

    ''' <summary>
    ''' An emptied box is reset to "0", which raises this handler again with that value. Sum assured
    ''' is the larger of 10 × premium and k × term × premium, with k 0.5 for ages 8–44 and 0.25
    ''' otherwise. For example, premium 100000, term 25 and age 35 give max(1,000,000, 1,250,000) =
    ''' 1,250,000.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = CStr(0)
        Else
            If txtPODTerm.Text <> "" Then
                If Age >= 8 And Age < 45 Then
                    dSumAssured = System.Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
                Else
                    dSumAssured = System.Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODModalPremium.Text))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fund-allocation mode hides the ATP/ATS panel and empties its fund and transfer-month lists.
    ''' "Fixed" is added to the portfolio list only if it is not already there, so it never appears
    ''' twice.
    ''' </summary>
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        If Not cmbPortfolio.Items.Contains("Fixed") Then cmbPortfolio.Items.Add("Fixed")
        CmbTransferMonth.Items.Clear()
    End Sub
    ''' <summary>
    ''' ATP/ATS mode fills the fund and transfer-day lists, zeroes every fund percentage box, and
    ''' selects the first entry of each list.
    ''' </summary>
    Private Sub RdbATPATS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False
        cmbFunds.Items.Add("Income Fund")
        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")
        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")
        If Not cmbPortfolio.Items.Contains("Fixed") Then cmbPortfolio.Items.Add("Fixed")

        txtFRDGrowth.Text = Convert.ToString(0)
        txtFRDMultiplier.Text = Convert.ToString(0)
        txtFRDRICH.Text = Convert.ToString(0)
        txtFRDFlexiBal.Text = Convert.ToString(0)
        txtFRDBalance.Text = Convert.ToString(0)
        txtFRDProtecter.Text = Convert.ToString(0)
        txtFRDPreserver.Text = Convert.ToString(0)
        txtFRDRGFFund5.Text = Convert.ToString(0)
        txtFRDRGFFund10.Text = Convert.ToString(0)
        txtFRDMaxV.Text = Convert.ToString(0)
        CmbAtpFund.SelectedIndex = 0
        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' An emptied income box is reset to "0", which raises this handler again. Any other text
    ''' reruns Calculate_modal_prem.
    ''' </summary>
    Private Sub txtAnnualIncome_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        If String.Equals(txtAnnualIncome.Text, String.Empty) Then
            txtAnnualIncome.Text = CStr(0)
        Else
            Calculate_modal_prem()
        End If
    End Sub

    Private Sub EliteWealthRetirement_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    Private Sub txtAnnualIncome_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress
        Dim c As Integer
        c = Asc(e.KeyChar)
        e.Handled = onlynumber(c)
    End Sub

    Private Sub CmbAtpFund_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAtpFund.SelectedIndexChanged


    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    ''' <summary>
    ''' After loading, Regular Pay makes the payment term equal the policy term; any other option
    ''' fixes it at 5.
    ''' </summary>
    Private Sub cmbPpo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPpo.SelectedIndexChanged
        If LoadComplete Then

            If cmbPpo.Text.ToUpper = "REGULAR PAY" Then
                intPPT = txtPODTerm.Text
            Else
                intPPT = 5
            End If
            txtppTerm.Text = intPPT
        End If
    End Sub
End Class
