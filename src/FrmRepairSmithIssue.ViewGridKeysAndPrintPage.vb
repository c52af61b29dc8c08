' Handles keys for the issue list grid and the branch box, and draws the printed issue. Escape in
' the list goes back to a new entry through RadioNew's click handler, while Enter loads the chosen
' issue through the row-change handler.
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form


    ''' <summary>Escape closes the Show list for a new entry; Enter shows the chosen bill.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
            RadioNew.Checked = True
            ' The click handler is called directly so the new-entry setup runs without a mouse
            ' click.
            RadioNew_Click(RadioNew, SKClick)
        ElseIf e.KeyCode = Keys.Enter Then
            MsfView_RowColChange(MsfView, e)
        End If
    End Sub

    ''' <summary>The Show list takes no typing.</summary>
    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress, MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank branch keeps focus here after the message; otherwise focus moves to the cash
            ' counter.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    ''' <summary>The issue on paper: the heading, then each item with its weight and work.</summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Fnt As New Font("Lucida Console", 9, FontStyle.Regular)
        Dim Y As Single = 30
        ' Appending a backtick makes InStr always find one, so "Name`12" prints "Name" and text
        ' with no backtick prints whole.
        e.Graphics.DrawString("REPAIR ISSUE No " & TxtRecIssNo.Text & "  " & Format(DtpBillDate.Value, "dd/MM/yyyy") & "  " & Trim(Mid(CmbParty.Text, 1, InStr(CmbParty.Text & "`", "`") - 1)), Fnt, Brushes.Black, 40, Y)
        For I As Integer = 1 To MsfSA.Rows.Count - 1
            Y += 18
            ' Column 2 is padded or cut to 30 characters and column 4 is right-aligned in 10, so
            ' 2.5 prints as "     2.500".
            e.Graphics.DrawString(LSet(MsfSA.Item(I, 2) & "", 30) & RSet(Format(Val(MsfSA.Item(I, 4) & ""), "0.000"), 10) & "  " & MsfSA.Item(I, 7), Fnt, Brushes.Black, 40, Y)
        Next
        e.Graphics.DrawString("Total " & TxtWeight.Text, Fnt, Brushes.Black, 40, Y + 24)
        ' Printing stops after this one page.
        e.HasMorePages = False
    End Sub
End Class

