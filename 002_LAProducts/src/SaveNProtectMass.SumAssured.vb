' Computes a plan value and the first-premium amounts for a policy illustration from the form's
' age, gender, term, payment mode and monthly premium selections. GetSA looks the value up in
' EBIParameters tables, using a table chosen by payment mode and premium amount. It writes that
' value and the cover term and ceasing age into the rider textboxes. It then fills the class's
' shared premium, tax, arrear and interest fields through helper methods inherited from Product.
' The function returns Nothing, so callers read its results from the controls and fields it sets.
#Region "Namespaces"
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
#End Region

Partial Public Class SaveNProtectMass
    Inherits Product

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Results are delivered only as side effects on controls and class fields; the return value is
    ''' always Nothing.
    ''' </summary>
    Private Function GetSA() As Object 'Retreives the SumAssured

        Dim dMontlyPrem As Double
        Dim lEBIAge As Integer, lTerm As Integer
        Dim strPayMode As String
        Dim strMontlyPrem As String

        ' The work runs only when LoadComplete and LoadEXE are both True; otherwise no control or
        ' field is touched.
        If Not LoadComplete Or LoadEXE = False Then
        Else

            'Setting the Input Paramaters
            lEBIAge = CInt(Age)
            ' The gender comparison ignores case. The age is lowered by 2 and clamped so results
            ' below 2 become 0. Age 3 gives 1, then 0; age 4 gives 2 and keeps it.
            If Gender.ToUpper = "FEMALE" Then
                lEBIAge = lEBIAge - 2
                If lEBIAge < 2 Then
                    lEBIAge = 0
                End If
            End If


            'Creating the instance of the EBIParameters
            objParameterToRead = New EBIParameters
            ' Integer.Parse throws a FormatException if the term text is not a whole number,
            ' before any output is written.
            lTerm = Integer.Parse(cmbPODTermofIllustration.Text)
            strPayMode = cmbPODPaymentMode.Text
            ' The four monthly variants share the ML tables, Half-Yearly uses HL, Yearly uses YL,
            ' and any other mode text falls to the ECS tables.
            Select Case strPayMode
                Case "Monthly-Cash", "Monthly-Cheque", "Monthly-Demand Draft", "Monthly-PDC"

                    ' Only 300, 400 and 500 have their own tables. The others scale a smaller
                    ' table: 600 is 300 times 2, 700 is 300 times 7/3, 800 is 400 times 2, and 900
                    ' is 300 times 3. If the 300 table gives 30000, a 700 premium yields 70000.
                    ' Any other premium leaves dMontlyPrem at 0.
                    If Integer.Parse(cmbPODMonthlyPremium.Text) = 300 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ML", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 400 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400ML", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 500 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_500ML", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 600 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ML", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 700 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ML", lEBIAge, lTerm) * 7 / 3
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 800 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400ML", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 900 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ML", lEBIAge, lTerm) * 3
                    End If


                ' The scaling rules match the monthly branch, applied to the half-yearly tables.
                Case "Half-Yearly"

                    If Integer.Parse(cmbPODMonthlyPremium.Text) = 300 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300HL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 400 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400HL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 500 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_500HL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 600 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300HL", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 700 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300HL", lEBIAge, lTerm) * 7 / 3
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 800 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400HL", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 900 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300HL", lEBIAge, lTerm) * 3
                    End If


                ' The scaling rules match the monthly branch, applied to the yearly tables.
                Case "Yearly"

                    If Integer.Parse(cmbPODMonthlyPremium.Text) = 300 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300YL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 400 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400YL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 500 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_500YL", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 600 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300YL", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 700 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300YL", lEBIAge, lTerm) * 7 / 3
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 800 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400YL", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 900 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300YL", lEBIAge, lTerm) * 3
                    End If

                ' The scaling rules match the monthly branch, applied to the ECS tables.
                Case Else
                    If Integer.Parse(cmbPODMonthlyPremium.Text) = 300 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ECS", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 400 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400ECs", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 500 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_500ECS", lEBIAge, lTerm)
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 600 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ECS", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 700 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ECS", lEBIAge, lTerm) * 7 / 3
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 800 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_400ECs", lEBIAge, lTerm) * 2
                    ElseIf Integer.Parse(cmbPODMonthlyPremium.Text) = 900 Then
                        dMontlyPrem = objParameterToRead.getValueByRowColLookup("SnPM_300ECS", lEBIAge, lTerm) * 3
                    End If


            End Select

            ' Math.Round with no mode rounds halves to even, so 70000.5 becomes 70000. Despite its
            ' name, dMontlyPrem holds the table value shown as sum assured.
            txtFRDRiderSumAssured1.Text = CStr(Math.Round(dMontlyPrem, 0))
            txtFRDRiderCoverageTerm1.Text = cmbPODTermofIllustration.Text


            ' The sum is converted to text implicitly; age 30 with term 15 shows 45.
            txtFRDRiderCoverageAge1.Text = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            ' On failure, the numeric ceasing age in the textbox is overwritten with the message
            ' text. The upper limit is element 0 of SnPM_MaxVestingAge.
            If Integer.Parse(txtFRDRiderCoverageAge1.Text) < 18 Then
                txtFRDRiderCoverageAge1.Text = ("Cover Ceasing Age has to be at least 18")
                MessageBox.Show("Cover Ceasing Age has to be at least 18", StrProductName)

            ElseIf Integer.Parse(txtFRDRiderCoverageAge1.Text) > objParameterToRead.getValueForSArray("SnPM_MaxVestingAge", 0) Then
                txtFRDRiderCoverageAge1.Text = ("Max Cover Ceasing Age should be  " & objParameterToRead.getValueForSArray("SnPM_MaxVestingAge", 0))
                MessageBox.Show("Max Cover Ceasing Age should be  " & objParameterToRead.getValueForSArray("SnPM_MaxVestingAge", 0), StrProductName)
            End If

            ' This check depends on the exact text written by the under-18 branch; changing either
            ' string alone stops this second message.
            If Trim(txtFRDRiderCoverageAge1.Text) = "Cover Ceasing Age has to be at least 18" Then

                MessageBox.Show("Plan not available for this age-term combination", StrProductName)

            End If

            strMontlyPrem = cmbPODPaymentMode.Text

            ' Yearly multiplies the monthly figure by 12 and Half-Yearly by 6; every other mode,
            ' including the monthly variants, keeps it as is. A premium of 500 on Yearly gives
            ' 6000.
            Select Case strMontlyPrem
                Case "Yearly"
                    dFinalPremium = System.Convert.ToDouble(Math.Round(CType(Integer.Parse(cmbPODMonthlyPremium.Text) * 12, Decimal), 0))
                Case "Half-Yearly"
                    dFinalPremium = System.Convert.ToDouble(Math.Round(CType(Integer.Parse(cmbPODMonthlyPremium.Text) * 6, Decimal), 0))
                Case Else
                    dFinalPremium = System.Convert.ToDouble(Math.Round(CType(Integer.Parse(cmbPODMonthlyPremium.Text) * 1, Decimal), 0))
            End Select


            Dim nTotalMonthsDiff As Integer
            ' The months difference returned here decides below whether arrears are charged.
            nTotalMonthsDiff = BackDatedMonth(Me.cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
            If Staff = True Then

            End If
            ' The table value, not the premium, is passed here, converted with CLng, which rounds
            ' rather than truncates.
            dNSAPCharges = dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CLng(dMontlyPrem))
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                ' Service tax is 3 percent of the rounded premium, and cess is 3 percent of that
                ' tax. A premium of 6000 gives 180 and 5.4, which rounds to 5, for a total of
                ' 6185.
                dServiceTax = Math.Round(Math.Round(dFinalPremium) * 0.03, 0)
                dEduCess = Math.Round(0.03 * dServiceTax)
            End If
            ' Both totals are built from the same terms, so they are equal after this call.
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            dTotalPremiumXRT = dFinalPremium + dServiceTax + dEduCess
            ' These fields are reset on each call so values from a previous calculation cannot
            ' carry into this one.
            dPremiumArrear = 0
            dSTEduCessArrear = 0
            dInterestAmount = 0
            Dim dTotal As Double
            dTotal = dFinalPremium
            ' With no backdating, interest is computed on the plain final premium (dTotal) and no
            ' tax arrear is charged.
            If (nTotalMonthsDiff <> 0) Then
                dPremiumArrear = PremiumArear(cmbPODPaymentMode.Text, dFinalPremium, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                ' If PremiumArear returns 0 despite a months difference, the code falls back to
                ' interest on the plain premium.
                If (dPremiumArrear <> 0) Then
                    If (cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY") Then
                        ' Tax and cess are charged once per backdated month. Tax 15 and cess 0.45
                        ' round to 15, so three months give 45.
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * nTotalMonthsDiff
                        dInterestAmount = InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    Else    'IF HALF YEARLY PAYMENT MODE
                        ' Half-yearly mode charges tax and cess for one period only, whatever the
                        ' month count.
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = InterestAmt(CInt(dPremiumArrear), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    End If
                Else
                    dSTEduCessArrear = 0
                    dInterestAmount = InterestAmt(CInt(dTotal), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If
            Else
                dSTEduCessArrear = 0
                dInterestAmount = InterestAmt(CInt(dTotal), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

            End If
            ' The arrear, tax arrear and interest are passed as one combined amount to be added to
            ' the first instalment.
            dTotalFirstPremWOXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) 'Interest component included
            dTotalFirstPremXRT = DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, dPremiumArrear + dSTEduCessArrear + dInterestAmount, cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) 'Interest component included

            'Destroy instance
            objParameterToRead = Nothing
        End If
        ' Nothing is returned on both paths, including when the loaded flags stop the work.
        Return Nothing

    End Function

End Class
