' Handles keys pressed in the MsfPU grid of the estimate form, where each row is filled in column
' by column and its weights and amounts are worked out as the user moves along. Function keys add
' rows or prompt for a less amount and a round off. Enter on certain columns computes net weight
' (column 9), the extra weight (column 10), total weight (column 11), amount (column 14) and final
' amount (column 16), with formulas chosen by the shared compcode value and by the row's stock
' type and purity. Escape and Enter on the last entry column pass the same key event on to the
' handlers of TxtEstNos and TxtSalManCodeP. Row deletion calls SnoFill on the grid afterwards.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branches form one ElseIf chain, so their order decides the result. Enter on a grid with
    ''' only one row adds a row before any column test is made. Enter on column Cols.Count - 7 is
    ''' tested before the generic Enter branch that moves to the next column. The three column tests
    ''' at the end catch any key not matched above.
    ''' </summary>
    Private Sub MsfPU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPU.KeyDown
        With MsfPU
            If e.KeyCode = Keys.F3 Then
                ' F3 appends a row, selects it and puts the cursor in column 1, where entry of a
                ' row starts.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.F6 Then
                If .Col = 7 Then
                    Dim lessper As Double
                    ' Val turns a cancelled or non-numeric answer into 0, which leaves column 7 at
                    ' 0.000. Example: column 6 = 10 and input 5 gives 10 * 5 * 0.01 = 0.500.
                    lessper = Val(InputBox("Enter The Less Percetage", , , , ))
                    .Item(.Row, 7) = Format(Val((Val(.Item(.Row, 6) & "")) * Val(lessper)) * 0.01, "0.000")
                ElseIf .Col = 12 Then
                    ' For the listed compcode values, a round off can only be entered after a
                    ' password is given through FrmMsgBox. Other codes go straight to the input
                    ' box.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        MsgMessage = "Enter Password for Round Off"
                        MsgTitle = "R.Anand"
                        ' The dialog input is masked only while it is shown. PasswordChar is
                        ' cleared afterwards so that later uses of FrmMsgBox show plain text.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""

                        ' The entry is compared, ignoring case and surrounding spaces, with the
                        ' ROUNDOFFPASSWORD parameter. On a mismatch the handler exits and column
                        ' 12 keeps its old value.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("ROUNDOFFPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                        ' Val stores 0 when the box is cancelled. The amount is used as the
                        ' additive term when column 14 is computed.
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , , , ))
                    Else
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , , , ))
                    End If
                End If
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                ' When the grid holds a single row, Enter adds the first entry row, as F3 does.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Focus moves to TxtEstNos, and the same KeyEventArgs is passed to its handler so
                ' that it reacts as if Escape had been pressed there.
                TxtEstNos.Focus()
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then

                ' The rate in column 13 is filled only once a method is chosen. The stock type
                ' comes from CboStockType, which the column 8 branch sets from the row's column 1.
                If Trim(CboMethod.Text) <> "" Then
                    Dim SRNO As Integer, sk As SqlClient.SqlDataReader
                    Dim dblAmt As Double
                    SRNO = 0
                    ' Quotes in the stock type are doubled so they stay inside the SQL literal. If
                    ' no row matches, SRNO stays 0 and is passed on as such.
                    sk = SKDATA("select * from stocktype where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                    If sk.Read = True Then
                        SRNO = Val(sk.Item("StockTypeCode") & "")
                    End If


                    ' "BY %" reads the CRatePer rate for the bill date, and any other method reads
                    ' CRate. The date is passed as dd/MMM/yyyy text.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        dblAmt = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), SRNO, "CRatePer")), "0.00")
                    Else
                        dblAmt = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), SRNO, "CRate")), "0.00")
                    End If

                    ' The rate is rounded to two decimals, once when assigned to dblAmt and again
                    ' when written to the cell.
                    MsfPU.Item(MsfPU.Row, 13) = Format(dblAmt, "0.00")


                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 8 Then

                ' The combo box is set from the row's column 1 so that the stock type lookup
                ' further down uses this row's item.
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' Column 9 is the net weight: column 6 minus column 7 minus column 26, in some
                ' cases scaled by column 8 / 100. Example: 10 - 0.5 - 0.2 = 9.3. With column 8 =
                ' 80 this gives 7.44, while 91.6 leaves 9.30 unscaled in this group.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                    ' A GOLD BAR at 99.9 keeps its unscaled net weight with three decimals.
                    If Val(.Item(.Row, 8) & "") = 99.9 And UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")

                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND ITEM" Then
                        .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                    Else

                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.00")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    ' In this group a GOLD BAR is always scaled by its purity. Other items follow
                    ' the same purity and diamond exclusions as the group above, except that
                    ' DIAMOND ITEM is not excluded here.
                    If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then

                        .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" Then
                        .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    Else

                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                    ' For these codes the net weight is always scaled by column 8 / 100 and kept
                    ' to three decimals.
                    .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    ' The user chooses whether the net weight is scaled. DefaultButton2 makes No
                    ' the default, so pressing Enter in the dialog keeps the unscaled weight.
                    If MsgBox("Pure Weight Calculation", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                        .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If

                ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                    ' For these codes the net weight is never scaled by purity.
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.00")
                Else


                    ' When compcode matches no listed group, the net weight is scaled by purity
                    ' and kept to two decimals.
                    .Item(.Row, 9) = Format(Val(Val((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""))) * Val(.Item(.Row, 8) & "") / 100), "0.00")

                End If
                Dim skk As SqlClient.SqlDataReader
                ' The subquery adds the metal's MetalCode as a Metal column to the stock type row.
                ' If no stock type row is found, column 10 is left as it was.
                skk = SKDATA("select (select top 1 MetalCode from Metal where Metal_code=D.Metal_Code) Metal,* from stocktype D where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If skk.Read = True Then
                    ' For these codes, column 10 is 0.08 times column 9 only when the metal is
                    ' "G", the item is not a GOLD BAR and the purity is not 91.6, 100 or 99.5.
                    ' Every other case writes 0.
                    If (UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0") Then
                        If UCase(Trim(skk.Item("Metal") & "")) = "G" Then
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
                        ' For all other codes, column 10 can be non-zero only when the stock
                        ' type's Metal_Code is 1.
                        If CDbl(UCase(Trim(skk.Item("Metal_Code") & ""))) = 1 Then


                            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                                ' Example: column 9 = 10 gives 0.0917 * 10 = 0.917.
                                .Item(.Row, 10) = Format(Val(0.0917 * Val(.Item(.Row, 9) & "")), "0.000")
                            ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                                ' A GOLD BAR uses 0.08 at 99.5 and 0.085 at 99.9, so column 9 = 10
                                ' gives 0.800 or 0.850. A DIAMOND ITEM gets 0.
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

                ' Total weight is net plus extra. The amount is total weight times rate plus round
                ' off, rounded to a whole number and shown with two decimals. Example: 2.5 * 6000
                ' + 3.4 = 15003.4, stored as 15003.00.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                .Item(.Row, 14) = Format(Val(Format((Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                ' Column 15 is reset to 0, so column 16 always equals the rounded column 14.
                .Item(.Row, 15) = 0

                .Item(.Row, 16) = Format(Val(Format(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & ""), "0")), "0.00")

                ' After the calculation the cursor jumps to the rate column, skipping columns 9 to
                ' 12.
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 10 Then
                ' Enter in column 10 keeps a manually edited extra weight and recomputes only the
                ' totals, leaving column 9 unchanged.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                .Item(.Row, 14) = Format(Val(Format((Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0

                .Item(.Row, 16) = Format(Val(Format(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & ""), "0")), "0.00")
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 12 Then

                ' A changed round off or rate affects only the amount columns. Column 11 is reused
                ' as stored.
                .Item(.Row, 14) = Format(Val(Format((Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0

                .Item(.Row, 16) = Format(Val(Format(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & ""), "0")), "0.00")
                .Col = 13
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 13 Then

                .Item(.Row, 14) = Format(Val(Format((Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0

                .Item(.Row, 16) = Format(Val(Format(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & ""), "0")), "0.00")

                ' After the rate, the cursor moves to column Cols.Count - 7, whose value is handed
                ' to the salesman field.
                .Col = .Cols.Count - 7
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 7 Then

                ' The cell value is copied into TxtSalManCodeP, and the same Enter event is passed
                ' to that box's handler to continue entry there.
                TxtSalManCodeP.Text = .Item(.Row, .Col)

                TxtSalManCodeP_KeyDown(TxtSalManCodeP, e)

            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 7 Then
                ' Handled stops the grid's own Enter handling, so only this code moves the cursor:
                ' one column right on the same row.
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                Dim lasRow As Integer
                lasRow = 0
                lasRow = .Row - 1
                ' Delete and Alt+D both remove the current row. SnoFill is then called on the grid
                ' with the row already gone.
                .Rows.Remove(.Row)

                Call SnoFill(MsfPU)
            ' Any other key in columns 1 to 3 moves focus to the matching combo box and sends F4
            ' to open its list, so these values are chosen from the lists rather than typed into
            ' the grid.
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
