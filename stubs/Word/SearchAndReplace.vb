' A stand-in for the Word search-and-replace helper that GrandParentSolutionConservative's illustration button
' runs on its copy of the template; neither the helper nor its template is in the first commit, and nothing says
' which texts it replaces. A blank template ships (data/); this opens the copy as a Word document and leaves it as it is.
Imports System.IO
Imports System.IO.Compression

Public Class SearchAndReplace

    ''' <summary>Opens the Word document at strDocPath; a file that is none throws, as the helper would on it.</summary>
    Public Sub SearchAndReplace(ByVal strDocPath As String)
        Using doc As ZipArchive = ZipFile.OpenRead(strDocPath)
            If doc.GetEntry("word/document.xml") Is Nothing Then Throw New InvalidDataException(strDocPath & " is not a Word document.")
        End Using
    End Sub
End Class
