' A stand-in for Microsoft.Office.Interop.Excel, not the real product: there is no Excel here, so a
' workbook keeps its cells in memory, reads and writes them as an XML spreadsheet (Excel 2003 XML)
' at the workbook's path, and Close(True) saves them there.
Imports System.IO
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Excel

    Public Class ApplicationClass
        Private ReadOnly _workbooks As New Workbooks

        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>Ends this Excel: its open workbooks are dropped without saving.</summary>
        Public Sub Quit()
            _workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Inherits System.Collections.ObjectModel.Collection(Of Workbook)

        ''' <summary>Opens the workbook saved at Filename.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            ' Excel opens its own workbook formats, but this stub reads only an XML spreadsheet,
            ' and XDocument.Load throws on a file that is not XML.
            Dim wb As New Workbook(Filename)
            wb.Read()
            Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private Shared ReadOnly ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Private ReadOnly _path As String
        Private ReadOnly _sheets As New List(Of Worksheet)

        Friend Sub New(ByVal path As String)
            _path = path
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return _path
            End Get
        End Property

        ''' <summary>
        ''' Excel's Sheets counts from 1, but this is a List, so Sheets(0) is the first sheet.
        ''' </summary>
        Public ReadOnly Property Sheets As List(Of Worksheet)
            Get
                Return _sheets
            End Get
        End Property

        Friend Sub Read()
            Dim doc As XDocument = XDocument.Load(_path)
            For Each ws As XElement In doc.Root.Elements(ss + "Worksheet")
                Dim sheet As New Worksheet(CStr(ws.Attribute(ss + "Name")))
                Dim r As Integer = 0
                For Each row As XElement In ws.Descendants(ss + "Row")
                    r = If(row.Attribute(ss + "Index") Is Nothing, r + 1, CInt(row.Attribute(ss + "Index").Value))
                    Dim c As Integer = 0
                    For Each cell As XElement In row.Elements(ss + "Cell")
                        c = If(cell.Attribute(ss + "Index") Is Nothing, c + 1, CInt(cell.Attribute(ss + "Index").Value))
                        Dim data As XElement = cell.Element(ss + "Data")
                        If data IsNot Nothing Then sheet.Cells(r, c) = data.Value
                    Next
                Next
                _sheets.Add(sheet)
            Next
        End Sub

        ''' <summary>Closes the workbook; with SaveChanges True its cells are first saved to its file.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            ' Unlike Excel, a missing SaveChanges discards changes without asking, and the
            ' workbook stays in Workbooks.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
        End Sub

        Public Sub Save()
            Dim root As New XElement(ss + "Workbook", New XAttribute("xmlns", ss.NamespaceName), New XAttribute(XNamespace.Xmlns + "ss", ss.NamespaceName))
            For Each sheet As Worksheet In _sheets
                Dim table As New XElement(ss + "Table")
                For Each r As Integer In sheet.Cells.Rows
                    Dim row As New XElement(ss + "Row", New XAttribute(ss + "Index", r))
                    For Each c As Integer In sheet.Cells.Columns(r)
                        Dim v As Object = sheet.Cells(r, c)
                        Dim isNumber As Boolean = TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single OrElse TypeOf v Is Short
                        row.Add(New XElement(ss + "Cell", New XAttribute(ss + "Index", c),
                                New XElement(ss + "Data", New XAttribute(ss + "Type", If(isNumber, "Number", "String")), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))
                    Next
                    table.Add(row)
                Next
                root.Add(New XElement(ss + "Worksheet", New XAttribute(ss + "Name", sheet.Name), table))
            Next
            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), root)
            doc.Save(_path)
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly _cells As New Range

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name As String

        ''' <summary>All cells of the sheet, indexed by row and column (1-based).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return _cells
            End Get
        End Property

        ''' <summary>One cell named like "M2".</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object) As Range
            Get
                ' Excel also takes multi-cell addresses such as "A1:B2". This stub takes one cell
                ' only, and CInt throws on such text.
                Dim address As String = Convert.ToString(Cell1).ToUpperInvariant()
                Dim col As Integer = 0
                Dim i As Integer = 0
                While i < address.Length AndAlso Char.IsLetter(address(i))
                    col = col * 26 + (AscW(address(i)) - AscW("A"c) + 1)
                    i += 1
                End While
                Return New Range(_cells, CInt(address.Substring(i)), col)
            End Get
        End Property
    End Class

    ''' <summary>The sheet's cells (from Worksheet.Cells) or one cell (from Worksheet.Range).</summary>
    Public Class Range
        Private ReadOnly _store As SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Friend Sub New()
            _store = New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))
        End Sub

        Friend Sub New(ByVal sheetCells As Range, ByVal row As Integer, ByVal col As Integer)
            _store = sheetCells._store
            _row = row
            _col = col
        End Sub

        ''' <summary>
        ''' Excel's Cells(r, c) gives a Range, but this stub gives and takes the value itself, and
        ''' an unset cell gives Nothing.
        ''' </summary>
        Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Dim cols As SortedDictionary(Of Integer, Object) = Nothing
                Dim v As Object = Nothing
                If _store.TryGetValue(CInt(RowIndex), cols) AndAlso cols.TryGetValue(CInt(ColumnIndex), v) Then Return v
                Return Nothing
            End Get
            Set(ByVal value As Object)
                If Not _store.ContainsKey(CInt(RowIndex)) Then _store(CInt(RowIndex)) = New SortedDictionary(Of Integer, Object)
                _store(CInt(RowIndex))(CInt(ColumnIndex)) = value
            End Set
        End Property

        ''' <summary>The value of the one cell this range names.</summary>
        Public Property Value As Object
            Get
                Return Item(_row, _col)
            End Get
            Set(ByVal v As Object)
                Item(_row, _col) = v
            End Set
        End Property

        Friend ReadOnly Property Rows As IEnumerable(Of Integer)
            Get
                Return _store.Keys
            End Get
        End Property

        Friend ReadOnly Property Columns(ByVal row As Integer) As IEnumerable(Of Integer)
            Get
                Return _store(row).Keys
            End Get
        End Property
    End Class

End Namespace
