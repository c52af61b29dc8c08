' Working replacement for ComponentOne's C1FlexGrid control (no registry serves it), written for
' OBVITO from its callers. A Windows Forms control that holds cells by (row, column), with fixed
' (header) rows and columns in the same index space, binds to a DataTable, draws and scrolls
' its cells, edits them in place (a TextBox or the column's own editor control), and prints
' and saves them (GridOutput.vb). Only the members that OBVITO calls are here.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As CellStyleCollection
        Private ReadOnly _printer As New GridPrinter()
        Private ReadOnly _vbar As New VScrollBar()
        Private ReadOnly _hbar As New HScrollBar()
        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _topRow As Integer
        Private _leftCol As Integer
        Private _dataSource As Object
        Private _table As DataTable
        Private _columnInfo As String = ""
        Private _styleInfo As String = ""
        Private _borderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D
        Private _structureRow As Row
        Private _structureCol As Column
        Private _scrollDirty As Boolean

        ' Editing state.
        Private _editor As Control
        Private _ownEditor As TextBox
        Private _editRow As Integer
        Private _editCol As Integer
        Private _editorParent As Control
        Private _editorBounds As Rectangle
        Private _editorVisible As Boolean
        Private _finishing As Boolean
        Private _quietChanges As Boolean

        Public Event RowColChange(sender As Object, e As EventArgs)
        Public Event EnterCell(sender As Object, e As EventArgs)
        Public Event LeaveCell(sender As Object, e As EventArgs)
        Public Event SetupEditor(sender As Object, e As RowColEventArgs)
        Public Event KeyDownEdit(sender As Object, e As KeyEditEventArgs)
        Public Event KeyPressEdit(sender As Object, e As KeyPressEditEventArgs)
        Public Event ChangeEdit(sender As Object, e As EventArgs)
        Public Event ValidateEdit(sender As Object, e As ValidateEditEventArgs)
        Public Event LeaveEdit(sender As Object, e As RowColEventArgs)
        Public Event CellChanged(sender As Object, e As RowColEventArgs)

        Public Sub New()
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            _styles = New CellStyleCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            _cols.Count = 10
            _rows.Count = 50
            _vbar.Visible = False : _hbar.Visible = False
            _vbar.Dock = DockStyle.Right : _hbar.Dock = DockStyle.Bottom
            Controls.Add(_vbar) : Controls.Add(_hbar)
            AddHandler _vbar.Scroll, Sub(s, e) ScrollTo(_rows.Fixed + e.NewValue, _leftCol)
            AddHandler _hbar.Scroll, Sub(s, e) ScrollTo(_topRow, _cols.Fixed + e.NewValue)
            _row = 1 : _col = 1
            _topRow = 1 : _leftCol = 1
        End Sub

#Region "ISupportInitialize"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub
#End Region

