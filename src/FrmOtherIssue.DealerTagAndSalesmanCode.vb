' Handles Enter-key navigation and salesman-code entry for the form's MsfSA grid. Enter in the
' dealer tag box moves focus to the product combo. Enter in the salesman box does one of two
' things. For a fixed list of company codes it clears the entry. Otherwise it looks the short name
' up in Operator and writes the numeric operator code into column 95 of the current row. Either
' way, the grid then grows when the cursor is on its last row, SnoFill renumbers the visible rows,
' and focus moves to column 78 of the next row.
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboProName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Numbers only visible rows, so hidden rows keep their old serials. For example, with rows 1
    ''' to 3 and row 2 hidden, row 1 gets 1 and row 3 gets 2. MsfPU keeps serials in column 0; any
    ''' other grid uses column 77.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim i As Integer
        Dim j As Integer
        i = 0
        With MsfFill
            For j = 1 To .Rows.Count - 1
                If .Rows(j).Visible Then
                    i = i + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(j, 0) = i
                    Else
                        .Item(j, 77) = i
                    End If
                End If
            Next
            ' Leaves the cursor on the last row, so callers that want another row must set it
            ' afterwards.
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any object with a BackColor property works. Pattern 1 highlights it in
    ''' aqua; any other value resets it to white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtSalManCodes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalManCodeS.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSalManCodeS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeS.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim SalErr As SqlDataReader
            Dim SalCode As String = "", TR As Int32
            TxtSalManCodeS.Text = Trim(TxtSalManCodeS.Text)
            If Trim(TxtSalManCodeS.Text) <> "" Then
                ' For these company codes the lookup is skipped and the entry is cleared, so
                ' column 95 is left unchanged.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" _
Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" _
Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" _
Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" _
Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    TxtSalManCodeS.Text = ""
                Else
                    ' Single quotes are doubled so the typed name fits inside the SQL literal.
                    ' Operators flagged DE or RETD as 'Y' are excluded.
                    SalErr = SKDATA("SELECT * FROM Operator with (nolock) where OPER_SHNAME='" & Replace(Trim(TxtSalManCodeS.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon)
                    If SalErr.Read = False Then
                        ' Exiting here leaves the grid and its row count untouched.
                        MsgBox("INVALID SALESMAN")
                        SalErr.Close()
                        Exit Sub
                    End If
                    ' Val turns the code into a number. A null Oper_Code becomes "" and then 0.
                    TxtSalManCodeS.Text = Val(SalErr.Item("Oper_Code") & "")
                    SalErr.Close()
                    MsfSA.Item(MsfSA.Row, 95) = TxtSalManCodeS.Text
                End If
            End If
            ' Runs even when the box is blank.
            With MsfSA
                ' TR is saved because SnoFill moves Row to the last row.
                TR = .Row
                ' Only the last row adds a new row, which copies column 97 from the row above. For
                ' example, with 5 rows and the cursor on row 4, the count becomes 6, row 5 gets
                ' row 4's column 97, and the cursor moves to row 5.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 97) = Trim(.Item(.Rows.Count - 2, 97))
                End If
                SnoFill(MsfSA)
                .Row = TR + 1
                .Col = 78
                .Focus()
            End With
        Else
            Exit Sub
        End If

    End Sub
End Class
