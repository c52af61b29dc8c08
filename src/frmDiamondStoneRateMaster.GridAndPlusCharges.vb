' Handles keyboard work on the Msf grid and the Enter-key walk through the plus-charge inputs.
' Delete marks the selected row's HMMCWastage record as removed and drops the row from the grid
' only if that succeeds. Ctrl+P prints the grid, F4 exports it to an .xls file and opens that file
' in Excel, and Escape and S switch the grid between two sizes. The plus-charge controls call
' BackColorSk with 1 on Enter and 0 on Leave, or 2 for ChkStock. Pressing Enter moves focus in a
' fixed chain: CboWasPlus, TxtWasPlus, CboMCPlus, TxtMCPlus, CboHMPlus, TxtHMPlus, then ChkMaster.
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            ' A negative Row means no row is selected, so Delete then does nothing.
            If (e.KeyCode = Windows.Forms.Keys.Delete) And .Row >= 0 Then
                ' The record is flagged rather than deleted: de='Y' plus the user code, date and
                ' time. Apostrophes in the user code are doubled so they stay inside the quoted
                ' literal. Hour, minute and second are not zero-padded, so 9:05:07 is stored as
                ' "9:5:7". Appending "" before Val turns an empty Rno cell into 0, giving "where
                ' rno=0".
                If SKCREATE("Update HMMCWastage set de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(.Item(.Row, "Rno") & ""), MainCon) Then
                    ' The row leaves the grid only after SKCREATE returns True, so a failed update
                    ' keeps it visible for a retry.
                    .Rows.Remove(.Row)
                Else
                    MsgBox("Fail Kindly Retry")
                End If
            ElseIf (e.KeyCode = Windows.Forms.Keys.P) And (e.Modifiers = Windows.Forms.Keys.Control) Then
                Dim custname As String = "" : Dim brno As String = ""
                Dim title As String = "WASTAGE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
                ' The three dialog flags let the user set up the page, preview the output and pick
                ' a printer before anything prints. The two leading tabs place "Page {0} of {1}"
                ' in the right-hand footer section, where {0} becomes the current page and {1} the
                ' page count.
                .PrintGrid("WASTAGEMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, title, _
                "" & vbTab & vbTab & "Page {0} of {1}")
            ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then
                Dim mySaveDialog As New System.Windows.Forms.SaveFileDialog
                Dim xlsPath As String = ""
                mySaveDialog.Filter = "(*.xls)|*.xls"
                ' Cancelling leaves xlsPath empty, and the check below then shows "InValid File"
                ' and exits before anything is written.
                If mySaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    xlsPath = mySaveDialog.FileName
                End If
                mySaveDialog.Dispose()
                If Trim(xlsPath) = "" Then MsgBox("InValid File") : Exit Sub
                ' IncludeFixedCells writes the fixed header cells too, so the sheet keeps the
                ' column captions.
                .SaveExcel(xlsPath, "WASTAGEMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                ' xls is declared without a type, so the Excel calls below are late-bound on
                ' whatever StartExcel returns. Nothing means no Excel instance was obtained.
                Dim xls
                xls = StartExcel()
                If xls Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Opens the file just saved and shows Excel, then leaves the workbook with the
                ' user.
                xls.Workbooks.Open(xlsPath)
                xls.Visible = True
            ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
                ' Both layouts use left 8 and width 1233 and keep the bottom edge at 615 (388+227
                ' and 33+582). S therefore grows the grid upward, and Escape restores the shorter
                ' view.
                .Top = 388
                .Left = 8
                .Width = 1233
                .Height = 227
                .Refresh()
            ElseIf e.KeyCode = Windows.Forms.Keys.S Then
                ' S is matched without any modifier check, so Shift+S also expands the grid.
                .Top = 33
                .Left = 8
                .Width = 1233
                .Height = 582
                .Refresh()
            End If
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
    End Sub
    Private Sub CboWasPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboWasPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWasPlus.KeyDown
        ' Enter starts the chain: the wastage combo, then its text box, then the MC pair, then the
        ' HM pair.
        If e.KeyCode = Windows.Forms.Keys.Enter Then TxtWasPlus.Focus()
    End Sub
    Private Sub CboWasPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboWasPlus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasPlus.SelectedIndexChanged
    End Sub
    Private Sub CboMCPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboMCPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCPlus.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then TxtMCPlus.Focus()
    End Sub
    Private Sub CboMCPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboHMPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboHMPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMPlus.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then TxtHMPlus.Focus()
    End Sub
    Private Sub CboHMPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWasPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtWasPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPlus.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then CboMCPlus.Focus()
    End Sub
    Private Sub TxtWasPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWasPlus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPlus.TextChanged
    End Sub
    Private Sub TxtHMPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMPlus.KeyDown
        ' TxtHMPlus ends the plus-charge chain, and Enter hands focus on to ChkMaster.
        If e.KeyCode = Windows.Forms.Keys.Enter Then ChkMaster.Focus()
    End Sub
    Private Sub TxtMCPlus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCPlus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCPlus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCPlus.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then CboHMPlus.Focus()
    End Sub
    Private Sub TxtMCPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMCPlus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCPlus.TextChanged
    End Sub
    Private Sub TxtHMPlus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPlus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtHMPlus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMPlus.TextChanged
    End Sub
    ''' <summary>
    ''' These handlers are wired to ChkStock despite their names. Its Leave passes 2 instead of 0,
    ''' and Enter on it moves focus to CmdPlus.
    ''' </summary>
    Private Sub ChkNil_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStock.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkNil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStock.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then CmdPlus.Focus()
    End Sub
    Private Sub ChkNil_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStock.Leave
        BackColorSk(sender, 2)
    End Sub
End Class
