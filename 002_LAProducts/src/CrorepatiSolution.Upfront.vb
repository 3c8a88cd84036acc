' Computes and shows this product's upfront premium figures, and applies the form's sales-channel,
' payment-mode and PAN rules. AllocateUpfrontValues copies the premium, tax and cess fields into
' text boxes, reads the rounded installment back, and scales it by payment mode into
' EBIAnnualPremium. A sales-channel change may reset the payment mode and then always runs
' Set_AnnualPremium, which picks the minimum annual premium intMinAP from channel, region flags
' and mode. Edits to the collected first premium or its pay mode rerun Enable_PAn, and the three
' PAN-related check handlers keep IsPan, IsForm60 and IsPanDeclarationNRI mutually exclusive.
' create_dataSet builds a DataSet from an embedded XML response.
Partial Public Class CrorepatiSolution
    Inherits Product

#Region "  Global variables declaration  "


#End Region

#Region "  Validating Business Rules  "

    ''' <summary>
    ''' Leaves its results in the text boxes and in dPremInstallment, dTotFirstPrem,
    ''' dSTEduCessArrear and EBIAnnualPremium.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        ' dNSAPCharges goes into the installment only when Common.AgeProofType accepts AgeProof;
        ' the same test picks the total first premium below.
        If Common.AgeProofType(AgeProof) = True Then
            Me.txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            Me.txtPremInst.Text = Math.Round(dFinalPremium)
        End If
        Me.txtServiceTax.Text = dServiceTax
        Me.txtEduCess.Text = dEduCess
        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess)
        Me.txtSTAndEduCess.Text = dSTEduCessArrear
        If Common.AgeProofType(AgeProof) = True Then
            Me.txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            Me.txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

        ' Reads the figures back from the text boxes, so later arithmetic uses the rounded
        ' installment but the unrounded tax and cess.
        dPremInstallment = Me.txtPremInst.Text
        dTotFirstPrem = Me.txtTotFirstPrem.Text
        ' Annualises one installment with its taxes: yearly counts once, half-yearly twice, and
        ' any other mode text twelve times. For example, 10000 + 1200 + 36 gives 11236 yearly and
        ' 22472 half-yearly.
        If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInstallment + dServiceTax + dEduCess
        ElseIf Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If

        ' An exact half such as 1250.5 goes to Ceiling and becomes 1251, whereas Math.Round's
        ' default to-even rule would give 1250. Whole numbers pass through Ceiling unchanged, and
        ' every other value is rounded to the nearest integer.
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = Math.Round(EBIAnnualPremium)
        End If

    End Function
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' The payment mode is reset only after loading finishes and only under the Common
        ' sale-channel flag; the minimum premium is recomputed in every case.
        If LoadComplete = True Then
            If Common.B_OBTERO_SaleChannel = True Then
                ' Only these two channels may choose a payment mode; all others are locked to the
                ' first entry.
                If Me.cmbSalesChannel.Text = "Bluechip" Or Me.cmbSalesChannel.Text = "Bajaj Capital" Then
                    Me.cmbPODPaymentMode.Enabled = True
                    Me.cmbPODPaymentMode.SelectedIndex = 0
                Else
                    Me.cmbPODPaymentMode.SelectedIndex = 0
                    Me.cmbPODPaymentMode.Enabled = False
                End If

            End If
        End If
        Call Set_AnnualPremium()
    End Sub
    Public Sub Set_AnnualPremium()
        objParameterToRead = New EBIParameters
        ' Starts from the configured SnPR_MinAP value, and any payment mode other than the first
        ' raises it to 24000.
        intMinAP = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)
        If Me.cmbPODPaymentMode.SelectedIndex <> 0 Then
            intMinAP = 24000

        Else
            intMinAP = intMinAP
        End If
        ' With the flag off, channel and region override the default. Region flags win over the
        ' mode: an agency sale with IS_East set gets 8000 even on a non-first mode. Channels other
        ' than these two keep the value set above.
        If Common.B_OBTERO_SaleChannel = False Then
            If Me.cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If Common.IS_Kerala = True Then
                    intMinAP = 6000
                Else

                    If Me.cmbPODPaymentMode.SelectedIndex <> 0 Then
                        intMinAP = 24000
                    Else
                        intMinAP = 12000
                    End If
                End If
            ElseIf Me.cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                ' IS_East is tested before IS_Kerala, so when both are set the result is 8000.
                If Common.IS_East = True Then
                    intMinAP = 8000
                ElseIf Common.IS_Kerala = True Then
                    intMinAP = 6000
                Else

                    If Me.cmbPODPaymentMode.SelectedIndex <> 0 Then
                        intMinAP = 24000
                    Else
                        intMinAP = 12000
                    End If
                End If
            End If

            strSalesChannel = Me.cmbSalesChannel.Text
        Else
            strSalesChannel = Me.cmbSalesChannel.Text
        End If

    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the check boxes and flags untouched; any other text must parse
        ' as a number or Double.Parse throws.
        If TotalFPD <> "" Then
            ' PAN options open only for the first pay mode with at least 45000 collected, so 45000
            ' enables them and 44999 does not.
            If (CType(cmbLAPayModeFPD.SelectedIndex, Integer) = 0) And (Double.Parse(TotalFPD) >= 45000) Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ' Closing the options also clears all three flags, so no earlier choice survives.
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If


        End If


    End Sub
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Choosing one declaration clears the other two; the test reads the flag rather than the
        ' check box itself.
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

#End Region
#Region " Create Data Set Object To Display Values "
    Public Function create_dataSet() As DataSet
        Dim dummyString As String = "<EBIResponse><FirstName>Amit</FirstName><LastName></LastName><DateOfBirth>1987-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>0</MaritalStatus><Staff>False</Staff><AgeProof>0</AgeProof><Illustration><InvestmentReturn><PolicyYear>1</PolicyYear><Age>26</Age><AnnualPremium>611181</AnnualPremium><Accumulated_Guaranteed_Addition>255195</Accumulated_Guaranteed_Addition><Estimated_Bonuse6>0</Estimated_Bonuse6><EstimatedTerminalBonus6>0</EstimatedTerminalBonus6><Accumulated_Guaranteed_Addition_Estimated_Bonuse6>255195</Accumulated_Guaranteed_Addition_Estimated_Bonuse6><AccountValue6>7546495</AccountValue6><Estimated_Death_Benefit6>7546495</Estimated_Death_Benefit6><Guaranteed_SV6>0</Guaranteed_SV6><NonGuaranteed_SV6>0</NonGuaranteed_SV6><SurrenderValue6>0</SurrenderValue6><Estimated_Loan6>0</Estimated_Loan6><Estimated_Bonuse10>0</Estimated_Bonuse10><EstimatedTerminalBonus10>0</EstimatedTerminalBonus10><Accumulated_Guaranteed_Addition_Estimated_Bonuse10>255195</Accumulated_Guaranteed_Addition_Estimated_Bonuse10><AccountValue10>7546495</AccountValue10><Estimated_Death_Benefit10>7546495</Estimated_Death_Benefit10><Guaranteed_SV10>0</Guaranteed_SV10><NonGuaranteed_SV10>0</NonGuaranteed_SV10><SurrenderValue10>0</SurrenderValue10><Estimated_Loan10>0</Estimated_Loan10></InvestmentReturn></Illustration><PremiumSummary><ProductType>TRADITIONAL</ProductType><ProductName>SaveNprotect</ProductName><StoryCode>AJ</StoryCode><StoryName>OBTERO Prudential Crorepati Solution</StoryName><ProductCode>E01</ProductCode><ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>611181</AnnualPremium><Term>12</Term><DeathBenefit>7291300</DeathBenefit><BasePremium>611181</BasePremium><PremiumInstallment>630066</PremiumInstallment><ServiceTax>18335</ServiceTax><EduCess>550</EduCess><PremiumInstallmentWithTax>630066</PremiumInstallmentWithTax><TotalFirstPremium>630066</TotalFirstPremium><Age>26</Age><Gender>Male</Gender><SalesChannel>0</SalesChannel><GuaranteedSumAssuredScen1>7291300</GuaranteedSumAssuredScen1><GuaranteedSumAssuredScen2>7291300</GuaranteedSumAssuredScen2><AccumulatedGuaranteedAdditionScen1>1075634</AccumulatedGuaranteedAdditionScen1><AccumulatedGuaranteedAdditionScen2>1075634</AccumulatedGuaranteedAdditionScen2><AccumulatedBonusNoGuaranteedScen1>1058355</AccumulatedBonusNoGuaranteedScen1><AccumulatedBonusNoGuaranteedScen2>693257</AccumulatedBonusNoGuaranteedScen2><EstimatedTerminalBonus1>574980</EstimatedTerminalBonus1><EstimatedTerminalBonus2>0</EstimatedTerminalBonus2><TotalAmountAtVestingScen1>10000269</TotalAmountAtVestingScen1><TotalAmountAtVestingScen2>9060191</TotalAmountAtVestingScen2><Yield1>4.69%</Yield1><Yield2>3.21%</Yield2></PremiumSummary><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"
        Dim xmlReader As System.Xml.XmlTextReader
        xmlReader = New System.Xml.XmlTextReader(New System.IO.StringReader(dummyString.Trim))
        Dim DSEBI As DataSet
        DSEBI = New DataSet()
        ' XmlReadMode.Auto infers the schema, so each element with child elements becomes its own
        ' related table, such as PremiumSummary and InvestmentReturn.
        DSEBI.ReadXml(xmlReader, XmlReadMode.Auto)
        Return DSEBI
    End Function

#End Region

End Class
