' A stand-in for CrystalDecisions.CrystalReports.Engine (SAP Crystal Reports), not the real product.
' The .rpt layouts are missing: Load keeps the file name, the report keeps the parameter values the
' code sets, and its content is a plain list of those (ReportLines). Export writes that list as a PDF
' (iTextSharp), PrintToPrinter prints it, and CrystalReportViewer shows it as text.
Imports System.IO
Imports System.Drawing

Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument

        ' Lines on one printed or exported page; GetLastPageNumber counts pages with it.
        Friend Const LinesPerPage As Integer = 50

        Private ReadOnly _parameters As New List(Of ParameterSetting)
        Private _filePath As String = ""
        Private ReadOnly _printOptions As New PrintOptions
        Private ReadOnly _exportOptions As New ExportOptions
        Private ReadOnly _formatEngine As FormatEngine
        Private ReadOnly _database As New Database

        ' Raised when the report's content changes, so a viewer showing it can show it again.
        Friend Event ContentChanged As EventHandler

        Private Class ParameterSetting
            Public Name As String
            Public Subreport As String
            Public Value As Object
        End Class

        Public Sub New()
            _formatEngine = New FormatEngine(Me)
        End Sub

        ''' <summary>Keeps the layout's file name (the layout itself is not read) and starts with no parameter values.</summary>
        Public Sub Load(ByVal filename As String)
            _filePath = filename
            SyncLock _parameters
                _parameters.Clear()
            End SyncLock
            RaiseEvent ContentChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property FilePath As String
            Get
                Return _filePath
            End Get
        End Property

        ''' <summary>As in Crystal, a refresh discards the parameter values set so far.</summary>
        Public Sub Refresh()
            SyncLock _parameters
                _parameters.Clear()
            End SyncLock
            RaiseEvent ContentChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            SetParameterValue(name, val, "")
        End Sub

        ''' <summary>Sets a parameter of the main report or, with subreport, of that subreport; a later value replaces an earlier one.</summary>
        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object, ByVal subreport As String)
            SyncLock _parameters
                For Each p As ParameterSetting In _parameters
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(p.Subreport, subreport, StringComparison.OrdinalIgnoreCase) Then
                        p.Value = val
                        RaiseEvent ContentChanged(Me, EventArgs.Empty)
                        Return
                    End If
                Next
                _parameters.Add(New ParameterSetting With {.Name = name, .Subreport = subreport, .Value = val})
            End SyncLock
            RaiseEvent ContentChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property PrintOptions As PrintOptions
            Get
                Return _printOptions
            End Get
        End Property

        Public ReadOnly Property ExportOptions As ExportOptions
            Get
                Return _exportOptions
            End Get
        End Property

        Public ReadOnly Property FormatEngine As FormatEngine
            Get
                Return _formatEngine
            End Get
        End Property

        Public ReadOnly Property Database As Database
            Get
                Return _database
            End Get
        End Property

        ''' <summary>The report's content: its name, its layout file and the parameter values handed to it.</summary>
        Friend Function ReportLines() As List(Of String)
            Dim lines As New List(Of String)
            lines.Add("Report: " & Path.GetFileNameWithoutExtension(_filePath.Replace("\", "/")))
            lines.Add("Layout file: " & _filePath & " (layout not available; the values handed to the report follow)")
            For Each t As Table In _database.Tables
                lines.Add("Data: " & t.Location)
            Next
            lines.Add("")
            SyncLock _parameters
                If _parameters.Count = 0 Then
                    lines.Add("No parameters.")
                Else
                    lines.Add("Parameters:")
                    For Each p As ParameterSetting In _parameters
                        lines.Add("  " & p.Name & If(p.Subreport = "", "", " [" & p.Subreport & "]") & " = " & If(p.Value Is Nothing, "", Convert.ToString(p.Value)))
                    Next
                End If
            End SyncLock
            Return lines
        End Function

        ''' <summary>Writes the report as ExportOptions says: a PDF on disk at the destination's DiskFileName.</summary>
        Public Sub Export()
            Dim dest As DiskFileDestinationOptions = CType(_exportOptions.DestinationOptions, DiskFileDestinationOptions)
            Dim lines As List(Of String) = ReportLines()
            Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
            Using fs As New FileStream(dest.DiskFileName, FileMode.Create, FileAccess.Write)
                Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
                doc.Open()
                Dim font As New iTextSharp.text.Font(iTextSharp.text.Font.COURIER, 9)
                For i As Integer = 0 To lines.Count - 1
                    If i > 0 AndAlso i Mod LinesPerPage = 0 Then doc.NewPage()
                    doc.Add(New iTextSharp.text.Paragraph(If(lines(i) = "", " ", lines(i)), font))
                Next
                doc.Close()
            End Using
        End Sub

        ''' <summary>Prints nCopies of pages startPageN to endPageN of the report on the default printer.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim lines As List(Of String) = ReportLines()
            Dim pages As New List(Of List(Of String))
            For p As Integer = startPageN To Math.Min(endPageN, _formatEngine.GetLastPageNumber(Nothing))
                pages.Add(lines.Skip((p - 1) * LinesPerPage).Take(LinesPerPage).ToList())
            Next
            Dim order As New List(Of List(Of String))
            If collated Then
                For c As Integer = 1 To nCopies
                    order.AddRange(pages)
                Next
            Else
                For Each pg As List(Of String) In pages
                    For c As Integer = 1 To nCopies
                        order.Add(pg)
                    Next
                Next
            End If
            Dim index As Integer = 0
            Using pd As New System.Drawing.Printing.PrintDocument
                pd.DocumentName = Path.GetFileName(_filePath)
                AddHandler pd.PrintPage, Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                                             Using f As New Font("Courier New", 9)
                                                 Dim y As Single = e.MarginBounds.Top
                                                 For Each line As String In order(index)
                                                     e.Graphics.DrawString(line, f, Brushes.Black, e.MarginBounds.Left, y)
                                                     y += f.GetHeight(e.Graphics)
                                                 Next
                                             End Using
                                             index += 1
                                             e.HasMorePages = index < order.Count
                                         End Sub
                If order.Count > 0 Then pd.Print()
            End Using
        End Sub

    End Class

    ''' <summary>The print settings of a report.</summary>
    Public Class PrintOptions
        Public Property PaperOrientation As PaperOrientation
        Public Property PaperSize As PaperSize
        Public Property PaperSource As PaperSource
        Public Property PrinterDuplex As PrinterDuplex
    End Class

    ''' <summary>Pages the report's content.</summary>
    Public Class FormatEngine
        Private ReadOnly _report As ReportDocument

        Friend Sub New(ByVal report As ReportDocument)
            _report = report
        End Sub

        Public Function GetLastPageNumber(ByVal reqContext As ReportPageRequestContext) As Integer
            Return Math.Max(1, CInt(Math.Ceiling(_report.ReportLines().Count / ReportDocument.LinesPerPage)))
        End Function
    End Class

    ''' <summary>The database side of a report: the tables its layout reads (none without a layout).</summary>
    Public Class Database
        Private ReadOnly _tables As New Tables

        Public ReadOnly Property Tables As Tables
            Get
                Return _tables
            End Get
        End Property
    End Class

    Public Class Tables
        Inherits System.Collections.ObjectModel.Collection(Of Table)
    End Class

    Public Class Table
        ''' <summary>The database file the table is read from.</summary>
        Public Property Location As String
    End Class

End Namespace
