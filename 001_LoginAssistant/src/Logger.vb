' Appends plain-text entries to log files, each made of a timestamp line, a message line (plus the
' exception source for exceptions) and a dashed separator. WriteException and WriteString build
' that text, make sure the LoginAssistant folder under Program Files and its Log.txt exist, and
' then append to the file. Neither of them catches errors, so a missing write permission reaches
' the caller as an exception. TestFolderWrites writes an "Application Started" entry to LA.txt in
' two folders and turns any failure into a False result instead of an exception.
Imports System
Imports System.Text
Imports System.IO


Public Class Logger

    ''' <summary>
    ''' Formats the exception's message and source into one entry; the timestamp goes through CStr,
    ''' so its format follows the current culture's date settings.
    ''' </summary>
    Public Shared Sub WriteException(ByVal log As Exception)
        Dim dirInfo As DirectoryInfo

        Dim sBuilder As New StringBuilder

        sBuilder.Append("TimeStamp: " & CStr(DateTime.Now))
        sBuilder.Append(System.Environment.NewLine)
        sBuilder.Append("Message: " & log.Message.ToString())
        sBuilder.Append(System.Environment.NewLine)
        sBuilder.Append("Source: " & log.Source.ToString())
        sBuilder.Append(System.Environment.NewLine)
        sBuilder.Append("--------------------------------------------------------------")
        sBuilder.Append(System.Environment.NewLine)

        'Assing path to write logs
        Dim dirName As String
        ' Program Files is resolved at run time; where the process may not create or write there,
        ' Create or the StreamWriter below throws to the caller.
        dirName = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\" + "LoginAssistant" + "\"
        dirInfo = New DirectoryInfo(dirName)
        If Not dirInfo.Exists() Then
            dirInfo.Create()
        End If
        dirInfo = Nothing

        'Check the if log file exists
        If Not File.Exists(dirName + "Log.txt") Then
            ' Close is called at once so the FileStream returned by Create releases the file
            ' before the StreamWriter below opens it.
            File.Create(dirName + "Log.txt").Close()
        End If

        'Creates a new instance of StreamWriter class.
        Dim strWriter As New StreamWriter(dirName + "Log.txt", True)

        'Write exception info
        strWriter.Write(sBuilder.ToString())
        'close FileStream and StreamWriter object
        strWriter.Close()

    End Sub

    ''' <summary>
    ''' Same steps as WriteException, with the string as the message and no source line; a Nothing
    ''' argument throws at ToString before anything is written.
    ''' </summary>
    Public Shared Sub WriteString(ByVal log As String)
        Dim dirInfo As DirectoryInfo

        Dim sBuilder As New StringBuilder

        sBuilder.Append("TimeStamp: " & CStr(DateTime.Now))
        sBuilder.Append(System.Environment.NewLine)
        sBuilder.Append("Message: " & log.ToString())
        sBuilder.Append(System.Environment.NewLine)
        sBuilder.Append("--------------------------------------------------------------")
        sBuilder.Append(System.Environment.NewLine)

        'Assing path to write logs
        Dim dirName As String
        dirName = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\" + "LoginAssistant" + "\"
        dirInfo = New DirectoryInfo(dirName)
        If Not dirInfo.Exists() Then
            dirInfo.Create()
        End If
        dirInfo = Nothing

        'Check the if log file exists
        If Not File.Exists(dirName + "Log.txt") Then
            File.Create(dirName + "Log.txt").Close()
        End If

        'Creates a new instance of StreamWriter class.
        Dim strWriter As New StreamWriter(dirName + "Log.txt", True)

        'Write message info
        strWriter.Write(sBuilder.ToString())
        'close FileStream and StreamWriter object
        strWriter.Close()

    End Sub

    ''' <summary>
    ''' Returns True only after both files have been appended; if the second folder fails, the entry
    ''' already written to the first file stays there.
    ''' </summary>
    Public Shared Function TestFolderWrites() As Boolean
        Try
            Dim dirInfoBlaze As DirectoryInfo
            Dim dirInfoPF As DirectoryInfo
            Dim sBuilder As New StringBuilder

            sBuilder.Append("TimeStamp: " & CStr(DateTime.Now))
            sBuilder.Append(System.Environment.NewLine)
            sBuilder.Append("Application Started")
            sBuilder.Append(System.Environment.NewLine)
            sBuilder.Append("--------------------------------------------------------------")
            sBuilder.Append(System.Environment.NewLine)


            'Assign path to write logs
            Dim dirNameBlaze As String
            ' Fixed root folder that receives the same entry as the Program Files folder.
            dirNameBlaze = "C:\Blaze\"

            Dim dirNamePF As String
            dirNamePF = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\" + "LoginAssistant" + "\"

            dirInfoBlaze = New DirectoryInfo(dirNameBlaze)
            dirInfoPF = New DirectoryInfo(dirNamePF)
            If Not dirInfoBlaze.Exists() Then
                dirInfoBlaze.Create()
            End If
            If Not dirInfoPF.Exists() Then
                dirInfoPF.Create()
            End If
            dirInfoBlaze = Nothing
            dirInfoPF = Nothing

            'Check the if log file exists
            If Not File.Exists(dirNameBlaze + "LA.txt") Then
                File.Create(dirNameBlaze + "LA.txt").Close()
            End If
            If Not File.Exists(dirNamePF + "LA.txt") Then
                File.Create(dirNamePF + "LA.txt").Close()
            End If

            'Creates a new instance of StreamWriter class.
            Dim strWriterBlaze As New StreamWriter(dirNameBlaze + "LA.txt", True)
            'Write start info
            strWriterBlaze.Write(sBuilder.ToString())
            ' The first writer is closed before the second file is opened, so only one file handle
            ' is held at a time.
            strWriterBlaze.Close()

            Dim strWriterPF As New StreamWriter(dirNamePF + "LA.txt", True)
            'Write start info
            strWriterPF.Write(sBuilder.ToString())
            'close FileStream and StreamWriter object
            strWriterPF.Close()
            Return True
        Catch ex As Exception
            ' Any failure, such as an access error while creating a folder or file, is reported as
            ' False rather than thrown.
            Return False
        End Try
    End Function


End Class
