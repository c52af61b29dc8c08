' Loads a customer's open advance entries from the Outstanding table into the MsfAdvance grid,
' with one row per bill number that totals its receipts and payments and shows the balance and its
' age in days. Pressing Enter on a grid row toggles its Credit cell. calcAdv then totals the
' Credit column into TxtAdvance, and Escape or Multiply hides the grid and moves focus to TxtCash.
' The card and bank list views share one delete pattern: remove the selected entry, renumber the
' remaining items, then call Coll.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Rebuilds the grid only when tcuscode is numerically above zero and EntMode is 1. Any other
    ''' mode shows a message and returns. The query keeps non-'Y' de rows with flag AD whose bill
    ''' number's net amount is not zero, counting R rows as positive and all others as negative.
    ''' </summary>
    Private Sub FillAdvance()
        Dim sql As String
        Dim rs As SqlDataReader
        Dim billDate As Date
        Dim BillNo As String
        sql = ""
        ' The grid is cleared before the customer check, so it is left empty when no customer is
        ' set.
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1
        If Val(tcuscode) > 0 Then
            If EntMode = 1 Then
                sql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(tcuscode) & " and isnull(Flag,'') in('AD') and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(tcuscode) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillDate,BillNo,RDate"
            Else
                MsgBox("Not Allow Edit") : Exit Sub
            End If
            rs = SKDATA(sql, TranCon)

            With MsfAdvance
                .Clear()
                .Visible = True
                .Width = 790
                .Height = 240
                .Rows.Count = 1
                ' Columns 7 to 11 hold the bill number, against-customer code, project code, bill
                ' date and customer code. They are hidden or zero width but still stored in the
                ' grid.
                .Cols.Count = 12
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Item(.Row, 10) = "BillDate"
                .Item(.Row, 11) = "CusCode"
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False
                .Cols(11).Visible = False
                .Cols(7).Width = 0
                BillNo = ""
                While rs.Read
                    .Visible = True

                    ' Only consecutive rows with the same trimmed, case-insensitive bill number
                    ' merge into one grid row, so the merge relies on the ORDER BY keeping a
                    ' bill's rows together.
                    If UCase(Trim(BillNo)) <> UCase(Trim(rs!billno & "")) Then
                        ' The day count is based on the RDate of a bill's first row. With RDate on
                        ' the 1st and DtpRecDate on the 11th, Days shows 10.
                        billDate = CDate(Format(rs!Rdate, "dd/MMM/yyyy"))
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        billDate = CDate(Format(rs!Rdate, "dd/MMM/yyyy"))
                        BillNo = rs!billno & ""

                        .Item(.Row, 0) = Format(rs!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = rs!BillNo & ""
                        .Item(.Row, 1) = rs!RecIssNo & ""
                        .Item(.Row, 8) = Val(rs!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(rs!Projectcode & "")
                        If Trim(rs!BillDate & "") <> "" Then
                            .Item(.Row, 10) = Format(rs!BillDate, "dd/MMM/yyyy")
                        Else
                            .Item(.Row, 10) = ""
                        End If
                        .Item(.Row, 11) = Val(tcuscode)
                    End If
                    If EntMode = 2 Then

                    Else
                        ' Amounts add onto the existing cell values, so a bill with an R row of
                        ' 500 and another row of 200 ends with Receipt 500.00 and Payment 200.00.
                        If UCase(Trim(rs!RecIss & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rs!Amount & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rs!Amount & ""), "0.00")
                        End If
                    End If
                    ' Balance is recomputed after every source row, so the last pass reflects all
                    ' rows of the bill. In the example above it is 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, billDate, DtpRecDate.Value)
                End While
                ' The Credit cells are empty after the rebuild, so this normally resets TxtAdvance
                ' to 0.
                calcAdv()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Calculating Adjustment Amount
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub calcAdv()
        ' Adds Val of column 6 over data rows 1 onward, skipping the header row. Blank cells count
        ' as 0, so credits of 300.00 and 150.50 give 450.5.
        Dim i As Integer
        Dim Amt As Double
        i = 0
        Amt = 0
        With MsfAdvance
            For i = 1 To .Rows.Count - 1
                Amt = Amt + Val(.Item(i, 6))
            Next
        End With
        ' The Double is converted to text by default, so no two-decimal formatting is applied
        ' here.
        TxtAdvance.Text = Amt
    End Sub

    Private Sub MsfAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdvance.KeyDown
        With MsfAdvance
            If e.KeyCode = Keys.Enter Then

                ' Enter works as a toggle. A non-zero credit is cleared, while a zero or blank
                ' credit takes the row's Balance, for example 300.00. A second Enter clears it
                ' again.
                If Not Val(.Item(.Row, 6)) = 0 Then
                    .Item(.Row, 6) = ""
                    calcAdv()
                    Exit Sub
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5) & ""), "0.00")
                    calcAdv()
                    Exit Sub
                End If


            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape and Multiply both refresh the total, hide the grid and return focus to
                ' TxtCash.
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            End If
        End With
    End Sub
    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        Dim i As Integer
        With LstCreditCard
            If e.KeyCode = Keys.Escape Then
                ' For the listed company codes, Escape goes to TxtCardDet; every other code goes
                ' to CboCreditCard.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    TxtCardDet.Focus()
                Else
                    CboCreditCard.Focus()
                End If
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                ' Only the first selected item is removed. The rest are then renumbered 1 to n so
                ' the numbering stays contiguous before Coll runs.
                .SelectedItems.Item(0).Remove()
                For i = 1 To .Items.Count
                    .Items.Item(i - 1).Text = i
                Next
                Call Coll()
                Exit Sub
            End If
        End With
    End Sub
    Private Sub TxtCardDet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCardDet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCardDet.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape is forwarded by calling CboCreditCard's KeyDown handler directly with the
            ' same event arguments.
            CboCreditCard_KeyDown(CboCreditCard, e)
        End If
    End Sub

    Private Sub TxtCardDet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCardDet.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.TextChanged

    End Sub

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        Dim i As Integer
        With LstBank
            If e.KeyCode = Keys.Escape Then
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                ' Uses the same delete, renumber and Coll sequence as the credit card list.
                .SelectedItems.Item(0).Remove()
                For i = 1 To .Items.Count
                    .Items.Item(i - 1).Text = i
                Next
                Call Coll()
                Exit Sub
            End If
        End With
    End Sub
End Class
