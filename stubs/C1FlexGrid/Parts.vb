' Stand-in for ComponentOne C1.Win.C1FlexGrid: rows, columns, styles, print settings and enums of the grid.
Imports System.Drawing

Namespace C1.Win.C1FlexGrid

    Public Class Row
        Friend Values As New List(Of Object)
        Friend CellStyles As New List(Of CellStyle)
        Friend DataRow As DataRow
        Friend Height As Integer = -1
        Friend Align As TextAlignEnum?
        Private ReadOnly _owner As RowCollection
        Friend Sub New(owner As RowCollection, cols As Integer)
            _owner = owner
            Resize(cols)
        End Sub
        Friend Sub Resize(cols As Integer)
            While Values.Count < cols : Values.Add(Nothing) : CellStyles.Add(Nothing) : End While
            If Values.Count > cols Then Values.RemoveRange(cols, Values.Count - cols) : CellStyles.RemoveRange(cols, CellStyles.Count - cols)
        End Sub
        Public Property AllowMerging As Boolean
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(Align, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                Align = value
            End Set
        End Property
        Public Property HeightDisplay As Integer
            Get
                Return If(Height > 0, Height, _owner.DefaultSize)
            End Get
            Set(value As Integer)
                Height = value
                _owner.Grid.Relayout()
            End Set
        End Property
    End Class

    Public Class Column
        Friend Align As TextAlignEnum?
        Friend AlignFixed As TextAlignEnum?
        Private _width As Integer = -1
        Private _visible As Boolean = True
        Private ReadOnly _owner As ColumnCollection
        Friend Sub New(owner As ColumnCollection)
            _owner = owner
        End Sub
        Public Property Width As Integer
            Get
                Return If(_width >= 0, _width, _owner.DefaultSize)
            End Get
            Set(value As Integer)
                _width = value
                _owner.Grid.Relayout()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _owner.Grid.Relayout()
            End Set
        End Property
        Friend ReadOnly Property ShownWidth As Integer
            Get
                Return If(_visible, Math.Max(Width, 0), 0)
            End Get
        End Property
        Public Property AllowMerging As Boolean
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(Align, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                Align = value
                _owner.Grid.Invalidate()
            End Set
        End Property
        Public Property TextAlignFixed As TextAlignEnum
            Get
                Return If(AlignFixed, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignFixed = value
                _owner.Grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Friend ReadOnly Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Row)
        Private _fixed As Integer = 1
        Private _defaultSize As Integer = 18
        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("Count")
                While List.Count < value : List.Add(New Row(Me, Grid.Cols.Count)) : End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                Grid.CountsChanged()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                Grid.FixedChanged()
            End Set
        End Property
        Public Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = value
                Grid.Relayout()
            End Set
        End Property
        Public Property MinSize As Integer
        Public Property MaxSize As Integer
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Friend ReadOnly Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Column)
        Private _fixed As Integer = 1
        Friend DefaultSize As Integer = 75
        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("Count")
                While List.Count < value : List.Add(New Column(Me)) : End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                For Each r In Grid.Rows.List : r.Resize(value) : Next
                Grid.CountsChanged()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                Grid.FixedChanged()
            End Set
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property
    End Class

    ' Colours and alignment left unset fall back to the row, column and grid defaults.
    Public Class CellStyle
        Friend Align As TextAlignEnum?
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property WordWrap As Boolean
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(Align, TextAlignEnum.GeneralCenter)
            End Get
            Set(value As TextAlignEnum)
                Align = value
            End Set
        End Property
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Only the Normal style exists in this stub, so Item with another built-in name such as
        ''' Fixed, Highlight or Focus throws KeyNotFoundException; the library's grid creates those
        ''' built-in styles itself.
        ''' </summary>
        Friend Sub New()
            Add("Normal")
        End Sub
        ' Adding a name that exists gives back the existing style.
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not _styles.TryGetValue(name, s) Then s = New CellStyle : _styles(name) = s
            Return s
        End Function
        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Return _styles(name)
            End Get
        End Property
    End Class

    Public Class GridPrinter
        Private _doc As Printing.PrintDocument
        Public ReadOnly Property PrintDocument As Printing.PrintDocument
            Get
                If _doc Is Nothing Then _doc = New Printing.PrintDocument
                Return _doc
            End Get
        End Property
    End Class

    Public Delegate Sub GetErrorInfoEventHandler(sender As Object, e As GetErrorInfoEventArgs)
    Public Class GetErrorInfoEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' The library's AllowMergingEnum also has restricted, fixed-only, spill and other merge modes;
    ''' only None and Free are defined in this stub.
    ''' </summary>
    Public Enum AllowMergingEnum
        None
        Free
    End Enum
    Public Enum AllowResizingEnum
        None
        Columns
        Rows
    End Enum
    ''' <summary>
    ''' The library's SelectionModeEnum also has CellRange, Column, ColumnRange, ListBox and
    ''' MultiRange, which this stub lacks.
    ''' </summary>
    Public Enum SelectionModeEnum
        [Default]
        Cell
        Row
        RowRange
    End Enum
    Public Enum FocusRectEnum
        None
        Light
        Solid
    End Enum
    Public Enum ShowButtonsEnum
        WithFocus
        Always
    End Enum
    <Flags> Public Enum EditFlags
        None = 0
    End Enum
    ''' <summary>
    ''' The library's TextAlignEnum has top, center and bottom variants for each of left, center,
    ''' right and general; this stub defines only five of them.
    ''' </summary>
    Public Enum TextAlignEnum
        LeftTop
        LeftCenter
        CenterCenter
        RightCenter
        GeneralCenter
    End Enum
    <Flags> Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
    End Enum
    <Flags> Public Enum PrintGridFlags
        None = 0
        ActualSize = 1
        FitToPageWidth = 2
        FitToPage = 4
        ShowPreviewDialog = 8
        ShowPageSetupDialog = 16
        ShowPrintDialog = 32
        ExtendLastCol = 64
    End Enum

    Namespace Util.BaseControls
        Public Enum BorderStyleEnum
            None
            FixedSingle
            XpThemes
        End Enum
    End Namespace

End Namespace
