' Handles keys pressed on the detail grid: Escape hides it, Ctrl+P prints it through PrintsDetail,
' and F4 saves the grid with its fixed cells to a chosen .xls file, then opens that file in Excel.
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    Private Sub MsfDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfDetail.Click
    End Sub

    Private Sub MsfDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetail.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfDetail.Visible = False
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            PrintsDetail()
        ElseIf e.KeyCode = Keys.F4 Then
            '------------EXPORT TO EXCEL -------------------
            Dim obj
            Dim SaveFileName As New SaveFileDialog
            Dim MFlagX As String = ""
            SaveFileName.Filter = "(*.xls)|*.xls"
            If SaveFileName.ShowDialog = Windows.Forms.DialogResult.OK Then
                MFlagX = SaveFileName.FileName
            End If
            SaveFileName.Dispose()
            ' Cancelling the dialog leaves MFlagX empty, so nothing is saved.
            If Trim(MFlagX) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            MsfDetail.SaveExcel(MFlagX, "STOCKCOUNTERREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            obj = StartExcel()
            If obj Is Nothing = True Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Excel reopens the file just saved, under the name the user chose.
            obj.Workbooks.Open(MFlagX)
            obj.Visible = True
        End If
    End Sub

    Private Sub ChkEntryType_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkEntryType.CheckedChanged

    End Sub
End Class
