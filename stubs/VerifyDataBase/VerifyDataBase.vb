' A stand-in for VerifyDataBase.exe, the suite's separate database verifier, not the real program: it
' changes nothing, makes no key and passes no check. It only opens the program's two databases,
' TALMERO.MDB and Structure.mdb (SQLite files here, see stubs/OleDb), reads each one's table list and
' exits; a database that does not open ends it with an error.
'
' submod.Main starts it (UseShellExecute, working folder LoginAssistant under Program Files, waits for it)
' when Structure.mdb's ChangeStucture flag is set, and clears the flag after it exits. Under Mono, which
' has no Program Files folder, started from the program folder, Mono finds VerifyDataBase.exe in the
' program folder and runs it in "<program folder>/LoginAssistant", where a copy of it lies too
' (VerifyDataBase.targets places both); the databases are then one folder up.

Module VerifyDataBase

    Private ReadOnly ProgramFolder As String = ".."

    ' Journal Mode=WAL as stubs/OleDb opens them: Mono.Data.Sqlite otherwise switches the file to Delete
    ' mode, which waits for submod.Main's connection to Structure.mdb, still open while it waits here.
    Function Main() As Integer
        For Each name As String In {"TALMERO.MDB", "Structure.mdb"}
            Using cn As New SqliteConnection("Data Source=" & Path.Combine(ProgramFolder, name) & ";Version=3;Pooling=False;FailIfMissing=True;Journal Mode=WAL")
                cn.Open()
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = "select count(*) from sqlite_master"
                    cmd.ExecuteScalar()
                End Using
            End Using
        Next
        Return 0
    End Function

End Module
