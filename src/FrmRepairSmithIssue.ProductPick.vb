' Runs the product picker grid MsfSaProduct on the repair issue form. Keys toggle a "Y" mark in
' column 1 of each row, and Enter copies every marked row into the main grid MsfSA, then
' recalculates and hides the picker. A row is not copied again when MsfSA already holds its order
' number and stone line. Clicking CboSASubName refills the picker through FillProduct, and
' entering CmbParty recolours it through BackColorSk.
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim i As Integer = 0
        Dim j As Integer
        With MsfSaProduct
            If e.KeyCode = Keys.Escape Then
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Space Then
                i = .Row
                ' The mark is trimmed and upper-cased before comparing, so a typed "y" or " Y"
                ' also counts as marked, and Space then clears it.
                If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
                    .Item(i, 1) = ""
                Else
                    .Item(i, 1) = "Y"
                End If
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                ' Row 0 holds headers, so the loops start at 1; Ctrl+R clears every mark and
                ' Ctrl+A sets every mark.
                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                j = 0
                For i = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
rep1:
                        ' Each scan first deletes MsfSA rows with a blank order number in column
                        ' 14 and restarts after each removal, since removing shifts the indexes. A
                        ' row matching both order number and stone line jumps to Repeat, skipping
                        ' the append.
                        For j = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(j, 14) & "") = "" Then
                                MsfSA.Rows.Remove(j)
                                GoTo rep1
                            End If
                            If Trim(MsfSA.Item(j, 14) & "") = Trim(.Item(i, "OrderNo") & "") And Val(MsfSA.Item(j, 15) & "") = Val(.Item(i, "StoneLine") & "") Then
                                GoTo Repeat
                            End If
                        Next

                        ' Appends one row, and column 0 receives that row's index as its serial
                        ' number.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1

                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(i, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(i, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(i, "Pieces") & "")
                        ' Val turns blank or non-numeric text into 0, and weights are written with
                        ' three decimals, so 2.5 becomes "2.500".
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(i, "Weight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(i, "DustWt") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(i, "NetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(i, "Work") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(i, "BillNo") & "")
                        ' The due date is written as day, three-letter month and four-digit year,
                        ' separated by slashes.
                        MsfSA.Item(MsfSA.Row, 9) = Format(.Item(i, "DueDate"), "dd/MMM/yyyy")
                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(i, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(i, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(i, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(i, "Category") & "")

                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(i, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(i, "StoneLine") & "")
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(i, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(i, "RefNo") & "")
                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(i, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(i, "Branch") & "")
                        MsfSA.Item(MsfSA.Row, 20) = .Item(i, "RDate")
Repeat:
                    End If
                Next
                ' Calc runs once after all marked rows are copied, before focus returns to MsfSA.
                Calc()
                MsfSA.Focus()
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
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
