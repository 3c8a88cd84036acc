' Computes rate and factor values for the products keyed "AB" and "ss": commission rates by
' premium-paying term and policy year, a weighted sum of two arrays, surrender value factors by
' term band and age, and values read from a Jet (Access) database. getGMBTableValue, getLICValue,
' GMB_TableOutput_ss and getNGSVValues_ss each open their own OleDb connection to
' dbUtility.getDbPath and close it in a Finally block, so no connection is shared between calls.
' Rows are chosen either by a searchString parameter or by a key built from zero-padded inputs.
' Any column name built from caller input passes through columnName before it is placed in
' brackets in the SQL.
Imports System
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic
Imports System.Boolean
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class macro

    ''' <summary>
    ''' Picks a commission rate from the premium-paying term iPPT and the policy year iYEAR. For
    ''' iPPT = 1, all three sales-channel branches give 0.05 in year 1 and 0 afterwards, so the
    ''' channel does not change the result as written. A term of 12, or any term not listed, gives 0
    ''' in every year.
    ''' </summary>
    Public Shared Function COMM_AB(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

        If iPPT = 1 Then
            If SALES_CHNL = "CA" Or SALES_CHNL = "CA and Brokers" Or SALES_CHNL = "Agency" Then
                If iYEAR = 1 Then
                    COMM_AB = 0.05
                Else
                    COMM_AB = 0
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM_AB = 0.05
                Else : COMM_AB = 0
                End If
            Else
                If iYEAR = 1 Then
                    COMM_AB = 0.05
                Else
                    COMM_AB = 0
                End If
            End If
        ElseIf iPPT = 7 Or iPPT = 5 Then
            ' Terms 5 and 7 pay 0.1 in year 1 and 0.05 in every later year.
            If iYEAR = 1 Then
                COMM_AB = 0.1
            Else
                COMM_AB = 0.05
            End If
        ElseIf iPPT = 10 Or iPPT = 15 Then
            ' Terms 10 and 15 pay the higher rate for two years, so iYEAR = 2 gives 0.15 and iYEAR
            ' = 3 gives 0.05.
            If iYEAR = 1 Or iYEAR = 2 Then
                COMM_AB = 0.15
            Else
                COMM_AB = 0.05
            End If
        Else
            COMM_AB = 0
        End If
    End Function

    ''' <summary>
    ''' Multiplies the arrays element by element and sums the products, so {2, 3} with {0.5, 0.1}
    ''' gives 1 + 0.3 = 1.3. The length comes from BE_VAL alone, so ASS_MIX must have at least as
    ''' many elements. An empty BE_VAL returns 0.
    ''' </summary>
    Public Shared Function SumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double
        Dim intCount As Short, BE_VAL1 As Double
        SumProduct = 0

        For intCount = 0 To BE_VAL.Length - 1
            BE_VAL1 = BE_VAL(intCount) * ASS_MIX(intCount)
            SumProduct += BE_VAL1
        Next

    End Function


    ''' <summary>
    ''' Returns four values for product "AB": TW_GMB_FER, APE and GMB from the single-premium or
    ''' regular-premium table, then a scaled table value. Any other productId skips the Select body
    ''' and returns four zeros.
    ''' </summary>
    Private Function getGMBTableValue(ByVal productId As String, ByVal searchString As String, ByVal ppt As Integer, Optional ByVal age As Integer = 0, Optional ByVal annualPremium As Double = 0, Optional ByVal gender As String = "male", Optional ByVal term As Integer = 0, Optional ByVal premiumFrequency As Integer = 1) As Double()
        Dim myOleConnection As New OleDbConnection
        Dim myOleCommand2 As New OleDbCommand
        Dim myOleCommand As New OleDbCommand
        Dim myOleCommand1 As New OleDbCommand
        Dim myOleCommand3 As New OleDbCommand
        Dim myOleCommand4 As New OleDbCommand
        Dim cmd As New OleDbCommand
        Dim myReader, myReader1 As OleDbDataReader
        Dim tableString As String
        ' Dim rates(3) declares indexes 0 to 3, one slot for each value this method returns.
        Dim rates(3) As Double
        Dim tableValue As Double

        Dim dbLocation As String = dbUtility.getDbPath
        myOleConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbLocation & ";Persist Security Info=False"
        myOleConnection.Open()
        ' The connection is opened before Try, so the Finally block only runs Close after Open has
        ' succeeded.
        Try

        Select Case productId

            Case "AB"
                If ppt = 1 Then
                    tableString = "AB_GMBTableSP"
                Else
                    tableString = "AB_GMBTableRP"
                End If

                'retrive TW_GMB_FER for given index
                myOleCommand.CommandText = "Select TW_GMB_FER from " & tableString & " Where searchString= ?"
                myOleCommand.CommandType = CommandType.Text
                myOleCommand.Connection = myOleConnection
                myOleCommand.Parameters.AddWithValue("?", searchString)
                ' ExecuteScalar returns Nothing when no row matches, and converting that to Double
                ' gives 0.
                rates(0) = myOleCommand.ExecuteScalar
                myOleCommand.Dispose()

                'retrive ape for given index
                myOleCommand1.CommandText = "Select APE from " & tableString & " Where searchString= ?"
                myOleCommand1.CommandType = CommandType.Text
                myOleCommand1.Connection = myOleConnection
                myOleCommand1.Parameters.AddWithValue("?", searchString)
                rates(1) = myOleCommand1.ExecuteScalar
                myOleCommand1.Dispose()

                'retrive gmb for given index
                myOleCommand3.CommandText = "Select GMB from " & tableString & " Where searchString= ?"
                myOleCommand3.CommandType = CommandType.Text
                myOleCommand3.Connection = myOleConnection
                myOleCommand3.Parameters.AddWithValue("?", searchString)
                rates(2) = myOleCommand3.ExecuteScalar
                myOleCommand3.Dispose()

                'Retrive Table value
                If ppt = 1 Then
                    ' Single-premium columns follow the pattern term_gender_1, so term 10 and
                    ' gender "Male" look up "10_male_1". columnName returns the name as stored, or
                    ' throws if it does not exist. Age is an Integer, so it can only add digits to
                    ' the SQL.
                    myOleCommand2.CommandText = "Select ab_gmbValues.[" & columnName(myOleConnection, "ab_gmbValues", term & "_" & gender.ToLower & "_1") & "] from ab_gmbValues Where age= " & age
                    myOleCommand2.CommandType = CommandType.Text
                    myOleCommand2.Connection = myOleConnection
                    tableValue = myOleCommand2.ExecuteScalar
                    myOleCommand2.Dispose()

                Else
                    ' Regular-premium columns drop the "_1" suffix, so the same inputs look up
                    ' "10_male".
                    myOleCommand4.CommandText = "Select ab_gmbValues.[" & columnName(myOleConnection, "ab_gmbValues", term & "_" & gender.ToLower) & "] from  ab_gmbValues Where age= " & age
                    myOleCommand4.CommandType = CommandType.Text
                    myOleCommand4.Connection = myOleConnection
                    tableValue = myOleCommand4.ExecuteScalar
                    myOleCommand4.Dispose()

                End If

                Dim commIndex As Double
                ' With annual frequency, regular premiums use 0.045 and single premiums use 0.
                ' Every other frequency ends with 0.
                If premiumFrequency = 1 Then
                    commIndex = IIf(ppt = 1, 0, 0.045)
                ElseIf premiumFrequency = 1 Then
                    commIndex = IIf(ppt = 1, 0, 0.025)
                Else
                    commIndex = IIf(ppt = 1, 0, 0)
                End If

                ' Grosses the premium up by the commission and rounds it to a whole number. For
                ' annualPremium 100000 with commIndex 0.045, 100000 / 0.955 = 104712.04, which
                ' rounds to 104712, so rates(3) = 1.04712 × tableValue.
                Dim factor As Double = Math.Round((annualPremium / (1 - commIndex)))
                rates(3) = ((factor / 100000) * tableValue)

        End Select
        Finally
            myOleConnection.Close()
        End Try
        Return rates
    End Function

    ''' <summary>
    ''' Scans the schema of every column in the database and returns the stored name of the first
    ''' one whose table and column names match, ignoring case. It throws ArgumentException when no
    ''' column matches, so only names that exist are placed inside brackets in the SQL.
    ''' </summary>
    Private Shared Function columnName(ByVal connection As OleDbConnection, ByVal table As String, ByVal column As String) As String
        Dim columns As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, Nothing, Nothing})
        For Each row As DataRow In columns.Rows
            If String.Equals(CStr(row("TABLE_NAME")), table, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(CStr(row("COLUMN_NAME")), column, StringComparison.OrdinalIgnoreCase) Then
                Return CStr(row("COLUMN_NAME"))
            End If
        Next
        Throw New ArgumentException("Unknown column " & column & " in table " & table)
    End Function

    ''' <summary>
    ''' Reads mortalityRate for the given age from the single-premium or regular-premium "AB" table.
    ''' Another productId, or an age with no row, returns 0.
    ''' </summary>
    Private Function getLICValue(ByVal productId As String, ByVal age As Integer, ByVal ppt As Integer) As Double
        Dim myOleConnection As New OleDbConnection
        Dim myOleCommand As New OleDbCommand
        Dim myOleCommand1 As New OleDbCommand
        Dim myOleCommand2 As New OleDbCommand
        Dim myOleCommandCustomer As New OleDbCommand
        Dim myReader, myReader1 As OleDbDataReader
        Dim licValue As Double
        Dim tableString As String

        Dim dbLocation As String = dbUtility.getDbPath
        myOleConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbLocation & ";Persist Security Info=False"
        myOleConnection.Open()
        Try

        Select Case productId

            Case "AB"
                If ppt = 1 Then
                    tableString = "AB_mortalityTableSP"
                Else
                    tableString = "AB_mortalityTableRP"
                End If
                'retrive mortality rate for given age
                myOleCommand.CommandText = "Select mortalityRate from " & tableString & " Where age= " & age
                myOleCommand.CommandType = CommandType.Text
                myOleCommand.Connection = myOleConnection
                licValue = myOleCommand.ExecuteScalar
                myOleCommand.Dispose()


        End Select
        Finally
            myOleConnection.Close()
        End Try

        Return licValue
    End Function

    ''' <summary>
    ''' Builds a key from four fields, each padded to at least two digits, so saM 5, age 35, ppt 10
    ''' and term 20 give "05351020". A value of 100 or more adds a third digit and lengthens the
    ''' key. The index chooses what is read: 0 is the gmb column for the gender, 1 is ape, and 2 is
    ''' the gmb/ape ratio. Any other index returns 0.
    ''' </summary>
    Public Function GMB_TableOutput_ss(ByVal saM As Integer, ByVal gender As String, ByVal age As Integer, ByVal ppt As Integer, ByVal policyTerm As Integer, ByVal index As Integer) As Double

        Dim myOleConnection As New OleDbConnection
        Dim myOleCommand2 As New OleDbCommand
        Dim myOleCommand As New OleDbCommand
        Dim myOleCommand1 As New OleDbCommand
        Dim myOleCommand3 As New OleDbCommand
        Dim myReader, myReader1 As OleDbDataReader
        Dim key As String
        Dim tableValue As Double

        Dim dbLocation As String = dbUtility.getDbPath
        myOleConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbLocation & ";Persist Security Info=False"
        myOleConnection.Open()
        Try

        key = saM.ToString("00") & age.ToString("00") & ppt.ToString("00") & policyTerm.ToString("00")

        If index = 0 Then
            'Retrive Table value
            myOleCommand.CommandText = "Select [" & columnName(myOleConnection, "ss_GMBTable", "gmb" & gender) & "] from ss_GMBTable Where key=" & key
            myOleCommand.CommandType = CommandType.Text
            myOleCommand.Connection = myOleConnection
            tableValue = myOleCommand.ExecuteScalar
            myOleCommand.Dispose()
        ElseIf index = 1 Then
            'Retrive Table value
            myOleCommand1.CommandText = "Select ape from ss_GMBTable Where key=" & key
            myOleCommand1.CommandType = CommandType.Text
            myOleCommand1.Connection = myOleConnection
            tableValue = myOleCommand1.ExecuteScalar
            myOleCommand1.Dispose()
        ElseIf index = 2 Then
            'Retrive Table value
            myOleCommand3.CommandText = "Select gmb/ape from ss_GMBTable Where key=" & key
            myOleCommand3.CommandType = CommandType.Text
            myOleCommand3.Connection = myOleConnection
            tableValue = myOleCommand3.ExecuteScalar
            myOleCommand3.Dispose()
        End If

        Finally
            myOleConnection.Close()
        End Try

        Return tableValue
    End Function

    ''' <summary>
    ''' Reads the value stored under the policy-year column counterY from the NGSV table for yield 8
    ''' or yield 4. The row key is built the same way as in GMB_TableOutput_ss. Any other yield
    ''' leaves the value at 0.
    ''' </summary>
    Public Shared Function getNGSVValues_ss(ByVal saM As Integer, ByVal age As Integer, ByVal ppt As Integer, ByVal policyTerm As Integer, ByVal yield As Integer, ByVal counterY As Integer) As Double

        Dim myOleConnection As New OleDbConnection
        Dim myOleCommand2 As New OleDbCommand
        Dim myOleCommand As New OleDbCommand
        Dim myOleCommand1 As New OleDbCommand
        Dim myOleCommand3 As New OleDbCommand
        Dim myReader, myReader1 As OleDbDataReader
        Dim key As String
        Dim tableValue As Double

        Dim dbLocation As String = dbUtility.getDbPath
        myOleConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbLocation & ";Persist Security Info=False"
        myOleConnection.Open()
        Try

        key = saM.ToString("00") & age.ToString("00") & ppt.ToString("00") & policyTerm.ToString("00")
        Select Case yield


            Case 8
                'Retrive Table value
                myOleCommand.CommandText = "Select ss_NGSVTable_8.[" & counterY & "] from ss_NGSVTable_8 Where key=" & key
                myOleCommand.CommandType = CommandType.Text
                myOleCommand.Connection = myOleConnection
                tableValue = myOleCommand.ExecuteScalar
                myOleCommand.Dispose()

            Case 4
                'Retrive Table value
                myOleCommand1.CommandText = "Select ss_NGSVTable_4.[" & counterY & "] from ss_NGSVTable_4 Where key=" & key
                myOleCommand1.CommandType = CommandType.Text
                myOleCommand1.Connection = myOleConnection
                tableValue = myOleCommand1.ExecuteScalar
                myOleCommand1.Dispose()

        End Select

        Finally
            myOleConnection.Close()
        End Try

        ' Early years return 0 even though the query has already run. counterY 1 always gives 0.
        ' counterY 2 gives 0 when ppt is 10 or more, but gives the table value when ppt is 5.
        If counterY < 2 Or (counterY < 3 And ppt >= 10) Then
            Return 0.0
        Else
            Return tableValue
        End If

    End Function

    ''' <summary>
    ''' Returns the cvfFactor_ss data exactly as dbUtility.fillDataset fills it. The New DataSet
    ''' created on the line above is replaced by the one that call returns.
    ''' </summary>
    Public Function getCVFValues_ss() As DataSet
        Dim ds As New DataSet
        ds = dbUtility.fillDataset("cvfFactor_ss", "")
        Return ds
    End Function

    ''' <summary>
    ''' Maps GSV_TableInput into bands and splits bands 8 and above at age 45. For example, input 12
    ''' at age 50 gives 0.55, and the same input at age 30 gives 0.65. Input 1, 0, a negative value
    ''' or 50 and above gives 0. The result is stored in the member GSV_TableOutput before it is
    ''' returned.
    ''' </summary>
    Public Function gsv_table(ByVal GSV_TableInput As Integer, ByVal age As Integer) As Double

        If GSV_TableInput = 1 Then
            GSV_TableOutput = 0
        ElseIf (GSV_TableInput = 2 Or GSV_TableInput = 3) Then
            If age < 45 Then
                GSV_TableOutput = 0.3
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.3
            End If
        ElseIf (GSV_TableInput >= 4 And GSV_TableInput <= 7) Then
            If age < 45 Then
                GSV_TableOutput = 0.5
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.5
            End If
        ElseIf (GSV_TableInput >= 8 And GSV_TableInput <= 10) Then
            If age < 45 Then
                GSV_TableOutput = 0.6
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.55
            End If
        ElseIf (GSV_TableInput >= 11 And GSV_TableInput <= 15) Then
            If age < 45 Then
                GSV_TableOutput = 0.65
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.55
            End If
        ElseIf (GSV_TableInput >= 16 And GSV_TableInput <= 20) Then
            If age < 45 Then
                GSV_TableOutput = 0.7
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.6
            End If
        ElseIf (GSV_TableInput >= 21 And GSV_TableInput <= 49) Then
            If age < 45 Then
                GSV_TableOutput = 0.75
            ElseIf age >= 45 Then
                GSV_TableOutput = 0.65
            End If

        Else
            GSV_TableOutput = 0
        End If

        Return GSV_TableOutput

    End Function
End Class
