' Tests of the grid (stubs/C1.Win.C1FlexGrid): the rules the screens rely on.
Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test builds its own grid from the stub library and drives it through public members, except
''' for the protected key handlers that TypingGrid reaches.
''' </summary>
Public Class GridTests

    ''' <summary>A grid whose keyboard input the test can type, as a user would.</summary>
    Private Class TypingGrid
        Inherits C1.Win.C1FlexGrid.C1FlexGrid
        ''' <summary>
        ''' OnKeyPress is protected, so the subclass passes the character on as if it were typed on
        ''' the grid; on an idle cell this opens the editor, as the typing test checks.
        ''' </summary>
        Public Sub Type(ch As Char)
            OnKeyPress(New KeyPressEventArgs(ch))
        End Sub
        Public Sub PressInEditor(key As Keys)
            ' The editor is a separate control and Control.OnKeyDown is protected, so reflection
            ' calls it on that editor instance. The editor must be open, since Invoke on an
            ' instance method needs a target.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Editor, {New KeyEventArgs(key)})
        End Sub
    End Class

    ''' <summary>
    ''' Builds the editing grid with three columns and four rows and puts the cursor on cell (1,1).
    ''' A handler on each editing event appends the event's name to log, so a test can compare the
    ''' order in which the events fire.
    ''' </summary>
    Private Shared Function EditGrid(log As List(Of String)) As TypingGrid
        Dim g As New TypingGrid With {.Size = New Size(400, 200)}
        ' The counts are set before the cursor, so that row 1 and column 1 exist when it is
        ' placed; the spare rows leave room for Enter to move the cursor down.
        g.Cols.Count = 3 : g.Rows.Count = 4
        g.Row = 1 : g.Col = 1
        ' The handlers are attached after the cursor is placed, so the move to (1,1) is not
        ' logged.
        AddHandler g.EnterCell, Sub(s, e) log.Add("EnterCell")
        AddHandler g.LeaveCell, Sub(s, e) log.Add("LeaveCell")
        AddHandler g.RowColChange, Sub(s, e) log.Add("RowColChange")
        AddHandler g.SetupEditor, Sub(s, e) log.Add("SetupEditor")
        AddHandler g.KeyDownEdit, Sub(s, e) log.Add("KeyDownEdit")
        AddHandler g.KeyPressEdit, Sub(s, e) log.Add("KeyPressEdit")
        AddHandler g.ChangeEdit, Sub(s, e) log.Add("ChangeEdit")
        AddHandler g.ValidateEdit, Sub(s, e) log.Add("ValidateEdit")
        AddHandler g.LeaveEdit, Sub(s, e) log.Add("LeaveEdit")
        AddHandler g.CellChanged, Sub(s, e) log.Add("CellChanged")
        Return g
    End Function

    <Fact>
    Public Sub SettingCountsGrowsAndCutsRowsAndColumns()
        Dim g As New C1.Win.C1FlexGrid.C1FlexGrid()
        g.Rows.Count = 3 : g.Cols.Count = 2
        g(2, 1) = "kept"
        ' With three rows the valid indexes are 0 to 2, so row 3 is out of range until the count
        ' grows.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() g(3, 0) = "x")
        ' Growing keeps the stored values, so (2,1) still reads "kept", and the new row's cells
        ' start as Nothing.
        g.Rows.Count = g.Rows.Count + 1
        g.Cols.Count = 4
        g(3, 3) = 5
        Assert.Equal("kept", g(2, 1))
        Assert.Null(g(3, 0))
        ' Cutting to two rows and one column makes (1,1) out of range, while the cursor on row 1
        ' stays where it is.
        g.Rows.Count = 2 : g.Cols.Count = 1
        Assert.Equal(2, g.Rows.Count)
        Assert.Throws(Of IndexOutOfRangeException)(Sub() g(1, 1) = "x")
        Assert.Equal(1, g.Row)
        ' Zero rows also leaves no fixed rows, and the cursor falls back to -1.
        g.Rows.Count = 0
        Assert.Equal(0, g.Rows.Fixed)
        Assert.Equal(-1, g.Row)
    End Sub

    <Fact>
    Public Sub DataSourceFillsUnderTheHeaderAndNamesIgnoreCase()
        Dim t As New DataTable()
        t.Columns.Add("TagID", GetType(String)) : t.Columns.Add("Weight", GetType(Decimal))
        t.Rows.Add("T1", 1.5D) : t.Rows.Add("T2", DBNull.Value)
        Dim g As New C1.Win.C1FlexGrid.C1FlexGrid()
        ' The fixed column puts the table's two columns at 1 and 2, which gives 3 columns; its two
        ' rows go under header row 0, which gives 3 rows.
        g.Cols.Fixed = 1
        g.DataSource = t
        Assert.Equal(3, g.Cols.Count) : Assert.Equal(3, g.Rows.Count)
        Assert.Equal("TagID", g(0, 1)) : Assert.Equal("T1", g(1, 1)) : Assert.Equal(1.5D, g(1, 2))
        Assert.Null(g(2, 2))
        Assert.Equal("T2", g(2, "TagId"))
        Assert.Equal(1, g.Row)
        ' A write by column name, in any case, goes through to the bound DataTable row.
        g(2, "WEIGHT") = 2.25D
        Assert.Equal(2.25D, t.Rows(1)("Weight"))
        Assert.Throws(Of ArgumentException)(Sub() g(1, "Rate") = 1)
        ' Once the grid removes row 1 (T1), grid row 1 is T2, and the write below reaches T2 as
        ' the table's second row.
        g.RemoveItem(1)
        g(1, "Weight") = 9D
        Assert.Equal(9D, t.Rows(1)("Weight"))
        g.DataSource = Nothing
        Assert.Equal(1, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub StylesAddReturnsTheStyleAlreadyNamed()
        Dim g As New C1.Win.C1FlexGrid.C1FlexGrid()
        Dim s As C1.Win.C1FlexGrid.CellStyle = g.Styles.Add("Yellow")
        s.BackColor = Color.Yellow
        ' Add with a name that is already present, in any case, returns that same style object, so
        ' the settings made on it are kept.
        Assert.Same(s, g.Styles.Add("yellow"))
        Assert.Equal(Color.Yellow, g.Styles.Add("Yellow").BackColor)
        g.SetCellStyle(1, 1, s)
        Assert.Equal(Color.Yellow, g.GetCellStyleDisplay(1, 1).BackColor)
        ' A cell with no style of its own still gets a display style that has a font.
        Assert.NotNull(g.GetCellStyleDisplay(1, 2).Font)
    End Sub

    <Fact>
    Public Sub TypingIntoACellRaisesTheEditingEventsInOrder()
        Dim log As New List(Of String)
        Dim g As TypingGrid = EditGrid(log)
        log.Clear()
        g.Type("5"c)
        Assert.IsType(Of TextBox)(g.Editor)
        g.Editor.Text = "57"
        g.PressInEditor(Keys.Enter)
        ' On Enter, validating the edit, leaving the editor and the cell change all come before
        ' the cursor leaves the cell and moves.
        Assert.Equal({"KeyPressEdit", "SetupEditor", "ChangeEdit", "KeyDownEdit", "ValidateEdit", "LeaveEdit", "CellChanged",
                      "LeaveCell", "RowColChange", "EnterCell"}, log.ToArray())
        Assert.Equal("57", g(1, 1))
        Assert.Null(g.Editor)
        Assert.Equal(2, g.Row)
    End Sub

    <Fact>
    Public Sub ValidateEditCancelKeepsEditingAndItsTextIsStored()
        Dim log As New List(Of String)
        Dim g As TypingGrid = EditGrid(log)
        AddHandler g.ValidateEdit, Sub(s, e)
                                       g.Editor.Text = g.Editor.Text.ToUpper()
                                       ' "b" becomes "B" and is cancelled, while "abc" becomes
                                       ' "ABC" and is kept, so the text set inside ValidateEdit is
                                       ' the text the cell stores.
                                       e.Cancel = Not g.Editor.Text.StartsWith("A")
                                   End Sub
        g.Type("b"c)
        g.PressInEditor(Keys.Enter)
        Assert.NotNull(g.Editor)
        Assert.Null(g(1, 1))
        Assert.Equal(1, g.Row)
        g.Editor.Text = "abc"
        g.PressInEditor(Keys.Enter)
        Assert.Null(g.Editor)
        Assert.Equal("ABC", g(1, 1))
    End Sub

    <Fact>
    Public Sub FocusingTheGridFromKeyDownEditCommitsTheTypedValue()
        Dim g As TypingGrid = EditGrid(New List(Of String))
        Dim seen As Object = "unset"
        AddHandler g.KeyDownEdit, Sub(s, e)
                                      If e.KeyCode <> Keys.Enter Then Return
                                      g.Focus()
                                      ' Focusing the grid inside KeyDownEdit ends the edit first,
                                      ' so the cell already holds "7" at this point, and the
                                      ' cursor stays on row 1.
                                      seen = g(g.Row, g.Col)
                                  End Sub
        g.Type("7"c)
        g.PressInEditor(Keys.Enter)
        Assert.Equal("7", seen)
        Assert.Null(g.Editor)
        Assert.Equal(1, g.Row)
    End Sub

    <Fact>
    Public Sub SaveExcelWritesAWorkbookThatReadsBack()
        Dim g As New C1.Win.C1FlexGrid.C1FlexGrid()
        g.Cols.Fixed = 0 : g.Cols.Count = 3 : g.Rows.Count = 3
        g(0, 0) = "Item" : g(0, 1) = "Weight" : g(0, 2) = "Code"
        g(1, 0) = "RING" : g(1, 1) = 12.5 : g(1, 2) = "R1"
        g(2, 0) = "CHAIN" : g(2, 1) = 3
        g.Cols(2).Visible = False
        Dim file As String = Path.Combine(Path.GetTempPath(), "GridTests-" & Guid.NewGuid().ToString("N") & ".xls")
        Try
            ' IncludeFixedCells writes the header row, and the hidden column 2 is still written.
            g.SaveExcel(file, "Stock", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                Dim sh = New NPOI.HSSF.UserModel.HSSFWorkbook(fs).GetSheet("Stock")
                Assert.Equal("Item", sh.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal(12.5, sh.GetRow(1).GetCell(1).NumericCellValue)
                Assert.Equal("R1", sh.GetRow(1).GetCell(2).StringCellValue)
                Assert.Equal("CHAIN", sh.GetRow(2).GetCell(0).StringCellValue)
            End Using
            ' VisibleOnly leaves out the fixed header row, so RING lands on sheet row 0, and it
            ' also leaves out the hidden column.
            g.SaveExcel(file, "Stock", C1.Win.C1FlexGrid.FileFlags.VisibleOnly)
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                Dim sh = New NPOI.HSSF.UserModel.HSSFWorkbook(fs).GetSheetAt(0)
                Assert.Equal("RING", sh.GetRow(0).GetCell(0).StringCellValue)
                Assert.Null(sh.GetRow(0).GetCell(2))
            End Using
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

End Class
