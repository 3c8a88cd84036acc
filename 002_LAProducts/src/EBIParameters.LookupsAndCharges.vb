' Reads named numeric tables from the already-open binary parameter file and turns them into
' product charges, bonus rates and factors. Every lookup starts the same way: it finds the
' InfoHead entry whose name matches case- and space-insensitively, follows one redirect when that
' entry's type is 3, then reads 8-byte Doubles at offsets from the entry's lngArrayStart. Tables
' are stored column by column, with intArrayRow + 1 rows in each column, so the low-level readers
' and the key and range searches feed the many product-specific charge functions. InfoHead and
' intBinaryFile must be loaded and open before any call, and nothing here writes to them.
Partial Public Class EBIParameters


    ''' <summary>
    ''' Returns the intArrayRow of the named table, which is its last row index: the table holds
    ''' that many rows plus one. When no name matches, the result is 0, the same as for a one-row
    ''' table.
    ''' </summary>
    Public Function getUBoundRow(ByVal sParam As String) As Short

        Dim i As Short
        Dim iRow As Short
        Dim lPointer As Integer
        Dim dpointer As Double
        Dim iUbound As Short


        iUbound = UBound(InfoHead)

        For i = 0 To iUbound
            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then
                ' For type 3, the first Double at lngArrayStart is taken as the index of the
                ' InfoHead entry that really describes the data. i is switched to that entry
                ' before reading its size, and Exit For then ends the search.
                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dpointer, lPointer)
                    i = dpointer
                End If
                iRow = InfoHead(i).intArrayRow
                Exit For
            End If
        Next i

        getUBoundRow = iRow

    End Function


    ''' <summary>
    ''' Same search and redirect as getUBoundRow, but returns intArrayColumn, the last column index.
    ''' It also returns 0 when the name is not found.
    ''' </summary>
    Public Function getUBoundCol(ByVal sParam As String) As Short

        Dim i As Short
        Dim iCol As Short
        Dim lPointer As Integer
        Dim dpointer As Double
        Dim iUbound As Short


        iUbound = UBound(InfoHead)

        For i = 0 To iUbound
            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then
                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dpointer, lPointer)
                    i = dpointer
                End If
                iCol = InfoHead(i).intArrayColumn
                Exit For
            End If
        Next i

        getUBoundCol = iCol

    End Function

    ''' <summary>
    ''' Reads element iFirstP of the named table as an OLE Automation date. The element is the
    ''' Double at lngArrayStart + iFirstP * 8. If the name is not found, the default Date value is
    ''' returned.
    ''' </summary>
    Public Function getValueForDate(ByVal sParam As String, ByVal iFirstP As Short) As Date

        Dim i As Short
        Dim lPointer As Integer
        Dim dPointer As Double
        Dim dValue As Date
        Dim iUbound As Short

        iUbound = UBound(InfoHead)

        For i = 0 To iUbound
            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then

                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dPointer, lPointer)
                    i = dPointer
                End If

                lPointer = InfoHead(i).lngArrayStart + (iFirstP * 8)
                FileGet(intBinaryFile, dPointer, lPointer)
                dValue = Date.FromOADate(dPointer)

                Exit For

            End If

        Next i
        getValueForDate = dValue

    End Function

    ''' <summary>
    ''' Two-way lookup. The row is the one whose column-0 value equals iRowValue. The column is the
    ''' one whose row-0 value equals icolValue. It then reads the cell where they cross.
    ''' </summary>
    Public Function getValueByRowColLookup(ByVal sParam As String, ByVal iRowValue As Short, ByVal icolValue As Short) As Double

        Dim iTempRow As Short
        Dim iTempCol As Short
        Dim j As Short
        Dim k As Short
        Dim iRowNo As Short

        ' getRowNo returns 0 both for a match in row 0 and for no match at all, so a missing row
        ' key silently reads row 0.
        iTempRow = getRowNo(sParam, 0, iRowValue)
        iTempCol = getUBoundCol(sParam)
        k = getUBoundRow(sParam)

        For j = 0 To iTempCol
            ' With k + 1 rows per column, j * (k + 1), written (k * j) + j, is the flat position
            ' of row 0 in column j. For example, with k = 4 column 3 starts at position 15. The
            ' loop does not stop at the first hit, so the last matching column wins, and iRowNo
            ' stays 0 if none match.
            If icolValue = getValueForSArray(sParam, (k * j) + j) Then
                iRowNo = j
            End If
        Next

        getValueByRowColLookup = getValueForDArray(sParam, iTempRow, iRowNo)


    End Function

    ''' <summary>
    ''' Reads one cell of a column-major table. Columns are (intArrayRow + 1) * 8 bytes apart and
    ''' rows are 8 bytes apart. Returns 0 when the name is not found.
    ''' </summary>
    Public Function getValueForDArray(ByVal sParam As String, ByVal iRow As Short, ByVal iCol As Short) As Double

        Dim i As Short
        Dim lPointer As Long
        Dim dPointer As Double, dValue As Double
        Dim iUbound As Short

        iUbound = UBound(InfoHead)

        For i = 0 To iUbound

            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then

                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dPointer, lPointer)
                    i = dPointer
                End If

                ' Worked example: intArrayRow = 4 means 5 rows, so a column is 40 bytes. Row 2,
                ' column 3 is then at lngArrayStart + 16 + 120 = lngArrayStart + 136. No bounds
                ' check is made against intArrayRow or intArrayColumn.
                lPointer = InfoHead(i).lngArrayStart + ((iRow * 8) + (iCol * ((InfoHead(i).intArrayRow + 1) * 8)))
                FileGet(intBinaryFile, dPointer, lPointer)
                dValue = dPointer

                Exit For

            End If

        Next i

        getValueForDArray = dValue

    End Function


    ''' <summary>
    ''' Scans column 0 of the named table from row 0 to its last row and returns the first row whose
    ''' value equals dValue exactly. It returns 0 when the name or the value is not found.
    ''' </summary>
    Public Function getRowNo(ByVal sParam As String, ByVal iLookInCol As Short, ByVal dValue As Double) As Double

        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim iRowNo As Short
        Dim lPointer As Integer
        Dim dpointer As Double
        Dim iUbound As Short

        iUbound = UBound(InfoHead)

        For i = 0 To iUbound

            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then

                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dpointer, lPointer)
                    i = dpointer
                End If

                ' k is found by a second full search through getUBoundRow, which applies the same
                ' redirect, so it agrees with InfoHead(i).intArrayRow.
                k = getUBoundRow(sParam)

                Do While k >= j

                    lPointer = InfoHead(i).lngArrayStart + ((j * 8) + (0 * ((InfoHead(i).intArrayRow + 1) * 8)))
                    FileGet(intBinaryFile, dpointer, lPointer)
                    If dpointer = dValue Then
                        iRowNo = j
                        ' Inside the Do loop, Exit For leaves both the row scan and the outer name
                        ' search at once.
                        Exit For
                    End If
                    j = j + 1

                Loop

                Exit For

            End If

        Next i

        getRowNo = iRowNo

    End Function

    ''' <summary>
    ''' Key-column lookup: the first row whose column-0 value equals dValue exactly gives the
    ''' answer, which is that row's value in column iLookInCol. It returns 0 if the table or the key
    ''' is missing, so a zero result can also mean "not found".
    ''' </summary>
    Public Function getValueLookUp(ByVal sParam As String, ByVal iLookInCol As Short, ByVal dValue As Double) As Double

        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim iRowNo As Short
        Dim lPointer As Integer
        Dim dpointer As Double, dvalue1 As Double
        Dim iUbound As Short

        iUbound = UBound(InfoHead)

        For i = 0 To iUbound

            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then

                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dpointer, lPointer)
                    i = dpointer
                End If

                k = getUBoundRow(sParam)
                Do While k >= j

                    lPointer = InfoHead(i).lngArrayStart + ((j * 8) + (0 * ((InfoHead(i).intArrayRow + 1) * 8)))

                    FileGet(intBinaryFile, dpointer, lPointer)

                    If dpointer = dValue Then
                        ' The same row offset plus iLookInCol column strides selects the cell in
                        ' the requested column of the matched row.
                        lPointer = InfoHead(i).lngArrayStart + ((j * 8) + (iLookInCol * ((InfoHead(i).intArrayRow + 1) * 8)))
                        FileGet(intBinaryFile, dpointer, lPointer)
                        dvalue1 = dpointer
                        Exit For
                    End If
                    j = j + 1

                Loop

                Exit For

            End If

        Next i

        getValueLookUp = dvalue1

    End Function

    ''' <summary>
    ''' Range lookup: the first row, counting from 0, where the value in column iLBoundLookUpCol is
    ''' at most dValue and the value in column iUBoundLookUpCol is at least dValue. It then returns
    ''' that row's value in column iPickUpCOl.
    ''' </summary>
    Public Function getValueRangeLookUp(ByVal sParam As String, ByVal iLBoundLookUpCol As Short, ByVal iUBoundLookUpCol As Short, _
                                ByVal iPickUpCOl As Short, ByVal dValue As Double) As Double

        Dim dLBoundValue As Double
        Dim dUBoundValue As Double
        Dim i As Short
        Dim j As Short
        Dim iUboundRow As Short
        Dim iUboundCol As Short

        iUboundCol = getUBoundCol(sParam)
        iUboundRow = getUBoundRow(sParam)

        For i = 0 To iUboundRow

            dLBoundValue = getValueForDArray(sParam, i, iLBoundLookUpCol)
            dUBoundValue = getValueForDArray(sParam, i, iUBoundLookUpCol)

            ' Both bounds are inclusive. With bands 0–49999 and 50000–99999, the value 50000 falls
            ' in the second band, and 49999.5 falls in neither.
            If (dLBoundValue <= dValue) And (dUBoundValue >= dValue) Then
                Exit For
            End If

        Next i

        ' A For loop that ends without Exit For leaves i at iUboundRow + 1, which marks that no
        ' band matched, so 0 is returned.
        If i > iUboundRow Then
            getValueRangeLookUp = 0
        Else
            getValueRangeLookUp = getValueForDArray(sParam, i, iPickUpCOl)
        End If

    End Function

    ''' <summary>
    ''' Builds a string from every element of a one-column table. Each Double goes through
    ''' StrProcDecode and is put in front of the text built so far. The decoded element 0 therefore
    ''' ends up last and the final element first. An empty string comes back when the name is
    ''' missing.
    ''' </summary>
    Public Function getValueForString(ByVal sParam As String) As String

        Dim i As Short
        Dim j As Short
        Dim iRow As Short
        Dim lPointer As Integer
        Dim dPointer, dvalue As Double
        Dim iUbound As Short
        Dim strValue As String

        iUbound = UBound(InfoHead)

        For i = 0 To iUbound

            If UCase(Trim(InfoHead(i).strArrayName)) = UCase(Trim(sParam)) Then

                If InfoHead(i).intArrayType = 3 Then
                    lPointer = InfoHead(i).lngArrayStart
                    FileGet(intBinaryFile, dPointer, lPointer)
                    i = dPointer
                End If

                For j = 0 To InfoHead(i).intArrayRow
                    lPointer = InfoHead(i).lngArrayStart + (j * 8)
                    FileGet(intBinaryFile, dPointer, lPointer)

                    strValue = StrProcDecode(dPointer) & strValue

                Next j

                Exit For

            End If

        Next i

        getValueForString = strValue

    End Function

    ''' <summary>
    ''' Premium times a single-value rate. The rate is chosen by premium band and by year: year 1,
    ''' year 2, or year 3 and on. A premium of exactly 50000 uses the above-50K tables. Years 0 or
    ''' below match no branch and return 0.
    ''' </summary>
    Public Function getInitialChargesForLifetime(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        'Premium allocation charges
        If dPremiumAmount < 50000 Then
            If iYear = 1 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_below_50K_Yr1", 0)
            ElseIf iYear = 2 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_below_50K_Yr2", 0)
            ElseIf iYear >= 3 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_below_50K_aboveYr3", 0)
            End If
        Else
            If iYear = 1 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_above_50K_Yr1", 0)
            ElseIf iYear = 2 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_above_50K_Yr2", 0)
            ElseIf iYear >= 3 Then
                getInitialChargesForLifetime = dPremiumAmount * getValueForSArray("LFT_IC_above_50K_aboveYr3", 0)
            End If
        End If

    End Function

    Public Function getInitialChargesForLifetimePlus(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Dim dtempPercent As Double

        ' The year is the key matched against column 0, and the rate comes from column 1. A year
        ' that is missing from the table gives a rate of 0 and so no charge.
        dtempPercent = getValueLookUp("LFTP_PremiumAllocationCharges", 1, iYear)
        getInitialChargesForLifetimePlus = dtempPercent * dPremiumAmount

    End Function
    ''' <summary>
    ''' Starts with the by-year rate from column 1 and then, if the premium falls inside the
    ''' inclusive bounds in columns 0 and 1 of rows 1 to 3, replaces it with that row's rate in
    ''' column iYear + 1. The first lookup's rate stays only when no band matches.
    ''' </summary>
    Public Function getInitialChargesForSKUL(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dUpperBound, dLowerBound As Double
        Dim i As Short
        Dim dtempPercent As Double


        dtempPercent = getValueLookUp("SKUL_PremiumAllocationCharges", 1, iYear)

        For i = 1 To 3

            dLowerBound = getValueForDArray("SKUL_PremiumAllocationCharges", i, 0)
            dUpperBound = getValueForDArray("SKUL_PremiumAllocationCharges", i, 1)

            If (dPremiumAmount >= dLowerBound) And (dPremiumAmount <= dUpperBound) Then
                ' Year columns start at 2 because columns 0 and 1 hold the band bounds. For
                ' example, a premium in row 2's band in year 3 reads column 4.
                dtempPercent = getValueForDArray("SKUL_PremiumAllocationCharges", i, iYear + 1)
                Exit For
            End If
        Next i

        getInitialChargesForSKUL = dtempPercent * dPremiumAmount

    End Function

    ''' <summary>
    ''' Same band scheme as getInitialChargesForSKUL, but the band rows checked are 1 to 4. The year
    ''' rate is in column iYear + 1, and the by-year lookup is kept when no band matches.
    ''' </summary>
    Public Function getInitialChargesForSKSP(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dUpperBound, dLowerBound As Double
        Dim i As Short
        Dim dtempPercent As Double

        dtempPercent = getValueLookUp("SKSP_PremiumAllocationCharges", 1, iYear)

        For i = 1 To 4
            dLowerBound = getValueForDArray("SKSP_PremiumAllocationCharges", i, 0)
            dUpperBound = getValueForDArray("SKSP_PremiumAllocationCharges", i, 1)

            If (dPremiumAmount >= dLowerBound) And (dPremiumAmount <= dUpperBound) Then
                dtempPercent = getValueForDArray("SKSP_PremiumAllocationCharges", i, iYear + 1)
                Exit For
            End If
        Next i
        getInitialChargesForSKSP = dtempPercent * dPremiumAmount
    End Function

    ''' <summary>
    ''' Same band scheme, but scanning rows 0 to 3 of the LLSR table. A band hit takes column iYear
    ''' + 1, otherwise the key lookup on iYear stays.
    ''' </summary>
    Public Function getInitialChargesForLLSR(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dUpperBound, dLowerBound As Double
        Dim i As Short
        Dim dtempPercent As Double

        dtempPercent = getValueLookUp("LLSR_PremiumAllocationCharges", 1, iYear)

        For i = 0 To 3
            dLowerBound = getValueForDArray("LLSR_PremiumAllocationCharges", i, 0)
            dUpperBound = getValueForDArray("LLSR_PremiumAllocationCharges", i, 1)

            If (dPremiumAmount >= dLowerBound) And (dPremiumAmount <= dUpperBound) Then
                dtempPercent = getValueForDArray("LLSR_PremiumAllocationCharges", i, iYear + 1)
                Exit For
            End If
        Next i
        getInitialChargesForLLSR = dtempPercent * dPremiumAmount
    End Function

    ''' <summary>
    ''' Bands in rows 0 to 3 as for LLSR. A band hit always takes column 2 whatever the year, so
    ''' iYear only matters through the first key lookup when no band matches.
    ''' </summary>
    Public Function getInitialChargesForWA(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dUpperBound, dLowerBound As Double
        Dim i As Short
        Dim dtempPercent As Double

        dtempPercent = getValueLookUp("WA_PremiumAllocationCharges", 1, iYear)

        For i = 0 To 3
            dLowerBound = getValueForDArray("WA_PremiumAllocationCharges", i, 0)
            dUpperBound = getValueForDArray("WA_PremiumAllocationCharges", i, 1)

            If (dPremiumAmount >= dLowerBound) And (dPremiumAmount <= dUpperBound) Then
                dtempPercent = getValueForDArray("WA_PremiumAllocationCharges", i, 2)
                Exit For
            End If
        Next i
        getInitialChargesForWA = dtempPercent * dPremiumAmount
    End Function

    Public Function getInitialChargesForLFTS(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Dim dtempPercent As Double
        Dim iUboundCol As Short

        'Premium allocation charges
        iUboundCol = getUBoundCol("LFTS_PremiumAllocationCharges")
        ' The premium picks the row by range on columns 0 and 1, and the year picks column iYear +
        ' 1, capped at the last column. For example, with last column 5, year 2 reads column 3 and
        ' years 5 and later read column 5. An unmatched premium gives 0.
        dtempPercent = getValueRangeLookUp("LFTS_PremiumAllocationCharges", 0, 1, IIf(iYear < iUboundCol, iYear + 1, iUboundCol), dPremiumAmount)
        getInitialChargesForLFTS = dtempPercent * dPremiumAmount

    End Function

    ''' <summary>
    ''' Years 1 to 5 map to rows 0 to 4. iType 3 takes column 1 and any other type takes column 2.
    ''' The table holds percentages, hence * 0.01. Years after 5 are free of charge, and iYear is
    ''' assumed to be at least 1.
    ''' </summary>
    Public Function getInitialChargesForPRLG(ByVal dPremiumAmount As Double, ByVal iYear As Short, ByVal iType As Short) As Double

        If iType = 3 Then
            Select Case iYear
                Case Is <= 5
                    getInitialChargesForPRLG = dPremiumAmount * getValueForDArray("PRLG_PremiumAllocationCharges", iYear - 1, 1) * 0.01
                Case Else
                    getInitialChargesForPRLG = 0
            End Select
        Else
            Select Case iYear
                Case Is <= 5
                    getInitialChargesForPRLG = dPremiumAmount * getValueForDArray("PRLG_PremiumAllocationCharges", iYear - 1, 2) * 0.01
                Case Else
                    getInitialChargesForPRLG = 0
            End Select
        End If

    End Function

    ''' <summary>
    ''' Years 1 to 10 read rows 0 to 9 of column 1 as a plain fraction, without the 0.01 scaling
    ''' used for PRLG. Later years return 0.
    ''' </summary>
    Public Function getInitialChargesForHS(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Select Case iYear
            Case Is <= 10
                getInitialChargesForHS = dPremiumAmount * getValueForDArray("HS_PremiumAllocationCharges", iYear - 1, 1)
            Case Else
                getInitialChargesForHS = 0
        End Select

    End Function

    ''' <summary>
    ''' Years 1 to 11 use the table rate from row iYear - 1. Later years use a fixed 0.06. Both are
    ''' scaled by 1.103. For example, year 12 with premium 1000 gives 1000 * 0.06 * 1.103 = 66.18.
    ''' </summary>
    Public Function getInitialChargesForHSFS(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Select Case iYear
            Case Is <= 11
                getInitialChargesForHSFS = dPremiumAmount * getValueForDArray("HSFS_PremiumAllocationCharges", iYear - 1, 1) * 1.103
            Case Else
                getInitialChargesForHSFS = dPremiumAmount * 0.06 * 1.103
        End Select

    End Function

    ''' <summary>
    ''' Year 1 uses element 0, year 2 element 1, and every other year, including 0 or negative ones,
    ''' uses element 2.
    ''' </summary>
    Public Function getInitialChargesForISL(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Dim dTempPercent As Double

        If iYear = 1 Then
            dTempPercent = getValueForSArray("ISL_PremiumAllocationFactor", 0)
        ElseIf iYear = 2 Then
            dTempPercent = getValueForSArray("ISL_PremiumAllocationFactor", 1)
        Else
            dTempPercent = getValueForSArray("ISL_PremiumAllocationFactor", 2)
        End If
        getInitialChargesForISL = dPremiumAmount * dTempPercent

    End Function

    Public Function getInitialChargesForISCB(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Dim dTempPercent As Double

        If iYear = 1 Then
            dTempPercent = getValueForSArray("ISCB_PremiumAllocationFactor", 0)
        ElseIf iYear = 2 Then
            dTempPercent = getValueForSArray("ISCB_PremiumAllocationFactor", 1)
        Else
            dTempPercent = getValueForSArray("ISCB_PremiumAllocationFactor", 2)
        End If
        getInitialChargesForISCB = dPremiumAmount * dTempPercent

    End Function


    ''' <summary>
    ''' Year bands map to elements: 1 to 0, 2–3 to 1, 4–10 to 2. Anything else, including 0 or
    ''' negative years, maps to 3. For example, year 7 uses element 2.
    ''' </summary>
    Public Function getInitialChargesForAN(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        Dim dTempPercent As Double

        If iYear = 1 Then
            dTempPercent = getValueForSArray("AN_PremiumAllocationFactor", 0)
        ElseIf iYear = 2 Or iYear = 3 Then
            dTempPercent = getValueForSArray("AN_PremiumAllocationFactor", 1)
        ElseIf iYear >= 4 And iYear <= 10 Then
            dTempPercent = getValueForSArray("AN_PremiumAllocationFactor", 2)
        Else
            dTempPercent = getValueForSArray("AN_PremiumAllocationFactor", 3)
        End If
        getInitialChargesForAN = dPremiumAmount * dTempPercent

    End Function

    ''' <summary>
    ''' Scenario 0 selects element 0, and every other scenario value selects element 1. The ISCB and
    ''' AN versions below follow the same rule.
    ''' </summary>
    Public Function getsFundValueFactorForISL(ByVal iScenario_ISL As Short) As Double

        If iScenario_ISL = 0 Then
            getsFundValueFactorForISL = getValueForSArray("ISL_FundValueFactor", 0)
        Else
            getsFundValueFactorForISL = getValueForSArray("ISL_FundValueFactor", 1)
        End If

    End Function


    Public Function getsFundValueFactorForISCB(ByVal iScenario_ISCB As Short) As Double

        If iScenario_ISCB = 0 Then
            getsFundValueFactorForISCB = getValueForSArray("ISCB_FundValueFactor", 0)
        Else
            getsFundValueFactorForISCB = getValueForSArray("ISCB_FundValueFactor", 1)
        End If

    End Function

    Public Function getsFundValueFactorForAN(ByVal iScenario_ISCB As Short) As Double

        If iScenario_ISCB = 0 Then
            getsFundValueFactorForAN = getValueForSArray("AN_FundValueFactor", 0)
        Else
            getsFundValueFactorForAN = getValueForSArray("AN_FundValueFactor", 1)
        End If

    End Function

    ''' <summary>
    ''' Gives one cash flow per policy year. While iTerm &gt; iPolicyYear - 1, that is each year up
    ''' to the term, the premium plus top-up is paid out as a negative amount. The year right after
    ''' the term returns the fund value. Later years give 0. A policy year of 0 or less returns 0.
    ''' None of the ByRef arguments are changed.
    ''' </summary>
    Public Function getIRRForISL(ByRef iTerm As Short, ByRef iPolicyYear As Short, ByRef dPremium As Double, ByRef dTopUp As Double, _
                                 ByRef dUnitFundValue As Double, ByRef dAdditionalCredits As Double) As Double

        If iPolicyYear = 1 Then
            If iTerm > iPolicyYear - 1 Then
                getIRRForISL = -1 * (dPremium + dTopUp)
            ElseIf iTerm = iPolicyYear - 1 Then
                getIRRForISL = dUnitFundValue
            Else
                getIRRForISL = 0
            End If
        ElseIf iPolicyYear >= 2 Then
            If iTerm > iPolicyYear - 1 Then
                getIRRForISL = -1 * (dPremium + dTopUp)
            ElseIf iTerm = iPolicyYear - 1 Then
                ' From year 2 on, the final flow also adds dAdditionalCredits. For example, term
                ' 10 at policy year 11 gives dUnitFundValue + dAdditionalCredits.
                getIRRForISL = dUnitFundValue + dAdditionalCredits
            Else
                getIRRForISL = 0
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the single rate in element 0 of LFTP_BonusRates when year i appears anywhere in
    ''' LFTP_BonusYears, and 0 otherwise. The loop's upper bound is read once before looping. The
    ''' LFTS, SKUL and LTSP versions below differ only in their table names.
    ''' </summary>
    Public Function getBonusRate_LFTP(ByVal i As Short, ByVal dSumOfFundValues_LFTP As Double) As Double

        Dim iFlag As Boolean
        Dim j As Short

        iFlag = False

        For j = 0 To getUBoundRow("LFTP_BonusYears")
            If i = getValueForSArray("LFTP_BonusYears", j) Then
                iFlag = True
            End If
        Next j

        If iFlag = True Then
            getBonusRate_LFTP = getValueForSArray("LFTP_BonusRates", 0)
        Else
            getBonusRate_LFTP = 0
        End If

    End Function

    Public Function getBonusRate_LFTS(ByVal i As Short, ByVal dSumOfFundValues_LFTP As Double) As Double

        Dim iFlag As Boolean
        Dim j As Short

        iFlag = False

        For j = 0 To getUBoundRow("LFTS_BonusYears")
            If i = getValueForSArray("LFTS_BonusYears", j) Then
                iFlag = True
            End If
        Next j

        If iFlag = True Then
            getBonusRate_LFTS = getValueForSArray("LFTS_BonusRates", 0)
        Else
            getBonusRate_LFTS = 0
        End If

    End Function

    ''' <summary>
    ''' Hard-coded bonus rates keyed by PPT and year i. Only PPT 3, 5, 7 and 10 at the listed years
    ''' pay anything. For example, PPT 7 at year 12 gives 0.02, while PPT 7 at year 10 gives 0.
    ''' </summary>
    Public Function getBonusRate_PRLG( _
                                ByVal i As Short, _
                                ByVal dSumOfFundValues_INS As Double, ByVal PPT As Short) As Double

        If PPT = 3 And i = 6 Then
            getBonusRate_PRLG = 0.005
        ElseIf PPT = 5 And (i = 5 Or i = 8 Or i = 10) Then
            Select Case i
                Case 5
                    getBonusRate_PRLG = 0.0025
                Case 8
                    getBonusRate_PRLG = 0.005
                Case 10
                    getBonusRate_PRLG = 0.01
            End Select
        ElseIf PPT = 7 And (i = 7 Or i = 12 Or i = 15) Then
            Select Case i
                Case 7
                    getBonusRate_PRLG = 0.01
                Case 12
                    getBonusRate_PRLG = 0.02
                Case 15
                    getBonusRate_PRLG = 0.025
            End Select
        ElseIf PPT = 10 And (i = 10 Or i = 15 Or i = 20) Then
            Select Case i
                Case 10
                    getBonusRate_PRLG = 0.02
                Case 15
                    getBonusRate_PRLG = 0.03
                Case 20
                    getBonusRate_PRLG = 0.035
            End Select
        Else
            getBonusRate_PRLG = 0
        End If

    End Function

    Public Function getBonusRate_SKUL(ByVal i As Short, ByVal dSumOfFundValues_LFTP As Double) As Double

        Dim iFlag As Boolean
        Dim j As Short

        iFlag = False

        For j = 0 To getUBoundRow("SKUL_BonusYears")
            If i = getValueForSArray("SKUL_BonusYears", j) Then
                iFlag = True
            End If
        Next j

        If iFlag = True Then
            getBonusRate_SKUL = getValueForSArray("SKUL_BonusRates", 0)
        Else
            getBonusRate_SKUL = 0
        End If

    End Function

    Public Function getBonusRate_LTSP(ByVal i As Short, ByVal dSumOfFundValues_LTSP As Double) As Double

        Dim iFlag As Boolean
        Dim j As Short

        iFlag = False

        For j = 0 To getUBoundRow("LTSP_BonusYears")
            If i = getValueForSArray("LTSP_BonusYears", j) Then
                iFlag = True
            End If
        Next j

        If iFlag = True Then
            getBonusRate_LTSP = getValueForSArray("LTSP_BonusRates", 0)
        Else
            getBonusRate_LTSP = 0
        End If

    End Function

    ''' <summary>
    ''' Rate per thousand sum assured from column 1 at row iAge + 2, addressed by position rather
    ''' than by key. For example, age 30 reads row 32. A negative sum assured is treated as 0.
    ''' </summary>
    Public Function getMortalityChargesForLTSP(ByVal dSumAssured As Double, ByVal iAge As Short, ByVal iGender As Short) As Double

        If dSumAssured < 0 Then
            dSumAssured = 0
        End If
        getMortalityChargesForLTSP = getValueForDArray("LTSP_MortalityCharges", iAge + 2, 1) / 1000 * dSumAssured

    End Function

    ''' <summary>
    ''' Rate per thousand sum assured, keyed by age in column 0 of LFTP_MortalityCharges and read
    ''' from column 1. Ages under 7 are charged nothing. A negative result is floored at 0.
    ''' </summary>
    Public Function getMortalityChargesForLFTP(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                            ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                            ByVal iAge As Short, ByVal iGender As Short) As Double

        Dim dMortalityCharges As Double

        dMortalityCharges = 0.0

        If iAge < 7 Then
            dMortalityCharges = 0
            getMortalityChargesForLFTP = dMortalityCharges
            Exit Function
        End If

        ' Gender 2 is looked up two years younger. Because ages under 7 already returned, this
        ' always subtracts here. For example, age 40 uses the row keyed 38. An age missing from
        ' the table gives a 0 rate.
        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        dMortalityCharges = dSumAssured * getValueLookUp("LFTP_MortalityCharges", 1, iAge) / 1000

        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If

        getMortalityChargesForLFTP = dMortalityCharges

    End Function

    ''' <summary>
    ''' Same age rules as getMortalityChargesForLFTP and the same LFTP_MortalityCharges table, but
    ''' the per-thousand rate is applied to dPremiumAmount instead of dSumAssured.
    ''' </summary>
    Public Function getMortalityChargesForLFTS(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                            ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                            ByVal iAge As Short, ByVal iGender As Short) As Double

        Dim dMortalityCharges As Double

        dMortalityCharges = 0.0

        If iAge < 7 Then
            dMortalityCharges = 0
            getMortalityChargesForLFTS = dMortalityCharges
            Exit Function
        End If

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        dMortalityCharges = dPremiumAmount * getValueLookUp("LFTP_MortalityCharges", 1, (iAge)) / 1000
        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If

        If iAge < 7 And iGender = 1 Then
            dMortalityCharges = 0
        End If
        getMortalityChargesForLFTS = dMortalityCharges

    End Function

    ''' <summary>
    ''' Rate per thousand applied to the premium, keyed by age. Gender 2 at age 7 or 8 uses age 7,
    ''' and other ages of 2 and above drop by two. For example, 8 gives 7, 9 gives 7 and 10 gives 8.
    ''' A negative result is floored at 0.
    ''' </summary>
    Public Function getMortalityChargesForPRLG(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                           ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                           ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dMortalityCharges As Double
        dMortalityCharges = 0.0

        If iGender = 2 And iAge >= 2 Then
            If iAge = 7 Or iAge = 8 Then
                iAge = 7
            Else
                iAge = iAge - 2
            End If
        End If

        dMortalityCharges = dPremiumAmount * getValueLookUp("PRLG_MortalityCharges", 1, iAge) / 1000

        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If
        getMortalityChargesForPRLG = dMortalityCharges
    End Function


    ''' <summary>
    ''' Rate per thousand sum assured keyed by age. Gender 2 aged 2 or more uses the age two years
    ''' lower. Unlike the LFTP version there is no under-7 cut-off, and a missing age gives 0. The
    ''' SKSP version below is the same on its own table.
    ''' </summary>
    Public Function getMortalityChargesForSKUL(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                            ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                            ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dMortalityCharges As Double
        dMortalityCharges = 0.0

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        dMortalityCharges = dSumAssured * getValueLookUp("SKUL_MortalityCharges", 1, iAge) / 1000
        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If

        getMortalityChargesForSKUL = dMortalityCharges

    End Function

    Public Function getMortalityChargesForSKSP(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                            ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                            ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dMortalityCharges As Double
        dMortalityCharges = 0.0

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        dMortalityCharges = dSumAssured * getValueLookUp("SKSP_MortalityCharges", 1, iAge) / 1000
        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If

        getMortalityChargesForSKSP = dMortalityCharges

    End Function

    ''' <summary>
    ''' Same gender-2 age mapping as PRLG, where 7 and 8 both become 7, but applied to the sum
    ''' assured with the LLSR table. A negative result is floored at 0.
    ''' </summary>
    Public Function getMortalityChargesForLLSR(ByVal dSumAssured As Double, ByVal dFundValue As Double, _
                                            ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, _
                                            ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dMortalityCharges As Double
        dMortalityCharges = 0.0

        If iGender = 2 And iAge >= 2 Then
            If iAge = 7 Or iAge = 8 Then
                iAge = 7
            Else
                iAge = iAge - 2
            End If
        End If

        dMortalityCharges = dSumAssured * getValueLookUp("LLSR_MortalityCharges", 1, iAge) / 1000
        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If

        getMortalityChargesForLLSR = dMortalityCharges

    End Function

    ''' <summary>
    ''' Per-thousand rate keyed by age, with gender 2 two years younger, applied to dValue and
    ''' scaled by 1.103. For example, dValue 100000 at a rate of 2 gives 220.6.
    ''' </summary>
    Public Function getMortalityChargesForWA(ByVal dValue As Double, ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dMortalityCharges As Double
        dMortalityCharges = 0.0

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        dMortalityCharges = dValue * getValueLookUp("WA_MortalityCharges", 1, iAge) / 1000 * 1.103
        If dMortalityCharges < 0 Then
            dMortalityCharges = 0
        End If
        getMortalityChargesForWA = dMortalityCharges
    End Function

    ''' <summary>
    ''' Two-way table: age, adjusted two years down for gender 2, is the row key, and iTerm is
    ''' matched against the row-0 header to pick the column. The rate is per thousand of dIBRSA. An
    ''' unmatched term falls back to column 0. The SKSP version below is the same on its own table.
    ''' </summary>
    Public Function getIBRChargesForSKUL(ByVal iAge As Short, _
                                         ByVal dIBRSA As Double, _
                                         ByVal iGender As Short, _
                                         ByVal iTerm As Short, ByVal i As Short) As Double

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        getIBRChargesForSKUL = getValueByRowColLookup("SKUL_FIBR", iAge, iTerm) * dIBRSA / 1000

    End Function

    Public Function getIBRChargesForSKSP(ByVal iAge As Short, _
                                         ByVal dIBRSA As Double, _
                                         ByVal iGender As Short, _
                                         ByVal iTerm As Short, ByVal i As Short) As Double

        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If

        getIBRChargesForSKSP = getValueByRowColLookup("SKSP_FIBR", iAge, iTerm) * dIBRSA / 1000

    End Function

    ''' <summary>
    ''' The annual premium is capped at 1,000,000, and the rate is applied per thousand then times
    ''' 10. For example, a premium of 2,000,000 at a rate of 0.5 gives 0.5 * 1000 * 10 = 5000.
    ''' Unlike the SKSP version below, no gender age adjustment is made here.
    ''' </summary>
    Public Function getWOPRChargesForSKUL(ByVal iAge As Short, ByVal dAnnualPremium As Double, _
                                            ByVal iGender As Short, ByVal iTerm As Short, ByVal i As Short) As Double
        If dAnnualPremium > 1000000 Then
            dAnnualPremium = 1000000
        End If
        getWOPRChargesForSKUL = getValueByRowColLookup("SKUL_WOPR", iAge, iTerm) * dAnnualPremium / 1000 * 10

    End Function
    ''' <summary>
    ''' Same as getWOPRChargesForSKUL, but gender 2 aged 2 or more is looked up two years younger
    ''' before the age-by-term lookup.
    ''' </summary>
    Public Function getWOPRChargesForSKSP(ByVal iAge As Short, ByVal dAnnualPremium As Double, _
                                            ByVal iGender As Short, ByVal iTerm As Short, ByVal i As Short) As Double
        If iGender = 2 And iAge >= 2 Then
            iAge = iAge - 2
        End If
        If dAnnualPremium > 1000000 Then
            dAnnualPremium = 1000000
        End If
        getWOPRChargesForSKSP = getValueByRowColLookup("SKSP_WOPR", iAge, iTerm) * dAnnualPremium / 1000 * 10

    End Function

    ''' <summary>
    ''' Premium capped at 1,000,000, with the rate per thousand from the age-by-term table. The
    ''' charge applies only while iAge + i - 1 is at most 70. For example, age 45 is charged at i =
    ''' 26, giving 70, and charged nothing at i = 27, giving 71.
    ''' </summary>
    Public Function getPPChargesForSKUL(ByVal iAge As Short, ByVal dAnnualPremium As Double, _
                                            ByVal iGender As Short, ByVal iTerm As Short, ByVal i As Short) As Double

        If dAnnualPremium > 1000000 Then
            dAnnualPremium = 1000000
        End If

        If iAge + i - 1 <= 70 Then
            getPPChargesForSKUL = getValueByRowColLookup("SKUL_PPayorRates", iAge, iTerm) * dAnnualPremium / 1000
        Else
            getPPChargesForSKUL = 0.0
        End If

    End Function

    ''' <summary>
    ''' iYear is used directly as the element index, so year 0 reads the first element. The LFTS and
    ''' LTM versions below work the same way on their own tables.
    ''' </summary>
    Public Function getInvestmentManagmentChargesForLFTP(ByVal iYear As Short) As Double

        getInvestmentManagmentChargesForLFTP = getValueForSArray("LFTP_InvestmentMgmtCharges", iYear)
    End Function

    Public Function getInvestmentManagmentChargesForLFTS(ByVal iYear As Short) As Double

        getInvestmentManagmentChargesForLFTS = getValueForSArray("LFTS_InvestmentMgmtCharges", iYear)

    End Function

    Public Function getInvestmentManagmentChargesForLTM(ByVal iYear As Short) As Double

        getInvestmentManagmentChargesForLTM = getValueForSArray("LTM_Investmanagementchares", iYear)

    End Function
End Class