#Region "Structure"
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

        Friend Function NewRow() As Row
            Dim r As New Row(Me)
            For i As Integer = 1 To _cols.Count
                r.Values.Add(Nothing)
            Next
            Return r
        End Function

        Friend Sub ForgetColumn(c As Column)
            For i As Integer = 0 To _rows.Count - 1
                _rows(i).CellStyles.Remove(c)
            Next
        End Sub

        Friend Sub SyncCellValues()
            Dim n As Integer = _cols.Count
            For i As Integer = 0 To _rows.Count - 1
                Dim v As List(Of Object) = _rows(i).Values
                If v.Count > n Then v.RemoveRange(n, v.Count - n)
                While v.Count < n
                    v.Add(Nothing)
                End While
            Next
        End Sub

        ''' <summary>Remembers the current row and column objects so they can be followed through a change.</summary>
        Friend Sub BeforeStructureChange()
            If _editor IsNot Nothing Then FinishEditing(True)
            _structureRow = If(_row >= 0 AndAlso _row < _rows.Count, _rows(_row), Nothing)
            _structureCol = If(_col >= 0 AndAlso _col < _cols.Count, _cols(_col), Nothing)
        End Sub

        ''' <summary>Keeps the current cell and the scroll position inside the grid after a change.</summary>
        Friend Sub StructureChanged()
            If _structureRow IsNot Nothing Then
                Dim i As Integer = _rows.IndexOf(_structureRow)
                If i >= 0 Then _row = i
                _structureRow = Nothing
            End If
            If _structureCol IsNot Nothing Then
                Dim i As Integer = _cols.IndexOf(_structureCol)
                If i >= 0 Then _col = i
                _structureCol = Nothing
            End If
            If _row >= _rows.Count Then _row = _rows.Count - 1
            If _col >= _cols.Count Then _col = _cols.Count - 1
            If _row < 0 AndAlso _rows.Count > _rows.Fixed Then _row = _rows.Fixed
            If _col < 0 AndAlso _cols.Count > _cols.Fixed Then _col = _cols.Fixed
            LayoutChanged()
        End Sub

        ''' <summary>Keeps the scroll position inside the grid; the scroll bars follow at the next paint.</summary>
        Friend Sub LayoutChanged()
            _topRow = Math.Max(_rows.Fixed, Math.Min(_topRow, _rows.Count - 1))
            _leftCol = Math.Max(_cols.Fixed, Math.Min(_leftCol, _cols.Count - 1))
            _scrollDirty = True
            Invalidate()
        End Sub

        ''' <summary>After the fixed count changes, a grid still at its first scrollable cell moves to the new first one.</summary>
        Friend Sub FixedChanged(rows As Boolean, oldFixed As Integer, newFixed As Integer)
            If rows Then
                If _row = oldFixed Then _row = Math.Min(newFixed, _rows.Count - 1)
                If _topRow = oldFixed Then _topRow = newFixed
            Else
                If _col = oldFixed Then _col = Math.Min(newFixed, _cols.Count - 1)
                If _leftCol = oldFixed Then _leftCol = newFixed
            End If
        End Sub

        ''' <summary>Reads the designer's column layout: count, fixed count, default width, then per-column settings.</summary>
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                _columnInfo = If(value, "")
                If _columnInfo = "" Then Return
                Dim head As String = _columnInfo
                Dim tail As String = ""
                Dim p As Integer = _columnInfo.IndexOf("Columns:", StringComparison.Ordinal)
                If p >= 0 Then head = _columnInfo.Substring(0, p) : tail = _columnInfo.Substring(p + 8)
                Dim parts() As String = head.Split(","c)
                Dim n As Integer
                If parts.Length > 0 AndAlso Integer.TryParse(parts(0), n) Then _cols.Count = n
                If parts.Length > 1 AndAlso Integer.TryParse(parts(1), n) Then _cols.Fixed = Math.Min(n, _cols.Count)
                If parts.Length > 5 AndAlso Integer.TryParse(parts(5), n) AndAlso n > 0 Then _cols.DefaultSize = n
                For Each item As String In tail.Split(ControlChars.Tab)
                    Dim b As Integer = item.IndexOf("{"c)
                    Dim ci As Integer
                    If b <= 0 OrElse Not Integer.TryParse(item.Substring(0, b), ci) OrElse ci >= _cols.Count Then Continue For
                    For Each setting As String In item.Substring(b + 1).TrimEnd("}"c).Split(";"c)
                        Dim k As Integer = setting.IndexOf(":"c)
                        If k <= 0 Then Continue For
                        Dim key As String = setting.Substring(0, k).Trim()
                        Dim v As String = setting.Substring(k + 1).Trim().Trim(""""c)
                        ' Only Format, Name, Width and Visible are read from a column's settings
                        ' in this stub, and every other key in the designer text is skipped;
                        ' C1FlexGrid applies the other column settings too.
                        Select Case key
                            Case "Format" : _cols(ci).Format = v
                            Case "Name" : _cols(ci).Name = v
                            Case "Width" : If Integer.TryParse(v, n) Then _cols(ci).Width = n
                            Case "Visible" : _cols(ci).Visible = Not v.Equals("False", StringComparison.OrdinalIgnoreCase)
                        End Select
                    Next
                Next
            End Set
        End Property

        ''' <summary>The designer's style settings. Kept as given; the screens set their styles in code.</summary>
        Public Property StyleInfo As String
            Get
                Return _styleInfo
            End Get
            Set(value As String)
                ' This stub stores the text and never parses it, so designer styles do not affect
                ' drawing; C1FlexGrid builds its Styles collection from it.
                _styleInfo = If(value, "")
            End Set
        End Property

        Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Public Property AllowEditing As Boolean = True
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns

        Private _allowMerging As AllowMergingEnum = AllowMergingEnum.None
        Public Property AllowMerging As AllowMergingEnum
            Get
                Return _allowMerging
            End Get
            Set(value As AllowMergingEnum)
                _allowMerging = value : Invalidate()
            End Set
        End Property
        Private _focusRect As FocusRectEnum = FocusRectEnum.Light
        Public Property FocusRect As FocusRectEnum
            Get
                Return _focusRect
            End Get
            Set(value As FocusRectEnum)
                _focusRect = value : Invalidate()
            End Set
        End Property
        Private _extendLastCol As Boolean
        Public Property ExtendLastCol As Boolean
            Get
                Return _extendLastCol
            End Get
            Set(value As Boolean)
                _extendLastCol = value : Invalidate()
            End Set
        End Property
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return _borderStyle
            End Get
            Set(value As Util.BaseControls.BorderStyleEnum)
                _borderStyle = value : Invalidate()
            End Set
        End Property
#End Region

