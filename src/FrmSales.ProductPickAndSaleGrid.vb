' Lets the user pick a product from a pop-up grid, MsfSaProduct, and copies the chosen row into
' the current row of the sales grid, MsfSA. The pop-up is filled through FillProduct when typing
' begins in CboSASubName or in column 80 of MsfSA. Typing in CboSASubName moves the pop-up to the
' first row whose column 1 starts with the typed text. KeyPressEdit decides which MsfSA columns
' accept keystrokes, based on whether column 78 of the row is filled.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub MsfSaProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False

        ElseIf e.KeyCode = Keys.Enter Then

            ' Column 2 and the numeric value of column 3 are joined with a backtick, so "Ring" and
            ' "12.5" give "Ring`12.5"; text that is not a number becomes 0.
            MsfSA.Item(MsfSA.Row, 80) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSA.Item(MsfSA.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 2) & "") & "`" & Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")

            ' For these company codes, column 3 is used as the tag number and the tag-number
            ' handler runs. Other codes forward the Enter key to the estimate grid's handler
            ' instead.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                TxtTagNo.Text = CStr(Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & ""))
                MsfSA.Item(MsfSA.Row, 78) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
                TxtTagNo_KeyDown(TxtTagNo, E1)
            Else
                MsfSalEstimate_KeyDown(MsfSA, e)

            End If

            MsfSA.Focus()
            MsfSaProduct.Visible = False

        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()

        End If

    End Sub
    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillProduct()

    End Sub
    Private Sub CboSASubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Enter
        SendKeys.Send("{F4}")

    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the combo commits the highlighted pop-up row, but only while the pop-up is
            ' showing.
            If MsfSaProduct.Visible Then MsfSaProduct_KeyDown(MsfSaProduct, e)

        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()

        End If

    End Sub
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then FillProduct()
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible Then
            With MsfSaProduct
                Dim I As Integer = 0
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' The match ignores case and compares only as many characters as were typed,
                    ' so "ri" selects the first row starting with "Ring". Rows that raise errors
                    ' are skipped.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim((.Item(I, 1) & "")), 1, Len(CboSASubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If

    End Sub
    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSA.KeyPress
        If MsfSA.Col = 80 Then  'SUBNAME
            If MsfSaProduct.Visible = False Then FillProduct()

        ElseIf MsfSA.Col = 78 Then
            e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

        End If

    End Sub
    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            If .Col = 82 Then
            ElseIf .Col = 81 Then
            ElseIf .Col = 83 Then
            ElseIf .Col = 97 Then
            ' Columns 81, 82, 83 and 97 always accept input. Columns 79 and 80 reach their own
            ' branches only while column 78 is empty.
            ElseIf .Col > 78 And Trim((.Item(.Row, 78) & "")) <> "" Then
                e.Handled = True
            ElseIf .Col > 83 And Trim((.Item(.Row, 78) & "")) = "" Then
                e.Handled = True
            ElseIf .Col = 80 Then  'SUBNAME
                If MsfSaProduct.Visible = False Then e.Handled = True

            ElseIf .Col = 78 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

            ElseIf .Col = 79 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    ' Escape ends the edit as soon as Y or N is stored, so one keystroke fills the
                    ' cell.
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            End If
        End With

    End Sub
    Private Sub MsfSA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Leave
        Fills()

    End Sub

End Class
