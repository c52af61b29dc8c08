' Lets the user tick rows in the product-pick grid MsfSaProduct and copy them into the receipt
' grid MsfSA. Space toggles a "Y" mark in column 1 of the current row, Ctrl+R clears every mark
' and Ctrl+A sets every mark. Enter appends each marked row not already on the receipt, then calls
' Calc, moves focus to MsfSA and hides the picker. Escape hides the picker without copying
' anything.
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfSaProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim i As Integer
        Dim RowCnt As Integer
        Dim m As Integer
        With MsfSaProduct
            ' Loops start at row 1, so header row 0 is never marked or copied.
            If e.KeyCode = Keys.Escape Then
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Space Then
                i = .Row
                ' Appending "" turns a Nothing cell into an empty string, and the trim and
                ' upper-casing mean " y" also counts as ticked.
                If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
                    .Item(i, 1) = ""
                Else
                    .Item(i, 1) = "Y"
                End If
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                RowCnt = 0
                For i = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(i, 1) & "")) = "Y" Then
' The scan restarts from row 1 after each removal, because a removal shifts later rows up while
' the For bound was fixed when the loop began. Rows with a blank order number in column 14 are
' removed before any comparison.
EndLabel:
                        For m = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(m, 14) & "") = "" Then
                                MsfSA.Rows.Remove(m)
                                GoTo EndLabel
                            End If
                            If Trim(MsfSA.Item(m, 14) & "") = Trim(.Item(i, "OrderNo") & "") And Val(MsfSA.Item(m, 15) & "") = Val(.Item(i, "StoneLine") & "") Then
                                GoTo EndLine
                            End If
                        Next
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(i, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(i, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(i, "Pieces") & "")


                        ' Val yields 0 for non-numeric text, so an empty weight shows as "0.000".
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(i, "Weight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(i, "DustWt") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(i, "NetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(i, "Work") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(i, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 9) = .Item(i, "DueDate")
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
                        ' For company code SRRE0, rate columns 26 and 28 are left unset. Otherwise
                        ' they take the gold rate, or the silver rate when the metal is "S".
                        If UCase(Trim(conset.compcode)) = "SRRE0" Then
                        Else
                            MsfSA.Item(MsfSA.Row, 26) = Val(conset.ServerGRate)
                            MsfSA.Item(MsfSA.Row, 28) = Val(conset.ServerGRate)
                            If Trim(.Item(i, "Metal") & "") = "S" Then
                                MsfSA.Item(MsfSA.Row, 26) = Val(conset.ServerSRate)
                                MsfSA.Item(MsfSA.Row, 28) = Val(conset.ServerSRate)
                            End If
                        End If
                        MsfSA.Item(MsfSA.Row, 29) = Val(.Item(i, "SmithCode") & "")
                        ' This runs for each added row, so the party shown is the smith of the
                        ' last row added.
                        Me.CmbParty.Text = Trim(.Item(i, "SmithName") & "") & "`" & Val(.Item(i, "SmithCode") & "")
                    End If
' Both unmarked rows and duplicates arrive here and move on to the next pick row.
EndLine:
                Next
                ' Calc runs once, after all rows have been appended.
                Calc()
                MsfSA.Focus()
                MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                MsfSaProduct.Focus()
            End If
        End With
    End Sub
    Private Sub CboSASubName_Click(sender As Object, e As System.EventArgs) Handles CboSASubName.Click
        FillProduct("")
    End Sub


    Private Sub CmbParty_Enter(sender As Object, e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub



End Class
