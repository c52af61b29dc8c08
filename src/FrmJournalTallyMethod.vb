' The journal entry viewer (tally method): the cash counter summary fills DataGrid with the
' entries of a journal voucher (DPurchase, entry point JOURNAL ENTRY: ledger, amount, R/I, ...)
' and calls DataGrid_KeyDown; the menu opens it empty.
Partial Public Class FrmJournalTallyMethod
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmJournalTallyMethod_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmJournalTallyMethod = False
        MainForm.Picture1.Visible = True
    End Sub

    ''' <summary>
    ''' Enter (and the call with conset.E1, which stands for Enter, after the grid is filled) puts
    ''' the cursor on the first entry and totals the receipts (R) and issues of the voucher;
    ''' Escape closes the screen.
    ''' </summary>
    Public Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e IsNot Nothing AndAlso e.KeyCode = Keys.Escape Then Me.Close() : Exit Sub
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            Dim Rec As Double = 0, Iss As Double = 0
            If DataGrid.Columns.Contains("Amount") And DataGrid.Columns.Contains("RecIss") Then
                For Each r As DataGridViewRow In DataGrid.Rows
                    If UCase(Trim(r.Cells("RecIss").Value & "")) = "R" Then Rec += Val(r.Cells("Amount").Value & "") Else Iss += Val(r.Cells("Amount").Value & "")
                Next
            End If
            LblTotal.Text = "Receipt : " & Format(Rec, "0.00") & "    Issue : " & Format(Iss, "0.00")
            If DataGrid.Rows.Count > 0 AndAlso DataGrid.Columns.Count > 0 Then
                DataGrid.CurrentCell = DataGrid.Rows(0).Cells(0)
            End If
            DataGrid.Focus()
            If e IsNot Nothing Then e.Handled = True
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
