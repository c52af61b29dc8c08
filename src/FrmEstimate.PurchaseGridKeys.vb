' Drives keyboard entry in the MsfPU grid, where each row is built up column by column and a key
' press at a given column fills or recalculates other cells of that row. Enter on the weight
' columns computes a net weight into column 9 and an addition into column 10, both chosen by
' compcode, the row's column 1 text and the column 8 percentage. Columns 11, 14 and 16 are then
' rebuilt from those values and the rate in column 13. Function keys give prompts for column 7, 12
' and 26 values, Delete removes rows and F4 exports the grid to Excel. The ElseIf chain is tested
' in order and only the first matching branch runs, so Enter at a column with no branch of its own
' falls to the generic branch that advances one column.
Partial Public Class FrmEstimate
    Inherits Form

    Private Sub MsfPU_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfPU.KeyDown
        With MsfPU
            ' With only one row in the grid, Enter adds a row and puts the cursor on its column 1;
            ' this test comes first, so it wins over every column-specific Enter branch.
            If e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.F6 Then
                If .Col = 7 Then ' less Wt
                    Dim L As Double
                    ' Val turns a cancelled or non-numeric reply into 0, which makes column 7 read
                    ' 0.000.
                    L = Val(InputBox("Enter The Less Percetage", , ""))
                    ' Column 7 becomes that percentage of column 6, e.g. 10.5 with 2 entered gives
                    ' 10.5 * 2 * 0.01 = 0.210. F6 at any column other than 7 or 12 does nothing.
                    .Item(.Row, 7) = Format((Val(Val(.Item(.Row, 6) & "") * Val(L)) * 0.01), "0.000")
                ElseIf .Col = 12 Then
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        MsgMessage = "Enter Password for Round Off"
                        MsgTitle = "S.Solsatro"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        ' FrmMsgBox is reused through its default instance, so the mask is cleared
                        ' again before any later prompt shows plain text.
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The reply is compared without regard to case against the value
                        ' SKPARAMCONTROL returns for this parameter; only the typed reply is
                        ' trimmed. On a mismatch the handler exits and column 12 keeps its old
                        ' value.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("ESTIMATEROUNDOFFPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , ""))
                    Else
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , ""))
                    End If
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    cmdSave.Enabled = True
                    ' For the listed codes Escape enables the save button and runs its click
                    ' handler directly; every other code just moves focus to TxtDiscount.
                    cmdSave_Click(cmdSave, SKClick)
                    Exit Sub
                Else
                    TxtDiscount.Focus() : Exit Sub
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                ' The rate lookup needs a method chosen in CboMethod; without one, Enter at column
                ' 3 does nothing.
                If Trim(CboMethod.Text) = "" Then Exit Sub
                Dim RName As SqlClient.SqlDataReader, j As Double, scode As Integer = 0
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' Quotes in the stock type are doubled so the name stays inside the SQL literal.
                ' If no row matches, scode stays 0 and is passed on as 0.
                RName = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If RName.Read Then scode = Val(RName("StockTypeCode") & "")
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    j = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), scode, "CRatePer")), "0.00")
                    If Val(j) > 0 Then
                        ' In the "BY %" method a positive CRatePer is taken as a percentage of
                        ' ServerGRate, rounded to a whole number, e.g. 6000 at 75 gives 4500. A
                        ' zero or missing percentage falls back to CRate as in the other methods.
                        j = Format((Val(Val(ServerGRate) * Val(j)) / 100), "0")
                    Else
                        j = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), scode, "CRate")), "0.00")
                    End If
                Else
                    j = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), scode, "CRate")), "0.00")
                End If
                MsfPU.Item(MsfPU.Row, 13) = Format(j, "0.00")
            ElseIf e.KeyCode = Keys.Enter And .Col = 8 Then

                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' Column 1 must hold a stock type; without one the handler stops before any weight
                ' is written.
                If Trim(CboStockType.Text) = "" Then MsgBox("Invalid Selection") : CboStockType.Focus() : Exit Sub

                ' Every branch starts from column 6 minus column 7 minus column 26; some then
                ' scale it by the column 8 percentage. E.g. 20 - 0.5 - 1.5 = 18, so 75 gives
                ' 13.500, while 91.6 in this first group keeps 18.000.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                    If Val(.Item(.Row, 8) & "") = 99.9 And UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND ITEM" Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                        ' In this group a column 1 of "GOLD BAR" is always scaled by the
                        ' percentage, unlike the previous group which leaves a 99.9 bar unscaled.
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Then
                    .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    ' This group asks each time; the default button is No, which keeps the
                    ' unscaled weight.
                    If MsgBox("Pure Weight Calculation", vbQuestion + vbYesNo + vbDefaultButton2, "S.Solsatro") = vbYes Then
                        ' This scaled result and the fallback below use two decimals, while the
                        ' other branches keep three.
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                Else
                    .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                End If
                Dim aINfo As SqlClient.SqlDataReader
                ' The stock type is read again, this time with its metal code from the Metal
                ' table, to choose the addition in column 10. If no row matches, column 10 keeps
                ' whatever it held.
                aINfo = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where Metal_code=D.Metal_Code) Metal,* from stocktype D where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If aINfo.Read Then
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        ' For this group only metal "G" can get an addition: 8% of column 9 unless
                        ' column 1 is "GOLD BAR" or the percentage is 91.6, 100 or 99.5.
                        If UCase(Trim(aINfo("Metal") & "")) = "G" Then
                            If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                                .Item(.Row, 10) = 0
                            ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 Then
                                .Item(.Row, 10) = Format(Val(0.08 * Val(.Item(.Row, 9) & "")), "0.000")
                            Else
                                .Item(.Row, 10) = 0
                            End If
                        Else
                            .Item(.Row, 10) = 0
                        End If
                    Else
                        ' Outside that group an addition is possible only when Metal_Code is 1;
                        ' any other metal gets 0.
                        If UCase(Trim(aINfo("Metal_Code") & "")) = 1 Then
                            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                                ' E.g. a column 9 of 18 gives 18 * 0.0917 = 1.6506, written as
                                ' 1.651.
                                .Item(.Row, 10) = Format(Val(0.0917 * Val(.Item(.Row, 9) & "")), "0.000")
                            ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                                ' For this group a gold bar gets 8% at 99.5 and 8.5% at 99.9 (10
                                ' gives 0.850), diamond items get nothing, and other rows get 8%
                                ' unless the percentage is 91.6, 100 or 99.5.
                                If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" And Val(.Item(.Row, 8) & "") = 99.5 Then
                                    .Item(.Row, 10) = Format(Val(0.08 * Val(.Item(.Row, 9) & "")), "0.000")
                                ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" And Val(.Item(.Row, 8) & "") = 99.9 Then
                                    .Item(.Row, 10) = Format(Val(0.085 * Val(.Item(.Row, 9) & "")), "0.000")
                                ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "DIAMOND ITEM" Then
                                    .Item(.Row, 10) = 0
                                ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 Then
                                    .Item(.Row, 10) = Format(Val(0.08 * Val(.Item(.Row, 9) & "")), "0.000")
                                Else
                                    .Item(.Row, 10) = 0
                                End If
                            Else
                                .Item(.Row, 10) = 0
                            End If
                        Else
                            .Item(.Row, 10) = 0
                        End If
                    End If
                End If
                ' Column 11 is column 9 plus column 10. Column 14 is column 11 times the rate in
                ' column 13 plus column 12, rounded to a whole number and shown with two decimals,
                ' e.g. 18 * 4500 + 10.4 = 81010.4 gives 81010.00. Column 15 is reset to 0, so
                ' column 16 equals column 14.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                .Item(.Row, 14) = Format(Val(Format((Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & "")), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                ' Focus moves to the rate column so it can be checked or changed next.
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 10 Then
                ' Enter after editing column 10 by hand rebuilds the same totals without redoing
                ' the weight and addition logic.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                .Item(.Row, 14) = Format(Val(Format((Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & "")), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 12 Then
                ' A changed round off in column 12 only needs columns 14 to 16 rebuilt.
                .Item(.Row, 14) = Format(Val(Format((Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & "")), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 13 Then
                .Item(.Row, 14) = Format(Val(Format((Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & "")), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                ' Enter on the rate column rebuilds the totals and moves on to column 17.
                .Col = 17
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 24 Then
                .Col = 26
                .Focus()
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    ' For these codes the handler calls itself with the same key now that column
                    ' 26 is current, so the Enter logic for column 26 runs at once.
                    MsfPU_KeyDown(MsfPU, e)
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then



                ' On the last column these codes require column 24 to be filled; an empty one
                ' sends the cursor back there and the row is not passed on.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    Dim Pkno As String = Trim(.Item(.Row, 24) & "")
                    If Trim(Pkno) = "" Then
                        MsgBox("Invalid Purchase Details") : .Col = 24 : .Focus() : Exit Sub
                    End If
                End If
                TxtSalManCodeP.Text = .Item(.Row, 17)
                ' Column 17 is copied into TxtSalManCodeP and that box's KeyDown handler runs with
                ' the same key event, handing the row on to it.
                TxtSalManCodeP_KeyDown(TxtSalManCodeP, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = 17 Then
                ' Enter on column 17 jumps straight to column 24, skipping the columns between.
                .Col = 24 : .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                ' Marking the key handled stops the grid from applying its own Enter move on top
                ' of the column change below.
                e.Handled = True
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                ' Column 16 is normalised to two decimals and column 14 is overwritten with it, so
                ' a hand-edited column 16 becomes the row's amount.
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Row = .Row : .Col = .Col + 1 : .Focus()
                ' The column tests below refer to the column just moved into, not the one where
                ' Enter was pressed.
                If .Col = 2 Then
                    .Item(.Row, .Col) = CboCashExchange.Text
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                        ' When the row reaches column 2 with no column 8 percentage, these codes
                        ' fill a default: 100 for "WORN OUT SILVER", blank for "PODI MELTING" and
                        ' 91.6 for anything else.
                        If Val(.Item(.Row, 8) & "") = 0 Then
                            If .Item(.Row, 1) = "WORN OUT SILVER" Then
                                .Item(.Row, 8) = 100
                            ElseIf .Item(.Row, 1) = "PODI MELTING" Then
                                .Item(.Row, 8) = ""
                            Else
                                .Item(.Row, 8) = 91.6
                            End If
                        End If
                    End If
                ElseIf .Col = 3 Then
                    .Item(.Row, .Col) = CboMethod.Text
                End If
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt) Then
                Dim iCnt As Integer = 0
                iCnt = .Row - 1
                ' Delete or Alt+D removes the current row; SnoFill is run on the grid after the
                ' removal, so it sees the shortened grid.
                .Rows.Remove(.Row)

                SnoFill(MsfPU)
            ElseIf e.KeyCode = Keys.F7 Then
                Dim stonewt As Double
                stonewt = Val(InputBox("Enter The Stone Wt", "S.Solsatro", ""))
                ' A cancelled or non-numeric reply gives a stone weight of 0.000. The cursor then
                ' returns to column 7, so the weight is recomputed when the row is next confirmed
                ' at column 8.
                .Item(.Row, 26) = Format(Val(stonewt), "0.000")
                .Col = 7 : .Row = .Row : .Focus()
            ElseIf e.KeyCode = Keys.F4 And .Col = 6 Then
                Dim fName As New SaveFileDialog
                Dim strPath As String = ""
                fName.Filter = "(*.xls)|*.xls"
                If fName.ShowDialog = DialogResult.OK Then
                    strPath = fName.FileName
                End If
                ' The dialog is disposed before the path is checked; a cancelled dialog leaves the
                ' path empty and the export stops.
                fName.Dispose()
                If Trim(strPath) = "" Then MsgBox("InValid File") : Exit Sub
                ' The whole grid, fixed cells included, is written to the chosen file as sheet
                ' ESTIMATEPURCHASE before Excel is started, so the file exists even when Excel
                ' cannot be started.
                MsfPU.SaveExcel(strPath, "ESTIMATEPURCHASE", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

                Dim ExcelSheet = StartExcel()

                ' A Nothing result from StartExcel is treated as Excel not being available; the
                ' file already written stays on disk.
                If ExcelSheet Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine." _
                    & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If


                ExcelSheet.Workbooks.Open(strPath)
                ExcelSheet.Visible = True
            ' Any other key on columns 1 to 3 moves focus to that column's combo box and sends F4
            ' to drop its list open; Enter never gets here, because the Enter branches above catch
            ' every column.
            ElseIf .Col = 1 Then
                CboStockType.Focus()
                SendKeys.Send("{F4}")
            ElseIf .Col = 2 Then
                CboCashExchange.Focus()
                SendKeys.Send("{F4}")
            ElseIf .Col = 3 Then
                CboMethod.Focus()
                SendKeys.Send("{F4}")
            End If
        End With
    End Sub
End Class
