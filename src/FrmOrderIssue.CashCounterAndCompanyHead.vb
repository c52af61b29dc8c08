Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>The count of advance lines the issue print lists.</summary>
    Dim Amt2 As Integer

    ''' <summary>
    ''' Enter (or a call with no key, as the new entry makes it) takes the chosen counter and moves
    ''' on to the smith's category; an empty counter is refused.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                CboCategory.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>The slip's heading on file number 1 (open for output): company, address, title.</summary>
    Private Sub CompanyHead()
        PrintLine(1, ChrW(14) & conset.COM & ChrW(18))
        For Each s As String In {conset.add1, conset.area, conset.city, conset.phone}
            If Trim(s) <> "" Then PrintLine(1, Chr(27) & Chr(18) & Trim(s))
        Next
        PrintLine(1, Chr(27) & Chr(18) & "ORDER ISSUE TO SMITH  No : " & Val(TxtRecIssNo.Text) & "  Date : " & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
        PrintLine(1, "")
    End Sub
End Class
