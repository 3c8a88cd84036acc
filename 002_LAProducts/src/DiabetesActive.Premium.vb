' Prices the DiabetesActive product for a chosen age, gender, sum assured, term and payment mode,
' and handles the form events and applicant-data export that go with it. CalcModalPremium looks up
' annual rates for the base cover and two optional riders, applies the modal and staff
' adjustments, and adds service tax, education cess and NSAP charges. It stores every result in
' fields of the partial class that other code reads later. On success it calls EBINSAP, which
' relies on the totals just computed and picks the NSAP-inclusive or NSAP-free figures by
' age-proof type. The payment-mode handlers keep BaseProdPaymentMode and BaseProdECSCityIndex
' current, and UpdateMode restores from them.
#Region " Imports "
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.SqlClient
#End Region

Partial Public Class DiabetesActive
    Inherits Product


#Region " Paint Event "
#End Region

#Region " Variables Declaration "


#End Region

#Region " Calculate Premium Function "

    ' ************************************************************************************************
    ' PURPOSE           :   Calculates Base premium 
    ' ************************************************************************************************

    Private Function CalcModalPremium(Optional ByVal bShowMessage As Boolean = True) As Boolean

        ' STCD supplies every rate used below: getValueRangeLookUp reads a named table by term
        ' position (finalVal) and Age, and getValueForSArray reads scalar rates such as tax.
        Dim STCD As EBIParameters = New EBIParameters

        Dim Adjustment_Factor, dAdjusted_Premium As Double
        Dim dAdd_Premium_YR1 As Double
        Dim Age_F As Integer
        Dim iSex As Integer

        ' Output fields are zeroed before any validation, so an early False return leaves them at
        ' 0. dDeathRiderPremium, dRiderPremium and the totals are not reset here and keep their
        ' previous values until reassigned further down.
        dAdd_Premium_YR1 = 0
        dBase_PremAmt = 0
        dVolume_Discount = 0
        dModal_Adjust_Factor = 0
        dModal_Discount = 0
        dBasePremium1 = 0
        dBasePremium2 = 0
        dBasePremium3 = 0
        dBasePremium4 = 0
        Discountleval1 = 0
        Discountleval2 = 0
        HigherPremiumLevel1 = 0
        HigherPremiumLevel2 = 0
        Adjustment_Factor = 0

        '-------------' Check for the Minimum Entry Age       
        If Age < iMinAge Or Age > iMaxAge Then
            ' This message is shown whatever bShowMessage is; only the maturity message below
            ' depends on it.
            MessageBox.Show("Age should be between " & iMinAge & " to " & iMaxAge, strProductName)
            Return False
        End If

        ' An empty or non-numeric sum assured skips all pricing and falls through to the final
        ' Return False without a message.
        If cmbPODSumAssured.Text <> "" And IsNumeric(cmbPODSumAssured.Text) Then
            '-------------' Check for the Maximum Maturity
            If Age + Int32.Parse(cmbPODTermofIllustration.Text) > iMaxMaturity Then
                ' Age plus illustration term is checked against iMaxMaturity, e.g. age 50 with
                ' term 15 gives 65, which fails if iMaxMaturity is 60.
                If bShowMessage Then MessageBox.Show(" Greater than Maximum Maturity Age", strProductName)
                Return (False)
            Else
                '-------------' Gender 
                iSex = 1
                ' iSex stays 1 for any Gender value other than the exact string Female.
                If Gender = "Female" Then iSex = 2

                '-------------' Premium Frequency              
                If cmbPODPaymentMode.Text = "Yearly" Then
                    ' Yearly is 1 and Half-Yearly is 2; every other mode text, including
                    ' Monthly-ECS, is treated as 12.
                    iPremium_Frequency = 1
                ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                    iPremium_Frequency = 2
                Else    ' Monthly Premium frequency
                    iPremium_Frequency = 12
                End If

                '-----------------  Term under which we are calculation premium-------  
                currentterm = cmbPODTermofIllustration.Text
                '-----------------------------Calculating Final value in _mValues Range Method
                If currentterm = iMinTerm Then
                    ' finalVal is a 1-based term position for the lookup tables, e.g. iMinTerm 5
                    ' with term 8 gives (8 - 5) + 1 = 4. A term below iMinTerm leaves finalVal at
                    ' its previous value.
                    finalVal = 1
                ElseIf currentterm > iMinTerm Then
                    finalVal = (currentterm - iMinTerm) + 1
                End If

                '-------------' Discount 
                '-------------' Modal Discount
                If cmbPODPaymentMode.Text = "Yearly" Then
                    ' Yearly takes a 2% modal discount at factor 1; Half-Yearly uses factor 0.5
                    ' and other modes use 0.0875, both with no discount. An annual table rate of
                    ' 10000 gives 9800 yearly, 5000 half-yearly and 875 monthly.
                    dModal_Discount = 0.02
                    Adjustment_Factor = 1
                ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                    dModal_Discount = 0.0
                    Adjustment_Factor = 0.5
                Else    ' Monthly Premium frequency
                    dModal_Discount = 0.0
                    Adjustment_Factor = 0.0875
                End If

                '-------------  Calculating Base Premium 
                If Gender = "Male" Then
                    ' Only three sum assured values have tables: intMinSA, half of intMaxSA and
                    ' intMaxSA, with the combo text compared numerically. Any other amount, or a
                    ' gender other than Male or Female, leaves dBasePremium1 at 0.
                    If cmbPODSumAssured.Text = intMinSA Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremMale3", 0, 0, finalVal, Age)
                    ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremMale5", 0, 0, finalVal, Age)
                    ElseIf cmbPODSumAssured.Text = intMaxSA Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremMale10", 0, 0, finalVal, Age)
                    End If
                ElseIf Gender = "Female" Then
                    If cmbPODSumAssured.Text = intMinSA Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremFemale3", 0, 0, finalVal, Age)
                    ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremFemale5", 0, 0, finalVal, Age)
                    ElseIf cmbPODSumAssured.Text = intMaxSA Then
                        dBasePremium1 = STCD.getValueRangeLookUp("DBCA_BasePremFemale10", 0, 0, finalVal, Age)
                    End If
                End If

                ' Staff take a further 10% off on the unrounded table rate, e.g. 10000 yearly
                ' gives 10000 * 0.88 * 1 = 8800. Non-staff have the table rate rounded first and
                ' get no extra discount.
                If Staff = True Then
                    dBasePremium1 = dBasePremium1 * (1 - dModal_Discount - 0.1) * Adjustment_Factor
                Else
                    dBasePremium1 = (CType(RoundCommon(CDec(dBasePremium1), RoundOffType.Round), Double) * (1 - dModal_Discount)) * Adjustment_Factor
                End If

                ' This value is provisional; dBase_PremAmt is recomputed below from all three
                ' components.
                dBase_PremAmt = CType(RoundCommon(CDec(dBasePremium1), RoundOffType.Round), Double)

                '----------------Calculating Death Rider Premium
                If chkDBRRider.Checked = True Then
                    ' The death rider follows the base cover's sum assured tiers and staff rules
                    ' using the DBCA_Prem tables. When the rider is unchecked, dBasePremium2 keeps
                    ' its reset value 0, so it adds nothing to the total.
                    If Gender = "Male" Then
                        If cmbPODSumAssured.Text = intMinSA Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremMale3", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremMale5", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremMale10", 0, 0, finalVal, Age)
                        End If
                    ElseIf Gender = "Female" Then
                        If cmbPODSumAssured.Text = intMinSA Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremFemale3", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremFemale5", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA Then
                            dBasePremium2 = STCD.getValueRangeLookUp("DBCA_PremFemale10", 0, 0, finalVal, Age)
                        End If
                    End If
                    If Staff = True Then
                        dBasePremium2 = dBasePremium2 * (1 - dModal_Discount - 0.1) * Adjustment_Factor

                    Else
                        dBasePremium2 = (CType(RoundCommon(CDec(dBasePremium2), RoundOffType.Round), Double) * (1 - dModal_Discount)) * Adjustment_Factor
                    End If

                    '----------------------------------------
                    dDeathRiderPremium = CType(RoundCommon(CDec(dBasePremium2), RoundOffType.Round), Double)
                    '----------------------------------------
                Else
                    dDeathRiderPremium = 0
                End If

                ' ------------------------------------------Rider EBI Premium calculation-----------------------------------

                If chkDEBRider.Checked = True Then
                    '-------------  Calculating Rider Premium 
                    If Gender = "Male" Then
                        ' Male and female both use the same MF tables, so gender only decides
                        ' whether a lookup happens at all.
                        If cmbPODSumAssured.Text = intMinSA Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF3", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF5", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF10", 0, 0, finalVal, Age)
                        End If
                    ElseIf Gender = "Female" Then
                        If cmbPODSumAssured.Text = intMinSA Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF3", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA / 2 Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF5", 0, 0, finalVal, Age)
                        ElseIf cmbPODSumAssured.Text = intMaxSA Then
                            dBasePremium3 = STCD.getValueRangeLookUp("DBCA_RiderPremMF10", 0, 0, finalVal, Age)
                        End If
                    End If
                    If Staff = True Then
                        dBasePremium3 = dBasePremium3 * (1 - dModal_Discount - 0.1) * Adjustment_Factor

                    Else
                        dBasePremium3 = (CType(RoundCommon(CDec(dBasePremium3), RoundOffType.Round), Double) * (1 - dModal_Discount)) * Adjustment_Factor

                    End If

                    dRiderPremium = CType(RoundCommon(CDec(dBasePremium3), RoundOffType.Round), Double)
                Else
                    dRiderPremium = 0
                End If

                ' Math.Round uses round-half-to-even by default, so a base of exactly 1234.5 would
                ' round to 1234. Adding 0.01 makes it 1234.51, which rounds to 1235.
                If dBasePremium1 - Math.Floor(dBasePremium1) = 0.5 Then ' Added on 05-02-2008 for same kind of premium in as400 and inhouse system
                    dBasePremium1 = dBasePremium1 + 0.01
                End If

                ' The total adds the base and death rider rounded with Math.Round and the other
                ' rider rounded with RoundCommon, then rounds the sum once more. The death rider
                ' gets no half-value adjustment like the one above.
                dBase_PremAmt = CType(RoundCommon(CDec(Math.Round(dBasePremium1) + Math.Round(dBasePremium2) + CType(RoundCommon(CDec(dBasePremium3), RoundOffType.Round), Double)), RoundOffType.Round), Double)

                ' New Service tax and Educess added on 09 may 08
                dServiceTax = CType(RoundCommon(CDec(dBase_PremAmt * STCD.getValueForSArray("DBCA_ServiceTax", 0)), RoundOffType.Round), Double)
                ' Cess is charged on the service tax, not on the premium: with premium 10000, a
                ' tax rate of 0.12 gives 1200, and a cess rate of 0.02 on that gives 24.
                dEduCess = CType(RoundCommon(CDec(dServiceTax * STCD.getValueForSArray("DBCA_EduCess", 0)), RoundOffType.Round), Double)
                ' NSAP charges depend on the total premium and the age, passed as a Short.
                dNSAPCharges = Math.Round(NSAPCharges(dBase_PremAmt, CShort(Age)))

                ' The WOXRT totals exclude NSAP charges and the XRT totals include them; EBINSAP
                ' picks between the two.
                dTotalPremiumWOXRT = dBase_PremAmt + dServiceTax + dEduCess
                dTotalPremiumXRT = dBase_PremAmt + dServiceTax + dEduCess + dNSAPCharges

                ' The first-instalment amounts depend on today's day, month and year, so the same
                ' inputs can give different results on different dates.
                dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, DatePart("d", Now), DatePart("m", Now), DatePart("yyyy", Now))
                dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreq(cmbPODPaymentMode.Text, dTotalPremiumXRT, DatePart("d", Now), DatePart("m", Now), DatePart("yyyy", Now))

                ' Ages outside 25 to 60 leave all four rates at 0, so the reduced and higher
                ' premiums below equal the base premium.
                If Age >= 25 And Age <= 35 Then
                    Discountleval1 = 0.075
                    Discountleval2 = 0.1
                    HigherPremiumLevel1 = 0.1
                    HigherPremiumLevel2 = 0.2

                ElseIf Age >= 36 And Age <= 50 Then
                    Discountleval1 = 0.1
                    Discountleval2 = 0.15
                    HigherPremiumLevel1 = 0.15
                    HigherPremiumLevel2 = 0.3


                ElseIf Age >= 51 And Age <= 60 Then
                    Discountleval1 = 0.125
                    Discountleval2 = 0.2
                    HigherPremiumLevel1 = 0.175
                    HigherPremiumLevel2 = 0.375

                End If
                ' The variants use dBasePremium1 (the base cover only, after the half adjustment),
                ' not dBase_PremAmt. At age 40 a base of 10000 gives reduced premiums of 9000 and
                ' 8500.
                dReducedPrem1 = CType(RoundCommon(CDec(dBasePremium1 * (1 - Discountleval1)), RoundOffType.Round), Double)
                dReducedPrem2 = CType(RoundCommon(CDec(dBasePremium1 * (1 - Discountleval2)), RoundOffType.Round), Double)
                ' HigherPremiumLevel1 and 2 are overwritten here, changing from percentages into
                ' amounts; at age 40 a base of 10000 gives 11500 and 13000.
                HigherPremiumLevel1 = CType(RoundCommon(CDec(dBasePremium1 * (1 + HigherPremiumLevel1)), RoundOffType.Round), Double)
                HigherPremiumLevel2 = CType(RoundCommon(CDec(dBasePremium1 * (1 + HigherPremiumLevel2)), RoundOffType.Round), Double)

                ' The death-rider variants are left unrounded, e.g. 1000 gives 800, 700, 1250 and
                ' 1450.
                dRidePremium1 = dDeathRiderPremium * 0.8
                dRidePremium2 = dDeathRiderPremium * 0.7
                dRidePremium3 = dDeathRiderPremium * 1.25
                dRidePremium4 = dDeathRiderPremium * 1.45

                ' The minimum-premium checks are skipped when Combo is True. These comparisons use
                ' upper case, unlike the exact-text checks earlier.
                If cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" And Combo = False Then
                    If dBase_PremAmt < 3000 Then
                        MessageBox.Show("Premium should be greater than 3000 for  Half-Yearly ", strProductName)
                        Return (False)
                    End If
                End If

                ' Any mode other than Yearly or Half-Yearly needs at least 500; Yearly has no
                ' minimum here.
                If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" And cmbPODPaymentMode.Text.ToUpper <> "YEARLY" And Combo = False Then
                    If dBase_PremAmt < 500 Then
                        MessageBox.Show("Premium should be Greater than 500 for Monthly ", strProductName)
                        Return (False)
                    End If

                End If
                ' EBINSAP copies the NSAP and first-instalment totals, so it must run after they
                ' are set above.
                EBINSAP()
                Return True
            End If
        End If
        ' Reached only when the sum assured text is empty or not numeric.
        Return False
    End Function
