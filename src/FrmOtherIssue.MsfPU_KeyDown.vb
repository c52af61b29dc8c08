' Keystrokes on the MsfPU grid are routed by key and current column. F3, or Enter while the grid
' has one row, appends a row, and Escape hands control to the estimate-number field's own key
' handler. Enter in column 3, 8, 12 or 13 recomputes dependent cells of the current row and moves
' the cursor. Those cells chain: column 9 feeds 10, 9 and 10 feed 11, 11 with 12 and 13 feeds 14,
' and 14 with 15 feeds 16. Delete or Alt+D removes the row, and other keys in columns 1 to 3 open
' the matching combo box.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the key pressed by user either delete or F3 and Enter
    ''' </summary>
    ''' <param name="sender">Object raising this event</param>
    ''' <param name="e">Key  event Argument</param>
    ''' <remarks></remarks>
    Private Sub MsfPU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPU.KeyDown
        With MsfPU
            If e.KeyCode = Keys.F3 Then ''''if f3 then new row is added
                .Rows.Count = .Rows.Count + 1
                ' Setting Row to Rows.Count - 1 puts the cursor on the appended last row, so 3
                ' rows become 4 and Row becomes 3.
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then  ''''If pressed enter and only one row then new row is added
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then  ''''If pressed Esc it returns to the estimate number field
                TxtEstNos.Focus()
                ' The handler is called directly with the same Escape arguments, so its Escape
                ' logic runs as if the key had been pressed in that field.
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then   ''''when user press enter at 3rd column
                ' With no method chosen, column 13 is left unchanged.
                If Trim(CboMethod.Text) <> "" Then
                    Dim vBpr As Double
                    Dim vStockType As Integer
                    vStockType = 0
                    Dim RSV As SqlDataReader
                    ' Single quotes in the stock type are doubled before it is put into the SQL
                    ' text. If no row matches, vStockType stays 0 and bullionJewel is still called
                    ' with 0.
                    RSV = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                    If RSV.Read Then
                        vStockType = Val(RSV("StockTypeCode") & "")
                    End If
                    ' "BY %" asks bullionJewel for the CRatePer field and any other method asks
                    ' for CRate, in both cases for the bill date as dd/MMM/yyyy.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        vBpr = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), vStockType, "CRatePer")), "0.00")
                    Else
                        vBpr = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), vStockType, "CRate")), "0.00")
                    End If
                    MsfPU.Item(MsfPU.Row, 13) = Format(vBpr, "0.00")

                End If

            ElseIf e.KeyCode = Keys.Enter And .Col = 8 Then  ''''when user press enter at 8th column
                ' Only for these company codes does a column 8 value of exactly 91.6 skip the
                ' percentage step.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    If Val(.Item(.Row, 8) & "") <> 91.6 Then
                        ' Column 9 is column 6 minus column 7, scaled by column 8 as a percent: 10
                        ' and 2 with 75 give 8 * 75 / 100 = 6.00.
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val((Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & ""))) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.00")

                    Else
                        MsfPU.Item(MsfPU.Row, 9) = Format((Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "")), "0.00")

                    End If

                Else
                    MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val((Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & ""))) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.00")
                End If
                Dim RS As SqlDataReader
                ' The stock type is read again here. If no row matches, column 10 keeps its
                ' previous value.
                RS = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)

                If RS.Read Then

                    ' Only Metal_Code 1 gets a non-zero column 10. Four codes use 0.0917 * column
                    ' 9. Others use 0.08 * column 9 unless column 8 is 91.6 or 100, so column 9 =
                    ' 6.00 gives 0.480.
                    If UCase(Trim(RS("Metal_Code") & "")) = 1 Then
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.0917 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                        Else
                            If Val(MsfPU.Item(MsfPU.Row, 8) & "") <> 91.6 And Val(MsfPU.Item(MsfPU.Row, 8) & "") <> 100.0 Then
                                MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.08 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                            Else
                                MsfPU.Item(MsfPU.Row, 10) = 0 ''''not used
                            End If

                        End If

                    Else
                        MsfPU.Item(MsfPU.Row, 10) = 0 ''''not used
                    End If
                End If
                ' Column 11 is columns 9 and 10 added together, kept to three decimals: 6.00 +
                ' 0.480 = 6.480.
                MsfPU.Item(MsfPU.Row, 11) = Format((Val(MsfPU.Item(MsfPU.Row, 9) & "") + Val(MsfPU.Item(MsfPU.Row, 10) & "")), "0.000")
                ' Column 14 is column 11 times column 13 plus column 12, rounded to a whole number
                ' and then shown with two decimals: 6.480 * 5000 + 100 = 32500.00.
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val((Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & ""))) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                MsfPU.Item(MsfPU.Row, 15) = 0 ''''not used
                ' Column 16 is column 14 plus column 15 rounded the same way. Column 15 was just
                ' zeroed, so it equals column 14.
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                ' The cursor lands on column 13, where Enter recomputes columns 14 and 16 again.
                .Col = 13

                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 12 Then  ''''If pressed enter at 12th column
                ' Editing column 12 reruns only the amount formulas; columns 9 to 11 are not
                ' recomputed.
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val((Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & ""))) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                MsfPU.Item(MsfPU.Row, 15) = 0 ''''not used
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                .Col = 13

                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 13 Then  ''''when user press enter at 13th column
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val((Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & ""))) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00") '''''here we display amount
                MsfPU.Item(MsfPU.Row, 15) = 0 ''''''not used
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")

                ' After the rate, the cursor jumps to the column seven from the end, skipping the
                ' columns between.
                .Col = .Cols.Count - 7
                .Focus()

            ElseIf e.KeyCode = Keys.Enter And .Col = .Cols.Count - 7 Then   ''''when user press enter at the salesman code column
                ' The cell text is copied into TxtSalManCodeP and that box's key handler runs with
                ' the same Enter arguments.
                TxtSalManCodeP.Text = .Item(.Row, .Col)
                TxtSalManCodeP_KeyDown(TxtSalManCodeP, e)

            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 7 Then
                ' Enter in any other column suppresses default handling, reformats column 16 and
                ' overwrites column 14 with it, then moves one column right.
                e.Handled = True
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(MsfPU.Item(MsfPU.Row, 16) & ""), "0.00")
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(MsfPU.Item(MsfPU.Row, 16) & ""), "0.00")
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt) Then

                Dim vSno As Integer
                vSno = 0
                vSno = (.Row - 1)
                ' The current row is removed and SnoFill is then run over the grid.
                .Rows.Remove(.Row)
                Call SnoFill(MsfPU)
            Else
                ' Any other key in columns 1 to 3 focuses the matching combo box and sends F4 to
                ' drop its list. In other columns the key does nothing here.
                If .Col = 1 Then
                    CboStockType.Focus()
                    SendKeys.Send("{F4}")
                ElseIf .Col = 2 Then
                    CboCashExchange.Focus()
                    SendKeys.Send("{F4}")
                ElseIf .Col = 3 Then
                    CboMethod.Focus()
                    SendKeys.Send("{F4}")

                End If
            End If
        End With
    End Sub
End Class
