Imports System.Data.SqlClient
' What the plain report screens share (the stock check list, the purchase plus and minus, and the
' plain sales reports): their branch and dates as the sibling reports start them, their rows into
' the grid with a TOTAL row, and the print (Ctrl+P) and Excel (F4) keys that the siblings give
' their grids.
Partial Module conset

    ''' <summary>
    ''' A command on the shared connection Con opened afresh, as SKDATA opens it, so that no reader
    ''' left open on it stands in the way.
    ''' </summary>
    Public Function SKCommand(ByVal Sql As String, ByVal Con As SqlConnection) As SqlCommand
        If Con.State Then Con.Close()
        Con.Open()
        Return New SqlCommand(Sql, Con)
    End Function

    ''' <summary>The active branches with ALL first, and the dates on the server's date.</summary>
    Public Sub SKReportStart(ByVal Branch As ComboBox, ByVal ParamArray Dates() As DateTimePicker)
        FillComboBox(Branch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        Branch.Text = "ALL"
        For Each D As DateTimePicker In Dates
            D.Value = Format(ServerDate, "dd/MMM/yyyy")
        Next
    End Sub

    ''' <summary>
    ''' Runs Sql on the transaction database, with @Branch (the branch code of the picker, 0 for
    ''' ALL), @FrDate and @ToDate, into Grid, numbered in its fixed column, and adds a TOTAL row of
    ''' its decimal columns when any row came (unless Totals is False). Returns the number of rows
    ''' that came.
    ''' </summary>
    Public Function SKReportGrid(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Sql As String, ByVal Branch As String, ByVal FrDate As Date, ByVal ToDate As Date, Optional ByVal Totals As Boolean = True) As Integer
        Dim Cmd As SqlCommand = SKCommand(Sql, TranCon)
        Cmd.Parameters.AddWithValue("@Branch", Val(SKPickCode(Branch)))
        Cmd.Parameters.AddWithValue("@FrDate", FrDate.Date)
        Cmd.Parameters.AddWithValue("@ToDate", ToDate.Date)
        Dim Dt As New DataTable("SKREP" & Trim(Node_ID))
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        Dim Found As Integer = Dt.Rows.Count
        If Found > 0 And Totals Then
            Dim Tot As DataRow = Dt.NewRow
            Dim Caption As Boolean = False
            For Each C As DataColumn In Dt.Columns
                If C.DataType Is GetType(Decimal) OrElse C.DataType Is GetType(Double) Then
                    Tot(C) = Dt.Compute("sum([" & C.ColumnName & "])", "")
                ElseIf C.DataType Is GetType(String) AndAlso Not Caption Then
                    Tot(C) = "TOTAL" : Caption = True
                End If
            Next
            Dt.Rows.Add(Tot)
        End If
        With Grid
            .DataSource = Nothing
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = 1 : .Cols.Fixed = 1
            .DataSource = Dt
            For R As Integer = 1 To .Rows.Count - 1
                .Item(R, 0) = IIf(R = .Rows.Count - 1 And Found > 0 And Totals, "", R)
            Next
            .Cols(0).Width = 40
        End With
        Return Found
    End Function

    ''' <summary>Ctrl+P prints the grid under Title; F4 saves it as an Excel sheet and opens it.</summary>
    Public Sub SKReportKeys(ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As KeyEventArgs, ByVal Title As String)
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Grid.PrintGrid(Title, C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog,
                           Title & " AS ON " & Format(ServerDate, "dd/MMM/yyyy"), vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Sfd As New SaveFileDialog With {.Filter = "(*.xls)|*.xls"}
            Dim FileName As String = ""
            If Sfd.ShowDialog() = DialogResult.OK Then FileName = Sfd.FileName
            Sfd.Dispose()
            If Trim(FileName) = "" Then MsgBox("InValid File") : Exit Sub
            Grid.SaveExcel(FileName, Title, C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim Xl As Object = StartExcel()
            If Xl Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Xl.Workbooks.Open(FileName)
            Xl.Visible = True
        End If
    End Sub
End Module
