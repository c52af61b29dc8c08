' Keeps two running totals in step with the user's entries on this form and saves only when they
' agree. calc27 sums column 6 of the MsfOutStanding grid into TxtCredit and subitem 15 of the
' LstAdd rows into OutStAmt. The grid's key handler fills or clears column 6, recomputes both
' totals and either reports a mismatch or calls SAVE. The TDS fields build TxtTotal from the
' amount, tax, TCS and TDS boxes, moving focus from the percent box to the TDS box and then to the
' total.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub MsfOutStanding_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfOutStanding.EnterCell
        Call calc27()
    End Sub
    ''' <summary>
    ''' Recomputes both totals from scratch on each call, so the callers below may run it after any
    ''' change without double counting.
    ''' </summary>
    Private Sub calc27()
        Dim Jj As Integer
        TxtCredit.Text = 0
        With MsfOutStanding
            ' Row 0 is the header and is skipped; rows with column 6 holding 100 and -40 give
            ' TxtCredit 60.
            For Jj = 1 To .Rows.Count - 1
                TxtCredit.Text = Val(TxtCredit.Text) + Val(.Item(Jj, 6))
            Next Jj
        End With
        OutStAmt = 0
        With LstAdd
            For Jj = 0 To .Items.Count - 1
                ' Each item is rounded to two decimals before being tested and added, so 0.004
                ' rounds to 0 and is left out.
                If Val(Format(Val(.Items(Jj).SubItems(15).Text), "0.00")) <> 0 Then
                    OutStAmt = Val(OutStAmt) + Val(Format(Val(.Items(Jj).SubItems(15).Text), "0.00"))
                End If
            Next Jj
        End With
    End Sub
    Private Sub MsfOutStanding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOutStanding.KeyDown
        With MsfOutStanding
            If e.KeyCode = Keys.Enter Then
                ' A grid holding only its header row has nothing to allocate, so Enter moves
                ' straight on to the remarks box.
                If .Rows.Count = 1 Then
                    TxtRemarks.Focus() : Exit Sub
                End If
                ' Enter fills column 6 with the row's column 5 value negated, so 250.5 becomes
                ' -250.50.
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                Call calc27()
                ' The tally check runs only when some credit has been entered, and a mismatch
                ' shows both totals.
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    End If
                End If

            ElseIf e.KeyCode = Keys.R Then
                ' Marking the key handled keeps the grid from treating R as ordinary input while
                ' column 6 is cleared and the totals are reset.
                e.Handled = True
                Dim Jj As Integer
                For Jj = 1 To .Rows.Count - 1
                    .Item(Jj, 6) = ""
                Next Jj
                Call calc27()
            ElseIf e.KeyCode = Keys.Escape Then
                Call calc27()
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    Else
                        Call SAVE()
                    End If
                Else
                    ' With no credit entered, nothing is compared and the record is saved as it
                    ' stands.
                    Call SAVE()
                End If
            ElseIf e.KeyCode = Keys.Multiply Then
                ' The Multiply key takes exactly the same check-then-save path as Escape.
                Call calc27()
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    Else
                        Call SAVE()
                    End If
                Else
                    Call SAVE()
                End If
            End If
        End With
    End Sub
    Private Sub calc2()

    End Sub

    Private Sub TxtTcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcs.TextChanged

    End Sub

    Private Sub TxtTds_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTds.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTds.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtTds_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTds.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTdsPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTdsPer.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTdsPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTdsPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTds.Text = 0
            ' TDS stays 0 unless both the percent and the amount are non-zero.
            If Val(TxtTdsPer.Text) <> 0 And Val(Val(TxtAmount.Text)) <> 0 Then
                ' An amount of 1000 at 2 percent gives a TDS of 20.00.
                TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            End If
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            ' Focus moves to the TDS box, where pressing Enter totals the fields again and moves
            ' on to TxtTotal.
            TxtTds.Focus()
        End If
    End Sub

    Private Sub TxtTdsPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTdsPer.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
