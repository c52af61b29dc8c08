' Prices and records stone lines for the form, then keeps running diamond and stone totals. Enter
' on the rate box computes the amount from pieces or weight. Enter on the amount box appends a row
' to LstAdd and calls Calc, which re-totals every row. Calc reads each row's sub-items by fixed
' position, so the column order written in TxtStAmt_KeyDown and the one read in Calc must stay in
' step. Deleting a row renumbers the rest and re-totals, and the smaller handlers forward clicks,
' filter keystrokes in numeric boxes and check pieces against the lot balance.
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, the first letter of CboPCW picks the basis: "P" multiplies pieces by rate, while
    ''' "G" and "C" multiply weight by rate. For example, 3 pieces at rate 150 gives "450.00". Any
    ''' other letter leaves the amount as typed. Focus then moves to the amount box, whose own Enter
    ''' commits the row.
    ''' </summary>
    Private Sub TxtStRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStRate.KeyDown
        If e.KeyCode = Keys.Return Then
            If UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "P" Then
                TxtStAmt.Text = Format(Val(Val(TxtStPcs.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "G" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            ElseIf UCase(Mid(Trim(CboPCW.Text), 1, 1)) = "C" Then
                TxtStAmt.Text = Format(Val(Val(TxtStWt.Text) * Val(TxtStRate.Text)), "0.00")
            End If
            TxtStAmt.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Shares the single lblnew_Click path with CmdAdd, so both triggers behave the same.
    ''' </summary>
    Private Sub imgAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAdd.Click
        lblnew_Click(lblnew, e)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        lblnew_Click(lblnew, e)
    End Sub

    ''' <summary>
    ''' Reuses CmdExit_Click, as lblView does with CmdView_Click, so each label acts like its
    ''' button.
    ''' </summary>
    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub
    ''' <summary>
    ''' BackColorSk is called with 1 when a box is entered and with 0 when a box is left elsewhere
    ''' in this class.
    ''' </summary>
    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Cancels every typed character, so the balance pieces change only when code sets them.
    ''' </summary>
    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter commits the current stone line, and a blank CboPCW is rejected before any row is
    ''' added. Row layout: the item text is the serial number. Sub-items are 1 product, 2 subcode, 3
    ''' pieces, 4 weight, 5 rate, 6 basis letter, 7 amount, 8 and 9 numeric codes, 10 metal, 11 tag
    ''' type, 12 size, 13 weight, 14 carat weight and 15 gram weight.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        Dim RSTAG As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Return Then
            If Trim(CboPCW.Text) = "" Then
                MsgBox("Invalid Selection") : CboPCW.Focus() : Exit Sub
            End If
            With LstAdd
                ' The serial is the new row count. Each SubItems.Add argument is only initial text
                ' that is overwritten at once, so a column's position comes from the order of the
                ' Add calls, not from the argument.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboStProcode.Text))
                .Items(.Items.Count - 1).SubItems.Add(1).Text = UCase(Trim(CboStSubcode.Text))

                .Items(.Items.Count - 1).SubItems.Add(2).Text = Val(TxtStPcs.Text)
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TxtStWt.Text), "0.000")
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(TxtStRate.Text), "0.00")
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtStAmt.Text), "0.00")
                ' Takes the number after the first backtick in the combo text. For example,
                ' "RING`12" yields 12. With no backtick, InStr returns 0 and the whole text goes
                ' to Val, which stops at the first non-numeric character.
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))

                ' Looks up the product by its numeric code to fill column 10, which Calc uses to
                ' split diamonds from stones. The reader is closed before Calc runs and before the
                ' next row is added.
                RSTAG = SKDATA("select * from Product Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)), MainCon)
                If RSTAG.Read = True AndAlso RSTAG.Item("Metal") IsNot DBNull.Value Then
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(RSTAG.Item("Metal")))
                Else
                    ' A product row with a null Metal, or no product row, is stored as "T", so
                    ' Calc counts it as a stone.
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "T"
                End If
                RSTAG.Close()

                .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(Mid(CboStTagType.Text, InStr(Trim(CboStTagType.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
                ' Column 13 holds the weight divided by 5 for "C" rows, so 2.5 becomes "0.500",
                ' and the plain weight for other rows. A zero weight is stored as 0 either way.
                If Val(TxtStWt.Text) <> 0 Then
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Format(Val(TxtStWt.Text) / 5, "0.000")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                    End If
                Else
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(TxtStWt.Text)
                End If
                ' Carat rows fill column 14 and gram rows fill column 15, while piece rows put 0
                ' in both. This way Calc's carat and gram totals count only rows of that basis.
                If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(TxtStWt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(0)
                ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(0)
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(TxtStWt.Text)
                Else
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(0)
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(0)
                End If


                ' Totals are rebuilt from all rows. Product, tag type and size are kept while the
                ' line fields are cleared, so the next stone of the same product starts at
                ' CboStSubcode.
                Call Calc()

                CboStSubcode.Text = "" : CboPCW.Text = "" : TxtStPcs.Text = "" : TxtStWt.Text = "" : TxtStRate.Text = "" : TxtStAmt.Text = ""
                CboStSubcode.Focus()
            End With
        Else

            ' Every key other than Return is flagged as handled.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the first selected row only. Serials are then rewritten 1..n, so deleting row
    ''' 2 of 3 turns the old row 3 into 2, and the totals are recomputed.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim i As Integer
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Call Calc()
                CboStProcode.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets every total and rebuilds it from the rows, so Calc is safe to call after any add or
    ''' delete. Rows whose column 10 is "D" go to the diamond totals, and any other value, including
    ''' "T", goes to the stone totals. Running sums live in the textboxes and are re-read with Val
    ''' at each step.
    ''' </summary>
    Private Sub Calc()
        Dim i As Integer
        With LstAdd

            TxtTotStAmt.Text = 0 : TxtTotDiaAmt.Text = 0 : TxtTotDiaWt.Text = 0 : TxtTotStWt.Text = 0 : TxtTotDiaPcs.Text = 0
            TxtTotStPcs.Text = 0 : TxtTotDiaWtCt.Text = 0 : TxtTotStWtCt.Text = 0 : TxtTotDiaWtTot.Text = 0 : TxtTotStWtTot.Text = 0 : txttotstwtgm.Text = 0
            txttotdiawtgm.Text = 0
            For i = 0 To .Items.Count - 1
                If UCase(Trim(.Items(i).SubItems(10).Text)) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) + Val(.Items(i).SubItems(3).Text)
                    TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(.Items(i).SubItems(14).Text)
                    TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(.Items(i).SubItems(15).Text)


                    TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(.Items(i).SubItems(13).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(i).SubItems(4).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(i).SubItems(7).Text)
                    TxtTotStPcs.Text = Val(TxtTotStPcs.Text) + Val(.Items(i).SubItems(3).Text)
                    TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(.Items(i).SubItems(14).Text)
                    txttotstwtgm.Text = Val(txttotstwtgm.Text) + Val(.Items(i).SubItems(15).Text)
                    TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(.Items(i).SubItems(13).Text)

                End If
            Next
            ' Positive totals are formatted and zero or negative ones are shown blank. Weights get
            ' three decimals, so a raw 0.1 + 0.2 shows "0.300", amounts get two and pieces stay
            ' plain. TxtTotDiaWtTot and TxtTotStWtTot keep their raw sums.
            If Val(TxtTotStWt.Text) > 0 Then

                TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000")
            Else
                TxtTotStWt.Text = ""
            End If
            If Val(TxtTotStWtCt.Text) > 0 Then

                TxtTotStWtCt.Text = Format(Val(Format(Val(TxtTotStWtCt.Text), "0.000")), "0.000")
            Else
                TxtTotStWtCt.Text = ""
            End If
            If Val(txttotstwtgm.Text) > 0 Then

                txttotstwtgm.Text = Format(Val(Format(Val(txttotstwtgm.Text), "0.000")), "0.000")
            Else
                txttotstwtgm.Text = ""
            End If
            If Val(TxtTotStPcs.Text) > 0 Then
                TxtTotStPcs.Text = Val(TxtTotStPcs.Text)
            Else
                TxtTotStPcs.Text = ""
            End If
            If Val(TxtTotDiaPcs.Text) > 0 Then
                TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text)
            Else
                TxtTotDiaPcs.Text = ""
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then

                TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWt.Text = ""
            End If
            If Val(TxtTotDiaWtCt.Text) > 0 Then

                TxtTotDiaWtCt.Text = Format(Val(Format(Val(TxtTotDiaWtCt.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWtCt.Text = ""
            End If

            If Val(TxtTotDiaWtGm.Text) > 0 Then

                TxtTotDiaWtGm.Text = Format(Val(Format(Val(TxtTotDiaWtGm.Text), "0.000")), "0.000")
            Else
                TxtTotDiaWtGm.Text = ""
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
            Else
                TxtTotStAmt.Text = ""
            End If

            If Val(TxtTotDiaAmt.Text) > 0 Then
                TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
            Else
                TxtTotDiaAmt.Text = ""
            End If


        End With

    End Sub

    ''' <summary>
    ''' Lets digits, backspace (code 8) and "." through, and cancels any other character.
    ''' </summary>
    Private Sub TxtPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not CStr(e.KeyChar) = "." Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The check runs only when a lot is chosen and EntMode is 1. Pieces above TxtBalPcs then warn
    ''' and return focus, and otherwise leaving is silent.
    ''' </summary>
    Private Sub TxtPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave

        Call BackColorSk(sender, 0)
        If Val(CboLot.Text) > 0 Then
            If Val(TxtBalPcs.Text) < Val(TxtPcs.Text) And EntMode = 1 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TxtPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Uses the same filter as TxtPcs. In addition, when EntMode is 2 and SKAccess refuses "SK24"
    ''' for the code in lblUserCode, every key is blocked.
    ''' </summary>
    Private Sub TxtGrsWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGrsWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not CStr(e.KeyChar) = "." Then e.Handled = True
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True
    End Sub
End Class
