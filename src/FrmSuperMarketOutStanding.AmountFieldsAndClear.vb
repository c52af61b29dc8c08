' Partial form class that handles entry of a collection amount against an outstanding balance.
' SkCheck normalises a control's text by pattern and leaves its verdict in the shared SkChk flag
' for the caller to read. BackColorSk highlights the focused box. Pressing Enter in TxtAmount
' rebuilds the LstAdd columns, runs calc, and asks for confirmation if the entry would push the
' balance past zero. Focus then moves on depending on the collection mode in CboColl, while cls
' resets the entry boxes and the LstChit layout.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Result of the most recent SkCheck call. It is reset to False on each call, so read it
    ''' straight after SkCheck returns.
    ''' </summary>
    Dim SkChk As Boolean


    ''' <summary>
    ''' Pattern 1 paints the control aqua, and any other value paints it white. Str is late-bound,
    ''' so any control with a BackColor works.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        ' Cleared first so that any path that does not accept the input, including an unlisted
        ' Pattern, leaves False.
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val gives 0 for blank or non-numeric text, so "abc" also reaches this zero prompt.
            ' The prompt defaults to No, so pressing Enter rejects the zero.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Doe") = vbYes Then
                    SkChk = True
                End If
            Else
                ' For example, "12.5" becomes "12.50" here, and under pattern 2 it becomes
                ' "12.500".
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Doe") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Patterns 3 to 7 always accept, and differ only in the formatting applied.
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.Text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Sub cls()
        ' ListView.Clear removes the columns as well as the items, so the whole header is added
        ' again below.
        LstChit.Clear()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
        With LstChit
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("SavNo", 110, HorizontalAlignment.Left)
            .Columns.Add("TotAmt", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Bonus", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 80, HorizontalAlignment.Left)
            .Columns.Add("Scheme", 75, HorizontalAlignment.Right)
            .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)
        End With
    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Clear drops the old columns, so the header is rebuilt on each Enter. Zero-width
            ' columns keep their values in the rows without showing them.
            With LstAdd
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
            End With
            Call calc()
            ' The sum is tested against the balance, which is held as a negative figure. For
            ' example, total 300, amount 250 and balance -500 give 50 > 0, which shows "Amount Not
            ' Exceed 500".
            If Val(Val(TxtTotal.Text) + Val(TxtAmount.Text)) + Val(TxtTotBal.Text) > 0 Then
                If MsgBox("Amount Not Exceed " & Val(TxtTotBal.Text) * -1 & " Are You Allow", vbYesNo + vbDefaultButton2, "J.Doe") = vbNo Then
                    ' Answering No stops here, before focus moves, so the user stays in the amount
                    ' box.
                    Exit Sub
                End If
            End If
            If Trim(CboColl.Text) = "CASH" Then
                ' For cash, the bank handler is called directly with this same Enter event, so the
                ' cheque number box is skipped.
                Call CboBank_KeyDown(CboBank, e)
            Else
                TxtChqNo.Focus()
            End If
            ' This runs after the focus changes above, so a zero amount always ends with focus on
            ' Msf.
            If Val(TxtAmount.Text) = 0 Then Msf.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
End Class
