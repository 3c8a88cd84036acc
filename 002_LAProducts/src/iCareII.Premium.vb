' Prices one life-cover product and handles the events of its input form. getPremium reads a rate
' row from a Jet database by pay type, adjusted age and term, with GetSARange choosing the rate
' column. It turns sum assured and ADB into modal premiums using frequency factors, a
' half-rounding rule and a sales-channel discount. It then fills the output record's premium, tax
' and first-premium fields. The form handlers recompute through CalcModalPremium and
' AllocateUpfrontValues when pay option, coverage, frequency or channel change. They also push
' life-assured proof details to other products through the shared Common state.
Imports System.Data.OleDb
Imports LAProducts.Product
Imports LAProducts.CC

Partial Public Class iCareII
    Inherits Product
    '' Configuration

#Region "EBI Calculation"
    ''' <summary>
    ''' Gets its result by copying the arguments into ebiinput, loading the rate row, and building
    ''' modal premiums for the base cover and for ADB separately. Each part goes through the same
    ''' rounding rule, then the channel discount. ebiOutput is filled as a side effect, and the
    ''' combined discounted modal premium is returned. Any exception, such as a missing rate row or
    ''' column, makes the function return 0, and ebiOutput may then be only partly filled.
    ''' </summary>
    Public Overloads Function getPremium(ByVal ebiinput As TradInputParameter, ByVal saleschannel As String, ByVal term As Integer, ByVal ADB As Double, ByVal premFreq As String, _
                                ByVal payOption As String, ByVal gender As String, ByVal sumAssured As Double, ByVal isStaff As Boolean, ByVal age As Integer, ByRef ebiOutput As TraditionalOutputParameters) As Double
        Try
            Dim con As New OleDbConnection
            Dim cmd_Iprem As New OleDbCommand
            Dim cmd1 As New OleDbCommand
            Dim dtr As OleDbDataReader
            Dim dtr1 As OleDbDataReader
            Dim intAge As Integer
            Dim dlterm As Integer
            Dim dSA As Double
            Dim RSA As Double
            Dim RADB As Double
            Dim strDBName As String
            Dim PP As Integer
            Dim PO As String
            Dim ADBPrem As Double
            Dim PN As String
            Dim Loadtypestr As String
            Dim dt As New DataSet
            Dim rateTableDs As DataSet
            Dim modelPremium As Double
            Dim SAR_Rate As Double
            Dim dSA1 As Long
            Dim dRA1 As Long
            Dim dSAR As Long
            Dim dADBR As Long
            Dim modeFactor As Double
            Dim frequencyOfPayment As Short = 1
            Dim premFact As Double = 1.0
            Dim SSTPrem As Double = 0
            Dim Prem As Double = 0
            Dim day, month, year As Integer
            Dim age1 As Integer
            Dim mortPrem As Double
            Dim ADBRMortPrem As Double = 0
            Dim ApplNo As String = ""
            Dim AdbrSARange As String
            Dim AdbrSAR_Rate As Double = 0
            Dim SAR_AP As Double = 0
            Dim EAP As Double = 0
            Dim Base_Prem As Double = 0
            Dim NewProdADB As Double = 0
            Dim Nocase As Integer = 0
            Dim Ppterm As Integer = 0
            Dim SSTP1pre As Double = 0
            Dim SSTP2pre As Double = 0
            Dim SSTP1 As Double = 0
            Dim SSTP2 As Double = 0
            Dim TAD As Double = 0
            Dim EAPR As Double = 0
            Dim BaseModal As Double = 0
            Dim RiderModal As Double = 0
            Dim MortalityPrem As Double = 0
            Dim BaseMortPrem As Double = 0
            Dim Aparty As String = ""
            Dim SalesChanel As String = ""
            Dim Ptrrider As Double = 0
            Dim TADBase As Double = 0
            Dim Ptrbase As Double = 0
            Dim EAPAD As Double = 0
            Dim ADBRmodal As Double = 0
            Dim ADBmodal As Double = 0
            Dim TSA As Double = 0
            ' The pay option doubles as the Type filter of the rate query, and it is later copied
            ' into SalesChanel.
            Dim PODPayoption As String = payOption

            ' Later steps read age, gender, sums and channel from ebiinput rather than from the
            ' arguments, so these assignments must come first.
            With ebiinput
                .Age = age
                .ADBRSumAssured = ADB
                .DeathBenefit = sumAssured
                .salesChannel = saleschannel
                .Gender = gender
                .IsStaff = isStaff
            End With
            RSA = 0
            RADB = 0
            dADBR = ADB
            mortPrem = 0
            intAge = age
            Loadtypestr = ""
            ' The connection is used only for the single fill below. The filled DataSet stays
            ' usable after the connection is closed.
            strDBName = dbUtility.getDbPath()
            con.Close()
            con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDBName & ";Persist Security Info=False"
            con.Open()
            cmd_Iprem.CommandText = "SELECT * FROM IcarePremiumrates WHERE Type = ? and Age = ? and Term = ? "
            cmd_Iprem.Parameters.AddWithValue("@Type", PODPayoption)
            ' Only the exact text "Male" uses the real age. Any other gender text reads the row
            ' for two years younger, never below 18, so a 19-year-old uses the age-18 row.
            cmd_Iprem.Parameters.AddWithValue("@Age", IIf(gender = "Male", age, Math.Max(age - 2, 18)))
            cmd_Iprem.Parameters.AddWithValue("@Term", term)
            cmd_Iprem.CommandType = CommandType.Text
            cmd_Iprem.Connection = con
            rateTableDs = New DataSet
            Dim daMort As New System.Data.OleDb.OleDbDataAdapter
            daMort.SelectCommand = cmd_Iprem
            daMort.Fill(rateTableDs)
            cmd_Iprem.Dispose()
            con.Close()
            ' Yearly and single pay keep one installment with modeFactor 0.01, which gives a
            ' factor of 0.99 later. Half-yearly uses 2 installments with premFact 0.5. Both
            ' monthly groups use 12 installments with 0.0833. An unmatched text leaves 1
            ' installment, factor 1 and modeFactor 0.
            If (premFreq = "Yearly" Or PODPayoption.ToUpper = "S") Then
                frequencyOfPayment = 1
                modeFactor = 0.01
                premFact = 1
            ElseIf (premFreq = "Half-Yearly") Then
                frequencyOfPayment = 2
                modeFactor = 0
                premFact = 0.5
            ElseIf (premFreq = "Monthly-Direct Debit" Or premFreq = "Monthly-ECS") Then
                frequencyOfPayment = 12
                modeFactor = 0
                premFact = 0.0833
            ElseIf (premFreq = "Monthly-Credit Card") Then
                frequencyOfPayment = 12
                premFact = 0.0833
                modeFactor = 0
            End If
            ' Single pay overrides the frequency result: modeFactor goes back to 0, and dlterm 1
            ' later stops premFact from scaling and removes the channel discount.
            If payOption.ToUpper = "S" Then
                modeFactor = 0
                dlterm = 1
            Else
                dlterm = term
            End If
            SalesChanel = PODPayoption
            intAge = ebiinput.Age
            ' Only male inputs set GenderID here. The female age step-down computed into intAge
            ' does not feed the query, which already adjusted the age itself.
            If ebiinput.Gender.ToUpper = "MALE" Or ebiinput.Gender.ToUpper = "M" Then
                ebiinput.GenderID = 1
            ElseIf ebiinput.Gender.ToUpper = "FEMALE" Or ebiinput.Gender.ToUpper = "F" Then
                intAge = Math.Max(intAge - 2, 18)
            End If
            ' The range string is used as a column name of the rate table, so its values must
            ' match the table's columns.
            AdbrSARange = GetSARange(ebiinput.DeathBenefit)
            AdbrSAR_Rate = 0.5
            ' Picks the first row whose Age equals the same adjusted age used in the query, then
            ' the column named by the range. If no row matches, indexing (0) throws, and the catch
            ' returns 0.
            SAR_AP = rateTableDs.Tables(0).Select("Age=" & IIf(gender = "Male", age, Math.Max(age - 2, 18)))(0).Item(AdbrSARange.ToString)
            ' The Base_Prem rule looks at the first decimal digit of the DecimalMultiply result
            ' (factor, sum assured in thousands, rate). When that digit rounds to exactly 5, as in
            ' 1234.5, it takes one off the rounded scaled premium; otherwise it keeps the rounded
            ' value. The digit test uses the unscaled value, while the result is scaled by
            ' premFact unless dlterm is 1.
            TSA = SAR_AP
            'value of sum assured r base without adb 
            Base_Prem = IIf(RoundOFF2((DecimalMultiply(1 - modeFactor, ebiinput.DeathBenefit / 1000, SAR_AP) - Math.Floor(DecimalMultiply(1 - modeFactor, ebiinput.DeathBenefit / 1000, SAR_AP))) * 10) - 5 = 0, _
                            (RoundOFF2(DecimalMultiply(1 - modeFactor, ebiinput.DeathBenefit / 1000, SAR_AP) * IIf(dlterm = 1, 1, premFact)) - 1), _
                            RoundOFF2(DecimalMultiply(1 - modeFactor, ebiinput.DeathBenefit / 1000, SAR_AP) * IIf(dlterm = 1, 1, premFact)))

            ' The ADB part uses a fixed rate of 0.5 per thousand in place of a table rate. Its
            ' digit test compares fraction×10−5 to zero without RoundOFF2, so only an exact half
            ' triggers the minus one.
            NewProdADB = IIf((DecimalMultiply(1 - modeFactor, ebiinput.ADBRSumAssured / 1000, AdbrSAR_Rate) - Math.Floor(DecimalMultiply(1 - modeFactor, ebiinput.ADBRSumAssured / 1000, AdbrSAR_Rate))) * 10 - 5 = 0, _
                            (RoundOFF2((DecimalMultiply((1 - modeFactor), ebiinput.ADBRSumAssured / 1000, AdbrSAR_Rate)) * IIf(dlterm = 1, 1, premFact)) - 1), _
                            (RoundOFF2((DecimalMultiply((1 - modeFactor), ebiinput.ADBRSumAssured / 1000, AdbrSAR_Rate)) * IIf(dlterm = 1, 1, premFact))))

            ' The combined premium then gets the EAPR discount. Channel "BOL" gives 0.01, and
            ' single pay gives 0. A channel containing "PROP" with a staff flag gives 0.08 when
            ' ebiinput.Term is 5, otherwise 0.1. All other cases give 0. The combined, base-only
            ' and ADB-only values each pass the same half-digit rule again. BasePremium is the
            ' combined value, and annual and total premium equal it times the installment count,
            ' so 1000 monthly gives 12000.
            ADBRMortPrem = Base_Prem + NewProdADB


            'If Client comes through Bancassurance special discount given
            EAPR = IIf(ebiinput.salesChannel.ToUpper = "BOL", 0.01, IIf(dlterm = 1, 0, _
                                           IIf((ebiinput.salesChannel.ToUpper).Contains("PROP") And ebiinput.IsStaff = True, IIf(ebiinput.Term = 5, 0.08, 0.1), 0)))
            'Value of Adbr mortalityprem Modal Factor and SChannel Disc
            ADBRmodal = IIf((DecimalMultiply(ADBRMortPrem, 1 - EAPR, 0) - Math.Floor(DecimalMultiply(ADBRMortPrem, 1 - EAPR, 0))) * 10 - 5 = 0, _
                        (RoundOFF2(DecimalMultiply(ADBRMortPrem, 1 - EAPR, 0)) - 1), _
                        RoundOFF2(DecimalMultiply(ADBRMortPrem, 1 - EAPR, 0)))
            'BasePremium value of sumAssured
            BaseModal = IIf((DecimalMultiply(Base_Prem, 1 - EAPR, 0) - Math.Floor(DecimalMultiply(Base_Prem, 1 - EAPR, 0))) * 10 - 5 = 0, _
                        (RoundOFF2(DecimalMultiply(Base_Prem, 1 - EAPR, 0)) - 1), _
                        RoundOFF2(DecimalMultiply(Base_Prem, 1 - EAPR, 0)))
            'Value of NewProdADB mortalityPREM
            ADBmodal = IIf((DecimalMultiply(NewProdADB, 1 - EAPR, 0) - Math.Floor(DecimalMultiply(NewProdADB, 1 - EAPR, 0))) * 10 - 5 = 0, _
                        (RoundOFF2(DecimalMultiply(NewProdADB, 1 - EAPR, 0)) - 1), _
                        RoundOFF2(DecimalMultiply(NewProdADB, 1 - EAPR, 0)))
            'VALUE OF TOTAL BASE PREMIUNM
            ebiOutput.BasePremium = ADBRmodal
            'Value of Annual Premium
            ebiOutput.AnnualPremium = ebiOutput.BasePremium * frequencyOfPayment
            'Value of Total Premium
            ebiOutput.TotalPremium = ebiOutput.BasePremium * frequencyOfPayment

            ' Echoes the input sums so that the output record carries them alongside the premiums.
            ebiOutput.DeathBenefit = ebiinput.DeathBenefit
            ebiOutput.ADBRSA = ebiinput.ADBRSumAssured

            ' With the flag set, every tax and cess field is zero, so the with-tax totals below
            ' equal the plain premiums.
            If ebiinput.ServiceTaxNotApplicable Then
                ebiOutput.ServiceTax = 0
                ebiOutput.EducationCess = 0
                ebiOutput.ServiceTax_US = 0
                ebiOutput.EducationCess_US = 0
                ebiOutput.SwatchBharat = 0
                ebiOutput.SwatchBharat_US = 0
            Else
                'service tax and cess
                ebiOutput.ServiceTax = RoundOFF(GetServiceTax(Math.Floor(BaseModal), False) + RoundOFF(GetServiceTax(ADBmodal, False))) * frequencyOfPayment
                ' Tax is computed on the floored base modal premium and on the ADB modal premium
                ' separately, and the two are summed. The _US fields hold the per-installment
                ' amount, while the fields without it multiply by the installment count.
                ebiOutput.ServiceTax_US = RoundOFF(GetServiceTax(Math.Floor(BaseModal), False) + RoundOFF(GetServiceTax(ADBmodal, False)))
                ebiOutput.EducationCess = RoundOFF(GetEducationCess(Math.Floor(BaseModal), False) + RoundOFF(GetEducationCess(ADBmodal, False))) * frequencyOfPayment
                ebiOutput.EducationCess_US = RoundOFF(GetEducationCess(Math.Floor(BaseModal), False) + RoundOFF(GetEducationCess(ADBmodal, False)))

                ebiOutput.SwatchBharat = RoundOFF(GetEducationCess(Math.Floor(BaseModal), False) + RoundOFF(GetEducationCess(ADBmodal, False))) * frequencyOfPayment
                ebiOutput.SwatchBharat_US = RoundOFF(GetEducationCess(Math.Floor(BaseModal), False) + RoundOFF(GetEducationCess(ADBmodal, False)))
            End If

            'value of Total annual premium
            ebiOutput.AnnualPremiumWithTax = RoundOFF2(ebiOutput.TotalPremium + ebiOutput.ServiceTax + ebiOutput.EducationCess)
            ' The with-tax annual total adds only service tax and education cess to TotalPremium.
            ebiOutput.AnnualPremium_US = ebiOutput.AnnualPremiumWithTax
            'value of Total Base Premium
            ebiOutput.BasePremium_US = ebiOutput.BasePremium + ebiOutput.ServiceTax_US + ebiOutput.EducationCess_US
            'calculate total first premium
            If frequencyOfPayment = 12 Then
                'As for monthly mode,collected 2 premiums for the first month
                If ebiinput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Then
                    ' The card test reads PremiumPaymentFrequencyDesc from ebiinput and compares
                    ' it with "MONTHLY-CC", not the "Monthly-Credit Card" text used for premFreq
                    ' above.
                    ebiOutput.TotalFirstPremium = 1 * (ebiOutput.BasePremium + ebiOutput.ServiceTax_US + ebiOutput.EducationCess_US)
                Else
                    ' Non-card monthly modes collect two installments up front, so a 1000
                    ' installment plus 50 tax gives 2100.
                    ebiOutput.TotalFirstPremium = 2 * (ebiOutput.BasePremium + ebiOutput.ServiceTax_US + ebiOutput.EducationCess_US)
                End If
            Else
                ' Yearly, half-yearly and single pay take one installment including its
                ' per-installment taxes.
                ebiOutput.TotalFirstPremium = ebiOutput.BasePremium + ebiOutput.ServiceTax_US + ebiOutput.EducationCess_US
            End If

            ' The returned value equals ebiOutput.BasePremium after discount and rounding, and it
            ' is not multiplied by frequency.
            getPremium = ADBRmodal
        Catch ex As Exception
            ' Callers cannot tell a failed lookup from a zero premium except by this 0.
            getPremium = 0
        End Try

    End Function

    '------ This method returns the String corresponding to the Range where the Sum Assured falls---
    Public Function GetSARange(ByVal SumAssured As Double) As String
        ' sar is the sum assured in thousands.
        Dim sa_range, sar As Double
        Dim sar_range As String
        sar = SumAssured / 1000

        ' Bands are 500 thousand wide up to 10,000 thousand, then 1,000 up to 20,000, then 2,500
        ' up to 30,000, and then 5,000 up to 50,000. Anything at or above that falls into "39".
        ' Values below 500, including zero and negatives, give "1". For example, 1,000,000 gives
        ' sar 1000 and range "3".
        If sar < 500 Then 'SumAssured < 500000
            sar_range = "1"
        ElseIf sar >= 500 And sar < 1000 Then ' SumAssured >= 500000 And SumAssured < 1000000
            sar_range = "2"
        ElseIf sar >= 1000 And sar < 1500 Then ' SumAssured >= 1000000 And SumAssured < 1500000
            sar_range = "3"
        ElseIf sar >= 1500 And sar < 2000 Then ' SumAssured >= 1500000 And SumAssured < 2000000
            sar_range = "4"
        ElseIf sar >= 2000 And sar < 2500 Then ' SumAssured >= 2000000 And SumAssured < 2500000
            sar_range = "5"
        ElseIf sar >= 2500 And sar < 3000 Then '    SumAssured >= 2500000 And SumAssured < 3000000
            sar_range = "6"
        ElseIf sar >= 3000 And sar < 3500 Then '    SumAssured >= 3000000 And SumAssured < 3500000
            sar_range = "7"
        ElseIf sar >= 3500 And sar < 4000 Then '    SumAssured >= 3500000 And SumAssured < 4000000
            sar_range = "8"
        ElseIf sar >= 4000 And sar < 4500 Then '    SumAssured >= 4000000 And SumAssured < 4500000
            sar_range = "9"
        ElseIf sar >= 4500 And sar < 5000 Then '    SumAssured >= 4500000 And SumAssured < 5000000
            sar_range = "10"
        ElseIf sar >= 5000 And sar < 5500 Then '    SumAssured >= 5000000 And SumAssured < 5500000
            sar_range = "11"
        ElseIf sar >= 5500 And sar < 6000 Then '    SumAssured >= 5500000 And SumAssured < 6000000
            sar_range = "12"
        ElseIf sar >= 6000 And sar < 6500 Then '    SumAssured >= 6000000 And SumAssured < 6500000
            sar_range = "13"
        ElseIf sar >= 6500 And sar < 7000 Then '    SumAssured >= 6500000 And SumAssured < 7000000
            sar_range = "14"
        ElseIf sar >= 7000 And sar < 7500 Then '    SumAssured >= 7000000 And SumAssured < 7500000
            sar_range = "15"
        ElseIf sar >= 7500 And sar < 8000 Then '    SumAssured >= 7500000 And SumAssured < 8000000
            sar_range = "16"
        ElseIf sar >= 8000 And sar < 8500 Then '    SumAssured >= 8000000 And SumAssured < 8500000
            sar_range = "17"
        ElseIf sar >= 8500 And sar < 9000 Then '    SumAssured >= 8500000 And SumAssured < 9000000
            sar_range = "18"
        ElseIf sar >= 9000 And sar < 9500 Then '    SumAssured >= 9000000 And SumAssured < 9500000
            sar_range = "19"
        ElseIf sar >= 9500 And sar < 10000 Then '    SumAssured >= 9500000 And SumAssured < 10000000
            sar_range = "20"
        ElseIf sar >= 10000 And sar < 11000 Then '    SumAssured >= 10000000 And SumAssured < 11000000
            sar_range = "21"
        ElseIf sar >= 11000 And sar < 12000 Then '    SumAssured >= 11000000 And SumAssured < 12000000
            sar_range = "22"
        ElseIf sar >= 12000 And sar < 13000 Then '    SumAssured >= 12000000 And SumAssured < 13000000
            sar_range = "23"
        ElseIf sar >= 13000 And sar < 14000 Then '    SumAssured >= 13000000 And SumAssured < 14000000
            sar_range = "24"
        ElseIf sar >= 14000 And sar < 15000 Then '    SumAssured >= 14000000 And SumAssured < 15000000
            sar_range = "25"
        ElseIf sar >= 15000 And sar < 16000 Then '    SumAssured >= 15000000 And SumAssured < 16000000
            sar_range = "26"
        ElseIf sar >= 16000 And sar < 17000 Then '    SumAssured >= 16000000 And SumAssured < 17000000
            sar_range = "27"
        ElseIf sar >= 17000 And sar < 18000 Then '    SumAssured >= 17000000 And SumAssured < 18000000
            sar_range = "28"
        ElseIf sar >= 18000 And sar < 19000 Then '    SumAssured >= 18000000 And SumAssured < 19000000
            sar_range = "29"
        ElseIf sar >= 19000 And sar < 20000 Then '    SumAssured >= 19000000 And SumAssured < 20000000
            sar_range = "30"
        ElseIf (sar >= 20000 And sar < 22500) Then '    SumAssured >= 20000000 And SumAssured < 22500000
            sar_range = "31"
        ElseIf (sar >= 22500 And sar < 25000) Then '    SumAssured >= 22500000 And SumAssured < 25000000
            sar_range = "32"
        ElseIf (sar >= 25000 And sar < 27500) Then '    SumAssured >= 25000000 And SumAssured < 27500000
            sar_range = "33"
        ElseIf (sar >= 27500 And sar < 30000) Then '    SumAssured >= 27500000 And SumAssured < 30000000
            sar_range = "34"
        ElseIf (sar >= 30000 And sar < 35000) Then '    SumAssured >= 30000000 And SumAssured < 35000000
            sar_range = "35"
        ElseIf (sar >= 35000 And sar < 40000) Then '    SumAssured >= 35000000 And SumAssured < 40000000
            sar_range = "36"
        ElseIf (sar >= 40000 And sar < 45000) Then '    SumAssured >= 40000000 And SumAssured < 45000000
            sar_range = "37"
        ElseIf (sar >= 45000 And sar < 50000) Then '    SumAssured >= 45000000 And SumAssured < 50000000
            sar_range = "38"
        ElseIf (sar >= 50000) Then '    SumAssured >= 50000000 
            sar_range = "39"
        End If
        ' The result is a column name for the rate table in getPremium.
        Return sar_range.ToString
    End Function
#End Region
    ''' <summary>
    ''' Clears the combo flag and the popup counter before validation, so that each generation
    ''' starts from a single-product state. The report is built only when validation passes.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        '   '' Set the value of Combo to Flase to finalise the LA details
        Product.Combo = False
        popUpCount = 0
        If (ValidateInputData()) Then
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("iCareII")
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared before SetLADetails, and the refreshed details are then copied to all
    ''' products, so the order of these three calls matters.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Every life-assured proof, code and checkbox handler below routes to the same propagation.
    ''' </summary>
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

    Public Sub UpdateLASection()
        ' Copies the shared Common values into this form and locks each control. Assigning
        ' SelectedIndex raises the combo's change event when the index differs, which runs
        ' ChangeInLASection again.
        AppNo = Common.strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False

        Me.cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False

        Me.cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False

        Me.cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False

        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = Common.strMICRCode
        Me.txtLAMICRCode.Enabled = False

        PinCode = Common.strPINCode
        Me.txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        Me.chkLAHtWt.Enabled = False

        IsNomPropAppointee = Common.blnNominee
        Me.chkLANomProposerAppointee.Enabled = False
    End Sub

    ''This method populates all the Upfront Values
    Private Function AllocateUpfrontValues()
        '   'This method populates all the  Upfront text boxes in the window
        txtModalPremium.Text = Math.Round(dBase_PremAmt)
        ' Math.Round defaults to banker's rounding, so 2.5 shows as 2 and 3.5 shows as 4.
        txtAnnualPremium.Text = Math.Round(dAnnualPremium)
    End Function
    ''' <summary>
    ''' Runs when the annual premium box is validated, despite its name. It recomputes the modal
    ''' premium and then refreshes the upfront values.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        CalcModalPremium()
        PopulateUpfront()
    End Sub
    ''' <summary>
    ''' Both the first-premium text and the payment mode can change whether the PAN and Form 60
    ''' options apply.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes as they were. Otherwise they are enabled only
        ' for pay mode index 0 with an amount of 45000 or more. In every other case both are
        ' disabled and both flags are cleared.
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the PAN and Form 60 flags exclusive: setting one clears the other.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
        End If
    End Sub
    Private Sub txtADB_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtAnnualPremium.KeyPress
        ' Common.onlynumber decides from the character code whether the key is suppressed, for
        ' both the sum assured and annual premium boxes.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub
    Private Sub SetCoverageOptions()
        ' Rebuilding the list resets the index to -1, so setting it to 0 afterwards fires the
        ' coverage change handler.
        If (cmbPayOption.Text = "One Pay") Then
            cmbCoverageOption.Items.Clear()
            cmbCoverageOption.Items.Add("Option I")
        ElseIf (cmbPayOption.Text = "Regular Pay") Then
            cmbCoverageOption.Items.Clear()
            cmbCoverageOption.Items.Add("Option I: without ADB")
            cmbCoverageOption.Items.Add("Option II: with ADB")
        End If
        cmbCoverageOption.SelectedIndex = 0
    End Sub
    Private Sub SetLabels()
        ' Each coverage option selects a product code and label. Only the ADB option shows the ADB
        ' box.
        If cmbCoverageOption.Text = "Option I: without ADB" Then
            strProductCode = "T38"
            lblInfo.Text = "GaldaTec iCare II (T38)"
            txtADB.Text = "0"
            txtADB.Visible = False
            lblPODTermofIllustration.Visible = False
        ElseIf (cmbCoverageOption.Text = "Option I") Then
            strProductCode = "T39"
            lblInfo.Text = "GaldaTec iCare II (T39)"
            txtADB.Text = "0"
            txtADB.Visible = False
            lblPODTermofIllustration.Visible = False
        Else
            strProductCode = "T41"
            lblInfo.Text = "GaldaTec iCare II (T41)"
            ' ADB follows the sum assured up to 5,000,000. For example, a sum assured of 3,000,000
            ' gives 3000000, and one of 8,000,000 gives 5000000. OrElse stops Convert from seeing
            ' a blank, and a blank sum assured leaves ADB blank.
            txtADB.Text = IIf(txtPODSumAssured.Text.Trim() = "" OrElse Convert.ToDouble(txtPODSumAssured.Text) < 5000000, txtPODSumAssured.Text, "5000000")
            txtADB.Visible = True
            lblPODTermofIllustration.Visible = True
        End If
        StrProductName = "iCare II"
    End Sub
    Private Sub cmbPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayOption.SelectedIndexChanged
        ' Terms and coverage options must be rebuilt before the labels and premium, because both
        ' depend on the new pay option.
        PopulateTerm()
        SetCoverageOptions()
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    ''This method populates the Upfront values in the Screen
    Public Overrides Sub PopulateUpfront()
        ' Validation and recalculation run only after loading completes with LoadEXE set, while
        ' the visibility switch below needs only LoadComplete.
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            CalcModalPremium()
            AllocateUpfrontValues()
        End If
        If LoadComplete Then
            If cmbPayOption.Text = "Regular Pay" Then
                cmbPremFreq.Visible = True
                txtPPo.Visible = False
            ElseIf cmbPayOption.Text = "One Pay" Then
                cmbPremFreq.Visible = False
                ' Single pay forces the first frequency, which fires the frequency handlers. The
                ' second identical assignment changes nothing, so it raises no further event.
                cmbPremFreq.SelectedIndex = 0
                txtPPo.Visible = True
                cmbPremFreq.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cmbCoverageOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoverageOption.SelectedIndexChanged
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    Private Sub cmbPremFreq_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged
        ' The ECS city fields apply only to the "Monthly-ECS" mode.
        If cmbPremFreq.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' The payment mode text is stored before recalculating so the premium uses the new mode.
        BaseProdPaymentMode = cmbPremFreq.Text

        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' PopulateUpfront repeats the validation and recalculation under this same condition, so
        ' the calculation runs twice here.
        If LoadComplete And Product.LoadEXE = True Then
            CalcModalPremium()
            AllocateUpfrontValues()
            PopulateUpfront()
        End If
    End Sub
    '' Notifies ProductContainer control in case of change in sales channel
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Passes the new index, a property key and the current total first premium text to
        ' listeners.
        If LoadComplete Then
            ' Raised to whatever handler is attached; with none attached nothing happens.
            RaiseEvent NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtTotFirstPrem.Text)
        End If
    End Sub
    '' Notifies productContainer control in case of change in frequency of payment
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged
        ' Uses the same notification as the channel change, with the key "ppMode".
        If LoadComplete Then
            RaiseEvent NotifyPropertyChange(cmbPremFreq.SelectedIndex, "ppMode", txtTotFirstPrem.Text)
        End If
    End Sub
End Class
