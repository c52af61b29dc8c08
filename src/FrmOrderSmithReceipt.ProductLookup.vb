' Lets the user pick rows in the MsfSaProduct grid and copy them into the MsfSA receipt grid. In
' MsfSaProduct, Space toggles a "Y" mark in column 1 of the current row, Ctrl+A marks every row,
' Ctrl+R clears every mark, and Escape hides the grid. Enter appends each marked row to MsfSA,
' skipping any already present, then calls Calc, focuses MsfSA and hides the pick grid. Clicking
' CboSASubName refills the products through FillProduct, and entering CmbParty calls BackColorSk.
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim r, J As Integer

        With MsfSaProduct
            If e.KeyCode = Keys.Escape Then
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Space Then
                r = .Row
                ' The mark check is trimmed and case-insensitive, so a lowercase "y" also counts
                ' as marked.
                If UCase(Trim(.Item(r, 1) & "")) = "Y" Then
                    .Item(r, 1) = ""
                Else
                    .Item(r, 1) = "Y"
                End If
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                ' Loops start at 1 because row 0 is the header row.
                For r = 1 To .Rows.Count - 1
                    .Item(r, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For r = 1 To .Rows.Count - 1
                    .Item(r, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                J = 0
                For r = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(r, 1) & "")) = "Y" Then

startDebugRR:               '--- If Record Already Exists ---
                        ' Each scan removes MsfSA rows with a blank column 14 and restarts after
                        ' every removal, because the rows below shift up. For example, with order
                        ' numbers "A", "" and "B" in rows 1 to 3, row 2 is removed and the scan
                        ' restarts over "A" and "B". A row matching on both order number and stone
                        ' line jumps to nextone, so the same pick is never added twice.
                        For J = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(J, 14) & "") = "" Then
                                MsfSA.Rows.Remove(J)
                                GoTo startDebugRR
                            ElseIf Trim(MsfSA.Item(J, 14) & "") = Trim(.Item(r, "OrderNo") & "") And Val(MsfSA.Item(J, 15) & "") = Val(.Item(r, "StoneLine") & "") Then
                                GoTo nextone
                            End If

                        Next J
                        ' Adds a new last row and makes it current, so every write below goes to
                        ' MsfSA.Row.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1

                        ' Column 0 holds the row's serial number.
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row

                        MsfSA.Item(MsfSA.Row, 1) = .Item(r, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(r, "Description") & "")

                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(r, "Pieces") & "")
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(r, "Weight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(r, "DustWt") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(r, "NetWeight") & ""), "0.000")

                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(r, "Work") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(r, "BillNo") & "")

                        MsfSA.Item(MsfSA.Row, 9) = .Item(r, "DueDate")

                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(r, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(r, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(r, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(r, "Category") & "")
                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(r, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(r, "StoneLine") & "")

                        ' BillNo is stored in both column 8 and column 16.
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(r, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(r, "RefNo") & "")

                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(r, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(r, "Branch") & "")

                        MsfSA.Item(MsfSA.Row, 20) = .Item(r, "RDate")
                        ' For company code SRRE0, columns 26 and 28 are left unset. Otherwise both
                        ' get ServerGRate, which is replaced by ServerSRate when the metal is "S".
                        If UCase(Trim(compcode)) = "SRRE0" Then
                        Else
                            MsfSA.Item(MsfSA.Row, 26) = Val(ServerGRate)
                            MsfSA.Item(MsfSA.Row, 28) = Val(ServerGRate)
                            If Trim(.Item(r, "Metal") & "") = "S" Then
                                MsfSA.Item(MsfSA.Row, 26) = Val(ServerSRate)
                                MsfSA.Item(MsfSA.Row, 28) = Val(ServerSRate)
                            End If
                        End If

                        MsfSA.Item(MsfSA.Row, 29) = Val(.Item(r, "SmithCode") & "")


                        ' Smith name and code are joined by a backtick. When several rows are
                        ' marked, the last copied row sets the party.
                        Me.CmbParty.Text = Trim(.Item(r, "SmithName") & "") & "`" & Val(.Item(r, "SmithCode") & "")


                    End If
nextone:
                Next
                ' Totals are recalculated once, after all marked rows have been copied.
                Calc()
                MsfSA.Focus()
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                ' The Down key keeps focus on the pick grid.
                MsfSaProduct.Focus()
            End If
        End With


    End Sub


    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillProduct("")
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
