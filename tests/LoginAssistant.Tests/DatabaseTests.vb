Imports LAProducts

' The database jobs through the program's own code (LAProducts.DBSQL, dbUtility, Common) on the
' shipped TALMERO.MDB beside the test assemblies.
Public Class DatabaseTests

    ' Rule rows under an application number of these tests only (other tests empty Combo and Random).
    Private Const AppNo As String = "DBTEST0001"

    ' DBSQL.ExecuteNonSql runs every statement and skips empty slots, such as the spare last one the
    ' callers leave (Dim s(n) holds n + 1).
    Private Shared Function Batch(ByVal ParamArray statements As String()) As String()
        Dim s(statements.Length) As String
        statements.CopyTo(s, 0)
        Return s
    End Function

    Private Shared Function RuleRows() As Integer
        Return CInt(New DBSQL().ExecuteSQLQuery("select count(*) from PQS_BRE_DETAILS where APPLICATION_NO = '" & AppNo & "'", DBSQL.ReturnType.Scaler))
    End Function

    ' The products' own delete of an application's rule rows.
    Private Shared Sub ClearRules()
        Call New DBSQL().ExecuteNonSql(Batch("Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"))
    End Sub

    <Fact>
    Public Sub ExecuteNonSql_CommitsEveryStatementOfTheBatch()
        ClearRules()
        Try
            Dim ok As Boolean = New DBSQL().ExecuteNonSql(Batch(
                "Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','R1','ACCEPTED','','')",
                "Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','','ACCEPTED','Total First Premium','12000')"))

            Assert.True(ok)
            Assert.Equal(2, RuleRows())
        Finally
            ClearRules()
        End Try
        Assert.Equal(0, RuleRows())
    End Sub

    ' A single statement with no spare slot is run too.
    <Fact>
    Public Sub ExecuteNonSql_RunsTheLastStatementOfTheArray()
        ClearRules()
        Try
            Assert.True(New DBSQL().ExecuteNonSql({"Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','R1','ACCEPTED','','')"}))
            Assert.Equal(1, RuleRows())
        Finally
            ClearRules()
        End Try
    End Sub

    ' The program's own DBSQL (frmProduct's Print InstaQuote empties Combo through it with a spare
    ' slot): every statement runs and the spare slot is skipped.
    <Fact>
    Public Sub ProgramDBSQL_ExecuteNonSql_RunsEveryStatementAndSkipsTheSpareSlot()
        ClearRules()
        Try
            Assert.True(New LoginAssistant.DBSQL().ExecuteNonSql(Batch(
                "Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','R1','ACCEPTED','','')",
                "Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','','ACCEPTED','Total First Premium','12000')")))
            Assert.Equal(2, RuleRows())
            ' A single statement with no spare slot is run too.
            Assert.True(New LoginAssistant.DBSQL().ExecuteNonSql({"Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','R2','ACCEPTED','','')"}))
            Assert.Equal(3, RuleRows())
        Finally
            ClearRules()
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteNonSql_RollsBackTheWholeBatchOnADatabaseError()
        ClearRules()
        Dim ok As Boolean
        ' The failing statement makes DBSQL show the error in a message box; it is closed here.
        Using New MessageBoxCloser()
            ok = New DBSQL().ExecuteNonSql(Batch(
                "Insert into PQS_BRE_DETAILS Values ('" & AppNo & "','R1','ACCEPTED','','')",
                "Insert into PQS_BRE_DETAILS (NoSuchColumn) values ('x')"))
        End Using

        Assert.False(ok)
        Assert.Equal(0, RuleRows())
    End Sub

    <Fact>
    Public Sub ExecuteNonSql_SavesTheApplicantAsTheProductsWriteItAndReadsTheDatesBack()
        Dim clear As String = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
        Call New DBSQL().ExecuteNonSql(Batch(clear))
        Try
            ' The products' InsertApplicantData text: #date# for DOB, the quoted current date for
            ' APPLICATION_DATE.
            Dim dob As New Date(1985, 12, 3)
            Assert.True(New DBSQL().ExecuteNonSql(Batch(
                "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & AppNo & "','" & Date.Today _
                & "','KUMAR','D''Souza',#" & dob & "#,'Male',41,'Passport','Single','No','No','No')")))

            Dim ds As DataSet = CType(New DBSQL().ExecuteSQLQuery("select * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '" & AppNo & "'", DBSQL.ReturnType.DataSet), DataSet)
            Dim row As DataRow = ds.Tables("Table").Rows(0)
            Assert.Equal(dob, Date.Parse(row("DOB")))
            Assert.Equal(Date.Today, CDate(row("APPLICATION_DATE")))
            Assert.Equal("D'Souza", row("LAST_NAME"))
        Finally
            Call New DBSQL().ExecuteNonSql(Batch(clear))
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteSQLQuery_DataSetKeepsTheTableColumnOrder()
        Dim ds As DataSet = CType(New DBSQL().ExecuteSQLQuery("select * from Product Where Products=True and ShowOrder < 3000 order by ShowOrder", DBSQL.ReturnType.DataSet), DataSet)

        Dim t As DataTable = ds.Tables("Table")
        Assert.Equal("ProductName", t.Columns(1).ColumnName)
        Assert.Equal("*****Select Product ********", t.Rows(0)(1))
        Assert.Contains(t.Rows.Cast(Of DataRow)(), Function(r) CStr(r(1)) = "Cash Bak")
    End Sub

    ' Common.AgeProofType's query: a row with Type False marks a non-standard age proof.
    Private Shared Function NonStandard(ByVal ageProof As String) As Object
        Return New DBSQL().ExecuteSQLQuery("Select * from AgeProofTable where Description ='" & Replace(ageProof, "'", "''") & "' and Type=False", DBSQL.ReturnType.HasRecords)
    End Function

    <Fact>
    Public Sub ExecuteSQLQuery_HasRecordsTellsNonStandardAgeProofs()
        Assert.Equal(True, NonStandard("Ration Card"))
        Assert.Equal(True, NonStandard("RATION CARD"))
        Assert.Equal(False, NonStandard("Passport"))
        Assert.Equal(False, NonStandard("O'Brien's card"))
    End Sub

    <Fact>
    Public Sub ExecuteSQLQuery_ReturnsNothingOnABadQuery()
        Assert.Null(New DBSQL().ExecuteSQLQuery("select * from NoSuchTable", DBSQL.ReturnType.DataSet))
    End Sub

    <Fact>
    Public Sub FetchColumn_ReadsOneValue()
        Assert.Equal(3000.0, dbUtility.fetchColumn("select ShowOrder from Product where ProductName = '----- Select iSolutions ----------'"))
        Assert.Equal(0.0, dbUtility.fetchColumn("select ShowOrder from Product where ProductName = 'no such product'"))
        ' A query that fails is an error, not a value of 0; the message box that shows it is closed here.
        Using New MessageBoxCloser()
            Assert.ThrowsAny(Of Exception)(Function() dbUtility.fetchColumn("select NoSuchColumn from Product"))
        End Using
    End Sub

    <Fact>
    Public Sub FillDataset_AppliesTheConditionAndKeepsTheRowOrder()
        Dim ds As DataSet = dbUtility.fillDataset("PayMode", "where Type='RP' and Modes in ('Yearly','Monthly-ECS')")

        Dim rows As DataRowCollection = ds.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Assert.Equal("Yearly", rows(0)("Modes"))
        Assert.Equal("Monthly-ECS", rows(1)("Modes"))
    End Sub

    <Fact>
    Public Sub GetIARate_ReadsTheRateOfTheAgeAndOption()
        Assert.Equal(9140.77, dbUtility.getIARate("LTI_Yearly_12", 60, 1), 2)
        ' Return of purchase price (option 2) costs more than a life annuity at the same age.
        Assert.True(dbUtility.getIARate("LTI_Yearly_12", 60, 2) > dbUtility.getIARate("LTI_Yearly_12", 60, 1))
        ' No row for the age: no value.
        Assert.Equal(0.0, dbUtility.getIARate("LTI_Yearly_12", 5, 1))
        ' No column for the option: an error, not a rate of 0.
        Using New MessageBoxCloser()
            Assert.ThrowsAny(Of Exception)(Function() dbUtility.getIARate("LTI_Yearly_12", 60, 14))
        End Using
    End Sub

    ''' <summary>Closes the message boxes that open on this thread while it is in use.</summary>
    Private NotInheritable Class MessageBoxCloser
        Implements IDisposable

        Private ReadOnly _timer As New System.Windows.Forms.Timer With {.Interval = 100}

        Public Sub New()
            AddHandler _timer.Tick, AddressOf CloseBoxes
            _timer.Start()
        End Sub

        Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                If f.GetType().Name = "MessageBoxForm" Then f.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class

End Class
