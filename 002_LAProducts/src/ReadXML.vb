''' <summary>
''' Copies decision data from an XML response file into an Access database, and can clear that data
''' again. DumpMDB loads the XML into one dataset, then for each target table builds an adapter
''' whose command builder supplies the insert command, so Update writes that XML table's rows into
''' the database table. DeleteMDB empties both tables through DBSQL.
''' </summary>
Public Class ReadXML

    Dim cn As New OleDb.OleDbConnection
    Dim cmd As New OleDb.OleDbCommand
    Dim cbm As OleDb.OleDbCommandBuilder
    Dim daMdb As OleDb.OleDbDataAdapter
    Dim dsxml As New DataSet
    Dim dsMdb As New DataSet
    Dim xmlpath As String
    Dim mdbpath As String

    Sub DumpMDB()
        Dim cbmRuleDec As OleDb.OleDbCommandBuilder
        mdbpath = dbUtility.getDbPath()
        xmlpath = "C:" + "\Blaze\Advisor61\SampleGenerateQPEResponse.xml"
        ' Rows loaded by ReadXml are in the Added state, so the later Update calls insert every
        ' one of them.
        dsxml.ReadXml(xmlpath)
        cbmRuleDec = New System.Data.OleDb.OleDbCommandBuilder

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.AppDomain.CurrentDomain.BaseDirectory.ToString() & "\TALMERO.MDB; Persist Security Info=False"
        cn.Open()
        Try

        'Export RuleDec Table
        daMdb = New OleDb.OleDbDataAdapter("Select * from RuleDec", cn)
        ' FillSchema gives the command builder the key and column information it needs to generate
        ' commands.
        daMdb.FillSchema(dsMdb, SchemaType.Mapped)
        cbm = New OleDb.OleDbCommandBuilder(daMdb)
        ' Rows from the XML table ruleDecisions are inserted into RuleDec, with columns matched by
        ' name.
        daMdb.Update(dsxml, "ruleDecisions")

        'Export ProductDec Table
        daMdb = New OleDb.OleDbDataAdapter("Select * from ProductDec", cn)
        daMdb.FillSchema(dsMdb, SchemaType.Mapped)
        cbm = New OleDb.OleDbCommandBuilder(daMdb)
        ' Rows from the XML table finalProductDecision are inserted into ProductDec the same way.
        daMdb.Update(dsxml, "finalProductDecision")

        Finally
        ' Closing in Finally releases the database file even when an Update throws.
        cn.Close()

        'Close and Dispose connection
        cn.Dispose()
        End Try
        'Close and Dispose Dataset
        dsMdb.Dispose()
        'Dispose XML dataset
        dsxml.Dispose()
        'Dispose commandbuilder
        cbm.Dispose()
        'Dispose data adapter
        daMdb.Dispose()
        cbmRuleDec = Nothing
        daMdb.Dispose()
        cmd.Dispose()
    End Sub

    Sub DeleteMDB()
        Dim db As DBSQL = New DBSQL
        Dim sql(2) As String
        Dim ret As Boolean
        sql(0) = "Delete * from RuleDec;"
        sql(1) = "Delete * from ProductDec;"
        ' Both table-clearing statements are passed to ExecuteNonSql in one call.
        ret = db.ExecuteNonSql(sql)

    End Sub


End Class
