' Drives a product picker for the purchase form. TxtSearch queries the SubProduct table on each
' edit and on Enter, then fills the DataProducts grid and places it at a fixed spot under the
' product area. DataProducts_KeyDown writes the chosen row into CmbSubProduct as name and code
' joined by a backtick, then hands control to that combo's key handler. The three query blocks
' share the same column list, the Active/Sales filters, the MainStr connection and the data table
' name built from Node_ID.
Imports C1.Win.C1FlexGrid
Imports System
Imports System.Drawing.Printing
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdExit As System.Windows.Forms.Button

#Region "Shortcut Keys"
    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Delete removes the row under the cursor, and Calc runs after the removal so it works on
        ' the shortened grid. Escape only moves focus back to the product combo.
        With Msf
            If e.KeyCode = Keys.Delete Then
                .Rows.Remove(.Row)
                Calc()
                cls()
            ElseIf e.KeyCode = Keys.Escape Then
                CmbSubProduct.Focus()
            End If
        End With
    End Sub
#End Region

    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        ' Down moves focus into the result list only when there is more than one grid row, and
        ' selects the first row's visible name cell.
        If e.KeyCode = Keys.Down Then
            With DataProducts
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    ' Columns 0 and 2 are hidden further down, so column 1 is the only cell that
                    ' can become the current one.
                    .CurrentCell = .Item(1, 0)
                    .Refresh()
                    .Focus()
                End If
            End With
        ElseIf (e.KeyCode = Keys.Enter) Then
            Dim SS As String = ""
            Dim N As Integer
            ' A blank entry does nothing. A lone "*" clears the box and hides the list, the same
            ' as in TextChanged.
            If Trim(TxtSearch.Text) = "" Then Exit Sub
            N = 0
            If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
                TxtSearch.Text = ""
                DataProducts.Visible = False
                Exit Sub
            Else
                SS = ""
                ' Enter first tries an exact, case-insensitive-by-collation name match. Single
                ' quotes are doubled so a name such as O'NEIL stays inside the SQL literal.
                SS = " where SubProname='" & Replace(Trim(TxtSearch.Text), "'", "''") & "'"
            End If
            With DataProducts
                .Visible = True
                .Left = 0
                .Top = 305
                .Width = CmbSubProduct.Width
                .Height = 295
                .DataSource = Nothing
                .Refresh()
                Dim con As New SqlClient.SqlConnection
                con.ConnectionString = MainStr
                con.Open()
                Dim da As SqlClient.SqlDataAdapter
                Dim ds As DataSet
                Dim strSQL As String = ""
                ' SS starts with " where", so the fixed " and" filters can be appended after it.
                ' isnull turns a NULL Active or Sales into '', so only rows holding an explicit
                ' 'N' are left out.
                strSQL = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & SS & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N' Order by SubProName "
                da = New SqlClient.SqlDataAdapter(strSQL, con)
                ds = New DataSet
                ' The data table name must be built the same way here and in the Tables lookup
                ' below, or the DataSource lookup finds nothing.
                da.Fill(ds, "SKSuperEstimateV" & Node_ID)
                con.Dispose()
                With DataProducts.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProducts.DefaultCellStyle
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProducts
                    .Visible = True
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    .DataSource = ds.Tables("SKSuperEstimateV" & Node_ID)
                    .Columns(0).Visible = False
                    .Columns(1).Width = .Width - 20
                    .Columns(2).Visible = False
                End With
                CmbSubProduct.Text = TxtSearch.Text

            End With
            With DataProducts
                ' A RowCount of exactly 2 is taken as a single match. The original Enter key args
                ' are passed straight to DataProducts_KeyDown, so the row is chosen without a
                ' second keypress. A larger count only focuses the list for the user to pick from.
                If .RowCount = 2 Then
                    DataProducts.FirstDisplayedScrollingRowIndex = 0
                    DataProducts.CurrentCell = DataProducts.Item(1, 0)
                    DataProducts.Refresh()
                    DataProducts.Focus()
                    DataProducts_KeyDown(DataProducts, e)
                    Exit Sub
                ElseIf .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(1, 0)
                    .Refresh()
                    .Focus()
                    Exit Sub
                End If
            End With

            ' When the name match leaves the grid with one row or none, the text is retried as a
            ' product code. Val turns non-numeric text into 0, so "ABC" queries SubCode=0 and the
            ' value needs no quoting.
            If DataProducts.RowCount <= 1 Then
                SS = ""
                SS = " where SubCode=" & Val(Trim(TxtSearch.Text)) & ""
                With DataProducts
                    .Visible = True
                    .Left = 0
                    .Top = 305
                    .Width = CmbSubProduct.Width
                    .Height = 295
                    .DataSource = Nothing
                    .Refresh()
                    Dim con As New SqlClient.SqlConnection
                    con.ConnectionString = MainStr
                    con.Open()
                    Dim da As SqlClient.SqlDataAdapter
                    Dim ds As DataSet
                    Dim strSQL As String = ""
                    strSQL = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & SS & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N' Order by SubProName "
                    da = New SqlClient.SqlDataAdapter(strSQL, con)
                    ds = New DataSet
                    da.Fill(ds, "SKSuperEstimateV" & Node_ID)
                    con.Dispose()
                    With DataProducts.ColumnHeadersDefaultCellStyle
                        .Alignment = DataGridViewContentAlignment.TopLeft
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With
                    With DataProducts.DefaultCellStyle
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With
                    With DataProducts
                        .Visible = True
                        .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                        .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                        .DataSource = ds.Tables("SKSuperEstimateV" & Node_ID)
                        .Columns(0).Visible = False
                        .Columns(1).Width = .Width - 20
                        .Columns(2).Visible = False
                    End With
                    CmbSubProduct.Text = TxtSearch.Text

                End With
                With DataProducts
                    ' This is the same one-match or many-match handling as for the name search. If
                    ' the code lookup also finds nothing, the list stays visible with its empty
                    ' result.
                    If .RowCount = 2 Then
                        DataProducts.FirstDisplayedScrollingRowIndex = 0
                        DataProducts.CurrentCell = DataProducts.Item(1, 0)
                        DataProducts.Refresh()
                        DataProducts.Focus()
                        DataProducts_KeyDown(DataProducts, e)
                        Exit Sub
                    ElseIf .RowCount > 1 Then
                        .FirstDisplayedScrollingRowIndex = 0
                        .CurrentCell = .Item(1, 0)
                        .Refresh()
                        .Focus()
                        Exit Sub
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSearch.Text = ""
        ElseIf e.KeyCode = Keys.F10 Then
            ' F10 runs the exit button's click handler with SKClick as its args, then hides
            ' Picture1 on the main form and raises the VFrmItemMaster flag.
            cmdExit_Click(cmdExit, SKClick)
            My.Forms.MainForm.Picture1.Visible = False
            VFrmItemMaster = True
        End If
    End Sub
    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Each typed character is upper-cased before the box accepts it, so searches always send
        ' upper-case text.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave
        ' The white background is set before BackColorSk(…, 0) runs, so whatever that call sets
        ' has the final say.
        TxtSearch.BackColor = Color.White
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        Dim P As Integer = 0
        Dim LastPosition As Integer
        Dim SS As String
        ' A hidden search box runs no query, so text changed in code while the box is hidden stays
        ' quiet.
        If TxtSearch.Visible = False Then Exit Sub
        CmbProduct.Visible = False
        If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
            ' Clearing the text here raises TextChanged again. That second pass sees empty text
            ' and takes this same branch.
            TxtSearch.Text = ""
            DataProducts.Visible = False
        Else
            SS = ""
            ' Each space-separated word becomes a wildcard gap. Because LastPosition is set to the
            ' space itself, each later piece keeps its leading space. For example, "ABC DEF"
            ' builds "ABC%" and then adds " DEF", giving like '%ABC% DEF%'.
            If Mid(TxtSearch.Text, 1, 1) = " " Then
                ' With a leading space, SS already starts with "%" and scanning begins at position
                ' 2. For example, " AB CD" gives like '%AB% CD%'. After the loop P is Len+1, so
                ' Mid simply returns the rest of the text.
                SS = "%"
                LastPosition = 2
                For P = 2 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, P, 1) = " " Then
                        SS = SS & Mid(TxtSearch.Text, LastPosition, P - LastPosition) & "%"
                        LastPosition = P
                    End If
                Next P
                SS = " where SubProname like '" & Replace(SS & Mid(TxtSearch.Text, LastPosition, P), "'", "''") & "%'"
            Else
                LastPosition = 1
                For P = 1 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, P, 1) = " " Then
                        SS = SS & Mid(TxtSearch.Text, LastPosition, P - LastPosition) & "%"
                        LastPosition = P
                    End If
                Next P
                ' Here the "%" comes from the literal prefix instead. Both branches therefore
                ' produce a pattern that can match anywhere in the name.
                SS = " where SubProname like '%" & Replace(SS & Mid(TxtSearch.Text, LastPosition, P), "'", "''") & "%'"
            End If
            With DataProducts
                .Visible = True
                .Left = 0
                .Top = 305
                .Width = CmbSubProduct.Width
                .Height = 295
                .DataSource = Nothing
                .Refresh()
                Dim con As New SqlClient.SqlConnection
                con.ConnectionString = MainStr
                con.Open()
                Dim da As SqlClient.SqlDataAdapter
                Dim ds As DataSet
                Dim strSQL As String = ""
                strSQL = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & SS & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N' Order by SubProName "
                da = New SqlClient.SqlDataAdapter(strSQL, con)
                ds = New DataSet
                da.Fill(ds, "SKSuperEstimateV" & Node_ID)
                con.Dispose()
                With DataProducts.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProducts.DefaultCellStyle
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProducts
                    .Visible = True
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    .DataSource = ds.Tables("SKSuperEstimateV" & Node_ID)
                    .Columns(0).Visible = False
                    .Columns(1).Width = .Width - 20
                    .Columns(2).Visible = False
                End With
                ' The combo mirrors the raw search text while typing. Only DataProducts_KeyDown
                ' writes the name`code form.
                CmbSubProduct.Text = TxtSearch.Text
            End With
        End If
    End Sub
    Private Sub DataProducts_KeyDown(sender As Object, e As KeyEventArgs) Handles DataProducts.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Builds text like "SUGAR`12" from the current row. The name is trimmed, and Val turns
            ' an empty code into 0. CmbSubProduct_KeyDown is then called with E1 rather than this
            ' event's args.
            CmbSubProduct.Text = Trim(DataProducts.Item("SubProName", DataProducts.CurrentRow.Index).Value & "") & "`" & Val(DataProducts.Item("SubCode", DataProducts.CurrentRow.Index).Value & "")
            CmbSubProduct_KeyDown(CmbSubProduct, E1)
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
        End If
    End Sub
End Class
