' Stand-in for Microsoft Excel's automation object, which the forms make with CreateObject("Excel.Application")
' after a grid's SaveExcel: Workbooks.Open reads the saved tab-separated file and Visible shows its rows.
' Mono's CreateObject finds this class by its ProgId among the program's classes.
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Private ReadOnly _window As New Form With {.Text = "Excel", .Width = 900, .Height = 550}
    Private ReadOnly _sheets As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _workbooks As New ExcelWorkbooks(Me)

    Public Sub New()
        _window.Controls.Add(_sheets)
    End Sub

    Public ReadOnly Property Workbooks As ExcelWorkbooks
        Get
            Return _workbooks
        End Get
    End Property

    Public Property Visible As Boolean
        Get
            Return _window.Visible
        End Get
        Set(value As Boolean)
            If value Then _window.Show() Else _window.Hide()
        End Set
    End Property

    ' One page per opened file: its lines as rows, its tab-separated fields as columns A, B, C...
    Friend Sub AddSheet(path As String)
        Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Dim lines = IO.File.ReadAllLines(path)
        Dim width = 0
        For Each l In lines
            width = Math.Max(width, l.Split(ControlChars.Tab).Length)
        Next
        For c = 0 To width - 1
            grid.Columns.Add("C" & c, If(c < 26, "", ChrW(64 + c \ 26)) & ChrW(65 + c Mod 26))
        Next
        For Each l In lines
            If width > 0 Then grid.Rows.Add(l.Split(ControlChars.Tab))
        Next
        Dim page As New TabPage(IO.Path.GetFileName(path))
        page.Controls.Add(grid)
        _sheets.TabPages.Add(page)
        _window.Text = IO.Path.GetFileName(path) & " - Excel"
    End Sub
End Class

Public Class ExcelWorkbooks
    Private ReadOnly _app As ExcelApplication
    Friend Sub New(app As ExcelApplication)
        _app = app
    End Sub
    Public Sub Open(Filename As String)
        _app.AddSheet(Filename)
    End Sub
End Class
