' A stand-in for Microsoft.Office.Interop.Outlook, not the real product: there is no Outlook here, so
' MailItem.Send writes what would be sent (recipients, subject, body, attachment names) to
' MailOutbox.txt in the program's working folder.
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Class _Application
        ''' <summary>Creates a new, unsent item of the given type.</summary>
        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return New MailItem
        End Function
    End Class

    Public Class Application
        Inherits _Application
    End Class

    Public Class Attachment
        Public Property Source As String
        Public Property Position As Integer
        Public Property DisplayName As String
    End Class

    Public Class Attachments
        Inherits System.Collections.ObjectModel.Collection(Of Attachment)

        ''' <summary>Adds the file Source to the mail, shown as DisplayName at Position in the body.</summary>
        Public Overloads Function Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing) As Attachment
            Dim a As New Attachment
            a.Source = Convert.ToString(Source)
            a.Position = If(Position Is Nothing, 1, Convert.ToInt32(Position))
            a.DisplayName = If(DisplayName Is Nothing, Path.GetFileName(a.Source), Convert.ToString(DisplayName))
            MyBase.Add(a)
            Return a
        End Function
    End Class

    Public Class _MailItem
        Private ReadOnly _attachments As New Attachments

        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property [To] As String = ""
        Public Property CC As String = ""

        Public ReadOnly Property Attachments As Attachments
            Get
                Return _attachments
            End Get
        End Property

        ''' <summary>The file Send writes to: MailOutbox.txt in the program's folder.</summary>
        Public Shared ReadOnly Property OutboxPath As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MailOutbox.txt")
            End Get
        End Property

        ''' <summary>Sends the mail: appends it to the outbox file.</summary>
        Public Sub Send()
            Dim sb As New StringBuilder
            sb.AppendLine("----- " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
            sb.AppendLine("To: " & [To])
            sb.AppendLine("CC: " & CC)
            sb.AppendLine("Subject: " & Subject)
            For Each a As Attachment In _attachments
                sb.AppendLine("Attachment: " & a.DisplayName & " (" & a.Source & ")")
            Next
            sb.AppendLine()
            sb.AppendLine(Body)
            File.AppendAllText(OutboxPath, sb.ToString())
        End Sub
    End Class

    Public Class MailItem
        Inherits _MailItem
    End Class

End Namespace
