' Runs a batch through an Excel workbook where each data row supplies a birth date, premium,
' terms, frequency, gender and sum assured. The product calculation runs twice per row under two
' settings chosen through dbUtility.setSSVersion, and the first five years of two surrender-value
' series from each run are written back onto the same row. The button handler drives the loop and
' calls DoEvents on each row so the stop button can set stopCheck and end it. Helper functions
' turn the sheet's text into calculation inputs, and the workbook is saved and Excel closed when
' the loop finishes, is stopped, or meets an unreadable row.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Xml
Imports System.Globalization
Imports LAProducts

Public Class genSavingSuraksha

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The Excel instance and open workbook live in fields so the click handler can open, fill and
    ''' close them; stopCheck is set by the stop button and polled by the loop.
    ''' </summary>
    Dim excel_app As Excel.ApplicationClass
    Dim workbook As Excel.Workbook
    Dim stopCheck As Boolean

    ''' <summary>
    ''' Only the worksheet with exactly this name is processed.
    ''' </summary>
    Dim sheet_name As String = "E11_E12"

    ''' <summary>
    ''' Rows are read from sheet row 2 onward (counter + 1, with counter starting at 1), and each
    ''' row's results are written back onto that same row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateSSNGSV.Click

        '-----------------------------SAVING SURAKSHA-----------------------------------------

        stopCheck = False
        excel_app = New Excel.ApplicationClass
        Try
            ' The workbook must sit in the application's base directory; if opening fails, Excel
            ' is quit before rethrowing so no hidden Excel process keeps running.
            workbook = excel_app.Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory.ToString + "\Saving_Suraksha_JAN15_NEW.xls")
        Catch ex As Exception
            excel_app.Quit()
            Throw
        End Try
        ' FindSheet returns Nothing when the name is absent; the first Range call then throws, and
        ' the outer Catch ends the run, which still saves and closes the workbook.
        Dim sheet As Excel.Worksheet = FindSheet(workbook, sheet_name)
        Dim counter As Integer = 1
        excel_app.Visible = True
        ' Here row is the first output column (18, column R), not a sheet row; the second run's
        ' results start 11 columns later, at column 29.
        Dim row As Integer = 18
        Dim input As New TradInputParameter

        Try

            For u = 1 To 143963
                ' Pumps pending UI messages so btnStop_Click can run and set stopCheck while this
                ' loop holds the UI thread.
                System.Windows.Forms.Application.DoEvents()
                If stopCheck Then
                    Exit For
                End If
                ' Column M is parsed as a yyyyMMdd birth date. These reads sit outside the inner
                ' Try, so an empty cell (Value is Nothing) throws into the outer Catch and ends
                ' the whole loop, which is how the run stops at the end of the data.
                input.Age = getAge(sheet.Range("M" & counter + 1).Value.ToString())
                input.ModalPremium = sheet.Range("G" & counter + 1).Value.ToString()
                input.PremiumPaymentTerm = sheet.Range("J" & counter + 1).Value.ToString()
                input.PremiumPaymentFrequency = sheet.Range("H" & counter + 1).Value.ToString()
                input.PremiumPaymentFrequencyDesc = getPPFrequency(input.PremiumPaymentFrequency)
                input.Term = sheet.Range("I" & counter + 1).Value.ToString()
                input.ServiceTaxNotApplicable = False
                ' Any gender text containing an "f", in any letter case, maps to Female; every
                ' other text maps to Male.
                input.Gender = IIf(sheet.Range("N" & counter + 1).Value.ToString().ToLower().Contains("f"), "Female", "Male")
                input.SumAssured = sheet.Range("K" & counter + 1).Value.ToString()
                ' The multiple is the rounded ratio of sum assured to premium (for example, 100000
                ' over 10000 gives 10), and it is also used as the SA option.
                input.saMultiple = getSAMultiple(input.SumAssured, input.ModalPremium)
                input.SAOption = input.saMultiple
                Try

                    Dim outputV1 As New TraditionalOutputParameters
                    Dim outputV2 As New TraditionalOutputParameters

                    Dim Result() As TraditionalOutputParameters
                    ' One output element per policy year; writeData reads elements 0 to 4, so a
                    ' term under 5 throws, the inner Catch drops that row, and the loop continues.
                    ReDim Result(input.Term - 1)

                    ' The version flag is set before each GenerateEBI_SS call because both calls
                    ' share the same input, and this setting is the only thing that differs
                    ' between them.
                    dbUtility.setSSVersion(1)
                    outputV1 = Product.GenerateEBI_SS(input, Result)

                    Dim Result2() As TraditionalOutputParameters
                    ReDim Result2(input.Term - 1)

                    dbUtility.setSSVersion(2)
                    outputV2 = Product.GenerateEBI_SS(input, Result2)

                    ' Both result sets go on the sheet row just read: version 1 into columns 18 to
                    ' 27 and version 2 into columns 29 to 38.
                    writeData(Result, counter, row, sheet)
                    writeData(Result2, counter, row + 11, sheet)


                    ' The label changes only for rows that succeed, so a skipped row leaves the
                    ' previous count showing.
                    Me.lblStatusBar.Text = counter & "Success"
                Catch ex As Exception
                End Try
                counter = counter + 1
            Next

        Catch ex As Exception
        End Try
        ' Passing True saves the written results into the workbook before Excel is shut down.
        workbook.Close(True)
        excel_app.Quit()
        MessageBox.Show("Done")
        Me.Text = "Done"
    End Sub

    ''' <summary>
    ''' Writes value4 and then value8 into two adjacent cells on sheet row row + 1, starting at
    ''' column col.
    ''' </summary>
    Private Sub writeData(ByVal value8 As Integer, ByVal value4 As Integer, ByVal row As Integer, ByVal col As Integer, ByVal sheet As Excel.Worksheet)
        sheet.Cells(row + 1, col) = value4
        sheet.Cells(row + 1, col + 1) = value8
    End Sub

    ''' <summary>
    ''' Writes NonGuaranteedSurrenderValue1 for years 1 to 5 into col to col + 4 and
    ''' NonGuaranteedSurrenderValue2 for the same years into col + 5 to col + 9, all on sheet row
    ''' row + 1; the array needs at least five elements.
    ''' </summary>
    Private Sub writeData(ByRef Outputarra() As TraditionalOutputParameters, ByVal row As Integer, ByVal col As Integer, ByVal sheet As Excel.Worksheet)
        sheet.Cells(row + 1, col) = Outputarra(0).NonGuaranteedSurrenderValue1
        sheet.Cells(row + 1, col + 1) = Outputarra(1).NonGuaranteedSurrenderValue1
        sheet.Cells(row + 1, col + 2) = Outputarra(2).NonGuaranteedSurrenderValue1
        sheet.Cells(row + 1, col + 3) = Outputarra(3).NonGuaranteedSurrenderValue1
        sheet.Cells(row + 1, col + 4) = Outputarra(4).NonGuaranteedSurrenderValue1

        sheet.Cells(row + 1, col + 5) = Outputarra(0).NonGuaranteedSurrenderValue2
        sheet.Cells(row + 1, col + 6) = Outputarra(1).NonGuaranteedSurrenderValue2
        sheet.Cells(row + 1, col + 7) = Outputarra(2).NonGuaranteedSurrenderValue2
        sheet.Cells(row + 1, col + 8) = Outputarra(3).NonGuaranteedSurrenderValue2
        sheet.Cells(row + 1, col + 9) = Outputarra(4).NonGuaranteedSurrenderValue2
    End Sub

    ''' <summary>
    ''' Runs the calculation under the current version setting and returns only the last policy
    ''' year's output, at index Term - 1.
    ''' </summary>
    Private Function getNGSVvalue(ByRef ngsv4 As Integer, ByVal input As TradInputParameter) As TraditionalOutputParameters
        Dim outputV1 As New TraditionalOutputParameters
        Dim Result(0 To (input.Term - 1)) As TraditionalOutputParameters
        outputV1 = Product.GenerateEBI_SS(input, Result)

        Return Result(input.Term - 1)
    End Function

    ''' <summary>
    ''' Returns the date exactly age years before today as yyyy-MM-dd, whatever the machine culture.
    ''' </summary>
    Public Function calcDOB(ByVal age As Integer) As String
        Return Date.Now.AddYears(-(age)).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The result depends only on pre: a premium of 5000 gives 10000.
    ''' </summary>
    Public Function calcSA(ByVal age As Integer, ByVal pre As Integer) As Integer
        Return 2 * pre
    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing when the text can't be read as XML.
    ''' </summary>
    Function ConvertStringXMLToDataset(ByVal EbiXMLOutput As String) As DataSet

        Dim objDS As New DataSet
        ' Trim removes leading whitespace, which would otherwise make an XML declaration invalid.
        Dim xmlRdr As XmlTextReader = New XmlTextReader(New StringReader(EbiXMLOutput.Trim()))
        ' With no resolver, external DTDs and entities referenced by the text are not fetched.
        xmlRdr.XmlResolver = Nothing

        Try
            objDS.ReadXml(xmlRdr, XmlReadMode.Auto)
            Return objDS
        Catch ex As Exception
            objDS = Nothing
            Return objDS
        End Try

    End Function

    ''' <summary>
    ''' Returns the first worksheet whose name equals sheet_name, or Nothing if none matches.
    ''' </summary>
    Private Function FindSheet(ByVal workbook As Excel.Workbook, _
            ByVal sheet_name As String) As Excel.Worksheet

        ' run thru' the workbook worksheets collection
        For Each sheet As Excel.Worksheet In workbook.Sheets
            ' compare the name of each worksheet to the one we're given
            ' if they match return this worksheet
            If sheet.Name = sheet_name Then Return sheet
        Next sheet

        ' if u just can't find it ... then return nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Expects an eight-character yyyyMMdd string; "19850315" becomes "3/15/1985", which the
    ''' invariant culture reads as month/day/year, and a shorter string makes Substring throw.
    ''' </summary>
    Public Function getAge(ByVal dob As String) As Integer
        Dim year As String
        Dim day As String
        Dim month As String
        year = Convert.ToInt32(dob.Substring(0, 4))
        month = Convert.ToInt32(dob.Substring(4, 2))
        day = Convert.ToInt32(dob.Substring(6, 2))
        ' year, month and day are Strings holding the converted numbers, so leading zeros are gone
        ' and + concatenates them here.
        dob = month + "/" + day + "/" + year
        Return ageCalculation_IA(Convert.ToDateTime(dob, CultureInfo.InvariantCulture))
    End Function

    ''' <summary>
    ''' Starts from the difference in calendar years and subtracts one when this year's birthday is
    ''' still ahead. For example, a birth month equal to the current month with a birth day five
    ''' days later gives month 0 and day -5, so fake_month is -1 and the age drops by one.
    ''' </summary>
    Function ageCalculation_IA(ByVal date_of_birth As Date) As Integer
        Dim cur_date As Integer
        cur_date = Date.Today.Month.ToString()
        Dim cur_year As Integer = Date.Today.Year.ToString()
        Dim cur_day As Integer = Date.Today.Day.ToString()
        Dim year As Integer = Convert.ToInt16(cur_year) - Convert.ToInt16(date_of_birth.Year)
        Dim month As Short = Convert.ToInt16(cur_date) - Convert.ToInt16(date_of_birth.Month)
        Dim day As Short = Convert.ToInt16(cur_day) - Convert.ToInt16(date_of_birth.Day)
        '// If today is before the birthday in a year then age is (today's year - birthday's year - 1)
        '//If the value is negative, we know that his birthday has actually not yet passed.

        Dim fake_month As Short
        ' A birth day later in the month than today borrows one month from the month difference.
        If (day < 0) Then
            fake_month = month - 1
        Else
            fake_month = month
        End If

        Dim fake_day As Short
        If (fake_month < 0) Then
            fake_day = fake_month + 12
        Else
            fake_day = fake_month
        End If
        ' A negative month after borrowing means the birthday hasn't arrived yet this year.
        If (fake_month < 0) Then
            year = year - 1
        End If

        If (fake_day < 0) Then
            Return year - 1
        Else
            Return year
        End If
    End Function

    ''' <summary>
    ''' Maps 1, 2 and 12 to frequency names; any other value returns Nothing, because the function
    ''' result is never assigned.
    ''' </summary>
    Function getPPFrequency(ByVal ppf As Integer) As String
        If ppf = 1 Then
            getPPFrequency = "Yearly"
        Else
            If ppf = 2 Then
                getPPFrequency = "Half-Yearly"
            Else
                If ppf = 12 Then
                    getPPFrequency = "Monthly"
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Dividing by a zero premium gives Infinity or NaN instead of an error; converting that to
    ''' Integer overflows, and the Catch returns 10. A finite ratio is rounded to the nearest
    ''' integer with halves going to even, so 12.5 gives 12.
    ''' </summary>
    Function getSAMultiple(ByVal sa As Double, ByVal prem As Double) As Integer
        Try
            Return sa / prem
        Catch ex As Exception
            Return 10
        End Try

    End Function

    ''' <summary>
    ''' Only sets the flag; the loop sees it at the top of its next pass, after DoEvents.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        stopCheck = True
    End Sub

End Class
