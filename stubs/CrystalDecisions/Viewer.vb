' A stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (SAP Crystal Reports), not the
' real product: it shows the report's content (name, layout file, parameter values) as plain text.
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _text As New System.Windows.Forms.TextBox
        Private _source As Object

        Public Sub New()
            _text.Multiline = True
            _text.ReadOnly = True
            _text.ScrollBars = System.Windows.Forms.ScrollBars.Both
            _text.WordWrap = False
            _text.Dock = System.Windows.Forms.DockStyle.Fill
            _text.Font = New System.Drawing.Font("Courier New", 10)
            Controls.Add(_text)
        End Sub

        ''' <summary>
        ''' Only stored: this stub has no toolbar or group tree, so unlike the real viewer these
        ''' settings change nothing that is shown.
        ''' </summary>
        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowZoomButton As Boolean = True

        ''' <summary>The report shown; a ReportDocument is shown at once and again whenever it changes.</summary>
        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                Dim old As ReportDocument = TryCast(_source, ReportDocument)
                If old IsNot Nothing Then RemoveHandler old.ContentChanged, AddressOf OnReportChanged
                _source = value
                Dim rd As ReportDocument = TryCast(value, ReportDocument)
                If rd IsNot Nothing Then AddHandler rd.ContentChanged, AddressOf OnReportChanged
                ShowReport()
            End Set
        End Property

        Private Sub OnReportChanged(ByVal sender As Object, ByVal e As EventArgs)
            If InvokeRequired Then
                BeginInvoke(New Action(AddressOf ShowReport))
            Else
                ShowReport()
            End If
        End Sub

        Private Sub ShowReport()
            Dim rd As ReportDocument = TryCast(_source, ReportDocument)
            If rd Is Nothing Then
                _text.Text = ""
            Else
                _text.Text = String.Join(Environment.NewLine, rd.ReportLines())
            End If
            _text.Select(0, 0)
        End Sub

    End Class

End Namespace
