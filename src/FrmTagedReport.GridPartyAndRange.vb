' Handles keyboard and focus events for the party picker, the range grid and the report grid of
' this form. Pressing Enter in the range text box adds its numeric value as a new row of the range
' grid, unless an equal value is already there. On the range grid, R resets it and Delete removes
' the current row. On the report grid, Escape returns to the entry panel, Ctrl+F and N search down
' the current column, Ctrl+P prints with a title built from the checked branches and the dates,
' and F4 saves to an Excel file and opens it.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

#Region "Event"
    ''' <summary>
    ''' Each move of the current cell in Msf calls Details, so the shown details follow the cursor.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Details()
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    ''' <summary>
    ''' Marking every key press as handled keeps typed characters from reaching the grid.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' BackColorSk is called with 1 here and with 0 in the Leave handler, so the pair brackets
        ' the time the combo has focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo from Customer rows whose de is not 'Y' and whose Category
            ' contains SMITH, VENDOR or DEALER, ordered by name. The combo that FillComboBox1
            ' returns replaces CmbParty.
            CmbParty = conset.FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer with (nolock) where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%')  Order by Name", conset.MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim SroNo, PrnI As Integer
        ' Escape shows Tbl1 again and hides the report panels and grid.
        If e.KeyCode = Keys.Escape Then
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.N Then
            ' N repeats the last search using SearchStr, which Ctrl+F sets. It scans only the rows
            ' below the current one in the current column, ignoring case, and stops at the first
            ' match. If nothing matches, the cursor stays where it is.
            For SroNo = MsfReport.Row + 1 To MsfReport.Rows.Count - 1
                If InStr(UCase(MsfReport.Item(SroNo, MsfReport.Col) & ""), UCase(SearchStr)) > 0 Then
                    MsfReport.Row = SroNo
                    MsfReport.Col = MsfReport.Col
                    MsfReport.Focus()
                    Exit Sub
                End If
            Next
        ElseIf (e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control) Then
            ' The search starts at the row after the current one, so a match on the current row
            ' itself is passed over.
            SearchStr = InputBox("ENTER THE DETAILS")
            For PrnI = MsfReport.Row + 1 To MsfReport.Rows.Count - 1
                If InStr(UCase(MsfReport.Item(PrnI, MsfReport.Col) & ""), UCase(SearchStr)) > 0 Then
                    MsfReport.Row = PrnI
                    MsfReport.Col = MsfReport.Col
                    MsfReport.Focus()
                    Exit Sub
                End If
            Next
        ElseIf (e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control) Then
            Dim Str1, Str As String
            Str1 = "" : Str = ""
            Dim L As Integer
            With CboBranch
                For L = 0 To .Items.Count - 1
                    If .Items(L).Checked = True Then
                        If Not Trim(Str) = "" Then Str += ","
                        ' Each checked item other than ALL adds the text before its first
                        ' backtick, so an item "North`12" adds "North".
                        If Not Trim(Mid(Trim(.Items(L).Text), 1, 10)) = "ALL" Then Str += Trim(Mid(.Items(L).Text, 1, InStr(Trim(.Items(L).Text), "`") - 1))
                    End If
                Next
            End With
            ' When no branch names were collected, the title reads "All Branch".
            If Trim(Str) = "" Then Str = "All Branch"
            Str1 = "Stock Report[" & Str & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
            End With
            ' Prints the grid fitted to the page, with preview and print dialogs, the title built
            ' above and a "Page {0} of {1}" footer.
            MsfReport.PrintGrid("STOCKREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str1, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFile As New SaveFileDialog
            Dim SaveFileStr As String = ""
            SaveFile.Filter = "(*.xls)|*.xls"
            If SaveFile.ShowDialog = DialogResult.OK Then
                SaveFileStr = SaveFile.FileName
            End If
            ' Cancelling the dialog leaves the name empty, which triggers the message and exit
            ' below.
            SaveFile.Dispose()
            If Trim(SaveFileStr) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written, including fixed cells as displayed, before Excel is started, so
            ' the file exists when Excel opens it. If StartExcel returns Nothing, the file stays
            ' saved but is not opened.
            MsfReport.SaveExcel(SaveFileStr, "ViewReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells Or C1.Win.C1FlexGrid.FileFlags.AsDisplayed)
            Dim XcelAp As Object = StartExcel()
            If XcelAp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            XcelAp.Workbooks.Open(SaveFileStr)
            XcelAp.Visible = True
        End If
    End Sub
#End Region
#Region "Range"
    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer
            With MsfRange
                ' Row 0 is the header. Values are compared through Val, so "5" and "5.0" count as
                ' the same range. The reported number is the grid row index.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, 0)) = Val(TxtRange.Text) Then
                        MsgBox("This Range Match Inside Range at the row line " & I)
                        TxtRange.SelectionStart = 0
                        TxtRange.SelectionLength = Len(TxtRange.Text)
                        Exit Sub
                    End If
                Next
                ' Adds one row, writes the numeric value into it, then empties the text box for
                ' the next entry.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Val(TxtRange.Text)
                TxtRange.Text = ""
            End With
        End If
    End Sub
    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub MsfRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfRange.KeyDown
        If e.KeyCode = Keys.R Then
            With MsfRange
                ' R wipes the grid and puts back a single header row.
                .Clear()
                .Rows.Count = 1
                .Item(0, 0) = "RANGE VALUE"
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            With MsfRange
                ' The Row > 0 check keeps the header row from being removed.
                If .Row > 0 Then .RemoveItem(.Row)
            End With
        End If
    End Sub
#End Region
End Class
