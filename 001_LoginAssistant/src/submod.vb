' Starts the application. It refuses to run if another process with the same name exists, then
' reads a flag from the first row of ChangeStucture in Structure.mdb in the working folder. When
' the flag is set, it runs VerifyDataBase.exe from the Program Files install folder, waits for it
' to exit, and clears the flag before opening the main form.
Imports System.Diagnostics
Imports LAProducts

Module submod
    Public Sub Main()
        Dim isRunning As Boolean

        'Find out if another instance of LoginAssistant is Running.
        isRunning = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1

        'If Another Instance of the application is runnig throw a message bos and exit.
        If isRunning = True Then
            ' The process count includes this process, so more than one match means another copy
            ' is already running.
            MessageBox.Show("Another Instance of this Application is already running", "Login Assistant", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Application.Exit()
            Exit Sub
        End If

        Dim con As New OleDb.OleDbConnection
        Dim cmd As New OleDb.OleDbCommand
        'Opening the DataBase
        con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbUtility.getWorkingFolderPath() & "Structure.mdb;" _
    & "Persist Security Info=False"
        con.Open()
        cmd.CommandText = "select * from ChangeStucture"
        cmd.CommandType = CommandType.Text
        cmd.Connection = con
        Dim myReader As OleDb.OleDbDataReader
        myReader = cmd.ExecuteReader
        ' Only the first column of the first row is used; if the table is empty, Read returns
        ' False and Item throws.
        myReader.Read()
        ' The value must read as True or False text, otherwise Boolean.Parse throws.
        Dim change As Boolean = Boolean.Parse(myReader.Item(0))
        myReader.Close()
        If (change = True) Then
            Dim procVerify As New Process()
            procVerify.StartInfo.UseShellExecute = True
            procVerify.StartInfo.WorkingDirectory = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "LoginAssistant")
            procVerify.StartInfo.FileName = "VerifyDataBase.exe"
            procVerify.Start()
            ' Blocks until the verifier exits so the flag is cleared only after verification has
            ' finished.
            procVerify.WaitForExit()

            ' There is no WHERE clause, so Change is set to False on every row.
            cmd.CommandText = "Update ChangeStucture set Change = False"
            cmd.ExecuteNonQuery()
        End If
        cmd.Dispose()
        ' The connection is closed before the message loop starts, so it isn't held while the form
        ' runs.
        con.Close()
        con.Dispose()
        Application.Run(New FrmMain())
    End Sub
End Module
