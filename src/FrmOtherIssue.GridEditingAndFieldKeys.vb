' Keyboard and selection events for the other-issue form's grids are handled here: MsfPU item
' entry, the MsfSA grid and its MsfSaProduct lookup, a rate lookup and a print trigger. Enter
' moves the cursor along grid columns or hands off to MsfPU_KeyDown or MsfSalEstimate_KeyDown.
' Some columns are made read-only by discarding keys in both the KeyDownEdit and KeyPressEdit
' handlers. MsfSaProduct.Visible is shared state. While it is hidden, keystrokes call FillProduct;
' while it is shown, they navigate or pick from it. A pick writes into MsfSA columns 80 and 11.
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtSalManCodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeP.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSalManCodeP.Text = Trim(TxtSalManCodeP.Text)
            With MsfPU
                Dim iRow As Integer = .Row
                ' The row is saved before calc1 so the cursor moves relative to the row that was
                ' being edited.
                Call calc1()
                ' A row is appended before moving so that iRow + 1 exists. With 5 rows (0 to 4)
                ' and row 4 being edited, the count becomes 6 and row 5 is valid.
                If .Row = .Rows.Count - 1 Then .Rows.Count = .Rows.Count + 1
                Call SnoFill(MsfPU)
                .Row = iRow + 1
                .Col = 1
                .Focus()
            End With
        End If
    End Sub

    Private Sub MsfPU_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfPU.KeyDownEdit
        With MsfPU
            ' The hand-off column is relative to the column count; with 20 columns it is column
            ' 13. The form-level E1 is passed on, not this event's e.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 7 Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 7 Then
                e.Handled = True
                ' On every Enter outside the hand-off column, column 16 is normalised to two
                ' decimals and copied to column 14, whichever column was edited. An empty cell
                ' becomes "0.00".
                .Item(.Row, 16) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                .Item(.Row, 14) = Format(Val(.Item(.Row, 16) & ""), "0.00")
                ' Enter in columns 1, 8, 13 and 16 hands off to MsfPU_KeyDown; in any other column
                ' it moves one column right.
                If .Col = 1 Or .Col = 8 Or .Col = 13 Or .Col = 16 Then
                    .Focus()
                    MsfPU_KeyDown(MsfPU, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                .Focus()
                MsfPU_KeyDown(MsfPU, E1)
            ' Keys other than Enter in columns 9, 10, 11, 14 and 15 are discarded. This matches
            ' MsfPU_KeyPressEdit, so those cells cannot be typed into.
            ElseIf .Col = 9 Or .Col = 10 Or .Col = 11 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub CboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMethod.SelectedIndexChanged
        If Trim(CboMethod.Text) <> "" Then
            ' StockTypeCode stays 0 when no StockType row matches the selected text.
            Dim RateFixed As Double, StockTypeCode As Integer = 0
            Dim dr As SqlClient.SqlDataReader
            ' Single quotes are doubled so the typed stock type stays inside the SQL string
            ' literal.
            dr = SKDATA("select * from StockType with (nolock) where stocktype='" & Replace(Trim(CboStockType.Text), "'", "''") & "'", MainCon)
            If dr.Read Then StockTypeCode = Val(dr.Item("StockTypeCode") & "")

            ' Without a CASH/EXCHANGE choice, the rate cell is left unchanged.
            If Trim(CboCashExchange.Text) = "" Then
                MsgBox("Invalid Selection CASH / EXCHANGE")
                Exit Sub
            ElseIf Trim(CboCashExchange.Text) = "EXCHANGE" Then
                ' Exchange or cash, combined with percent or fixed, selects the field name
                ' ERatePer, ERate, CRatePer or CRate. That name is passed to bullionJewel with the
                ' bill date as dd/MMM/yyyy. Any text other than EXCHANGE is treated as cash.
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    RateFixed = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERatePer")), "0.00")
                Else
                    RateFixed = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "ERate")), "0.00")
                End If
            Else
                If UCase(Trim(CboMethod.Text)) = "BY %" Then
                    RateFixed = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRatePer")), "0.00")
                Else
                    RateFixed = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "CRate")), "0.00")
                End If
            End If
            ' The rate always lands in column 13 of the current MsfPU row.
            MsfPU.Item(MsfPU.Row, 13) = Format(RateFixed, "0.00")
        End If
    End Sub

    Private Sub MsfPU_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfPU.KeyPressEdit
        With MsfPU
            If .Col = 9 Or .Col = 10 Or .Col = 11 Or .Col = 14 Or .Col = 15 Then
                e.Handled = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' The selected MsfView row is written as label:value lines, and the file is closed before
    ''' RecPrint runs, so the file is complete when RecPrint is called.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        With MsfView
            '<--------For Printing in ConText
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Labels are padded so every colon sits at position 12 (for example, "RefNo" plus 7
            ' spaces). Val turns an empty cell into 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            FileClose(1)
            Call RecPrint()
        End With
    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' A pick copies column 1 to MsfSA column 80. Column 2 and the numeric value of column
            ' 3 are joined with a backtick into column 11, so "ABC" and "12.0" give "ABC`12".
            MsfSA.Item(MsfSA.Row, 80) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSA.Item(MsfSA.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 2) & "") & "`" & Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            ' The same Enter event is forwarded with MsfSA as sender, so the estimate handler
            ' processes the picked row.
            MsfSalEstimate_KeyDown(MsfSA, e)
            MsfSA.Focus()
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        Call FillProduct()
    End Sub

    Private Sub CboSASubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Enter
        ' Entering the combo sends F4, which opens its drop-down list.
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter picks from the lookup only while it is shown, and Down moves focus into it.
    ''' </summary>
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then Call FillProduct()
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            Dim iRow As Integer = 0
            With MsfSaProduct
                ' This is a prefix search: the first row whose column 1 starts with the typed
                ' text, ignoring case, becomes current. Typing "go" selects "Gold chain".
                For iRow = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(iRow, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = iRow
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSA.KeyPress
        ' Typing in column 80 calls FillProduct while the lookup is hidden.
        If MsfSA.Col = 80 Then
            If MsfSaProduct.Visible = False Then Call FillProduct()
        End If

    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            ' The rules are checked in order. Columns 81, 82 and 97 are always editable. When
            ' column 78 has a value, every column above 78 is locked; when it is empty, columns
            ' above 83 are locked. Therefore the column 80 and 79 rules apply only while column 78
            ' is empty.
            If .Col = 82 Then
            ElseIf .Col = 81 Then
            ElseIf .Col = 97 Then
            ElseIf .Col > 78 And Trim(.Item(.Row, 78) & "") <> "" Then
                e.Handled = True
            ElseIf .Col > 83 And Trim(.Item(.Row, 78) & "") = "" Then
                e.Handled = True
            ElseIf .Col = 80 Then
                If MsfSaProduct.Visible = False Then e.Handled = True
            ElseIf .Col = 79 Then
                ' Only Y or N is accepted; it is stored uppercase in the cell, and Esc is sent to
                ' end the edit.
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            End If
        End With
    End Sub

    Private Sub MsfSA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Leave
        ' Fills runs each time focus leaves MsfSA.
        Call Fills()
    End Sub
End Class
