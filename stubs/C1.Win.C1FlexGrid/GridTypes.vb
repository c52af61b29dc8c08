' Working replacement for ComponentOne's C1.Win.C1FlexGrid (no registry serves it), written for
' OBVITO from its callers: the enums, event arguments, styles, rows and columns of the grid.
' Only the members that OBVITO calls are here. The grid control itself is in C1FlexGrid.vb.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    ''' Only some of the selection modes are declared here; the ComponentOne enum also has others,
    ''' such as CellRange and ListBox, which this stub cannot take.
    ''' </summary>
    Public Enum SelectionModeEnum
        [Default] = 0
        Cell = 1
        Row = 3
        RowRange = 4
        Column = 5
        ColumnRange = 6
    End Enum

    ' Laid out as a 3x3 table: horizontal position * 3 + vertical position.
    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter = 1
        CenterTop = 3
        CenterCenter = 4
        RightCenter = 7
    End Enum

    ''' <summary>
    ''' Only None and Free are declared here; the ComponentOne enum also has restricted merging
    ''' modes, such as RestrictRows and RestrictCols, which this stub cannot take.
    ''' </summary>
    Public Enum AllowMergingEnum
        None = 0
        Free = 1
    End Enum

    Public Enum FocusRectEnum
        None = 0
        Light = 1
        Solid = 2
        Heavy = 3
    End Enum

    Public Enum AllowDraggingEnum
        None = 0
        Columns = 1
        Rows = 2
    End Enum

    <Flags>
    Public Enum PrintGridFlags
        ActualSize = 0
        ExtendLastCol = 1
        FitToPageWidth = 2
        FitToPage = 4
        ShowPreviewDialog = 8
        ShowPageSetupDialog = 16
        ShowPrintDialog = 32
    End Enum

    <Flags>
    Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
        VisibleOnly = 2
        AsDisplayed = 4
    End Enum

    Public Enum BorderStyleEnum
        None = 0
        Flat = 1
        [Double] = 2
        Fillet = 7
    End Enum

    Public Enum BorderDirEnum
        Horizontal = 0
        Vertical = 1
    End Enum

    ''' <summary>A block of cells (top-left and bottom-right corners).</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
    End Structure

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Cancel As Boolean
        Public Sub New(row As Integer, col As Integer)
            MyBase.New(row, col)
        End Sub
    End Class

    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Sub New(row As Integer, col As Integer, keyData As Keys)
            MyBase.New(keyData)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class KeyPressEditEventArgs
        Inherits KeyPressEventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Sub New(row As Integer, col As Integer, keyChar As Char)
            MyBase.New(keyChar)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    ''' <summary>The border a style draws on a cell's bottom (Horizontal) or right (Vertical) edge.</summary>
    Public Class CellBorder
        Friend Owner As CellStyle
        Private _style As BorderStyleEnum = BorderStyleEnum.None
        Private _dir As BorderDirEnum = BorderDirEnum.Horizontal
        Private _color As Color = Color.Black
        Private _width As Integer = 1
        Public Property Style As BorderStyleEnum
            Get
                Return _style
            End Get
            Set(value As BorderStyleEnum)
                _style = value : Owner.Changed()
            End Set
        End Property
        Public Property Direction As BorderDirEnum
            Get
                Return _dir
            End Get
            Set(value As BorderDirEnum)
                _dir = value : Owner.Changed()
            End Set
        End Property
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value : Owner.Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value : Owner.Changed()
            End Set
        End Property
        Friend Sub CopyFrom(b As CellBorder)
            _style = b._style : _dir = b._dir : _color = b._color : _width = b._width
        End Sub
    End Class

    ''' <summary>
    ''' A named set of display settings. Unset elements fall back to the grid's own; the display
    ''' style of a cell layers column, row and cell styles over the grid's settings.
    ''' </summary>
    Public Class CellStyle
        Friend Owner As C1FlexGrid
        Private ReadOnly _name As String
        Friend BackSet As Color = Color.Empty
        Friend ForeSet As Color = Color.Empty
        Friend FontSet As Font
        Friend AlignSet As TextAlignEnum?
        Friend FormatSet As String
        Friend WrapSet As Boolean?
        Private ReadOnly _border As New CellBorder()

        Friend Sub New(owner As C1FlexGrid, name As String)
            Me.Owner = owner : _name = name : _border.Owner = Me
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public Property BackColor As Color
            Get
                Return If(BackSet.IsEmpty, Owner.BackColor, BackSet)
            End Get
            Set(value As Color)
                BackSet = value : Changed()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return If(ForeSet.IsEmpty, Owner.ForeColor, ForeSet)
            End Get
            Set(value As Color)
                ForeSet = value : Changed()
            End Set
        End Property
        Public Property Font As Font
            Get
                Return If(FontSet, Owner.Font)
            End Get
            Set(value As Font)
                FontSet = value : Changed()
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(AlignSet, TextAlignEnum.LeftCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignSet = value : Changed()
            End Set
        End Property
        Public Property Format As String
            Get
                Return If(FormatSet, "")
            End Get
            Set(value As String)
                FormatSet = value : Changed()
            End Set
        End Property
        Public Property WordWrap As Boolean
            Get
                Return If(WrapSet, False)
            End Get
            Set(value As Boolean)
                WrapSet = value : Changed()
            End Set
        End Property
        Public ReadOnly Property Border As CellBorder
            Get
                Return _border
            End Get
        End Property

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary>Lays the elements this style sets over those of the target.</summary>
        Friend Sub ApplyTo(t As CellStyle)
            If Not BackSet.IsEmpty Then t.BackSet = BackSet
            If Not ForeSet.IsEmpty Then t.ForeSet = ForeSet
            If FontSet IsNot Nothing Then t.FontSet = FontSet
            If AlignSet.HasValue Then t.AlignSet = AlignSet
            If FormatSet IsNot Nothing Then t.FormatSet = FormatSet
            If WrapSet.HasValue Then t.WrapSet = WrapSet
            If _border.Style <> BorderStyleEnum.None Then t._border.CopyFrom(_border)
        End Sub
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        ''' <summary>Adds a style, or returns the one already there under that name.</summary>
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not _styles.TryGetValue(name, s) Then
                s = New CellStyle(_grid, name)
                _styles.Add(name, s)
            End If
            Return s
        End Function
    End Class

    ''' <summary>Page settings and fonts for PrintGrid.</summary>
    Public Class GridPrinter
        Private ReadOnly _doc As New Printing.PrintDocument()
        Public ReadOnly Property PrintDocument As Printing.PrintDocument
            Get
                Return _doc
            End Get
        End Property
        Public Property HeaderFont As Font = New Font("Arial", 10, FontStyle.Bold)
        Public Property FooterFont As Font = New Font("Arial", 8)
    End Class

    Public Class Row
        Friend Grid As C1FlexGrid
        Friend ReadOnly Values As New List(Of Object)
        Friend ReadOnly CellStyles As New Dictionary(Of Column, CellStyle)
        ''' <summary>The bound table's row that this row shows, if any.</summary>
        Friend DataRow As DataRow
        Private _height As Integer = -1
        Private _visible As Boolean = True
        Private _style As CellStyle
        Private _merge As Boolean
        Friend AlignSet As TextAlignEnum?

        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property
        ''' <summary>Height in pixels; -1 means the grid's Rows.DefaultSize.</summary>
        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                _height = value : Grid.LayoutChanged()
            End Set
        End Property
        ''' <summary>The height drawn: 0 when hidden.</summary>
        Public Property HeightDisplay As Integer
            Get
                If Not _visible Then Return 0
                Return If(_height < 0, Grid.Rows.DefaultSize, _height)
            End Get
            Set(value As Integer)
                Height = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Grid.LayoutChanged()
            End Set
        End Property
        Public Property Style As CellStyle
            Get
                Return _style
            End Get
            Set(value As CellStyle)
                _style = value : Grid.Invalidate()
            End Set
        End Property
        Public Property AllowMerging As Boolean
            Get
                Return _merge
            End Get
            Set(value As Boolean)
                _merge = value : Grid.Invalidate()
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(AlignSet, TextAlignEnum.LeftCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignSet = value : Grid.Invalidate()
            End Set
        End Property
        Default Public Property Item(col As Integer) As Object
            Get
                Return Grid(Index, col)
            End Get
            Set(value As Object)
                Grid(Index, col) = value
            End Set
        End Property
        Default Public Property Item(colName As String) As Object
            Get
                Return Grid(Index, colName)
            End Get
            Set(value As Object)
                Grid(Index, colName) = value
            End Set
        End Property
    End Class

    Public Class Column
        Friend Grid As C1FlexGrid
        Private _width As Integer = -1
        Private _visible As Boolean = True
        Private _merge As Boolean
        Private _edit As Boolean = True
        Private _style As CellStyle
        Friend AlignSet As TextAlignEnum?
        Friend AlignFixedSet As TextAlignEnum?
        Private _name As String
        Private _format As String

        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return Grid.Cols.IndexOf(Me)
            End Get
        End Property
        ''' <summary>Width in pixels; -1 means the grid's Cols.DefaultSize.</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value : Grid.LayoutChanged()
            End Set
        End Property
        Friend ReadOnly Property WidthDisplay As Integer
            Get
                If Not _visible Then Return 0
                Return Math.Max(0, If(_width < 0, Grid.Cols.DefaultSize, _width))
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Grid.LayoutChanged()
            End Set
        End Property
        Public Property AllowMerging As Boolean
            Get
                Return _merge
            End Get
            Set(value As Boolean)
                _merge = value : Grid.Invalidate()
            End Set
        End Property
        Public Property AllowEditing As Boolean
            Get
                Return _edit
            End Get
            Set(value As Boolean)
                _edit = value
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return If(AlignSet, TextAlignEnum.LeftCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignSet = value : Grid.Invalidate()
            End Set
        End Property
        Public Property TextAlignFixed As TextAlignEnum
            Get
                Return If(AlignFixedSet, TextAlignEnum.LeftCenter)
            End Get
            Set(value As TextAlignEnum)
                AlignFixedSet = value : Grid.Invalidate()
            End Set
        End Property
        ''' <summary>The control that edits this column's cells; Nothing means a TextBox.</summary>
        Public Property Editor As Control
        ''' <summary>The column's own style (created on first use).</summary>
        Public ReadOnly Property StyleDisplay As CellStyle
            Get
                If _style Is Nothing Then _style = New CellStyle(Grid, "")
                Return _style
            End Get
        End Property
        Friend ReadOnly Property StyleOrNothing As CellStyle
            Get
                Return _style
            End Get
        End Property
        Public Property Name As String
            Get
                Return If(_name, "")
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property
        ''' <summary>The text in the last fixed row.</summary>
        Public Property Caption As String
            Get
                If Grid.Rows.Fixed = 0 Then Return ""
                Return Grid(Grid.Rows.Fixed - 1, Index) & ""
            End Get
            Set(value As String)
                If Grid.Rows.Fixed > 0 Then Grid(Grid.Rows.Fixed - 1, Index) = value
            End Set
        End Property
        Public Property DataType As Type
        Public Property Format As String
            Get
                Return If(_format, "")
            End Get
            Set(value As String)
                _format = value : Grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _list As New List(Of Row)
        Private _fixed As Integer = 1
        Private _default As Integer = 17

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        ''' <summary>Setting the count adds empty rows at the end or cuts rows from the end.</summary>
        Public Property Count As Integer
            Get
                Return _list.Count
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If value = _list.Count Then Return
                _grid.BeforeStructureChange()
                While _list.Count < value
                    _list.Add(_grid.NewRow())
                End While
                If _list.Count > value Then _list.RemoveRange(value, _list.Count - value)
                If _fixed > value Then _fixed = value
                _grid.StructureChanged()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If value > Count Then Count = value
                _grid.FixedChanged(True, _fixed, value)
                _fixed = value
                _grid.StructureChanged()
            End Set
        End Property
        Public Property DefaultSize As Integer
            Get
                Return _default
            End Get
            Set(value As Integer)
                _default = value : _grid.LayoutChanged()
            End Set
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _list(index)
            End Get
        End Property
        Public Function Add() As Row
            Return Insert(_list.Count)
        End Function
        Public Function Insert(index As Integer) As Row
            _grid.BeforeStructureChange()
            Dim r As Row = _grid.NewRow()
            _list.Insert(index, r)
            _grid.StructureChanged()
            Return r
        End Function
        Public Sub Remove(index As Integer)
            _grid.BeforeStructureChange()
            _list.RemoveAt(index)
            If _fixed > _list.Count Then _fixed = _list.Count
            _grid.StructureChanged()
        End Sub
        Friend Function IndexOf(r As Row) As Integer
            Return _list.IndexOf(r)
        End Function
        Friend Sub SetFixedQuietly(n As Integer)
            _fixed = n
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _list As New List(Of Column)
        Private _fixed As Integer = 1
        Private _default As Integer = 75

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        ''' <summary>Setting the count adds empty columns at the end or cuts columns from the end.</summary>
        Public Property Count As Integer
            Get
                Return _list.Count
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If value = _list.Count Then Return
                _grid.BeforeStructureChange()
                While _list.Count < value
                    _list.Add(New Column(_grid))
                End While
                If _list.Count > value Then
                    For i As Integer = value To _list.Count - 1
                        _grid.ForgetColumn(_list(i))
                    Next
                    _list.RemoveRange(value, _list.Count - value)
                End If
                If _fixed > value Then _fixed = value
                _grid.SyncCellValues()
                _grid.StructureChanged()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If value > Count Then Count = value
                _grid.FixedChanged(False, _fixed, value)
                _fixed = value
                _grid.StructureChanged()
            End Set
        End Property
        ''' <summary>Columns kept in view when scrolling across; drawn like the others here.</summary>
        Public Property Frozen As Integer
        Public Property DefaultSize As Integer
            Get
                Return _default
            End Get
            Set(value As Integer)
                _default = value : _grid.LayoutChanged()
            End Set
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return _list(index)
            End Get
        End Property
        ''' <summary>The column with that name, ignoring case.</summary>
        Default Public ReadOnly Property Item(name As String) As Column
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("No column named '" & name & "'.")
                Return _list(i)
            End Get
        End Property
        Friend Function IndexOf(c As Column) As Integer
            Return _list.IndexOf(c)
        End Function
        Friend Function IndexOf(name As String) As Integer
            For i As Integer = 0 To _list.Count - 1
                If String.Equals(_list(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
        Friend Sub SetFixedQuietly(n As Integer)
            _fixed = n
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>The border drawn around the whole grid.</summary>
    Public Enum BorderStyleEnum
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        Light3D = 3
        XpThemes = 4
    End Enum
End Namespace
