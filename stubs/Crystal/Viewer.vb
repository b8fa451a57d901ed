' Stand-in for the Crystal Reports ActiveX viewer (AxCrystalActiveXReportViewerLib105): shows the report's
' header lines (its name and parameter values) and its rows a page at a time, prints them and offers Export.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Global.AxCrystalActiveXReportViewerLib105

    Public Delegate Sub _ICRViewerEvents_ExportButtonClickedEventHandler(sender As Object, e As _ICRViewerEvents_ExportButtonClickedEvent)
    Public Class _ICRViewerEvents_ExportButtonClickedEvent
    End Class

    ''' <summary>
    ''' Derives from Control, not from AxHost as the generated ActiveX wrapper does, so no COM
    ''' control is created or hosted.
    ''' </summary>
    Public Class AxCrystalActiveXReportViewer
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Pages here are fixed slices of 40 data rows, not the report's own laid-out pages, so the
        ''' page count and the rows that ShowLastPage or ShowNextPage reach differ from the real
        ''' viewer.
        ''' </summary>
        Private Const PageRows = 40
        Private ReadOnly _export As New Button With {.Text = "Export", .Visible = False, .Dock = DockStyle.Left}
        Private ReadOnly _pageLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _header As New Label With {.Dock = DockStyle.Top, .AutoSize = True, .Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold)}
        Private ReadOnly _list As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .GridLines = True}
        Private _report As CrystalStandIn.ReportData, _rows As DataTable, _page As Integer

        Public Event ExportButtonClicked As _ICRViewerEvents_ExportButtonClickedEventHandler

        Public Sub New()
            Dim bar As New Panel With {.Dock = DockStyle.Top, .Height = 26}
            bar.Controls.Add(_pageLabel)
            bar.Controls.Add(_export)
            Controls.Add(_list)
            Controls.Add(_header)
            Controls.Add(bar)
            AddHandler _export.Click, Sub() RaiseEvent ExportButtonClicked(Me, New _ICRViewerEvents_ExportButtonClickedEvent)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' OcxState is only kept here, while AxHost passes it to the ActiveX control as its saved
        ''' property state.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property ReportSource As Object

        Public Property EnableExportButton As Boolean
            Get
                Return _export.Visible
            End Get
            Set(value As Boolean)
                _export.Visible = value
            End Set
        End Property

        ' Runs the report's query and shows its first page.
        Public Sub ViewReport()
            _report = CType(ReportSource, CRAXDRT.Report).Data
            _rows = _report.Rows()
            _header.Text = String.Join(vbCrLf, _report.HeaderLines())
            _list.Columns.Clear()
            For Each c As DataColumn In _rows.Columns
                _list.Columns.Add(c.ColumnName, 100)
            Next
            ShowPage(0)
        End Sub

        ''' <summary>
        ''' ZoomLevel is ignored and the rows keep one size, while the real viewer rescales the
        ''' shown page.
        ''' </summary>
        Public Sub Zoom(ZoomLevel As Integer)
        End Sub

        Private ReadOnly Property PageCount As Integer
            Get
                Return If(_rows Is Nothing, 0, Math.Max(1, (_rows.Rows.Count + PageRows - 1) \ PageRows))
            End Get
        End Property

        Private Sub ShowPage(page As Integer)
            If _rows Is Nothing Then Return
            _page = Math.Max(0, Math.Min(page, PageCount - 1))
            _list.BeginUpdate()
            _list.Items.Clear()
            For i = _page * PageRows To Math.Min(_rows.Rows.Count, (_page + 1) * PageRows) - 1
                _list.Items.Add(New ListViewItem(_rows.Rows(i).ItemArray.Select(Function(v) Convert.ToString(v)).ToArray()))
            Next
            _list.EndUpdate()
            _pageLabel.Text = "  Page " & (_page + 1) & " of " & PageCount & "   (" & _rows.Rows.Count & " rows)"
        End Sub

        Public Sub ShowFirstPage()
            ShowPage(0)
        End Sub
        Public Sub ShowLastPage()
            ShowPage(PageCount - 1)
        End Sub
        Public Sub ShowNextPage()
            ShowPage(_page + 1)
        End Sub
        Public Sub ShowPreviousPage()
            ShowPage(_page - 1)
        End Sub

        ' Prints the header lines and the rows on the default printer.
        Public Sub PrintReport()
            If _rows Is Nothing Then Return
            Dim nextRow = 0
            Using doc As New PrintDocument With {.DocumentName = _report.Title}
                AddHandler doc.BeginPrint, Sub() nextRow = 0
                AddHandler doc.PrintPage,
                    Sub(s, e)
                        ' Drawn in points: Mono misplaces text drawn in the printer's default 1/100 inch units.
                        Dim g = e.Graphics, m = e.MarginBounds, first = nextRow
                        g.PageUnit = GraphicsUnit.Point
                        Dim x0 = m.X * 0.72F, y = m.Y * 0.72F, width = m.Width * 0.72F, bottom = m.Bottom * 0.72F
                        Dim widths = _rows.Columns.Cast(Of DataColumn).Select(Function(c) Math.Min(150.0F, g.MeasureString(c.ColumnName, Font).Width + 8)).ToArray()
                        For Each r As DataRow In _rows.Rows
                            For i = 0 To widths.Length - 1
                                widths(i) = Math.Max(widths(i), Math.Min(150.0F, g.MeasureString(Convert.ToString(r(i)), Font).Width + 8))
                            Next
                        Next
                        Dim k = Math.Min(1.0F, width / Math.Max(1.0F, widths.Sum()))
                        Using f As New Font(Font.FontFamily, Font.Size * k), bold As New Font(Font.FontFamily, 11, FontStyle.Bold)
                            For Each l In _report.HeaderLines()
                                g.DrawString(l, bold, Brushes.Black, x0, y) : y += bold.GetHeight(g)
                            Next
                            y += f.GetHeight(g)
                            Dim line = Sub(cells As IEnumerable(Of String))
                                           Dim x = x0, i = 0
                                           For Each cell In cells
                                               g.DrawString(cell, f, Brushes.Black, New RectangleF(x, y, widths(i) * k, f.GetHeight(g)))
                                               x += widths(i) * k : i += 1
                                           Next
                                           y += f.GetHeight(g)
                                       End Sub
                            line(_rows.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
                            While nextRow < _rows.Rows.Count AndAlso y + f.GetHeight(g) <= bottom
                                line(_rows.Rows(nextRow).ItemArray.Select(Function(v) Convert.ToString(v)))
                                nextRow += 1
                            End While
                        End Using
                        e.HasMorePages = nextRow < _rows.Rows.Count AndAlso nextRow > first
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class

End Namespace
