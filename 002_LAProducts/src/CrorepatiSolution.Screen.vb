' Holds the screen logic for one savings product: it loads limits and lists, derives the sum
' assured from the age and term, and computes the premium and taxes. On load, limits are read once
' from EBIParameters into shared fields, and the combo boxes are filled. Changing the term or the
' payment mode re-derives the sum assured and calls CalcPrem, which builds the base premium and
' then calls CalcTotalPre for taxes and first-instalment amounts. The results are kept in shared
' fields such as SUM_Assured, iTerm, iAge, dSNPPremDouble and the dTotal fields. LoadComplete
' keeps events raised during loading from running the upfront refresh too early.
#Region "Using"
Imports System.Data.OleDb

#End Region

Partial Public Class CrorepatiSolution
    Inherits Product
#Region "Variables "
    'Premium Calc Object
    'Final Premium Values

#End Region

    ''' <summary>
    ''' LoadComplete stays False until the end, so PopulateUpfront is skipped when the payment mode
    ''' and term handlers fire as the SelectedIndex values are set during loading. The shared
    ''' parameter reader is created here and released at the end.
    ''' </summary>
    Private Sub SaveNProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters

        If blnSetData = True Then
            UpdateLASection()
        End If

        ' The sales channel list depends on B_OBTERO_SaleChannel, and the same flag chooses the
        ' payment-mode list further down.
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        dStaffDiscount = objParameterToRead.getValueForSArray("SnPR_StaffDiscount", 0)
        ' The staff discount is kept as a multiplier, so a stored value of 0.05 becomes 0.95,
        ' ready to multiply in CalcPrem.
        dStaffDiscount = 1 - dStaffDiscount

        dSNPMaxSA = objParameterToRead.getValueForSArray("SnPR_MaxSumAssured", 0)
        dSNPMinSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)

        ' Rider limits are loaded. ValidateSA uses only dMinABRSA and dMaxABRSA.
        dMinADBRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinABRSA = objParameterToRead.getValueForSArray("SnPR_MinSumAssured", 0)
        dMaxABRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSA", 0)
        dMinCIRSA = objParameterToRead.getValueForSArray("SnPR_MinCIRRiderSA", 0)
        dMaxCIRSA = objParameterToRead.getValueForSArray("SnPR_MaxRiderSa", 0)

        iMaxVestingAge = CInt(objParameterToRead.getValueForSArray("SnPR_MaxVestingAge", 0))
        iMinVestingAge = CInt(objParameterToRead.getValueForSArray("SnPR_MinVestingAge", 0))

        ' The minimum term is fixed at 12, which matches the lowest term PopulateTerm offers and
        ' the iTerm >= 12 split used for the sum-assured table lookup.
        iMinTerm = 12
        iMaxTerm = CInt(objParameterToRead.getValueForSArray("SnPR_MaxTerm", 0))
        iMaxAge = 57
        iMinAge = CInt(objParameterToRead.getValueForSArray("SnPR_MinApplicantAge", 0))

        ' Setting SelectedIndex raises the matching SelectedIndexChanged handlers while
        ' LoadComplete is still False.
        cmbPODSumAssured.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0

        intMinRiderEntryAge = CShort(objParameterToRead.getValueForSArray("SnPR_MinAgeForRiders", 0))
        intMaxRiderEntryAge = CShort(objParameterToRead.getValueForSArray("SnPR_MaxAgeForRiders", 0))


        ' When the flag is set, the alternative mode list is shown and locked, so the user cannot
        ' change the mode.
        If B_OBTERO_SaleChannel = False Then
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeOnlyYrly, blnShowDeleteButton)
        Else
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeBluechip, blnShowDeleteButton) 'Bajaj Capital
            cmbPODPaymentMode.Enabled = False
        End If

        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        ' A default sum assured is set as a string before the first premium refresh.
        SUM_Assured = "225000"
        Call Set_AnnualPremium()

        LoadComplete = True
        objParameterToRead = Nothing
    End Sub


    ''' <summary>
    ''' Records the ECS city only for the base product (delete button hidden) on Monthly-ECS, so
    ''' UpdateMode can later copy it and lock it.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Limits the term against age 65. Age 50, term 20: 65-50-20 = -5, so it returns 15. Age 30,
    ''' term 20: 50 &lt;= 55, so it returns 20. Age 40, term 20: 65-40-20 = 5 and 60 &gt; 55, so it
    ''' returns 5.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Me.Age

        If 65 - iAge - iTerm < 0 Then
            Return 65 - iAge
        Else
            If iTerm + iAge <= 55 Then
                Return iTerm
            Else
                Return 65 - iAge - iTerm
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns True without any check when SUM_Assured is zero or negative. Int32.Parse throws if
    ''' the box holds non-numeric text. With sum assured 500000, a rider of 600000 fails the first
    ''' check, and a rider of 0 always fails the second.
    ''' </summary>
    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        If Int32.Parse(SUM_Assured) > 0 Then
            If Int32.Parse(txtBox.Text) > Int32.Parse(SUM_Assured) Then
                MessageBox.Show("Rider cannot be greater than Sum Assured " & Int32.Parse(SUM_Assured), StrProductName)
                Return False
            End If

            If Int32.Parse(txtBox.Text) < dMinABRSA Or Int32.Parse(txtBox.Text) = 0 Then
                MessageBox.Show("Rider Sum Assured cannot be less than " & dMinABRSA, StrProductName)
                Return False
            End If

            ' Only rider boxes 2 and 3 are capped by dMaxABRSA. Box 4 has its own fixed cap of
            ' 1,000,000.
            If (txtBox.Name = "txtFRDRiderSumAssured2" Or txtBox.Name = "txtFRDRiderSumAssured3") And Int32.Parse(txtBox.Text) > dMaxABRSA Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & dMaxABRSA, StrProductName)
                Return False
            End If

            If txtBox.Name = "txtFRDRiderSumAssured4" And Int32.Parse(txtBox.Text) > 1000000 Then
                MessageBox.Show("Rider Sum Assured cannot be greater than " & 1000000, StrProductName)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The result of onlynumber for the key code becomes e.Handled, which decides whether the
    ''' keystroke is dropped from the sum-assured combo.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPODSumAssured.KeyPress
        Dim intkeyChar As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(intkeyChar)
    End Sub

    ''' <summary>
    ''' Rebuilds the term list. Young applicants get 12 to iMaxTerm. Otherwise, the upper bound is
    ''' the smaller of iMaxVestingAge minus age and iMaxTerm: with a maximum vesting age of 70, age
    ''' 45 and a maximum term of 30, the list is 12 to 25.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim i As Integer
        Dim strSelectedItem As String = cmbPODTermofIllustration.Text
        iAge = Me.Age

        If iAge < (iMinVestingAge - iMinTerm) Then
            cmbPODTermofIllustration.Items.Clear()
            For i = 12 To iMaxTerm
                cmbPODTermofIllustration.Items.Add(i)
            Next
        Else

            cmbPODTermofIllustration.Items.Clear()

            If (iMaxVestingAge - iAge) < iMaxTerm Then
                For i = iMinTerm To (iMaxVestingAge - iAge)
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            Else
                For i = iMinTerm To iMaxTerm
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            End If
        End If
        ' Tries to reselect the earlier term in the rebuilt list. If GetComboText returns -1
        ' because that term is gone, the first entry is selected instead.
        If strSelectedItem <> "" And strSelectedItem <> "Select" Then
            If cmbPODTermofIllustration.Items.Count > 0 Then
                cmbPODTermofIllustration.SelectedIndex = IIf(GetComboText(strSelectedItem, cmbPODTermofIllustration) = -1, 0, GetComboText(strSelectedItem, cmbPODTermofIllustration))
            End If
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then
                cmbPODTermofIllustration.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ECS city picker is shown only for Monthly-ECS and defaults to its first city when
    ''' nothing is selected.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False

        End If
        ' Every mode change refreshes the premium. The base product also records its mode, which
        ' UpdateMode reads to lock the ECS city.
        Call Set_AnnualPremium()
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    ''' <summary>
    ''' Runs only after loading. The SNP_SA table is indexed by age and by term minus 11, so a term
    ''' of 12 reads column 1.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        If LoadComplete And LoadEXE Then
            Dim objEbiParValue As New EBIParameters
            If iTerm >= 12 Then
                SUM_Assured = Int32.Parse(objEbiParValue.getValueForDArray("SNP_SA", CShort(Me.Age), CShort(Integer.Parse(cmbPODTermofIllustration.Text) - 11)))
            Else
                SUM_Assured = 1000000
            End If

            ' Rounds the sum assured up to the next multiple of 100: 123,450 has remainder 50 and
            ' becomes 123,500, while 123,400 stays as it is.
            Dim intRoundMultiple As Integer = SUM_Assured Mod 100
            If intRoundMultiple > 0 Then
                SUM_Assured = SUM_Assured - intRoundMultiple + 100
            End If
            Call CalcPrem()
        End If
    End Sub

    ''' <summary>
    ''' AgeorPCDChange does nothing in this class, so only the upfront refresh has any effect, and
    ''' only once loading is done.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        'Do Nothing
    End Sub

    ''' <summary>
    ''' Only the base product passes its mode change on to the owning form.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Repopulates with the PayModeRP list and maps the old index through SetPayModeIndex. The city
    ''' combo is re-enabled first and then locked to the base product's city when the base product
    ''' uses Monthly-ECS.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intCMBPayModeSelIndex As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intCMBPayModeSelIndex)

        'This population of ECS city combo is added as the combo was not enable in some case where the sales succeedrcounter not initialised.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the minimum annual premium check or the sum-to-premium check fails, but
    ''' it still stores the premium and upfront values in both cases. The sum assured is used per
    ''' thousand, so 200,000 gives a factor of 200.
    ''' </summary>
    Private Function CalcPrem() As Boolean
        CalcPrem = True
        Dim dADBRPremFactor As Double
        Dim dABRPremFactor As Double
        Dim dETIPrem As Double
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        iAge = Me.Age
        Dim objEbiParValue As New EBIParameters
        If iTerm >= 12 Then
            SUM_Assured = Int32.Parse(objEbiParValue.getValueForDArray("SNP_SA", CShort(iAge), CShort(iTerm - 11)))
        Else
            SUM_Assured = 100000
        End If

        Dim intRoundMultiple As Integer = SUM_Assured Mod 100
        If intRoundMultiple > 0 Then
            SUM_Assured = SUM_Assured - intRoundMultiple + 100
        End If

        ' The gender code passed to the charge lookup is 1 for "MALE" in any letter case and 2 for
        ' every other value.
        Dim intGender As Short
        If Gender.ToUpper = "MALE" Then
            intGender = 1
        Else
            intGender = 2
        End If
        objParameterToRead = New EBIParameters
        Dim dSNPChage As Double = objParameterToRead.getSNPChargesForSnPR(CShort(iTerm), CShort(iAge), intGender)
        Dim dVolumnDiscFactor As Double = objParameterToRead.getVolDiscFactorForSnPR(Double.Parse(SUM_Assured))

        'PaymentModeFactor = factor for (1- ac) in SNP
        Dim dSNPPMFactor As Double
        'PaymentModeFactor1 = Factor for product factor which is Pgr1 in SNP
        Dim dSNPPMFactor1 As Double

        ' Yearly and half-yearly use the combo's SelectedIndex as the factor row, so their row
        ' follows the list order. Listed monthly modes use row 2, and any other mode, such as
        ' Monthly-ECS, uses row 3.
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper() = "HALF-YEARLY" Then

            dSNPPMFactor = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", CShort(cmbPODPaymentMode.SelectedIndex), 1)
            dSNPPMFactor1 = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", CShort(cmbPODPaymentMode.SelectedIndex), 2)

        ElseIf cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then

            dSNPPMFactor = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 1)
            dSNPPMFactor1 = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 2, 2)

        Else

            dSNPPMFactor = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 1)
            dSNPPMFactor1 = objParameterToRead.getValueForDArray("SnPR_PaymentModeFactors", 3, 2)

        End If

        dADBRPremFactor = objParameterToRead.getValueForSArray("SnPR_ADBRPremiumFactor", 0)
        dABRPremFactor = objParameterToRead.getValueForSArray("SnPR_ABRPremiumFactor", 0)
        dETIPrem = 0
        ' For staff, the monthly modes apply the staff multiplier after the volume discount is
        ' taken off, while other modes apply it to the charge before that subtraction. Only the
        ' staff non-monthly path and the non-staff paths reset the rider premiums to zero.
        If Staff = True Then
            If cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                dSNPPremDouble = Trim(Str(CType(Double.Parse(SUM_Assured) / 1000, Double) * ((dSNPChage * (1 - dSNPPMFactor) - dVolumnDiscFactor) * dStaffDiscount) * dSNPPMFactor1))
            Else
                dSNPPremDouble = Trim(Str(CType(Double.Parse(SUM_Assured) / 1000, Double) * (dSNPChage * (1 - dSNPPMFactor) * dStaffDiscount - dVolumnDiscFactor) * dSNPPMFactor1))
                dADBRPremDouble = 0
                dABRPremDouble = 0
                dCIRPremDouble = 0
            End If
        Else
            If cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-CHEQUE" Then
                ' For non-staff monthly modes, the volume discount is taken off before the (1 -
                ' factor) adjustment. For other modes, it is taken off after.
                dSNPPremDouble = Trim(Str(CType(Double.Parse(SUM_Assured) / 1000, Double) * (dSNPChage - dVolumnDiscFactor) * (1 - dSNPPMFactor) * dSNPPMFactor1))
            Else
                dSNPPremDouble = Trim(Str(CType(Double.Parse(SUM_Assured) / 1000, Double) * (dSNPChage * (1 - dSNPPMFactor) - dVolumnDiscFactor) * dSNPPMFactor1))
            End If
            dADBRPremDouble = 0
            dABRPremDouble = 0
            dCIRPremDouble = 0

        End If
        Call CalcTotalPre()

        ' CInt rounds the instalment before it is annualised. A premium exactly equal to intMinAP
        ' is also rejected.
        If CalcAnnualPremium(CInt(dSNPPremDouble)) <= intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            CalcPrem = False
        End If

        ' Upfront values are allocated even when the minimum premium check above has failed.
        Call AllocateUpfrontValues()

        'Validation of sales to premium
        If Double.Parse(SUM_Assured) / CalcAnnualPremium(CInt(dSNPPremDouble)) < 10 Then
            ' Reached when the sum assured divided by the annualised premium is below 10. For
            ' example, 200,000 / 25,000 = 8 triggers this message.
            MessageBox.Show("Please choose a higher policy term to be eligible for tax benefits", StrProductName)
            CalcPrem = False
        End If

        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' Yearly gives x1 and half-yearly gives x2. Every other mode text, including each monthly
    ''' variant, is multiplied by 12. The return type is untyped.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper() = "YEARLY" Then
            CalcAnnualPremium = intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper() = "HALF-YEARLY" Then
            CalcAnnualPremium = intprem * 2
        Else
            CalcAnnualPremium = intprem * 12
        End If
    End Function

    ''' <summary>
    ''' Adds taxes and builds the first-instalment totals from the premium fields that CalcPrem
    ''' sets. The first-instalment lines at the end run in every case.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim dprem As Double
        Dim iArrear As Integer = 0
        'TotalPremium WO Xrates
        dFinalPremium = dSNPPremDouble + dADBRPremDouble + dABRPremDouble + dCIRPremDouble

        ' The rider limit is 30% of the base premium: a base of 10,000 allows riders up to just
        ' under 3,000. When the limit is reached, only the message is shown, and the tax and total
        ' fields are not recomputed.
        If dADBRPremDouble + dABRPremDouble + dCIRPremDouble >= 0.3 * dSNPPremDouble Then
            System.Windows.Forms.MessageBox.Show("Rider Prem.>30% of Base Prem", StrProductName)
        Else

            'NSAPCharges
            dNSAPCharges = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CLng(SUM_Assured))

            ' Base 10,000 and no riders gives a tax of 300, then a cess of round(300 * 0.03) = 9,
            ' so the total without XRT is 10,309.
            dServiceTax = System.Math.Round(dSNPPremDouble * 0.03 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.12)

            dEduCess = System.Math.Round(dServiceTax * 0.03)
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            ' The XRT total differs from the one without XRT only by the non-standard age proof
            ' charge.
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess
            dprem = dFinalPremium

            If iArrear <> 0 Then
                If AgeProofType(AgeProof) Then
                    dPremiumArrear = 0
                Else
                    dPremiumArrear = 0
                End If

                If dPremiumArrear <> 0 Then
                    If cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                        dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = 0
                    Else
                        dSTEduCessArrear = System.Math.Round(dServiceTax + dEduCess) * iArrear
                        dInterestAmount = 0
                    End If
                Else
                    dSTEduCessArrear = 0
                    dInterestAmount = 0
                    dInterestAmount = 0
                End If
            Else
                ' With no arrear, all three arrear amounts are zero, so the first-instalment calls
                ' below receive an added amount of 0.
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                dInterestAmount = 0
            End If
        End If
        ' Both first-instalment figures use the same mode, arrear sum and today's day, month and
        ' year as strings. They differ only in which total is passed.
        dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, (dPremiumArrear + dSTEduCessArrear + dInterestAmount), Now.Day.ToString, Now.Month.ToString, Now.Year.ToString)

        dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, Now.Day.ToString, Now.Month.ToString, Now.Year.ToString)

    End Sub

End Class
