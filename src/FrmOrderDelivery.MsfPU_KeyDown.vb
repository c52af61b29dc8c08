' Handles keystrokes in the MsfPU grid of the delivery form. F3, or Enter while the grid holds a
' single row, appends a row. F6 prompts for a less percentage or a round-off amount. Enter in
' certain columns recomputes that row's derived cells in a fixed chain: column 9 from columns 6,
' 7, 26 and 8, then column 10, column 11, column 14 and column 16. Company-code checks on the
' shared compcode choose the formulas. Other keys typed in columns 1 to 3 hand focus to the
' matching combo box.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub MsfPU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPU.KeyDown
        Dim sno As Integer

        With MsfPU
            ' F3 adds an empty row and puts the cursor in its column 1.
            If e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.F6 Then
                If .Col = 7 Then
                    ' A cancelled or non-numeric InputBox gives an empty or text string, which Val
                    ' turns into 0.
                    Dim AltLess As Double = Val(InputBox("Enter The Less Percetage", "", "", -1, -1))
                    ' Column 7 becomes that percentage of column 6 to three decimals, e.g. 10.5
                    ' with 5 gives 0.525.
                    .Item(.Row, 7) = Format((Val((Val(.Item(.Row, 6) & "")) * Val(AltLess)) * 0.01), "0.000")
                ElseIf .Col = 12 Then
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        MsgMessage = "Enter Password for Round Off"
                        MsgTitle = "T.Morgan"
                        ' FrmMsgBox is reused as a shared instance, so the mask and text are set
                        ' before showing it. The mask is cleared afterwards so later prompts are
                        ' not masked.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The entered text is trimmed and upper-cased, and the parameter value is
                        ' upper-cased, so the check ignores letter case.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            ' On a mismatch, column 12 keeps its previous value.
                            Exit Sub
                        End If

                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", "", "", -1, -1))
                    Else
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", "", "", -1, -1))
                    End If
                End If
            ElseIf e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                TxtEstNos.Focus()
                ' Escape passes the same key event on to the estimate-number box's own handler.
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                ' Enter in column 3 fills the rate in column 13, but only when a method is chosen.
                ' Because this branch comes first, the cursor does not advance.
                If Trim(CboMethod.Text) <> "" Then

                    Dim lnGrpId As Integer = 0
                    ' Quotes in the stock-type text are doubled before being put into the SQL. If
                    ' no row matches, lnGrpId stays 0.
                    Dim RdrG As SqlClient.SqlDataReader = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                    If RdrG.Read Then
                        lnGrpId = Val(RdrG("StockTypeCode") & "")
                    End If
                    RdrG.Close()

                    Dim altMetalRate As Double
                    ' "BY %" takes the CRatePer field from bullionJewel; any other method takes
                    ' CRate. The bill date is formatted and parsed back so that no time of day is
                    ' passed.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        altMetalRate = CDbl(Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), lnGrpId, "CRatePer")), "0.00"))
                    Else
                        altMetalRate = CDbl(Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), lnGrpId, "CRate")), "0.00"))
                    End If
                    MsfPU.Item(MsfPU.Row, 13) = Format(altMetalRate, "0.00")
                End If
            ElseIf e.KeyCode = Keys.Enter And .Col = 8 Then
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' Column 9 starts from the net weight, column 6 minus 7 minus 26. Each branch
                ' decides whether to scale it by the column 8 percentage and whether to keep two
                ' or three decimals. Example: 10 - 0.5 - 0 = 9.5; at 91.6 this group keeps 9.50,
                ' while at 75 it gives 7.125, shown as 7.13.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                    ' In this group a gold bar at 99.9 keeps the unscaled net weight to three
                    ' decimals.
                    If Val(.Item(.Row, 8) & "") = 99.9 And UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND ITEM" Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                    Else
                        .Item(.Row, 9) = Format((Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")), "0.00")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND 18CT" And UCase(Trim(.Item(.Row, 1) & "")) <> "DIAMOND" Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                    .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.000")
                ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    ' The No button is the default, so pressing Enter keeps the unscaled net
                    ' weight.
                    If MsgBox("Pure Weight Calculation", vbYesNo + vbQuestion + vbDefaultButton2, "T.Morgan") = vbYes Then
                        .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.00")
                    Else
                        .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                    ' This group never scales, and it rounds to two decimals.
                    .Item(.Row, 9) = Format(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & ""), "0.00")

                Else
                    ' Any code not listed above gets the scaled weight to two decimals.
                    .Item(.Row, 9) = Format(Val(Val(Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 7) & "") - Val(.Item(.Row, 26) & "")) * Val(.Item(.Row, 8) & "") / 100), "0.00")

                End If

                Dim G2 As SqlClient.SqlDataReader

                ' The subquery adds the Metal table's MetalCode as a Metal column. If no
                ' stock-type row is found, column 10 keeps whatever it held.
                G2 = SKDATA("select (select top 1 MetalCode from Metal where Metal_code=D.Metal_Code) Metal,* from stocktype D where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If G2.Read() Then
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        ' Only metal "G" rows with a purity other than 91.6, 100 or 99.5 get 8% of
                        ' column 9; gold bars and everything else get 0.
                        If UCase(Trim(CStr(G2!Metal & ""))) = "G" Then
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
                        ' Outside the group above, column 10 is filled only when the stock type's
                        ' Metal_Code is 1; otherwise it is 0.
                        If UCase(Trim(CStr(G2!Metal_Code & ""))) = 1 Then
                            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                                '--------18 ct Making is 9.17%
                                .Item(.Row, 10) = Format(Val(0.0917 * Val(.Item(.Row, 9) & "")), "0.000")
                            ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                                .Item(.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                                ' For this group, a gold bar at 99.5 gets 8% and at 99.9 gets
                                ' 8.5%; e.g. 100.000 in column 9 gives 8.500.
                                If UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" And Val(.Item(.Row, 8) & "") = 99.5 Then
                                    .Item(.Row, 10) = Format(Val(0.08 * Val(.Item(.Row, 9) & "")), "0.000")
                                ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "GOLD BAR" And Val(.Item(.Row, 8) & "") = 99.9 Then
                                    .Item(.Row, 10) = Format(Val(0.085 * Val(.Item(.Row, 9) & "")), "0.000")
                                ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "DIAMOND ITEM" Then
                                    .Item(.Row, 10) = 0
                                ElseIf Val(.Item(.Row, 8) & "") <> 91.6 And Val(.Item(.Row, 8) & "") <> 100 And Val(.Item(.Row, 8) & "") <> 99.5 Then
                                    ' Other purities get 8%, while 91.6, 100 and 99.5 get 0.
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
                ' The reader is closed before the next query on MainCon.
                G2.Close()
                ' Column 11 is column 9 plus column 10 to three decimals.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                ' Column 14 is column 11 times the rate in column 13, plus the round-off in column
                ' 12. The result is rounded to a whole number, then shown with two decimals; e.g.
                ' 9.512 × 6000 + 0.4 = 57072.4, giving 57072.00.
                .Item(.Row, 14) = Format(Val(Format(Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                ' Column 15 is forced to 0, so column 16 ends up equal to column 14.
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                ' After these totals the cursor moves to column 13, so the rate can be checked or
                ' changed next.
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 10 Then
                ' Enter after editing column 10 redoes the totals from the current column 9
                ' without deriving it again.
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0.000")
                .Item(.Row, 14) = Format(Val(Format(Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 12 Then
                ' Enter in column 12 only redoes the amount and total with the new round-off.
                .Item(.Row, 14) = Format(Val(Format(Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 13 Then
                ' Enter in column 13 redoes the amount and total with the edited rate.
                .Item(.Row, 14) = Format(Val(Format(Val(Val(.Item(.Row, 11) & "") * Val(.Item(.Row, 13) & "")) + Val(.Item(.Row, 12) & ""), "0")), "0.00")
                .Item(.Row, 15) = 0
                .Item(.Row, 16) = Format(Val(Format(Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 15) & "")), "0")), "0.00")
                ' The target column is counted from the right edge, so it follows the grid's
                ' width.
                .Col = .Cols.Count - 7
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = (.Cols.Count - 7) Then
                ' That cell's text is copied into the salesman-code box, and the same Enter event
                ' is passed to its handler.
                TxtSalManCodeP.Text = .Item(.Row, .Col)
                TxtSalManCodeP_KeyDown(TxtSalManCodeP, e)
            ElseIf e.KeyCode = Keys.Enter And .Col <> (.Cols.Count - 7) Then
                ' Any other column advances one cell on Enter; marking the event handled stops the
                ' grid's default Enter behaviour.
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                sno = 0
                sno = .Row - 1
                ' Delete or Alt+D removes the current row, and SnoFill then renumbers the
                ' remaining rows.
                .Rows.Remove(.Row)
                SnoFill(MsfPU)
            ' Any key not matched above opens the dropdown of the matching combo: column 1 stock
            ' type, 2 cash/exchange, 3 method. F4 is sent through SendKeys to open it.
            ElseIf .Col = 1 Then
                CboStockType.Focus()
                SendKeys.Send("{F4}")
                Exit Sub
            ElseIf .Col = 2 Then
                CboCashExchange.Focus()
                SendKeys.Send("{F4}")
                Exit Sub
            ElseIf .Col = 3 Then
                CboMethod.Focus()
                SendKeys.Send("{F4}")
                Exit Sub
            End If
        End With
    End Sub

End Class
