' Shared helpers and global state for a policy-premium program: keystroke filters, a combo-box
' lookup, age from date of birth, premium arrear, interest and first-instalment amounts, an
' age-proof charge, an age-proof lookup and a text log. The policy commencement date always
' arrives as separate day, month and year strings. dtBackDatedDate parses them, bvalidBackDate
' checks them, and BackDatedMonth turns the gap to today into whole 30-day months. The arrear and
' first-instalment functions build on these three. The public fields below are module-level, so
' they act as program-wide variables that keep their values until reassigned.
Option Strict Off
Option Explicit On

Imports System.data
Imports System.data.SqlClient

Imports System.Security.Cryptography
Imports System.Text

Module Common

    ' Gender codes: the callers pass Gender - 1 where 0 means male.
    Public Enum Gender
        MALE = 1
        FEMALE = 2
    End Enum

    ' Payment modes as the number of premiums a year.
    Public Enum PaymentMode
        YEARLY = 1
        HALFYEARLY = 2
        QUATERLY12 = 12
    End Enum

    ' Growth scenarios: Low is the 6% scene (scene 1), High the 10% scene (scene 2).
    Public Enum Scenario
        High = 0
        Low = 1
    End Enum

    ''' <summary>
    ''' Module fields are shared by every caller in the process; the ones with initializers start
    ''' with those defaults, the rest with their type's default (False, 0 or Nothing).
    ''' </summary>
    Public blnSetData As Boolean
    Public strApplicationNumber As String
    Public intAddressOrPhotoProof As Integer
    Public intIdentityProof As Integer
    Public intIncomeProof As Integer
    Public blnEBIProof As Boolean
    Public strMICRCode As String
    Public strPINCode As String
    Public blnHTWT As Boolean
    Public blnNominee As Boolean
    Public dblTotalFPD As Double
    Public flgRGF As Boolean = False
    Public flgClosure As Boolean = True
    Public flgTopUp As Boolean = True
    Public CA_Broker As Boolean = False
    Public B_OBTERO_SaleChannel As Boolean = True
    Public IS_East As Boolean = False
    Public IS_Kerala As Boolean = False
    Public ProdCount As Integer = 0
    Public SS_Version As Integer = 2
    Public CA_Version As Integer = 2

    ''' <summary>
    ''' Returns True only when the typed character is in ksAllowable, that is, a digit or a symbol.
    ''' Letters, spaces and backspace (code 8) leave the result at its default False.
    ''' </summary>
    Public Function onlystring(ByVal KeyAscii As Integer) As Boolean
        Const ksAllowable As String = "0123456789.'~`!@#$%^&*()_+-={}[]:;'<>?|,./\""" + Chr(34)
        If KeyAscii <> 8 Then
            If InStr(ksAllowable, Chr(KeyAscii)) <> 0 Then onlystring = True
        End If
    End Function

    ''' <summary>
    ''' Returns True for any key that is not a digit, except backspace (code 8). For example, "a"
    ''' gives True, while "5" or backspace gives False.
    ''' </summary>
    Public Function onlynumber(ByVal KeyAscii As Integer) As Boolean
        If KeyAscii <> 8 Then
            If InStr("0123456789", Chr(KeyAscii)) = 0 Then onlynumber = True
        End If
    End Function

    ''' <summary>
    ''' Does a linear scan of the items, comparing trimmed text with case-sensitive equality, and
    ''' returns the index of the first match. An empty list or no match gives -1.
    ''' </summary>
    Public Function GetComboText(ByVal StrComboText As String, ByVal TheComboBox As System.Windows.Forms.ComboBox) As Integer
        Dim iCount As Integer
        For iCount = 0 To TheComboBox.Items.Count - 1
            If TheComboBox.Items(iCount).ToString().Trim() = StrComboText.Trim() Then
                GetComboText = iCount
                Exit Function
            End If
        Next
        GetComboText = -1
    End Function

    ''' <summary>
    ''' Returns age to the nearest birthday: completed years, plus one when six or more months have
    ''' passed since the last birthday. For example, DOB 15 Aug 1990 on 10 Mar 2024 gives year 34,
    ''' month -5 and day -5, so totalmonths is -6, month becomes 6 and year becomes 33, and the
    ''' result is 34.
    ''' </summary>
    Public Function ageCalculation(ByVal date_of_birth As Date) As Integer

        Dim currentMonth, currentYear, currentDay As Integer
        currentMonth = Today.Month.ToString
        currentYear = Today.Year.ToString
        currentDay = Today.Day.ToString

        Dim year, month, day, totalmonths As Short

        year = System.Convert.ToInt16(currentYear) - System.Convert.ToInt16(date_of_birth.Year)

        month = System.Convert.ToInt16(currentMonth) - System.Convert.ToInt16(date_of_birth.Month)

        day = System.Convert.ToInt16(currentDay) - System.Convert.ToInt16(date_of_birth.Day)

        ' A day of the month not yet reached means the current month is not complete, so one month
        ' is dropped.
        If (day < 0) Then

            totalmonths = month - 1

        Else

            totalmonths = month

        End If

        ' A negative month count means this year's birthday is still ahead; wrapping by 12 gives
        ' the months since the last birthday (0 to 11).
        If (totalmonths < 0) Then

            month = totalmonths + 12

        Else

            month = totalmonths

        End If

        If (totalmonths < 0) Then

            year = (year) - 1

        End If

        'if policy anniv date is greater than todays date and margin of 6 months is =6, add 1 to age..e.g  29.09.2006 6 is less than 29, so add 1
        If month >= 6 And year >= 0 Then

            ageCalculation = year + 1

        Else

            ageCalculation = year

        End If

    End Function

    ''' <summary>
    ''' Approximates age in months as elapsed days divided by 30, rounded to the nearest whole
    ''' number. For example, 365 days gives 12.17, which becomes 12.
    ''' </summary>
    Public Function ageInMonthsCalculation(ByVal date_of_birth As Date) As Integer

        Dim currentMonth, currentYear, currentDay As Integer
        currentMonth = Today.Month.ToString
        currentYear = Today.Year.ToString
        currentDay = Today.Day.ToString
        Dim ageInmonths As Integer = CType(DateDiff(DateInterval.Day, date_of_birth, Date.Now) / 30, Integer)
        ageInMonthsCalculation = ageInmonths

    End Function


    ''' <summary>
    ''' Uses the same completed-year and month steps as ageCalculation but returns age at the last
    ''' birthday. For example, DOB 15 Aug 1990 on 10 Mar 2024 gives 33, where ageCalculation gives
    ''' 34.
    ''' </summary>
    Public Function ageCalculation_IA(ByVal date_of_birth As Date) As Integer

        Dim currentMonth, currentYear, currentDay As Integer
        currentMonth = Today.Month.ToString
        currentYear = Today.Year.ToString
        currentDay = Today.Day.ToString

        Dim year, month, day, totalmonths As Short

        year = System.Convert.ToInt16(currentYear) - System.Convert.ToInt16(date_of_birth.Year)

        month = System.Convert.ToInt16(currentMonth) - System.Convert.ToInt16(date_of_birth.Month)

        day = System.Convert.ToInt16(currentDay) - System.Convert.ToInt16(date_of_birth.Day)

        If (day < 0) Then

            totalmonths = month - 1

        Else

            totalmonths = month

        End If

        If (totalmonths < 0) Then

            month = totalmonths + 12

        Else

            month = totalmonths

        End If

        If (totalmonths < 0) Then

            year = (year) - 1

        End If

        'if policy anniv date is greater than or equal to todays date and margin of 6 months is = 6, take previous age..e.g  16.04.2008 5 is greater than 4, so take previous age 6.
        If month < 0 Then

            ageCalculation_IA = year - 1

        Else

            ageCalculation_IA = year


        End If

    End Function

    'Function to calculate Premium Arrear. This function follows the logiv of premium frequency rather than MPD.
    Public Function PremiumArear(ByVal PaymentMode As String, ByVal FinalPremium As Integer, _
    ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        ' The arrear depends on mode: yearly gives 0, half-yearly gives one premium once the
        ' commencement is 6 or more whole months back, and every other mode gives one premium per
        ' backdated month. For example, a mode of "MONTHLY-CASH" with premium 800 and 3 months
        ' back gives 2400.
        Dim varPremiumArear As Integer
        'One arrear for yearly, half-yearly
        varPremiumArear = BackDatedMonth(PCDay, PCMonth, PCYear)
        Select Case PaymentMode.ToUpper
            Case "YEARLY"
                PremiumArear = 0
            Case "HALF-YEARLY"
                'Check if entry lie in 1st half, only than charge.
                'i.e Mar, Apr, May, June, July, Aug
                If varPremiumArear >= 6 Then
                    PremiumArear = FinalPremium * 1
                Else
                    PremiumArear = 0
                End If
            Case Else
                'Multiply for Monthly, Quaterly
                PremiumArear = FinalPremium * varPremiumArear
        End Select
    End Function

    Public Function InterestAmt_new(ByVal PremiumArrear As Integer, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        Dim BackDate As Integer
        Dim InterestPerAnnum As Double = 14.5
        ' DateDiff counts calendar days from the parsed commencement date to today's date.
        BackDate = DateDiff("d", dtBackDatedDate(PCDay, PCMonth, PCYear), Date.Now.Date)

        If PremiumArrear <> 0 Then
            ' Simple interest at 14.5% a year on a 365-day basis. For example, 73 days on an
            ' arrear of 10000 gives 0.2 × 0.145 × 10000 = 290.
            InterestAmt_new = System.Math.Round(BackDate / 1 / 365 * (InterestPerAnnum / 100) * PremiumArrear)
        Else
            InterestAmt_new = 0
        End If

    End Function

    Public Function InterestAmt(ByVal PremiumArrear As Integer, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        Dim BackDate As Integer
        Dim InterestPerAnnum As Double = 14.25

        BackDate = DateDiff("d", dtBackDatedDate(PCDay, PCMonth, PCYear), Date.Now.Date)

        If PremiumArrear <> 0 Then
            ' Applies the half-yearly rate (7.125%) per 182.5-day period, which equals 14.25% a
            ' year over 365 days. For example, 73 days on 10000 gives 0.4 × 0.07125 × 10000 = 285.
            InterestAmt = System.Math.Round(BackDate / CDbl(182.5) * (InterestPerAnnum / 2 / 100) * PremiumArrear)
        Else
            InterestAmt = 0
        End If

    End Function

    Public Function InterestAmt_BackDate(ByVal PremiumArrear As Integer, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        Dim BackDate As Integer
        Dim InterestPerAnnum As Double = 14.25

        BackDate = DateDiff("d", dtBackDatedDate(PCDay, PCMonth, PCYear), Date.Now.Date)

        ' Gates on the day count rather than the arrear, so a commencement of today gives 0; an
        ' arrear of 0 gives 0 anyway through the product.
        If BackDate <> 0 Then
            InterestAmt_BackDate = System.Math.Round(BackDate / CDbl(182.5) * (InterestPerAnnum / 2 / 100) * PremiumArrear)
        Else
            InterestAmt_BackDate = 0
        End If

    End Function


    'Done for new Premium Calculation
    Public Function FInstAmtCalc(ByVal PayMode As String, ByVal FinalPremincTax As Double, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        Dim iBackdatedMonths As Integer

        'Get Backdated month. If this is backdated then we have to send 3 instalment in one month
        iBackdatedMonths = BackDatedMonth(PCDay, PCMonth, PCYear)
        ' Zero backdated months covers commencement today, less than 30 days back, or a date that
        ' bvalidBackDate rejects; each of these gives a single premium.
        If iBackdatedMonths <> 0 Then
            Select Case PayMode.Trim.ToUpper
                Case "YEARLY", "SINGLE"
                    FInstAmtCalc = FinalPremincTax
                Case "HALF-YEARLY"
                    FInstAmtCalc = FinalPremincTax
                Case "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT"
                    ' For monthly modes the count of premiums shrinks as the backdating grows: 1
                    ' month gives 3 premiums, 2 months gives 2, and 3 or more gives 1.
                    ' "MONTHLY-PDC" is not listed here, so it takes the Case Else multiple of 2.
                    If iBackdatedMonths > 3 Then
                        FInstAmtCalc = FinalPremincTax
                    Else
                        If iBackdatedMonths = 3 Then
                            FInstAmtCalc = FinalPremincTax
                        ElseIf iBackdatedMonths = 2 Then
                            FInstAmtCalc = FinalPremincTax * 2
                        ElseIf iBackdatedMonths = 1 Then
                            FInstAmtCalc = FinalPremincTax * 3
                        End If
                    End If
                Case Else       'Quaterly is 2nd condition
                    FInstAmtCalc = FinalPremincTax * 2
            End Select
        Else
            FInstAmtCalc = FinalPremincTax
        End If
    End Function


    'Calculate default first installment amount pay in the same month
    Public Function DisplayFInstAmtwrtPremFreq(ByVal PayMode As String, ByVal FinalPremincTax As Double, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double

        ' Multiples apply only when commencement is today. For example, a monthly premium of 500
        ' gives 2000; any other date gives a single premium.
        If (dtBackDatedDate(PCDay, PCMonth, PCYear) = Today) Then
            Select Case PayMode.Trim.ToUpper
                Case "YEARLY", "SINGLE"
                    DisplayFInstAmtwrtPremFreq = FinalPremincTax
                Case "HALF-YEARLY"
                    DisplayFInstAmtwrtPremFreq = FinalPremincTax
                Case "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT"
                    DisplayFInstAmtwrtPremFreq = FinalPremincTax * 4
                Case Else       'Quaterly is 2nd condition
                    DisplayFInstAmtwrtPremFreq = FinalPremincTax * 2
            End Select
        Else
            DisplayFInstAmtwrtPremFreq = FinalPremincTax
        End If


    End Function

    'Done for new Premium Calculation
    Public Function FInstAmtCalcNew(ByVal PayMode As String, ByVal FinalPremincTax As Double, _
    ByVal Arrear As Double, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double
        Dim iBackdatedMonths As Integer

        'Get Backdated month. If this is backdated then we have to send 3 instalment in one month
        iBackdatedMonths = BackDatedMonth(PCDay, PCMonth, PCYear)
        ' Once backdated by at least one whole month, monthly modes always take four premiums
        ' here. The arrear is then added on every path, including when there is no backdating.
        If iBackdatedMonths <> 0 Then
            Select Case PayMode.Trim.ToUpper
                Case "YEARLY", "SINGLE"
                    FInstAmtCalcNew = FinalPremincTax
                Case "HALF-YEARLY"
                    FInstAmtCalcNew = FinalPremincTax
                Case "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT"
                    'Send 4 instalments instead of 3 in the same month.
                    FInstAmtCalcNew = FinalPremincTax * 4
                Case Else       'Quaterly is 2nd condition
                    FInstAmtCalcNew = FinalPremincTax * 2
            End Select
        Else
            FInstAmtCalcNew = FinalPremincTax
        End If
        FInstAmtCalcNew = FInstAmtCalcNew + Arrear
    End Function

    'Done for new Premium Calculation
    Public Function DisplayFInstAmtwrtPremFreqNew(ByVal PayMode As String, ByVal FinalPremincTax As Double, _
    ByVal Arrear As Double, ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Double

        'No Arrear if Backdate Month < 1 or PCD = Today.
        Select Case PayMode.Trim.ToUpper
            Case "YEARLY", "SINGLE"
                DisplayFInstAmtwrtPremFreqNew = FinalPremincTax
            Case "HALF-YEARLY"
                DisplayFInstAmtwrtPremFreqNew = FinalPremincTax
            Case "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                DisplayFInstAmtwrtPremFreqNew = FinalPremincTax * 4
            Case Else       'Quaterly is 2nd condition
                DisplayFInstAmtwrtPremFreqNew = FinalPremincTax * 2
        End Select

        'Rectify for first year arrear
        If dtBackDatedDate(PCDay, PCMonth, PCYear) = Today Or BackDatedMonth(PCDay, PCMonth, PCYear) < 1 Then
            DisplayFInstAmtwrtPremFreqNew = DisplayFInstAmtwrtPremFreqNew
        Else
            DisplayFInstAmtwrtPremFreqNew = DisplayFInstAmtwrtPremFreqNew + Arrear
        End If
    End Function


    ''' <summary>
    ''' Parses month/day/year with the invariant culture into the function's own return value. For
    ''' example, day "5", month "3" and year "2024" give 5 March 2024. An empty part, or a failed
    ''' parse after its message, leaves the default Date value (1 January year 1).
    ''' </summary>
    Public Function dtBackDatedDate(ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Date
        If Not PCDay = "" And Not PCMonth = "" And Not PCYear = "" Then
            If Not Date.TryParse(PCMonth & "/" & PCDay & "/" & PCYear, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtBackDatedDate) Then
                MsgBox("Invalid Date,Please select date")
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the whole 30-day months between commencement and now, with negatives clamped to 0.
    ''' Empty parts give 0, and so does a date that bvalidBackDate rejects, because the result is
    ''' then never assigned.
    ''' </summary>
    Public Function BackDatedMonth(ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Integer
        Dim dDiffDate As Double
        Dim iBackdatedDays As Integer
        If Not PCDay = "" And Not PCMonth = "" And Not PCYear = "" Then
            If bvalidBackDate(PCDay, PCMonth, PCYear) = True Then

                If Not dtBackDatedDate(PCDay, PCMonth, PCYear) = Today Then
                    iBackdatedDays = (DateDiff("d", dtBackDatedDate(PCDay, PCMonth, PCYear), Now))
                    dDiffDate = Val(iBackdatedDays / 30)
                    ' Truncation works on the quotient's text: the digits before the decimal point
                    ' are the month count. For example, 75 days gives 2.5, which gives 2.
                    If InStr(1, dDiffDate, ".", CompareMethod.Text) Then
                        BackDatedMonth = CInt(IIf(CDbl(Mid(dDiffDate, 1, InStr(1, dDiffDate, ".", CompareMethod.Text) - 1)) < 0, 0, Mid(dDiffDate, 1, InStr(1, dDiffDate, ".", CompareMethod.Text) - 1)))
                    Else
                        ' This branch handles a whole quotient. For example, 60 days gives 2.
                        BackDatedMonth = CInt(IIf(dDiffDate < 0, 0, dDiffDate))
                    End If
                Else
                    BackDatedMonth = 0
                End If
            End If
        Else
            BackDatedMonth = 0
        End If
    End Function

    Public Function bvalidBackDate(ByVal PCDay As String, ByVal PCMonth As String, ByVal PCYear As String) As Boolean
        Dim sCurrYear As String
        Dim sCurrMonth As String
        Dim FY_Start As String  'Financial Year Start date
        Dim FY_End As String    'Financial Year End date
        Dim strDate As String
        ' Starts as True, so empty parts pass the check; only the two tests below can make it
        ' False.
        bvalidBackDate = True
        Dim i As Short = 0

        'If financial year(FY) is April to March then, FY_Start = "04/01/Current Year" and FY_End="03/31/Current Year",(say case-1).
        'else FY should be calculated as FY_Start = "04/01/Current-1 Year" and FY_End="03/31/Current Year",(say case-2).

        sCurrYear = CType(DatePart("yyyy", Now), String)
        sCurrMonth = DatePart("M", Now).ToString
        FY_Start = CType("04/01", String) & "/" & sCurrYear
        'If Month is less than 4 then it is present in case-2
        If Int32.Parse(sCurrMonth) < 4 Then
            FY_Start = CType("04/01", String) & "/" & (Int32.Parse(sCurrYear) - 1).ToString
            FY_End = CType("03/31", String) & "/" & (sCurrYear)
        Else
            'If month is greater than 3 then it is case 1.
            FY_Start = CType("04/01", String) & "/" & (sCurrYear)
            FY_End = Format(Now, "MM/dd/yyyy")
        End If

        If Not PCDay = "" And Not PCMonth = "" And Not PCYear = "" Then
            ' Int32.Parse throws on non-numeric text. A day past the month's end fails here; for
            ' example, day 31 in month 4 fails because April has 30 days.
            If System.DateTime.DaysInMonth(Int32.Parse(PCYear), Int32.Parse(PCMonth)) < Int32.Parse(PCDay) Then
                MessageBox.Show("For Policy Commencement Date, The Day is not present on this Month Please Select Another Day", "Validation", MessageBoxButtons.OK)
                Return False
            End If
            ' The comparison is strict, so a commencement date of today passes and only future
            ' dates are rejected.
            If dtBackDatedDate(PCDay, PCMonth, PCYear) > Today Then
                MsgBox("Commencement Date should be less than Today's Date")
                bvalidBackDate = False
            End If

        End If
    End Function


    ''' <summary>
    ''' The charge is 2.5 per 1000 of sum assured, spread over the premiums in a year.
    ''' </summary>
    Public Function dNonStdAgeProofCharges(ByVal PayMode As String, ByVal iSumAssured As Long) As Double
        Dim P As Double
        Dim PP As Integer
        P = (iSumAssured * 2.5) / 1000
        PP = (iSumAssured * 2.5) / 1000
        ' PP rounds P to the nearest integer, with halves going to the even number, so P - PP
        ' reaches 0.5 only when a half value was rounded down. This line lifts that case to the
        ' next whole number. For example, sum assured 49800 gives 124.5, PP is 124, and P becomes
        ' 125.
        If (P - PP) >= 0.5 Then P = P + (1 - (P - PP))

        ' For example, P = 125 gives 125 yearly, Round(62.5) = 62 half-yearly, and Round(10.42) =
        ' 10 in any other mode.
        Select Case UCase(PayMode)
            Case "YEARLY" : P = System.Math.Round(P / 1)
            Case "HALF-YEARLY" : P = System.Math.Round(P / 2)
            Case Else : P = System.Math.Round(P / 12)
        End Select

        Return P
    End Function

    Public Function AgeProofType(ByVal AgeProofDesc As String) As Boolean
        Dim DBSQL As New DBSQL
        Dim strSQL As String

        ' Single quotes in the description are doubled so the text stays inside the SQL literal;
        ' the filter keeps only rows whose Type is False.
        strSQL = "Select * from AgeProofTable where Description ='" & Replace(AgeProofDesc, "'", "''") & "' and Type=False"
        ' The Boolean comes from ExecuteSQLQuery called with ReturnType.HasRecords.
        AgeProofType = DBSQL.ExecuteSQLQuery(strSQL, DBSQL.ReturnType.HasRecords)
    End Function

    Public Sub WriteString(ByVal log As String)
        Dim sb As New System.text.StringBuilder
        sb.Append("TimeStamp: " & Now)
        sb.Append(Environment.NewLine)
        sb.Append("Message: " & log.ToString)
        sb.Append(Environment.NewLine)
        sb.Append("--------------------------------------------------------------")
        sb.Append(Environment.NewLine)
        Dim sPath As String
        ' The file name is appended directly to this path, so the path must end with a directory
        ' separator for Log.txt to land inside the folder.
        sPath = dbUtility.getWorkingFolderPath()
        ' The true boolean perameter tells the system to just append 
        ' the string to the file and not to overwrite the file.
        Dim sw As New IO.StreamWriter(sPath & "Log.txt", True)
        ' Put log string into the actual file
        sw.Write(sb.ToString)
        ' Closing flushes the buffered text to disk and releases the file for the next call.
        sw.Close()

    End Sub
End Module
