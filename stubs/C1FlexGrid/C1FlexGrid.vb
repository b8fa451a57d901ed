' Stand-in for ComponentOne C1.Win.C1FlexGrid's C1FlexGrid control: a grid that holds cells (or a bound
' DataTable), paints them, scrolls, moves its cursor with mouse and keys, prints and saves them.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private Structure Span
            Public Index, Pos, Size As Integer
        End Structure

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As New CellStyleCollection
        Private ReadOnly _printer As New GridPrinter
        Private ReadOnly _vsb As New VScrollBar With {.TabStop = False, .Visible = False, .Dock = DockStyle.Right}
        Private ReadOnly _hsb As New HScrollBar With {.TabStop = False, .Visible = False, .Dock = DockStyle.Bottom}
        Private _row As Integer = -1, _col As Integer = -1, _top As Integer, _left As Integer
        Private _table As DataTable, _boundOffset As Integer
        Private _columnInfo As String

        Public Event RowColChange As EventHandler
        Public Event EnterCell As EventHandler
        ''' <summary>
        ''' This stub never raises GetRowErrorInfo, while the real grid raises it to ask for a row's
        ''' error text.
        ''' </summary>
        Public Event GetRowErrorInfo As GetErrorInfoEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            TabStop = True
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            Controls.Add(_vsb)
            Controls.Add(_hsb)
            AddHandler _vsb.Scroll, Sub() TopRow = FixedRows + _vsb.Value
            AddHandler _hsb.Scroll, Sub()
                                        _left = FixedCols + _hsb.Value
                                        Invalidate()
                                    End Sub
            _cols.Count = 10
            _rows.Count = 50
            _row = 1 : _col = 1
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Relayout()
        End Sub

        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property
        Public ReadOnly Property PrintParameters As GridPrinter
            Get
                Return _printer
            End Get
        End Property

        ''' <summary>
        ''' AllowEditing, AllowResizing, ShowButtons, EditOptions and StyleInfo are only stored
        ''' here. This stub has no cell editor and no resizing of rows or columns by mouse, both of
        ''' which the real grid offers under these settings.
        ''' </summary>
        Public Property AllowEditing As Boolean = True
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property SelectionMode As SelectionModeEnum
        Public Property FocusRect As FocusRectEnum = FocusRectEnum.Light
        Public Property ShowButtons As ShowButtonsEnum
        Public Property EditOptions As EditFlags
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.FixedSingle
        Public Property StyleInfo As String

        ' "Cols,FixedCols,..,..,..,DefaultWidth,Columns:" as the designers write it.
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                _columnInfo = value
                ' Only the column count, the fixed count and the default width are read. The
                ' per-column settings after "Columns:", which the real grid applies, are ignored.
                Dim f = If(value, "").Split(","c)
                If f.Length > 5 Then
                    If Val(f(5)) > 0 Then _cols.DefaultSize = CInt(Val(f(5)))
                    _cols.Count = CInt(Val(f(0)))
                    _cols.Fixed = CInt(Val(f(1)))
                End If
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= _rows.Count Then Throw New ArgumentOutOfRangeException("Row", "Invalid row index.")
                If value <> _row Then _row = value : CursorMoved()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= _cols.Count Then Throw New ArgumentOutOfRangeException("Col", "Invalid column index.")
                If value <> _col Then _col = value : CursorMoved()
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                Return _top
            End Get
            Set(value As Integer)
                _top = Math.Max(FixedRows, Math.Min(value, _rows.Count - 1))
                Relayout()
            End Set
        End Property

        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Dim r = _rows.List(row)
                Dim dc = BoundColumn(r, col)
                If dc IsNot Nothing Then Return r.DataRow(dc)
                Return r.Values(col)
            End Get
            Set(value As Object)
                Dim r = _rows.List(row)
                Dim dc = BoundColumn(r, col)
                If dc IsNot Nothing Then
                    If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso dc.DataType IsNot GetType(String)) Then value = DBNull.Value
                    r.DataRow(dc) = value
                Else
                    r.Values(col) = value
                End If
                Invalidate()
            End Set
        End Property

        ' Column names are those of the bound table, matched without regard to case.
        Default Public Property Item(row As Integer, colName As String) As Object
            Get
                ' Only the bound DataTable's column names are found here. The real grid looks the
                ' name up among its columns' Name values, so on an unbound grid, or for a named
                ' column that isn't bound, this throws where the real grid would not.
                Return Item(row, ColumnOf(colName))
            End Get
            Set(value As Object)
                Item(row, ColumnOf(colName)) = value
            End Set
        End Property

        Private Function ColumnOf(name As String) As Integer
            Dim i = If(_table Is Nothing, -1, _table.Columns.IndexOf(name))
            If i < 0 Then Throw New ArgumentException("Invalid column name: " & name)
            Return i + _boundOffset
        End Function

        Private Function BoundColumn(r As Row, col As Integer) As DataColumn
            If col < 0 OrElse col >= _cols.Count Then Throw New ArgumentOutOfRangeException("col", "Invalid column index.")
            If r.DataRow Is Nothing OrElse col < _boundOffset OrElse col - _boundOffset >= _table.Columns.Count Then Return Nothing
            Return _table.Columns(col - _boundOffset)
        End Function

        ' A DataTable gives a header row of its column names and one row per data row; Nothing unbinds.
        Public Property DataSource As Object
            Get
                Return _table
            End Get
            Set(value As Object)
                ' Only a DataTable binds here. Any other source the real grid accepts, such as a
                ' DataView or a BindingSource, leaves this grid unbound.
                _table = TryCast(value, DataTable)
                Dim fixedRows = Math.Max(_rows.Fixed, 0)
                _rows.List.Clear()
                _cols.List.Clear()
                If _table Is Nothing Then
                    _cols.Count = 0
                    _rows.Count = fixedRows
                Else
                    _boundOffset = Math.Max(_cols.Fixed, 0)
                    _cols.Count = _boundOffset + _table.Columns.Count
                    _rows.Count = fixedRows
                    If fixedRows > 0 Then
                        For i = 0 To _table.Columns.Count - 1
                            _rows.List(0).Values(_boundOffset + i) = _table.Columns(i).ColumnName
                        Next
                    End If
                    ' The rows are read once, when DataSource is set. Rows added to or removed
                    ' from the table afterwards don't appear until DataSource is set again,
                    ' whereas the real grid follows the list's change notifications.
                    For Each dr As DataRow In _table.Rows
                        If dr.RowState = DataRowState.Deleted Then Continue For
                        Dim r As New Row(_rows, _cols.Count) With {.DataRow = dr}
                        _rows.List.Add(r)
                    Next
                End If
                _top = fixedRows : _left = Math.Max(_cols.Fixed, 0)
                _row = If(_rows.Count > fixedRows, fixedRows, -1)
                _col = Math.Min(Math.Max(_cols.Fixed, 0), _cols.Count - 1)
                CountsChanged()
                CursorMoved()
            End Set
        End Property

        ' Removes a row; a bound row is deleted from its table.
        Public Sub RemoveItem(index As Integer)
            Dim r = _rows.List(index)
            If r.DataRow IsNot Nothing Then r.DataRow.Delete()
            _rows.List.RemoveAt(index)
            CountsChanged()
        End Sub

        ' Clears the cells' contents and styles; the counts stay.
        Public Sub Clear()
            For Each r In _rows.List
                For c = 0 To r.Values.Count - 1
                    r.Values(c) = Nothing : r.CellStyles(c) = Nothing
                Next
            Next
            Invalidate()
        End Sub

        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            _rows.List(row).CellStyles(col) = style
            Invalidate()
        End Sub

        Public Sub AutoSizeCols()
            For c = 0 To _cols.Count - 1
                AutoSizeCol(c)
            Next
        End Sub

        Public Sub AutoSizeCol(col As Integer)
            Dim column = _cols.List(col)
            If column.ShownWidth = 0 Then Return
            Dim w = 10
            Using g = CreateGraphics()
                For r = 0 To _rows.Count - 1
                    Dim t = CellText(r, col)
                    If (col > 0 AndAlso SameH(r, col - 1, col)) OrElse (col + 1 < _cols.Count AndAlso SameH(r, col, col + 1)) Then Continue For
                    If t <> "" Then w = Math.Max(w, CInt(Math.Ceiling(g.MeasureString(t, CellFont(r, col)).Width)) + 6)
                Next
            End Using
            column.Width = w
        End Sub

        Public Sub AutoSizeRows()
            Using g = CreateGraphics()
                For r = 0 To _rows.Count - 1
                    Dim h = _rows.DefaultSize
                    For c = 0 To _cols.Count - 1
                        Dim w = _cols.List(c).ShownWidth, t = CellText(r, c)
                        If w = 0 OrElse t = "" Then Continue For
                        Dim sz = If(WrapOf(r, c), g.MeasureString(t, CellFont(r, c), w - 4), g.MeasureString(t, CellFont(r, c)))
                        h = Math.Max(h, CInt(Math.Ceiling(sz.Height)) + 4)
                    Next
                    If _rows.MinSize > 0 Then h = Math.Max(h, _rows.MinSize)
                    If _rows.MaxSize > 0 Then h = Math.Min(h, _rows.MaxSize)
                    _rows.List(r).Height = h
                Next
            End Using
            Relayout()
        End Sub

        ' Writes every cell (fixed ones too with IncludeFixedCells) as tab-separated lines of text.
        Public Sub SaveExcel(fileName As String, sheetName As String, flags As FileFlags)
            Dim all = (flags And FileFlags.IncludeFixedCells) <> 0
            ' Writes UTF-8 tab-separated text and ignores sheetName; the real SaveExcel writes an
            ' Excel workbook with a sheet of that name.
            Using w As New IO.StreamWriter(fileName, False, New System.Text.UTF8Encoding(False))
                For r = If(all, 0, FixedRows) To _rows.Count - 1
                    Dim cells As New List(Of String)
                    For c = If(all, 0, FixedCols) To _cols.Count - 1
                        cells.Add(CellText(r, c).Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " "))
                    Next
                    w.WriteLine(String.Join(vbTab, cells))
                Next
            End Using
        End Sub

        ' Prints the cells on PrintParameters.PrintDocument's pages, showing the dialogs the flags ask for.
        Public Function PrintGrid(docName As String, flags As PrintGridFlags, header As String, footer As String) As Boolean
            Dim doc = _printer.PrintDocument
            doc.DocumentName = docName
            Dim job As New PrintJob(Me, flags, header, footer)
            AddHandler doc.BeginPrint, AddressOf job.Begin
            AddHandler doc.PrintPage, AddressOf job.Page
            Dim controller = doc.PrintController
            Dim print = Function() As Boolean
                            If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                                Using d As New PrintDialog With {.Document = doc}
                                    If d.ShowDialog() <> DialogResult.OK Then Return False
                                End Using
                            End If
                            doc.Print()
                            Return True
                        End Function
            Try
                If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                    Using d As New PageSetupDialog With {.Document = doc}
                        If d.ShowDialog() <> DialogResult.OK Then Return False
                    End Using
                End If
                If (flags And PrintGridFlags.ShowPreviewDialog) = 0 Then Return print()
                Dim printed = False
                Using p As New PreviewWindow(doc, Sub()
                                                      doc.PrintController = controller
                                                      printed = print()
                                                  End Sub)
                    p.ShowDialog()
                End Using
                Return printed
            Finally
                doc.PrintController = controller
                RemoveHandler doc.BeginPrint, AddressOf job.Begin
                RemoveHandler doc.PrintPage, AddressOf job.Page
            End Try
        End Function

        ' The preview with a Print button that prints (Mono's PrintPreviewDialog cannot print).
        Private Class PreviewWindow
            Inherits Form
            Public Sub New(doc As PrintDocument, print As Action)
                Text = "Print Preview - " & doc.DocumentName
                Size = New Size(800, 600)
                Dim bar As New Panel With {.Dock = DockStyle.Top, .Height = 30}
                Dim printButton As New Button With {.Text = "Print", .Location = New Point(4, 3)}
                Dim closeButton As New Button With {.Text = "Close", .Location = New Point(84, 3)}
                AddHandler printButton.Click, Sub()
                                                  print()
                                                  Close()
                                              End Sub
                AddHandler closeButton.Click, Sub() Close()
                bar.Controls.AddRange({printButton, closeButton})
                Controls.Add(New PrintPreviewControl With {.Dock = DockStyle.Fill, .Document = doc, .AutoZoom = True})
                Controls.Add(bar)
                CancelButton = closeButton
            End Sub
        End Class

        Private Class PrintJob
            Private ReadOnly _g As C1FlexGrid, _flags As PrintGridFlags, _header As String, _footer As String
            Private _pages As List(Of Integer()), _index As Integer, _scale As Single, _extend As Integer

            Public Sub New(grid As C1FlexGrid, flags As PrintGridFlags, header As String, footer As String)
                _g = grid : _flags = flags : _header = If(header, "") : _footer = If(footer, "")
            End Sub

            Public Sub Begin(sender As Object, e As PrintEventArgs)
                _pages = Nothing : _index = 0
            End Sub

            Public Sub Page(sender As Object, e As PrintPageEventArgs)
                ' Drawn in points: Mono misplaces text drawn in the printer's default 1/100 inch units.
                Dim gr = e.Graphics, m = e.MarginBounds, f = _g.Font
                gr.PageUnit = GraphicsUnit.Point
                Dim mb As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
                Dim lineH = f.GetHeight(gr)
                Dim top = mb.Top + If(_header.Trim() <> "", lineH * 1.5F, 0), bottom = mb.Bottom - If(_footer.Trim() <> "", lineH * 1.5F, 0)
                If _pages Is Nothing Then Paginate(mb.Width, bottom - top)
                Dim p = _pages(_index)
                Dim rows = _g.Spans(_g._rows.List.Count, _g.FixedRows, p(0), p(1), Function(i) _g._rows.List(i).HeightDisplay)
                Dim cols = _g.Spans(_g._cols.List.Count, _g.FixedCols, p(2), p(3), Function(i) _g._cols.List(i).ShownWidth)
                If (_flags And PrintGridFlags.ExtendLastCol) <> 0 AndAlso cols.Count > 0 Then
                    Dim last = cols(cols.Count - 1)
                    last.Size = Math.Max(last.Size, CInt(mb.Width / _scale) - last.Pos)
                    cols(cols.Count - 1) = last
                End If
                Dim state = gr.Save()
                gr.TranslateTransform(mb.Left, top)
                gr.ScaleTransform(_scale, _scale)
                _g.DrawCells(gr, rows, cols, False)
                gr.Restore(state)
                _index += 1
                HeaderLine(gr, _header, New RectangleF(mb.Left, mb.Top, mb.Width, lineH), f)
                HeaderLine(gr, _footer, New RectangleF(mb.Left, mb.Bottom - lineH, mb.Width, lineH), f)
                e.HasMorePages = _index < _pages.Count
            End Sub

            ' Left, centre and right parts separated by tabs; {0} is the page, {1} the page count.
            Private Sub HeaderLine(gr As Graphics, text As String, rect As RectangleF, f As Font)
                Dim parts = text.Split(ControlChars.Tab)
                For i = 0 To Math.Min(parts.Length, 3) - 1
                    Dim s = parts(i)
                    Try
                        s = String.Format(s, _index, _pages.Count)
                    Catch ex As FormatException
                    End Try
                    Using sf As New StringFormat With {.Alignment = CType(i, StringAlignment), .LineAlignment = StringAlignment.Center}
                        gr.DrawString(s, f, Brushes.Black, rect, sf)
                    End Using
                Next
            End Sub

            ' Grid pixels are 1/96 inch, points 1/72.
            Private Sub Paginate(width As Single, height As Single)
                Dim k = 72.0F / 96.0F
                Dim rowH As Func(Of Integer, Integer) = Function(i) _g._rows.List(i).HeightDisplay
                Dim colW As Func(Of Integer, Integer) = Function(i) _g._cols.List(i).ShownWidth
                Dim totalW = 0, totalH = 0
                For i = 0 To _g._cols.List.Count - 1 : totalW += colW(i) : Next
                For i = 0 To _g._rows.List.Count - 1 : totalH += rowH(i) : Next
                Dim s = 1.0F
                If (_flags And (PrintGridFlags.FitToPageWidth Or PrintGridFlags.FitToPage)) <> 0 AndAlso totalW > 0 Then s = Math.Min(1.0F, width / (totalW * k))
                If (_flags And PrintGridFlags.FitToPage) <> 0 AndAlso totalH > 0 Then s = Math.Min(s, height / (totalH * k))
                _scale = s * k
                Dim rowBands = Bands(_g._rows.List.Count, _g.FixedRows, CInt(height / _scale), rowH)
                Dim colBands = Bands(_g._cols.List.Count, _g.FixedCols, CInt(width / _scale), colW)
                _pages = New List(Of Integer())
                For Each cb In colBands
                    For Each rb In rowBands
                        _pages.Add({rb(0), rb(1), cb(0), cb(1)})
                    Next
                Next
            End Sub

            Private Shared Function Bands(count As Integer, fixedCount As Integer, room As Integer, size As Func(Of Integer, Integer)) As List(Of Integer())
                Dim fixedSize = 0
                For i = 0 To fixedCount - 1 : fixedSize += size(i) : Next
                Dim result As New List(Of Integer())
                Dim start = fixedCount
                Do
                    Dim used = fixedSize, [end] = start
                    While [end] < count AndAlso ([end] = start OrElse used + size([end]) <= room)
                        used += size([end]) : [end] += 1
                    End While
                    result.Add({start, [end] - 1})
                    start = [end]
                Loop While start < count
                Return result
            End Function
        End Class

        Friend ReadOnly Property FixedRows As Integer
            Get
                Return Math.Max(0, Math.Min(_rows.Fixed, _rows.Count))
            End Get
        End Property
        Friend ReadOnly Property FixedCols As Integer
            Get
                Return Math.Max(0, Math.Min(_cols.Fixed, _cols.Count))
            End Get
        End Property

        Friend Sub FixedChanged()
            _top = FixedRows : _left = FixedCols
            CountsChanged()
        End Sub

        Friend Sub CountsChanged()
            If _row >= _rows.Count Then _row = _rows.Count - 1
            If _col >= _cols.Count Then _col = _cols.Count - 1
            _top = Math.Max(FixedRows, Math.Min(_top, _rows.Count - 1))
            _left = Math.Max(FixedCols, Math.Min(_left, _cols.Count - 1))
            Relayout()
        End Sub

        Friend Sub Relayout()
            If _vsb Is Nothing Then Return
            Dim area = ClientSize
            Dim nRows = _rows.Count - FixedRows, fixedH = 0
            For i = 0 To FixedRows - 1 : fixedH += _rows.List(i).HeightDisplay : Next
            Dim fit = Math.Max(1, (area.Height - fixedH - If(_hsb.Visible, _hsb.Height, 0)) \ Math.Max(1, _rows.DefaultSize))
            _vsb.Visible = nRows > fit
            If _vsb.Visible Then
                _vsb.Maximum = nRows - 1 : _vsb.LargeChange = fit
                _vsb.Value = Math.Max(0, Math.Min(_top - FixedRows, _vsb.Maximum))
            End If
            Dim nCols = _cols.Count - FixedCols, fixedW = 0, room = 0, fitCols = 0
            For i = 0 To FixedCols - 1 : fixedW += _cols.List(i).ShownWidth : Next
            room = area.Width - fixedW - If(_vsb.Visible, _vsb.Width, 0)
            Dim used = 0
            For i = _cols.Count - 1 To FixedCols Step -1
                used += _cols.List(i).ShownWidth
                If used > room Then Exit For
                fitCols += 1
            Next
            _hsb.Visible = fitCols < nCols
            If _hsb.Visible Then
                _hsb.Maximum = nCols - 1 : _hsb.LargeChange = Math.Max(1, fitCols)
                _hsb.Value = Math.Max(0, Math.Min(_left - FixedCols, _hsb.Maximum))
            End If
            Invalidate()
        End Sub

        Private Sub CursorMoved()
            Invalidate()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent EnterCell(Me, EventArgs.Empty)
        End Sub

        Friend Function CellText(r As Integer, c As Integer) As String
            Dim v = Item(r, c)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Return Convert.ToString(v)
        End Function

        Private Function CellFont(r As Integer, c As Integer) As Font
            Dim s = _rows.List(r).CellStyles(c)
            Return If(If(s?.Font, _styles("Normal").Font), Font)
        End Function

        Private Function WrapOf(r As Integer, c As Integer) As Boolean
            Dim s = _rows.List(r).CellStyles(c)
            Return (s IsNot Nothing AndAlso s.WordWrap) OrElse _styles("Normal").WordWrap
        End Function

        Private Function AlignOf(r As Integer, c As Integer, isFixed As Boolean) As TextAlignEnum
            Dim a = _rows.List(r).CellStyles(c)?.Align
            If Not a.HasValue Then a = _rows.List(r).Align
            If Not a.HasValue Then a = If(isFixed, _cols.List(c).AlignFixed, _cols.List(c).Align)
            If Not a.HasValue Then a = _styles("Normal").Align
            If a.HasValue AndAlso a.Value <> TextAlignEnum.GeneralCenter Then Return a.Value
            Dim v = Item(r, c)
            Return If(TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse
                      TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte, TextAlignEnum.RightCenter, TextAlignEnum.LeftCenter)
        End Function

        Private Function SameH(r As Integer, c1 As Integer, c2 As Integer) As Boolean
            ' Any mode other than None merges equal, non-empty neighbouring cells in both
            ' directions. The real grid treats its modes differently; for example, Spill lets text
            ' run over empty neighbours instead of merging equal cells.
            If AllowMerging = AllowMergingEnum.None OrElse Not _rows.List(r).AllowMerging Then Return False
            Dim t = CellText(r, c1)
            Return t <> "" AndAlso t = CellText(r, c2)
        End Function

        Private Function SameV(r1 As Integer, r2 As Integer, c As Integer) As Boolean
            If AllowMerging = AllowMergingEnum.None OrElse Not _cols.List(c).AllowMerging Then Return False
            If (r1 < FixedRows) <> (r2 < FixedRows) Then Return False
            Dim t = CellText(r1, c)
            Return t <> "" AndAlso t = CellText(r2, c)
        End Function

        ' Fixed items first, then the items from 'first' to 'last'; zero sizes are left out.
        Private Function Spans(count As Integer, fixedCount As Integer, first As Integer, last As Integer, size As Func(Of Integer, Integer)) As List(Of Span)
            Dim list As New List(Of Span), pos = 0
            For i = 0 To count - 1
                If i >= fixedCount AndAlso (i < first OrElse i > last) Then Continue For
                Dim s = size(i)
                If s <= 0 Then Continue For
                list.Add(New Span With {.Index = i, .Pos = pos, .Size = s})
                pos += s
            Next
            Return list
        End Function

        Private Function ViewRows() As List(Of Span)
            Dim h = ClientSize.Height, fixedH = 0
            For i = 0 To FixedRows - 1 : fixedH += _rows.List(i).HeightDisplay : Next
            Dim last = _top, used = fixedH
            While last < _rows.Count AndAlso used < h
                used += _rows.List(last).HeightDisplay : last += 1
            End While
            Return Spans(_rows.Count, FixedRows, _top, last - 1, Function(i) _rows.List(i).HeightDisplay)
        End Function

        Private Function ViewCols() As List(Of Span)
            Dim w = ClientSize.Width, fixedW = 0
            For i = 0 To FixedCols - 1 : fixedW += _cols.List(i).ShownWidth : Next
            Dim last = _left, used = fixedW
            While last < _cols.Count AndAlso used < w
                used += _cols.List(last).ShownWidth : last += 1
            End While
            Return Spans(_cols.Count, FixedCols, _left, last - 1, Function(i) _cols.List(i).ShownWidth)
        End Function

        Private Sub DrawCells(g As Graphics, rows As List(Of Span), cols As List(Of Span), screen As Boolean)
            Dim normal = _styles("Normal")
            Using gridPen As New Pen(Color.Silver), fixedPen As New Pen(Color.Gray)
                For ri = 0 To rows.Count - 1
                    Dim r = rows(ri).Index
                    For ci = 0 To cols.Count - 1
                        Dim c = cols(ci).Index
                        If ci > 0 AndAlso SameH(r, cols(ci - 1).Index, c) Then Continue For
                        If ri > 0 AndAlso SameV(rows(ri - 1).Index, r, c) Then Continue For
                        Dim rect As New Rectangle(cols(ci).Pos, rows(ri).Pos, cols(ci).Size, rows(ri).Size)
                        Dim cj = ci
                        While cj + 1 < cols.Count AndAlso SameH(r, c, cols(cj + 1).Index)
                            cj += 1 : rect.Width += cols(cj).Size
                        End While
                        Dim rj = ri
                        While cj = ci AndAlso rj + 1 < rows.Count AndAlso SameV(r, rows(rj + 1).Index, c)
                            rj += 1 : rect.Height += rows(rj).Size
                        End While
                        Dim isFixed = r < FixedRows OrElse c < FixedCols
                        Dim st = _rows.List(r).CellStyles(c)
                        ' Fixed cells take system colours here, and the cursor cell takes
                        ' SystemColors.Highlight. The real grid paints them with the Styles
                        ' collection's Fixed and Highlight styles.
                        Dim back = If(st IsNot Nothing AndAlso Not st.BackColor.IsEmpty, st.BackColor,
                                      If(isFixed, SystemColors.Control, If(normal.BackColor.IsEmpty, SystemColors.Window, normal.BackColor)))
                        Dim fore = If(st IsNot Nothing AndAlso Not st.ForeColor.IsEmpty, st.ForeColor,
                                      If(isFixed OrElse normal.ForeColor.IsEmpty, SystemColors.WindowText, normal.ForeColor))
                        ' There is no selected range here: Row and RowRange highlight the cursor
                        ' row, and every other mode highlights only the cursor cell. Unlike the
                        ' real grid, Shift with the arrow keys or a mouse drag selects nothing
                        ' more.
                        Dim current = screen AndAlso Not isFixed AndAlso r = _row AndAlso
                                      (c = _col OrElse SelectionMode = SelectionModeEnum.Row OrElse SelectionMode = SelectionModeEnum.RowRange)
                        If current Then back = SystemColors.Highlight : fore = SystemColors.HighlightText
                        Using b As New SolidBrush(back) : g.FillRectangle(b, rect) : End Using
                        g.DrawRectangle(If(isFixed, fixedPen, gridPen), rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                        Dim text = CellText(r, c)
                        If text <> "" Then
                            Dim a = AlignOf(r, c, isFixed)
                            Using sf As New StringFormat, fb As New SolidBrush(fore)
                                sf.Alignment = If(a = TextAlignEnum.CenterCenter, StringAlignment.Center, If(a = TextAlignEnum.RightCenter, StringAlignment.Far, StringAlignment.Near))
                                sf.LineAlignment = If(a = TextAlignEnum.LeftTop, StringAlignment.Near, StringAlignment.Center)
                                sf.Trimming = StringTrimming.EllipsisCharacter
                                If Not WrapOf(r, c) Then sf.FormatFlags = StringFormatFlags.NoWrap
                                g.DrawString(text, CellFont(r, c), fb, New RectangleF(rect.X + 2, rect.Y + 1, rect.Width - 4, rect.Height - 2), sf)
                            End Using
                        End If
                        ' Every FocusRect value other than None draws the same dotted rectangle
                        ' here, while the real grid draws its values differently.
                        If screen AndAlso r = _row AndAlso c = _col AndAlso FocusRect <> FocusRectEnum.None AndAlso Focused Then
                            ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rect, -1, -1))
                        End If
                    Next
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.AppWorkspace)
            DrawCells(e.Graphics, ViewRows(), ViewCols(), True)
            If BorderStyle <> Util.BaseControls.BorderStyleEnum.None Then
                ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            Dim r = -1, c = -1
            For Each s In ViewRows()
                If e.Y >= s.Pos AndAlso e.Y < s.Pos + s.Size Then r = s.Index
            Next
            For Each s In ViewCols()
                If e.X >= s.Pos AndAlso e.X < s.Pos + s.Size Then c = s.Index
            Next
            ' Clicks on fixed cells do nothing here, whereas by default the real grid sorts by a
            ' column when its header is clicked.
            If r >= FixedRows AndAlso c >= FixedCols Then MoveTo(r, c)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _rows.Count > FixedRows Then TopRow = _top - Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ' The form's KeyDown handlers run first; an unhandled arrow key then moves the cursor.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _rows.Count <= FixedRows OrElse _cols.Count <= FixedCols Then Return
            Dim page = Math.Max(1, ViewRows().Count - FixedRows - 1)
            Dim r = _row, c = Math.Max(_col, FixedCols)
            Select Case e.KeyCode
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.PageUp : r -= page
                Case Keys.PageDown : r += page
                Case Keys.Home : r = FixedRows
                Case Keys.End : r = _rows.Count - 1
                Case Keys.Left, Keys.Right
                    Dim [step] = If(e.KeyCode = Keys.Left, -1, 1), n = c + [step]
                    While n >= FixedCols AndAlso n < _cols.Count AndAlso _cols.List(n).ShownWidth = 0
                        n += [step]
                    End While
                    If n >= FixedCols AndAlso n < _cols.Count Then c = n
                ' Enter is accepted as an input key but moves nothing here; by default the real
                ' grid moves the cursor down on Enter.
                Case Else : Return
            End Select
            MoveTo(Math.Max(FixedRows, Math.Min(r, _rows.Count - 1)), c)
            e.Handled = True
        End Sub

        Private Sub MoveTo(r As Integer, c As Integer)
            If r < _top Then _top = r
            While r > _top AndAlso Not ViewRows().Exists(Function(s) s.Index = r AndAlso s.Pos + s.Size <= ClientSize.Height - If(_hsb.Visible, _hsb.Height, 0))
                _top += 1
            End While
            If c < _left AndAlso _cols.List(c).ShownWidth > 0 Then _left = c
            While c > _left AndAlso _cols.List(c).ShownWidth > 0 AndAlso Not ViewCols().Exists(Function(s) s.Index = c AndAlso s.Pos + s.Size <= ClientSize.Width - If(_vsb.Visible, _vsb.Width, 0))
                _left += 1
            End While
            Relayout()
            If r <> _row OrElse c <> _col Then _row = r : _col = c : CursorMoved()
        End Sub

    End Class

End Namespace
