' Lets the user tick rows in the product picker grid MsfSaProduct from the keyboard and copy the
' ticked rows into the issue grid MsfSA. Column 1 of the picker holds the "Y" tick mark that the
' Space, Ctrl+A and Ctrl+R keys set and clear and that Return reads. On Return, a ticked row is
' skipped when MsfSA already has its order number and stone line; otherwise it is appended. Totals
' are then recalculated and the picker is hidden.
Imports System.Data.SqlClient
Imports OBVITO.ClsMain.Temp
Imports System.Drawing.Color
Imports PELVIZO
Imports PELVIZO.ClsMain.Temp
Imports BL = OBVITO.ClsMain.BL
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 of each grid is the header, so every loop here starts at row 1.
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim J As Integer
        Dim I As Integer
        With MsfSaProduct
            If e.KeyCode = Keys.Escape Then
                MsfSaProduct.Visible = False
                Exit Sub
            End If
            If e.KeyCode = Keys.Space Then
                I = .Row
                ' Case and surrounding spaces are ignored, so "y " counts as ticked and is
                ' cleared.
                If UCase(Trim(.Item(I, 1) & "")) = "Y" Then
                    .Item(I, 1) = ""
                Else
                    .Item(I, 1) = "Y"
                End If
                Exit Sub
            End If
            ' Modifiers must equal Control exactly, so Ctrl+Shift+R or Ctrl+Shift+A falls through
            ' to the later checks.
            If e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For I = 1 To .Rows.Count - 1
                    .Item(I, 1) = ""
                Next
                Exit Sub
            End If
            '            -----------if you press ctrl + a key
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For I = 1 To .Rows.Count - 1
                    .Item(I, 1) = "Y"
                Next
                Exit Sub
            End If

            If e.KeyCode = Keys.Return Then

                ' J is reset here but is reassigned by the inner loop for each ticked row.
                J = 0
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(I, 1) & "")) = "Y" Then
100:                    For J = 1 To MsfSA.Rows.Count - 1
                            ' A row with a blank order number in column 14 is deleted and the scan
                            ' restarts from row 1, because the removal shifts later rows up. For
                            ' example, if MsfSA holds only the header and one blank row, that row
                            ' goes and the pick lands at row 1.
                            If Trim(MsfSA.Item(J, 14) & "") = "" Then
                                MsfSA.Rows.Remove(J)
                                GoTo 100
                            ElseIf Trim(MsfSA.Item(J, 14) & "") = Trim(.Item(I, "OrderNo") & "") And Val(MsfSA.Item(J, 15) & "") = Val(.Item(I, "StoneLine") & "") Then
                                ' A matching order number and stone line means the pick is already
                                ' listed, so the append is skipped.
                                GoTo 900
                            End If
                        Next
                        ' Each new row goes at the end, and column 0 stores its own index as the
                        ' serial number.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                        MsfSA.Row = MsfSA.Rows.Count - 1
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(I, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(I, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(I, "Pieces") & "")
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(I, "Weight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(I, "DustWt") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(I, "NetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(I, "Work") & "")
                        ' The bill number is written to both column 8 and column 16.
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(I, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 9) = Format(.Item(I, "DueDate"), "dd/MMM/yyyy")
                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(I, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(I, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(I, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(I, "Category") & "")
                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(I, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(I, "StoneLine") & "")
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(I, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(I, "RefNo") & "")
                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(I, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(I, "Branch") & "")
                        MsfSA.Item(MsfSA.Row, 20) = .Item(I, "RDate")
900:
                    End If
                Next
                ' Totals are recomputed once, after all ticked rows have been handled.
                Calc()
                MsfSA.Focus()
                MsfSaProduct.Visible = False
                Exit Sub
            ElseIf e.KeyCode = Keys.Down Then
                MsfSaProduct.Focus()
            End If
        End With

    End Sub

    Private Sub CboSASubName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Clicking the sub name combo reloads the picker through FillProduct with an empty
        ' argument.
        FillProduct("")
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