#End Region
#Region " Generate Quotation List "
    ''' <summary>
    ''' When Common.AgeProofType returns True for the stored age proof, the NSAP charges and the
    ''' NSAP-inclusive first instalment are exposed; otherwise NSAP is 0. WriteApplicantData labels
    ''' that same True case as Non Standard.
    ''' </summary>
    Private Sub EBINSAP()


        Dim strAgeProofType As String
        strAgeProofType = AgeProof
        If Common.AgeProofType(strAgeProofType) Then
            dEBINSAPCharges = dNSAPCharges
            dEBITotalFirstPrem = dTotalFirstPremXRT
        Else
            dEBINSAPCharges = 0
            dEBITotalFirstPrem = dTotalFirstPremWOXRT
        End If

    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the quotation report from objFrmProduct using the product's report file under the
        ' QPE folder.
        QPE(objFrmProduct, "QPE\QPE_DCActive.rpt")
    End Sub
#End Region
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            ' The city index is remembered only for Monthly-ECS and only while blnShowDeleteButton
            ' is False; UpdateMode later restores and locks the city from it.
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If Not blnShowDeleteButton Then
            ' Both the payment-mode and ECS-city validations ask the parent form to refresh the
            ' payment mode, unless blnShowDeleteButton is set.
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' The city controls appear only for Monthly-ECS; the first city is selected when none is
        ' chosen, so a city is always set before PopulateUpfront runs.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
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
        PopulateUpfront()
    End Sub
    ''On payment mode validate
    Public Sub UpdateMode()

        ' Repopulating the list can lose the current selection, so the old index is saved and
        ' mapped back through SetPayModeIndex.
        Dim iSelectedIndex As Short

        iSelectedIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iSelectedIndex)

        ' The city is re-enabled first, then forced to the base product's city and locked whenever
        ' the base product pays by Monthly-ECS.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub


    ''Pass values to Application Dataset
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Every value goes into row 0, so the Application and applicant tables must each already
        ' hold at least one row. Flags are written as lowercase text: address and identity count
        ' as provided unless exactly Not Submitted. AcceptChanges marks the applicant rows as
        ' unchanged.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(CBool(IsSignedBI), "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(CBool(IsHtWtSubmitted), "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(CBool(IsNomPropAppointee), "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        dt.Tables("applicant").AcceptChanges()
    End Sub


End Class
