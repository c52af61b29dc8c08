' Handles keys in the MsfPU grid, whose rows carry weights, purity, rate and amounts that are
' recalculated as the user presses Enter from column to column. Function keys add a row (F3), fill
' less weight or round-off (F6), and fill stone weight (F7). Enter on certain columns looks up
' rates through SKDATA and bullionJewel, derives net and pure weights, and writes the amount
' columns 14 and 16. Many rules depend on the global compcode, trimmed and uppercased and matched
' against fixed code lists, and the order of the ElseIf chain decides which rule runs when those
' lists overlap. Flow passes on to other controls by calling their KeyDown handlers directly with
' the same event args.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the first matching branch of the ElseIf chain runs. Enter on a one-row grid is tested
    ''' before any column rule, and Escape before the Enter column rules.
    ''' </summary>
    Private Sub MsfPU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPU.KeyDown

        With MsfPU
            If e.KeyCode = Keys.F3 Then
                ' F3 appends an empty row and puts the cursor on column 1 of it, so entry of a new
                ' item starts with its stock type.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.F6 Then
                ' F6 works only on columns 7 and 12; on any other column the key does nothing.
                If .Col = 7 Then
                    Dim Val1 As Double
                    Val1 = Val(InputBox("Enter The Less Percentage", , , -1, -1))
                    ' Column 7 becomes the given percentage of column 6, to three decimals. For
                    ' example, column 6 at 10 and an input of 5 give 10 * 5 * 0.01 = "0.500". Text
                    ' that is not a number reads as 0 through Val.
                    .Item(.Row, 7) = Format(Val(Val(.Item(.Row, 6) & "") * Val(Val1)) * 0.01, "0.000")
                ElseIf .Col = 12 Then
                    ' For these codes the round-off amount needs a password first; every other
                    ' code goes straight to the amount prompt.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        ' The shared message dialog is driven through globals: MsgMessage,
                        ' MsgTitle and MsgShow are set before ShowDialog, and the typed text is
                        ' read back from MsgReturn afterwards.
                        MsgMessage = "Enter Password for Round Off"
                        MsgTitle = "R.Anand"
                        ' Input is masked only for this prompt. PasswordChar is cleared again
                        ' after the dialog closes so later uses of the same dialog show plain
                        ' text.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The match ignores case: the entered text is trimmed and uppercased, and
                        ' the stored parameter is uppercased. On a mismatch the handler exits
                        ' without changing column 12.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("ROUNDOFFPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , , -1, -1))
                    Else
                        .Item(.Row, 12) = Val(InputBox("Enter The Round Off Amount", , , -1, -1))
                    End If
                End If
            ElseIf e.KeyCode = Keys.F7 Then
                Dim Val1 As Double
                ' F7 stores the stone weight in column 26, which the Enter rule on column 8
                ' subtracts from column 6. The cursor then moves to column 7.
                Val1 = Val(InputBox("Enter The Stone Wt", "R.Anand", , -1, -1))
                .Item(.Row, 26) = Format(Val(Val1), "0.000")
                .Col = 7
                .Row = .Row
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape hands control to the TxtEstNos handler, passing the same key args, so it
                ' reacts as if Escape had been pressed there.
                TxtEstNos.Focus()
                TxtEstNos_KeyDown(TxtEstNos, e)
            ElseIf e.KeyCode = Keys.Return And .Col = 3 Then
                Dim Rdr As SqlDataReader
                Dim StocktypeCode As Integer = 0
                Dim CRate As Double
                ' The stock type in column 1 is copied into CboStockType, and the StockType lookup
                ' below reads its text from there.
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' For these codes the cost rate is filled even when no method is chosen. All other
                ' codes need a non-empty CboMethod.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                    ' Apostrophes are doubled so the stock type stays inside the SQL string
                    ' literal. If no row matches, StocktypeCode stays 0 when it is passed to
                    ' bullionJewel.
                    Rdr = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                    If Rdr.Read Then StocktypeCode = Val(Rdr("StockTypeCode") & "")
                    ' The reader is closed right after its one read, because an open SqlDataReader
                    ' blocks other commands on the same connection unless MARS is enabled.
                    Rdr.Close()
                    ' With method "BY %", a positive percentage from bullionJewel is applied to
                    ' ServerGRate. Otherwise the plain cost rate for the bill date and stock type
                    ' is used.
                    If UCase(Trim(CboMethod.Text)) = "BY %" Then
                        CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRatePer")), "0.00")
                        If Val(CRate) > 0 Then
                            ' The rate rounds to a whole number. For example, ServerGRate 6000 and
                            ' a percentage of 95 give 6000 * 95 / 100 = 5700.
                            CRate = Format(Val(Val(ServerGRate) * Val(CRate)) / 100, "0")
                        Else
                            CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRate")), "0.00")
                        End If
                    Else
                        CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRate")), "0.00")
                    End If
                    ' The cost rate goes into column 13, and the cursor jumps to column 5.
                    MsfPU.Item(MsfPU.Row, 13) = Format(CRate, "0.00")
                    MsfPU.Col = 5
                    MsfPU.Focus()
                Else
                    ' This does the same lookup as the branch above, but only when a method is
                    ' chosen. With an empty CboMethod, Enter on column 3 leaves column 13 alone
                    ' and the cursor where it is.
                    If Not Trim(CboMethod.Text) = "" Then
                        Rdr = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                        If Rdr.Read Then StocktypeCode = Val(Rdr("StockTypeCode") & "")
                        Rdr.Close()
                        If UCase(Trim(CboMethod.Text)) = "BY %" Then
                            CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRatePer")), "0.00")
                            If Val(CRate) > 0 Then
                                CRate = Format(Val(Val(ServerGRate) * Val(CRate)) / 100, "0")
                            Else
                                CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRate")), "0.00")
                            End If
                        Else
                            CRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "CRate")), "0.00")
                        End If
                        MsfPU.Item(MsfPU.Row, 13) = Format(CRate, "0.00")
                        MsfPU.Col = 5
                        MsfPU.Focus()
                    End If
                End If
            ElseIf e.KeyCode = Keys.Return And .Col = 8 Then
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                    ' In this group, a "GOLD BAR" at exactly 99.9 keeps the full net weight to
                    ' three decimals. Other purities, except 91.6, 100, 99.5 and the diamond
                    ' types, are scaled by column 8 / 100. The excluded ones keep the net weight
                    ' to two decimals.
                    If (Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.9 And UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "GOLD BAR") Then
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & ""), "0.000")
                    ElseIf (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 91.6) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 100) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.5) And (Not UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND 18CT") And (Not UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND") And (Not UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND ITEM") Then
                        ' For example, 10 - 0.5 - 0.2 = 9.3 at purity 80 gives 9.3 * 80 / 100 =
                        ' "7.44".
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.00")
                    Else
                        MsfPU.Item(MsfPU.Row, 9) = Format((Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")), "0.00")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    If (UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "GOLD BAR") Then
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.000")
                    ElseIf (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 91.6) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 100) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.5) And (Not UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND 18CT") And (Not UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND") Then
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.000")
                    Else
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                    MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.000")
                ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    ' For these codes the user picks the rule each time. The default button is No,
                    ' which keeps the unscaled net weight.
                    If MsgBox("Pure Weight Calculation", vbQuestion Or vbYesNo Or vbDefaultButton2, "R.Anand") = vbYes Then
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.00")
                    Else
                        MsfPU.Item(MsfPU.Row, 9) = Format(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & ""), "0.000")
                    End If
                ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                    MsfPU.Item(MsfPU.Row, 9) = Format(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & ""), "0.00")
                Else
                    ' Any code that no list matches gets the purity-scaled weight to two decimals.
                    ' For example, (10 - 0.5 - 0.2) * 91.6 / 100 = 8.5188 becomes "8.52".
                    MsfPU.Item(MsfPU.Row, 9) = Format(Val(Val(Val(MsfPU.Item(MsfPU.Row, 6) & "") - Val(MsfPU.Item(MsfPU.Row, 7) & "") - Val(MsfPU.Item(MsfPU.Row, 26) & "")) * Val(MsfPU.Item(MsfPU.Row, 8) & "") / 100), "0.00")
                End If

                ' The query returns the stock type row together with a Metal column taken from the
                ' Metal table. If no row matches, column 10 keeps its previous value, but columns
                ' 11 onward are still recomputed.
                Dim RdrGold As SqlDataReader = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where Metal_code=D.Metal_Code) Metal,* from stocktype D where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                If RdrGold.Read Then
                    ' In this group, column 10 is 8% of column 9 only when the metal is "G", the
                    ' item is not "GOLD BAR" and the purity is not 91.6, 100 or 99.5. Every other
                    ' case gets 0.
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        If UCase(Trim(RdrGold("Metal") & "")) = "G" Then
                            If (UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "GOLD BAR") Then
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            ElseIf (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 91.6) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 100) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.5) Then
                                MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.08 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                            Else
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            End If
                        Else
                            MsfPU.Item(MsfPU.Row, 10) = 0
                        End If
                    Else
                        ' Outside that group, a nonzero column 10 requires Metal_Code equal to 1.
                        ' Any other metal gets 0.
                        If UCase(Trim(RdrGold("Metal_Code") & "")) = 1 Then
                            ' These four codes appear in no other list here, so this is the only
                            ' place they get a nonzero column 10. For example, 8.52 * 0.0917 =
                            ' 0.781284 becomes "0.781".
                            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                                MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.0917 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                            ElseIf UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            ElseIf UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR86" Then
                                ' In this group, gold bars at 99.5 use 8% and at 99.9 use 8.5%,
                                ' and "DIAMOND ITEM" gets 0. Other items use 8% unless the purity
                                ' is 91.6, 100 or 99.5.
                                If (UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "GOLD BAR" And Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.5) Then
                                    MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.08 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                                ElseIf (UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "GOLD BAR" And Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.9) Then
                                    MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.085 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                                ElseIf (UCase(Trim(MsfPU.Item(MsfPU.Row, 1) & "")) = "DIAMOND ITEM") Then
                                    MsfPU.Item(MsfPU.Row, 10) = 0
                                ElseIf (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 91.6) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 100) And (Not Val(MsfPU.Item(MsfPU.Row, 8) & "") = 99.5) Then
                                    MsfPU.Item(MsfPU.Row, 10) = Format(Val(0.08 * Val(MsfPU.Item(MsfPU.Row, 9) & "")), "0.000")
                                Else
                                    MsfPU.Item(MsfPU.Row, 10) = 0
                                End If
                            Else
                                MsfPU.Item(MsfPU.Row, 10) = 0
                            End If
                        Else
                            MsfPU.Item(MsfPU.Row, 10) = 0
                        End If
                    End If
                End If
                RdrGold.Close()
                ' Column 11 is column 9 plus column 10. Column 14 is column 11 times the rate in
                ' column 13 plus the round-off in column 12, rounded to a whole number. For
                ' example, 8.52 + 0 = 8.520, and 8.520 * 5000 + 3 = "42603.00".
                MsfPU.Item(MsfPU.Row, 11) = Format(Val(MsfPU.Item(MsfPU.Row, 9) & "") + Val(MsfPU.Item(MsfPU.Row, 10) & ""), "0.000")
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & "")) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                ' Column 15 is always reset to 0, so column 16 ends up equal to column 14 rounded
                ' to a whole number.
                MsfPU.Item(MsfPU.Row, 15) = 0
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 10 Then
                MsfPU.Item(MsfPU.Row, 11) = Format(Val(MsfPU.Item(MsfPU.Row, 9) & "") + Val(MsfPU.Item(MsfPU.Row, 10) & ""), "0.000")
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & "")) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                MsfPU.Item(MsfPU.Row, 15) = 0
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 12 Then
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & "")) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                MsfPU.Item(MsfPU.Row, 15) = 0
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                MsfPU.Col = 13
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 13 Then
                Dim Rdr As SqlDataReader
                Dim StocktypeCode As Integer = 0
                Dim SRate As Double
                CboStockType.Text = Trim(.Item(.Row, 1) & "")
                ' For every listed code the entered rate is accepted as it is. Only codes outside
                ' the list are checked against the day's market rate.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    Rdr = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
                    If Rdr.Read Then StocktypeCode = Val(Rdr("StockTypeCode") & "")
                    Rdr.Close()
                    ' If the rate in column 13 is above the market rate, the handler warns and
                    ' exits before recomputing amounts. Columns 14 and 16 then keep their old
                    ' values.
                    SRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StocktypeCode, "SRate")), "0.00")
                    If Val(MsfPU.Item(MsfPU.Row, 13) & "") > Val(SRate) Then
                        MsgBox("Rate InCrease Market Rate : " & Format(SRate, "0.00"))
                        Exit Sub
                    End If
                End If
                MsfPU.Item(MsfPU.Row, 14) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 11) & "") * Val(MsfPU.Item(MsfPU.Row, 13) & "")) + Val(MsfPU.Item(MsfPU.Row, 12) & ""), "0")), "0.00")
                MsfPU.Item(MsfPU.Row, 15) = 0
                MsfPU.Item(MsfPU.Row, 16) = Format(Val(Format(Val(Val(MsfPU.Item(MsfPU.Row, 14) & "") + Val(MsfPU.Item(MsfPU.Row, 15) & "")), "0")), "0.00")
                ' The cursor moves to the column nine from the end. Enter there is handled further
                ' down and sends the cursor on to column 24.
                MsfPU.Col = .Cols.Count - 9
                MsfPU.Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 24 Then
                ' Enter on column 24 always lands here, so the later Col = 24 branch is never
                ' reached.
                .Col = 26
                MsfPU.Focus()
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    ' For these codes the handler calls itself with the same Return key args.
                    ' Whichever branch matches the new column, 26, runs at once without a second
                    ' key press.
                    MsfPU_KeyDown(MsfPU, e)
                End If
            ElseIf e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                Dim Val1 As String
                Val1 = Trim(.Item(.Row, 24) & "")
                If Trim(Val1) = "" Then
                    MsgBox("Invalid Purchase Details")
                    .Col = 24
                    .Focus()
                    Exit Sub
                Else
                    TxtSalManCodeP.Text = .Item(.Row, 17)
                    TxtSalManCodeP_KeyDown(TxtSalManCodeP, e)
                End If
            ElseIf e.KeyCode = Keys.Return And .Col = .Cols.Count - 9 Then
                .Col = 24
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 24 Then
                If Trim(.Item(.Row, 24) & "") = "" Then
                    Dim Val1 As String
                    Val1 = Trim(.Item(.Row, 24) & "")
                    If Trim(Val1) = "" Then
                        MsgBox("Invalid Purchase Details")
                        .Col = 24
                        .Focus()
                        Exit Sub
                    End If
                End If
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Return And Not .Col = .Cols.Count - 9 Then
                e.Handled = True
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Row = .Row
                .Col = .Col + 1
                .Focus()
                If .Col = 2 Then
                    ' Entering column 2 copies the CboCashExchange choice into the cell. Entering
                    ' column 3 copies the CboMethod choice.
                    .Item(.Row, .Col) = CboCashExchange.Text
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                        ' A zero or empty purity gets a default: 100 for "WORN OUT SILVER", blank
                        ' for "PODI MELTING", and 91.6 for anything else. These names must match
                        ' exactly, because this test uses no trimming or uppercasing.
                        If Val(MsfPU.Item(MsfPU.Row, 8) & "") = 0 Then
                            If MsfPU.Item(MsfPU.Row, 1) = "WORN OUT SILVER" Then
                                MsfPU.Item(MsfPU.Row, 8) = 100
                            ElseIf MsfPU.Item(MsfPU.Row, 1) = "PODI MELTING" Then
                                MsfPU.Item(MsfPU.Row, 8) = ""
                            Else
                                MsfPU.Item(MsfPU.Row, 8) = 91.6
                            End If
                        End If
                    End If
                ElseIf .Col = 3 Then
                    .Item(.Row, .Col) = CboMethod.Text
                End If
            Else
                ' Delete or Alt+D removes the current row, and the grid is then passed to SnoFill.
                If e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                    Dim i As Integer = 0
                    i = .Row - 1
                    .Rows.Remove(.Row)
                    SnoFill(MsfPU)
                ' Any other key on columns 1 to 3 focuses the matching combo box and sends F4,
                ' which opens its drop-down list so a value can be picked.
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
            End If
        End With
    End Sub
End Class