#Region "Cells"
        Private Function CheckCell(row As Integer, col As Integer) As Row
            If row < 0 OrElse row >= _rows.Count Then Throw New IndexOutOfRangeException("Row index " & row & " is out of range.")
            If col < 0 OrElse col >= _cols.Count Then Throw New IndexOutOfRangeException("Column index " & col & " is out of range.")
            Return _rows(row)
        End Function

        Private Function ColIndex(colName As String) As Integer
            Dim c As Integer = _cols.IndexOf(colName)
            If c < 0 Then Throw New ArgumentException("No column named '" & colName & "'.")
            Return c
        End Function

        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return CheckCell(row, col).Values(col)
            End Get
            Set(value As Object)
                SetCellValue(row, col, value)
            End Set
        End Property

        ''' <summary>A cell by the name of its column (a bound column's DataColumn name), ignoring case.</summary>
        Default Public Property Item(row As Integer, colName As String) As Object
            Get
                Return Me(row, ColIndex(colName))
            End Get
            Set(value As Object)
                Me(row, ColIndex(colName)) = value
            End Set
        End Property

        Public Function GetData(row As Integer, col As Integer) As Object
            Return Me(row, col)
        End Function

        ''' <summary>
        ''' This stub stores the value as given and always returns True; C1FlexGrid converts the
        ''' value to the column's DataType and returns False when that fails.
        ''' </summary>
        Public Function SetData(row As Integer, col As Integer, value As Object) As Boolean
            SetCellValue(row, col, value)
            Return True
        End Function

        ''' <summary>The cell's value as text.</summary>
        Public ReadOnly Property TextMatrix(row As Integer, col As Integer) As String
            Get
                Dim v As Object = Me(row, col)
                Return If(v Is Nothing, "", v.ToString())
            End Get
        End Property

        ''' <summary>Stores a value; a bound data cell also writes it to its DataTable row.</summary>
        Private Sub SetCellValue(row As Integer, col As Integer, value As Object)
            Dim r As Row = CheckCell(row, col)
            If TypeOf value Is DBNull Then value = Nothing
            If r.DataRow IsNot Nothing AndAlso r.DataRow.RowState <> DataRowState.Deleted AndAlso r.DataRow.RowState <> DataRowState.Detached Then
                Dim tc As Integer = r.DataRow.Table.Columns.IndexOf(_cols(col).Name)
                If tc >= 0 Then
                    r.DataRow(tc) = If(value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso r.DataRow.Table.Columns(tc).DataType IsNot GetType(String)), DBNull.Value, value)
                End If
            End If
            Dim old As Object = r.Values(col)
            r.Values(col) = value
            Invalidate()
            If Not _quietChanges AndAlso Not Equals(old, value) Then RaiseEvent CellChanged(Me, New RowColEventArgs(row, col))
        End Sub

        ''' <summary>Empties every cell and drops the cell styles; the counts stay.</summary>
        Public Sub Clear()
            If _editor IsNot Nothing Then FinishEditing(True)
            For i As Integer = 0 To _rows.Count - 1
                Dim v As List(Of Object) = _rows(i).Values
                For j As Integer = 0 To v.Count - 1
                    v(j) = Nothing
                Next
                _rows(i).CellStyles.Clear()
            Next
            Invalidate()
        End Sub

        Public Sub RemoveItem(row As Integer)
            _rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Setting a DataTable fills the grid: one column per DataColumn after the fixed columns,
        ''' named after it, and one row per DataRow under the fixed rows, whose last row shows the
        ''' column names. Nothing unbinds and leaves only the fixed rows.
        ''' </summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                If _editor IsNot Nothing Then FinishEditing(True)
                _dataSource = value
                _table = TryCast(value, DataTable)
                If _table Is Nothing AndAlso TypeOf value Is DataView Then _table = DirectCast(value, DataView).Table
                _quietChanges = True
                Try
                    Dim fixedRows As Integer = _rows.Fixed
                    Dim fixedCols As Integer = _cols.Fixed
                    _rows.Count = fixedRows
                    If _table Is Nothing Then Return
                    _cols.Count = fixedCols
                    _cols.Count = fixedCols + _table.Columns.Count
                    _rows.Count = fixedRows + _table.Rows.Count
                    For r As Integer = 0 To _table.Rows.Count - 1
                        _rows(fixedRows + r).DataRow = _table.Rows(r)
                    Next
                    For c As Integer = 0 To _table.Columns.Count - 1
                        Dim dc As DataColumn = _table.Columns(c)
                        Dim col As Column = _cols(fixedCols + c)
                        col.Name = dc.ColumnName
                        col.DataType = dc.DataType
                        If fixedRows > 0 Then _rows(fixedRows - 1).Values(fixedCols + c) = dc.ColumnName
                        ' Values are copied only when DataSource is set in this stub, so later
                        ' changes to the DataTable do not show until it is set again; C1FlexGrid
                        ' follows the bound table's changes.
                        For r As Integer = 0 To _table.Rows.Count - 1
                            Dim v As Object = _table.Rows(r)(c)
                            _rows(fixedRows + r).Values(fixedCols + c) = If(TypeOf v Is DBNull, Nothing, v)
                        Next
                    Next
                    _row = If(_rows.Count > fixedRows, fixedRows, -1)
                    _topRow = fixedRows : _leftCol = fixedCols
                Finally
                    _quietChanges = False
                    LayoutChanged()
                End Try
            End Set
        End Property
#End Region

#Region "Styles"
        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            Dim r As Row = CheckCell(row, col)
            If style Is Nothing Then r.CellStyles.Remove(_cols(col)) Else r.CellStyles(_cols(col)) = style
            Invalidate()
        End Sub

        ''' <summary>The style set on the cell itself, or Nothing.</summary>
        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Dim s As CellStyle = Nothing
            CheckCell(row, col).CellStyles.TryGetValue(_cols(col), s)
            Return s
        End Function

        ''' <summary>
        ''' The style the cell is drawn with: grid, column (its fixed alignment in fixed cells), row
        ''' and cell settings in that order.
        ''' </summary>
        Public Function GetCellStyleDisplay(row As Integer, col As Integer) As CellStyle
            Dim r As Row = CheckCell(row, col)
            Dim c As Column = _cols(col)
            Dim s As New CellStyle(Me, "")
            Dim isFixed As Boolean = row < _rows.Fixed OrElse col < _cols.Fixed
            s.BackSet = If(isFixed, SystemColors.Control, BackColor)
            s.ForeSet = If(isFixed, SystemColors.ControlText, ForeColor)
            s.FontSet = Font
            Dim v As Object = r.Values(col)
            s.AlignSet = If(IsNumber(v) AndAlso Not isFixed, TextAlignEnum.RightCenter, TextAlignEnum.LeftCenter)
            If isFixed Then
                If c.AlignFixedSet.HasValue Then s.AlignSet = c.AlignFixedSet
            Else
                If c.Format <> "" Then s.FormatSet = c.Format
                If c.StyleOrNothing IsNot Nothing Then c.StyleOrNothing.ApplyTo(s)
                If c.AlignSet.HasValue Then s.AlignSet = c.AlignSet
            End If
            If r.Style IsNot Nothing Then r.Style.ApplyTo(s)
            If r.AlignSet.HasValue Then s.AlignSet = r.AlignSet
            Dim own As CellStyle = Nothing
            If r.CellStyles.TryGetValue(c, own) Then own.ApplyTo(s)
            Return s
        End Function

        Private Shared Function IsNumber(v As Object) As Boolean
            Return TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Long OrElse
                TypeOf v Is Single OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
        End Function

        ''' <summary>The cell's text as drawn, with the column's or style's format applied.</summary>
        Friend Function DisplayText(row As Integer, col As Integer, Optional style As CellStyle = Nothing) As String
            Dim v As Object = _rows(row).Values(col)
            If v Is Nothing Then Return ""
            If style Is Nothing Then style = GetCellStyleDisplay(row, col)
            Dim f As String = style.Format
            If f <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(f, Nothing)
            If TypeOf v Is Date AndAlso CDate(v).TimeOfDay = TimeSpan.Zero Then Return CDate(v).ToShortDateString()
            Return v.ToString()
        End Function
#End Region

#Region "Current cell and scrolling"
        ''' <summary>The current row (-1 for none). Setting it ends any editing and raises the cell events.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                MoveTo(value, _col)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                MoveTo(_row, value)
            End Set
        End Property

        ''' <summary>Moves the current cell (kept inside the grid), raising LeaveCell, RowColChange and EnterCell.</summary>
        Private Function MoveTo(row As Integer, col As Integer) As Boolean
            row = Math.Max(-1, Math.Min(row, _rows.Count - 1))
            col = Math.Max(-1, Math.Min(col, _cols.Count - 1))
            If row = _row AndAlso col = _col Then Return True
            If _editor IsNot Nothing AndAlso Not _finishing Then
                If Not FinishEditing(False) Then Return False
            End If
            RaiseEvent LeaveCell(Me, EventArgs.Empty)
            Invalidate(RowBounds(_row))
            _row = row : _col = col
            EnsureVisible(row, col)
            Invalidate(RowBounds(_row))
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent EnterCell(Me, EventArgs.Empty)
            Return True
        End Function

        ''' <summary>The first scrollable row shown.</summary>
        Public Property TopRow As Integer
            Get
                Return _topRow
            End Get
            Set(value As Integer)
                ScrollTo(value, _leftCol)
            End Set
        End Property

        ''' <summary>Scrolls, at most so far that the last rows fill the view.</summary>
        Private Sub ScrollTo(top As Integer, left As Integer)
            Dim maxTop As Integer = _rows.Count - 1
            If maxTop >= _rows.Fixed Then
                Dim avail As Integer = ViewHeight() - FixedHeight()
                Dim used As Integer = _rows(maxTop).HeightDisplay
                Do While maxTop - 1 >= _rows.Fixed AndAlso used + _rows(maxTop - 1).HeightDisplay <= avail
                    maxTop -= 1 : used += _rows(maxTop).HeightDisplay
                Loop
            End If
            _topRow = Math.Max(_rows.Fixed, Math.Min(top, maxTop))
            _leftCol = Math.Max(_cols.Fixed, Math.Min(left, _cols.Count - 1))
            If _editor IsNot Nothing Then FinishEditing(False)
            UpdateScrollBars()
            Invalidate()
        End Sub

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Private Sub EnsureVisible(row As Integer, col As Integer)
            Dim top As Integer = _topRow, left As Integer = _leftCol
            If row >= _rows.Fixed AndAlso row < _rows.Count Then
                If row < top Then top = row
                Dim avail As Integer = ViewHeight() - FixedHeight()
                Dim t As Integer = row, used As Integer = _rows(row).HeightDisplay
                Do While t - 1 >= _rows.Fixed AndAlso used + _rows(t - 1).HeightDisplay <= avail
                    t -= 1 : used += _rows(t).HeightDisplay
                Loop
                If top < t Then top = t
            End If
            If col >= _cols.Fixed AndAlso col < _cols.Count Then
                If col < left Then left = col
                Dim avail As Integer = ViewWidth() - FixedWidth()
                Dim t As Integer = col, used As Integer = _cols(col).WidthDisplay
                Do While t - 1 >= _cols.Fixed AndAlso used + _cols(t - 1).WidthDisplay <= avail
                    t -= 1 : used += _cols(t).WidthDisplay
                Loop
                If left < t Then left = t
            End If
            If top <> _topRow OrElse left <> _leftCol Then
                _topRow = top : _leftCol = left
                _scrollDirty = True
                Invalidate()
            End If
        End Sub

        Private Function SumHeights(a As Integer, b As Integer) As Integer
            Dim s As Integer = 0
            For i As Integer = a To b
                s += _rows(i).HeightDisplay
            Next
            Return s
        End Function
        Private Function SumWidths(a As Integer, b As Integer) As Integer
            Dim s As Integer = 0
            For i As Integer = a To b
                s += _cols(i).WidthDisplay
            Next
            Return s
        End Function
        Private Function FixedHeight() As Integer
            Return If(_rows.Fixed > 0, SumHeights(0, _rows.Fixed - 1), 0)
        End Function
        Private Function FixedWidth() As Integer
            Return If(_cols.Fixed > 0, SumWidths(0, _cols.Fixed - 1), 0)
        End Function
        Private Function ViewHeight() As Integer
            Return ClientSize.Height - If(_hbar.Visible, _hbar.Height, 0)
        End Function
        Private Function ViewWidth() As Integer
            Return ClientSize.Width - If(_vbar.Visible, _vbar.Width, 0)
        End Function

        Private Sub UpdateScrollBars()
            If _rows Is Nothing OrElse _cols Is Nothing Then Return
            Dim scrollRows As Integer = _rows.Count - _rows.Fixed
            Dim scrollCols As Integer = _cols.Count - _cols.Fixed
            Dim needV As Boolean = scrollRows > 0 AndAlso SumHeights(0, _rows.Count - 1) > ClientSize.Height - If(_hbar.Visible, _hbar.Height, 0)
            Dim needH As Boolean = scrollCols > 0 AndAlso SumWidths(0, _cols.Count - 1) > ClientSize.Width - If(needV, _vbar.Width, 0)
            If needV Then
                Dim page As Integer = Math.Max(1, (ClientSize.Height - FixedHeight()) \ Math.Max(1, _rows.DefaultSize))
                _vbar.LargeChange = page
                _vbar.Maximum = scrollRows - 1 + page - 1
                _vbar.Value = Math.Min(Math.Max(0, _topRow - _rows.Fixed), _vbar.Maximum)
            End If
            If needH Then
                _hbar.LargeChange = 1
                _hbar.Maximum = scrollCols - 1
                _hbar.Value = Math.Min(Math.Max(0, _leftCol - _cols.Fixed), _hbar.Maximum)
            End If
            If _vbar.Visible <> needV Then _vbar.Visible = needV
            If _hbar.Visible <> needH Then _hbar.Visible = needH
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBars()
        End Sub
#End Region

#Region "Layout and drawing"
        Private Structure Slot
            Public Index As Integer
            Public Pos As Integer
            Public Size As Integer
        End Structure

        Private Function RowSlots(limit As Integer) As List(Of Slot)
            Dim list As New List(Of Slot)
            Dim y As Integer = 0
            For i As Integer = 0 To _rows.Fixed - 1
                Dim h As Integer = _rows(i).HeightDisplay
                If h > 0 Then list.Add(New Slot With {.Index = i, .Pos = y, .Size = h}) : y += h
            Next
            For i As Integer = _topRow To _rows.Count - 1
                If y >= limit Then Exit For
                If i < _rows.Fixed Then Continue For
                Dim h As Integer = _rows(i).HeightDisplay
                If h > 0 Then list.Add(New Slot With {.Index = i, .Pos = y, .Size = h}) : y += h
            Next
            Return list
        End Function

        Private Function ColSlots(limit As Integer) As List(Of Slot)
            Dim list As New List(Of Slot)
            Dim x As Integer = 0
            For i As Integer = 0 To _cols.Fixed - 1
                Dim w As Integer = _cols(i).WidthDisplay
                If w > 0 Then list.Add(New Slot With {.Index = i, .Pos = x, .Size = w}) : x += w
            Next
            For i As Integer = _leftCol To _cols.Count - 1
                If x >= limit Then Exit For
                If i < _cols.Fixed Then Continue For
                Dim w As Integer = _cols(i).WidthDisplay
                If w > 0 Then list.Add(New Slot With {.Index = i, .Pos = x, .Size = w}) : x += w
            Next
            If _extendLastCol AndAlso list.Count > 0 AndAlso x < limit Then
                Dim lastVisible As Integer = -1
                For i As Integer = _cols.Count - 1 To 0 Step -1
                    If _cols(i).WidthDisplay > 0 Then lastVisible = i : Exit For
                Next
                Dim s As Slot = list(list.Count - 1)
                If s.Index = lastVisible Then s.Size += limit - x : list(list.Count - 1) = s
            End If
            Return list
        End Function

        Private Function CellBounds(row As Integer, col As Integer) As Rectangle
            Dim rr As Rectangle = Rectangle.Empty
            For Each s As Slot In RowSlots(ViewHeight())
                If s.Index = row Then rr.Y = s.Pos : rr.Height = s.Size
            Next
            For Each s As Slot In ColSlots(ViewWidth())
                If s.Index = col Then rr.X = s.Pos : rr.Width = s.Size
            Next
            Return If(rr.Width > 0 AndAlso rr.Height > 0, rr, Rectangle.Empty)
        End Function

        Private Function RowBounds(row As Integer) As Rectangle
            For Each s As Slot In RowSlots(ViewHeight())
                If s.Index = row Then Return New Rectangle(0, s.Pos, ClientSize.Width, s.Size)
            Next
            Return Rectangle.Empty
        End Function

        Private Function HitTest(p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = -1 : col = -1
            For Each s As Slot In RowSlots(ViewHeight())
                If p.Y >= s.Pos AndAlso p.Y < s.Pos + s.Size Then row = s.Index
            Next
            For Each s As Slot In ColSlots(ViewWidth())
                If p.X >= s.Pos AndAlso p.X < s.Pos + s.Size Then col = s.Index
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        Private Function IsSelected(row As Integer, col As Integer) As Boolean
            If row < _rows.Fixed OrElse col < _cols.Fixed OrElse _row < _rows.Fixed Then Return False
            Select Case SelectionMode
                Case SelectionModeEnum.Row, SelectionModeEnum.RowRange : Return row = _row
                Case SelectionModeEnum.Column, SelectionModeEnum.ColumnRange : Return col = _col
                Case Else : Return row = _row AndAlso col = _col
            End Select
        End Function

        ''' <summary>Whether the cell is drawn as part of an equal neighbour (AllowMerging).</summary>
        Private Function MergesWith(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Boolean
            Dim t As String = DisplayText(r1, c1)
            Return t <> "" AndAlso t = DisplayText(r2, c2)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _scrollDirty Then _scrollDirty = False : UpdateScrollBars()
            Dim g As Graphics = e.Graphics
            Dim vw As Integer = ViewWidth(), vh As Integer = ViewHeight()
            g.Clear(SystemColors.AppWorkspace)
            Dim rs As List(Of Slot) = RowSlots(vh)
            Dim cs As List(Of Slot) = ColSlots(vw)
            Dim merging As Boolean = _allowMerging <> AllowMergingEnum.None
            For ri As Integer = 0 To rs.Count - 1
                Dim r As Integer = rs(ri).Index
                For ci As Integer = 0 To cs.Count - 1
                    Dim c As Integer = cs(ci).Index
                    Dim rect As New Rectangle(cs(ci).Pos, rs(ri).Pos, cs(ci).Size, rs(ri).Size)
                    If merging AndAlso _rows(r).AllowMerging Then
                        If ci > 0 AndAlso (cs(ci - 1).Index < _cols.Fixed) = (c < _cols.Fixed) AndAlso MergesWith(r, cs(ci - 1).Index, r, c) Then Continue For
                        Dim k As Integer = ci
                        Do While k + 1 < cs.Count AndAlso (cs(k + 1).Index < _cols.Fixed) = (c < _cols.Fixed) AndAlso MergesWith(r, c, r, cs(k + 1).Index)
                            k += 1
                        Loop
                        rect.Width = cs(k).Pos + cs(k).Size - rect.X
                    ElseIf merging AndAlso _cols(c).AllowMerging Then
                        If ri > 0 AndAlso (rs(ri - 1).Index < _rows.Fixed) = (r < _rows.Fixed) AndAlso MergesWith(rs(ri - 1).Index, c, r, c) Then Continue For
                        Dim k As Integer = ri
                        Do While k + 1 < rs.Count AndAlso (rs(k + 1).Index < _rows.Fixed) = (r < _rows.Fixed) AndAlso MergesWith(r, c, rs(k + 1).Index, c)
                            k += 1
                        Loop
                        rect.Height = rs(k).Pos + rs(k).Size - rect.Y
                    End If
                    DrawCell(g, r, c, rect, IsSelected(r, c))
                Next
            Next
            If _focusRect <> FocusRectEnum.None AndAlso _row >= _rows.Fixed AndAlso _col >= _cols.Fixed Then
                Dim fr As Rectangle = CellBounds(_row, _col)
                If Not fr.IsEmpty Then
                    Using p As New Pen(SystemColors.WindowText, If(_focusRect = FocusRectEnum.Heavy, 2, 1))
                        If _focusRect = FocusRectEnum.Light Then p.DashStyle = Drawing2D.DashStyle.Dot
                        g.DrawRectangle(p, fr.X, fr.Y, fr.Width - 2, fr.Height - 2)
                    End Using
                End If
            End If
            If _borderStyle <> Util.BaseControls.BorderStyleEnum.None Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            MyBase.OnPaint(e)
        End Sub

        Friend Sub DrawCell(g As Graphics, r As Integer, c As Integer, rect As Rectangle, selected As Boolean)
            Dim st As CellStyle = GetCellStyleDisplay(r, c)
            Dim isFixed As Boolean = r < _rows.Fixed OrElse c < _cols.Fixed
            Using b As New SolidBrush(If(selected, SystemColors.Highlight, st.BackColor))
                g.FillRectangle(b, rect)
            End Using
            Dim text As String = DisplayText(r, c, st)
            If text <> "" Then
                Using sf As New StringFormat()
                    Dim a As Integer = CInt(st.TextAlign)
                    sf.Alignment = CType(a \ 3, StringAlignment)
                    sf.LineAlignment = If(a Mod 3 = 0, StringAlignment.Near, StringAlignment.Center)
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    If Not st.WordWrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                    Using tb As New SolidBrush(If(selected, SystemColors.HighlightText, st.ForeColor))
                        g.DrawString(text, st.Font, tb, New RectangleF(rect.X + 2, rect.Y + 1, rect.Width - 4, rect.Height - 2), sf)
                    End Using
                End Using
            End If
            Using p As New Pen(If(isFixed, SystemColors.ControlDark, Color.FromArgb(208, 208, 208)))
                g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End Using
            Dim bd As CellBorder = st.Border
            If bd.Style <> BorderStyleEnum.None AndAlso bd.Width > 0 Then
                Using p As New Pen(bd.Color, bd.Width)
                    Dim off As Integer = If(bd.Style = BorderStyleEnum.Double, bd.Width * 2 + 1, 0)
                    If bd.Direction = BorderDirEnum.Horizontal Then
                        g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                        If off > 0 Then g.DrawLine(p, rect.Left, rect.Bottom - 1 - off, rect.Right - 1, rect.Bottom - 1 - off)
                    Else
                        g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                        If off > 0 Then g.DrawLine(p, rect.Right - 1 - off, rect.Top, rect.Right - 1 - off, rect.Bottom - 1)
                    End If
                End Using
            End If
        End Sub

        Public Sub AutoSizeCols()
            For c As Integer = 0 To _cols.Count - 1
                AutoSizeCol(c)
            Next
        End Sub

        ''' <summary>Widens or narrows the column to its widest text.</summary>
        Public Sub AutoSizeCol(col As Integer)
            Dim w As Integer = 0
            Using g As Graphics = CreateGraphics()
                For r As Integer = 0 To _rows.Count - 1
                    Dim st As CellStyle = GetCellStyleDisplay(r, col)
                    Dim t As String = DisplayText(r, col, st)
                    If t <> "" Then w = Math.Max(w, CInt(Math.Ceiling(g.MeasureString(t, st.Font).Width)))
                Next
            End Using
            _cols(col).Width = Math.Max(w + 6, 10)
        End Sub

        Public Sub AutoSizeRows()
            For r As Integer = 0 To _rows.Count - 1
                AutoSizeRow(r)
            Next
        End Sub

        ''' <summary>Sets the row's height to fit its tallest (wrapped) text.</summary>
        Public Sub AutoSizeRow(row As Integer)
            Dim h As Integer = _rows.DefaultSize
            Using g As Graphics = CreateGraphics()
                For c As Integer = 0 To _cols.Count - 1
                    Dim st As CellStyle = GetCellStyleDisplay(row, c)
                    Dim t As String = DisplayText(row, c, st)
                    If t = "" OrElse _cols(c).WidthDisplay = 0 Then Continue For
                    Dim sz As SizeF = If(st.WordWrap, g.MeasureString(t, st.Font, _cols(c).WidthDisplay - 4), g.MeasureString(t, st.Font))
                    h = Math.Max(h, CInt(Math.Ceiling(sz.Height)) + 2)
                Next
            End Using
            _rows(row).Height = h
        End Sub
#End Region

#Region "Keyboard and mouse"
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Escape, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Raises KeyDown; unless the handler handled the key or moved the cell, the grid moves or starts editing.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Dim r0 As Integer = _row, c0 As Integer = _col
            MyBase.OnKeyDown(e)
            If e.Handled OrElse r0 <> _row OrElse c0 <> _col OrElse _editor IsNot Nothing Then Return
            Dim page As Integer = Math.Max(1, (ViewHeight() - FixedHeight()) \ Math.Max(1, _rows.DefaultSize))
            Select Case e.KeyCode
                Case Keys.Up : MoveTo(NextRow(_row, -1), _col)
                Case Keys.Down : MoveTo(NextRow(_row, 1), _col)
                Case Keys.Left : MoveTo(_row, NextCol(_col, -1))
                Case Keys.Right : MoveTo(_row, NextCol(_col, 1))
                Case Keys.PageUp : MoveTo(Math.Max(_rows.Fixed, _row - page), _col)
                Case Keys.PageDown : MoveTo(Math.Min(_rows.Count - 1, _row + page), _col)
                Case Keys.Home : MoveTo(_row, NextCol(_cols.Fixed - 1, 1))
                Case Keys.End : MoveTo(_row, NextCol(_cols.Count, -1))
                Case Keys.F2 : BeginEdit(Nothing)
                Case Keys.Enter
                    If Not BeginEdit(Nothing) Then MoveTo(NextRow(_row, 1), _col)
                Case Else : Return
            End Select
            e.Handled = True
        End Sub

        Private Function NextRow(r As Integer, dirn As Integer) As Integer
            Dim i As Integer = r + dirn
            Do While i >= _rows.Fixed AndAlso i < _rows.Count
                If _rows(i).Visible Then Return i
                i += dirn
            Loop
            Return r
        End Function

        Private Function NextCol(c As Integer, dirn As Integer) As Integer
            Dim i As Integer = c + dirn
            Do While i >= _cols.Fixed AndAlso i < _cols.Count
                If _cols(i).WidthDisplay > 0 Then Return i
                i += dirn
            Loop
            Return c
        End Function

        ''' <summary>Raises KeyPress; a typed character then starts editing the current cell with it.</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editor IsNot Nothing OrElse Char.IsControl(e.KeyChar) OrElse Not CanEdit(_row, _col) Then Return
            Dim a As New KeyPressEditEventArgs(_row, _col, e.KeyChar)
            RaiseEvent KeyPressEdit(Me, a)
            e.Handled = True
            If Not a.Handled Then BeginEdit(a.KeyChar)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            Dim r As Integer, c As Integer
            If HitTest(e.Location, r, c) AndAlso r >= _rows.Fixed Then
                MoveTo(r, Math.Max(c, NextCol(_cols.Fixed - 1, 1)))
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r As Integer, c As Integer
            If HitTest(e.Location, r, c) AndAlso r = _row AndAlso c = _col Then BeginEdit(Nothing)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ScrollTo(_topRow - Math.Sign(e.Delta) * 3, _leftCol)
        End Sub
#End Region

#Region "Editing"
        ''' <summary>The control editing the current cell, or Nothing when no cell is being edited.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return _editor
            End Get
        End Property

        ''' <summary>
        ''' Focusing the grid while a cell is being edited ends the editing first (the screens
        ''' focus the grid from their editing handlers and then read the cell).
        ''' </summary>
        Public Shadows Function Focus() As Boolean
            If _editor IsNot Nothing AndAlso Not _finishing Then FinishEditing(False)
            Return MyBase.Focus()
        End Function

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            If _editor IsNot Nothing AndAlso Not _finishing Then FinishEditing(False)
            MyBase.OnGotFocus(e)
        End Sub

        Private Function CanEdit(row As Integer, col As Integer) As Boolean
            Return AllowEditing AndAlso row >= _rows.Fixed AndAlso col >= _cols.Fixed AndAlso row < _rows.Count AndAlso
                col < _cols.Count AndAlso _cols(col).AllowEditing
        End Function

        ''' <summary>Opens the editor on the current cell: the column's Editor or a TextBox, then SetupEditor.</summary>
        Friend Function BeginEdit(firstChar As Char?) As Boolean
            If _editor IsNot Nothing Then Return True
            If Not CanEdit(_row, _col) Then Return False
            EnsureVisible(_row, _col)
            Dim rect As Rectangle = CellBounds(_row, _col)
            If rect.IsEmpty Then Return False
            Dim ed As Control = _cols(_col).Editor
            If ed Is Nothing Then
                If _ownEditor Is Nothing Then
                    _ownEditor = New TextBox With {.BorderStyle = System.Windows.Forms.BorderStyle.None, .Visible = False}
                    Controls.Add(_ownEditor)
                End If
                _ownEditor.CharacterCasing = CharacterCasing.Normal
                ed = _ownEditor
            Else
                _editorParent = ed.Parent : _editorBounds = ed.Bounds : _editorVisible = ed.Visible
                ed.Parent = Me
            End If
            Dim v As Object = _rows(_row).Values(_col)
            Dim text As String = If(firstChar.HasValue AndAlso TypeOf ed Is TextBoxBase, firstChar.Value.ToString(), If(v Is Nothing, "", v.ToString()))
            If TypeOf ed Is DateTimePicker Then
                If IsDate(v) Then DirectCast(ed, DateTimePicker).Value = CDate(v)
            Else
                ed.Text = text
            End If
            ed.Font = GetCellStyleDisplay(_row, _col).Font
            ed.Bounds = New Rectangle(rect.X, rect.Y, rect.Width, Math.Max(rect.Height, ed.Height))
            _editor = ed : _editRow = _row : _editCol = _col
            AddHandler ed.PreviewKeyDown, AddressOf Editor_PreviewKeyDown
            AddHandler ed.KeyDown, AddressOf Editor_KeyDown
            AddHandler ed.KeyPress, AddressOf Editor_KeyPress
            AddHandler ed.TextChanged, AddressOf Editor_TextChanged
            AddHandler ed.Leave, AddressOf Editor_Leave
            RaiseEvent SetupEditor(Me, New RowColEventArgs(_row, _col))
            If _editor IsNot ed Then Return False
            ed.Visible = True
            ed.BringToFront()
            ed.Focus()
            Dim tb As TextBoxBase = TryCast(ed, TextBoxBase)
            Dim cb As ComboBox = TryCast(ed, ComboBox)
            If tb IsNot Nothing Then
                If firstChar.HasValue Then tb.SelectionStart = tb.TextLength Else tb.SelectAll()
            ElseIf cb IsNot Nothing AndAlso firstChar.HasValue Then
                ' A typed key picks the first item starting with it, or starts the text of an editable list.
                If cb.DropDownStyle = ComboBoxStyle.DropDownList Then
                    Dim i As Integer = cb.FindString(firstChar.Value.ToString())
                    If i >= 0 Then cb.SelectedIndex = i
                Else
                    cb.Text = firstChar.Value.ToString() : cb.SelectionStart = 1
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Ends editing. Unless cancelled, ValidateEdit may refuse the value (editing goes on);
        ''' otherwise the editor's value is stored, then LeaveEdit and CellChanged are raised.
        ''' </summary>
        Friend Function FinishEditing(cancel As Boolean) As Boolean
            If _editor Is Nothing Then Return True
            If _finishing Then Return False
            Dim ed As Control = _editor
            Dim r As Integer = _editRow, c As Integer = _editCol
            _finishing = True
            Try
                If Not cancel Then
                    Dim v As New ValidateEditEventArgs(r, c)
                    RaiseEvent ValidateEdit(Me, v)
                    If v.Cancel Then Return False
                End If
                Dim value As Object = Nothing
                If Not cancel Then
                    If TypeOf ed Is DateTimePicker Then value = DirectCast(ed, DateTimePicker).Value Else value = ed.Text
                    Dim t As Type = _cols(c).DataType
                    If t IsNot Nothing AndAlso t IsNot GetType(String) AndAlso TypeOf value Is String Then
                        If CStr(value).Trim() = "" Then
                            value = Nothing
                        Else
                            Try
                                value = Convert.ChangeType(value, t)
                            Catch ex As Exception
                                Beep()
                                Return False
                            End Try
                        End If
                    End If
                End If
                Dim hadFocus As Boolean = ed.ContainsFocus
                RemoveHandler ed.PreviewKeyDown, AddressOf Editor_PreviewKeyDown
                RemoveHandler ed.KeyDown, AddressOf Editor_KeyDown
                RemoveHandler ed.KeyPress, AddressOf Editor_KeyPress
                RemoveHandler ed.TextChanged, AddressOf Editor_TextChanged
                RemoveHandler ed.Leave, AddressOf Editor_Leave
                _editor = Nothing
                If ed Is _ownEditor Then
                    ed.Visible = False
                Else
                    ed.Visible = _editorVisible
                    ed.Parent = _editorParent
                    ed.Bounds = _editorBounds
                End If
                If hadFocus Then Focus()
                Dim changed As Boolean = False
                If Not cancel AndAlso r < _rows.Count AndAlso c < _cols.Count Then
                    Dim old As Object = _rows(r).Values(c)
                    changed = Not Equals(If(old, "").ToString(), If(value, "").ToString())
                    _quietChanges = True
                    Try
                        SetCellValue(r, c, value)
                    Finally
                        _quietChanges = False
                    End Try
                End If
                RaiseEvent LeaveEdit(Me, New RowColEventArgs(r, c))
                If changed Then RaiseEvent CellChanged(Me, New RowColEventArgs(r, c))
                Return True
            Finally
                _finishing = False
            End Try
        End Function

        Private Sub Editor_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down
                    e.IsInputKey = True
            End Select
        End Sub

        ''' <summary>Raises KeyDownEdit; unless handled or the cell moved, Enter/Up/Down end editing and move, Escape cancels.</summary>
        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If sender IsNot _editor Then Return
            Dim r0 As Integer = _row, c0 As Integer = _col
            Dim a As New KeyEditEventArgs(_editRow, _editCol, e.KeyData)
            RaiseEvent KeyDownEdit(Me, a)
            If a.Handled Then e.Handled = True : Return
            If sender IsNot _editor OrElse r0 <> _row OrElse c0 <> _col Then e.Handled = True : Return
            Dim isList As Boolean = TypeOf sender Is ComboBox OrElse TypeOf sender Is DateTimePicker
            Select Case e.KeyCode
                Case Keys.Escape
                    FinishEditing(True)
                Case Keys.Enter
                    If FinishEditing(False) Then MoveTo(NextRow(_row, 1), _col)
                Case Keys.Up, Keys.Down
                    If isList Then Return
                    If FinishEditing(False) Then MoveTo(NextRow(_row, If(e.KeyCode = Keys.Up, -1, 1)), _col)
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        Private Sub Editor_KeyPress(sender As Object, e As KeyPressEventArgs)
            If sender IsNot _editor Then
                If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then e.Handled = True
                Return
            End If
            Dim a As New KeyPressEditEventArgs(_editRow, _editCol, e.KeyChar)
            RaiseEvent KeyPressEdit(Me, a)
            e.KeyChar = a.KeyChar
            e.Handled = a.Handled OrElse e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27)
        End Sub

        Private Sub Editor_TextChanged(sender As Object, e As EventArgs)
            If sender Is _editor AndAlso Not _finishing Then RaiseEvent ChangeEdit(Me, EventArgs.Empty)
        End Sub

        Private Sub Editor_Leave(sender As Object, e As EventArgs)
            If sender Is _editor AndAlso Not _finishing Then FinishEditing(False)
        End Sub
#End Region

    End Class

End Namespace
