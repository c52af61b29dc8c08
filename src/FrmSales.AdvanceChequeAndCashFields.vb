' Event handlers for the advance, cheque, balance and cash boxes and the delete button of the
' sales form. Double-clicking the advance box rebuilds the MsfAdvance grid from the customer's
' OutStanding records flagged AD, with one row per bill number holding summed payments, receipts,
' a balance and an age in days, and then calls calcAdv. The key handlers mark key events as
' handled, so typed characters are discarded. The Enter and Leave handlers pass 1 or 0 to
' BackColorSk.
Option Strict Off
Option Explicit On

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtAdvance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.DoubleClick
        Call FillAdvance()
    End Sub
    ''' <summary>
    ''' Rows are grouped by comparing each record's bill number with the previous record's. Only
    ''' consecutive records merge, so the grouping depends on the ORDER BY clause of each query.
    ''' </summary>
    Private Sub FillAdvance()
        Dim RsAdv As SqlClient.SqlDataReader
        Dim strBillNo As String
        Dim Var As String
        Dim StrDate As Date
        Dim MasGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim vscol As Integer
        Var = ""
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1
        ' Val of a blank or non-numeric customer code is 0. In that case the grid is left cleared,
        ' with only its first row, and calcAdv is not called.
        If Val(TxtCusCode.Text) > 0 Then
            ' New entry: only bills whose net total is not zero are loaded. The net adds amounts
            ' where reciss is R and subtracts all others.
            If RadioNew.Checked = True Then
                Var = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " and isnull(Flag,'') in('AD') and Billno in(Select distinct Billno from OutStanding with (nolock) where isnull(de,'')<>'Y'  and CusCode=" & Val(TxtCusCode.Text) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillDate,BillNo,RDate"
            Else
                ' Editing: the union also brings in bills that carry the entry selected in
                ' MsfView, matched on RefNo, RecIssNo against that row's BillNo, and RDate. A bill
                ' that this entry fully settled therefore still appears.
                Var = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " and isnull(Flag,'') in('AD') and Billno in(Select distinct Billno from OutStanding with (nolock) where isnull(de,'')<>'Y'  and CusCode=" & Val(TxtCusCode.Text) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0 union Select distinct Billno from OutStanding with (nolock) where RefNo=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y'  and CusCode=" & Val(TxtCusCode.Text) & ") and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillNo,RDate"
            End If
            RsAdv = SKDATA(Var, TranCon)
            MasGrid = Me.MsfAdvance
            With MasGrid
                .Clear()
                .Width = 1000
                .Rows.Count = 1
                ' Columns 8 to 11 are hidden and column 7 has zero width. BillNo in column 7 is
                ' the key the Credit pass below uses to find each row.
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
                strBillNo = ""
                Do While RsAdv.Read
                    .Visible = True
                    ' For the same bill number as the previous record, no row is added, and the
                    ' amounts below accumulate into the current row.
                    If UCase(Trim(strBillNo)) = UCase(Trim((RsAdv!billno & ""))) Then
                    Else
                        ' StrDate keeps the RDate of the first record in the group. The Days
                        ' column is measured from that date.
                        StrDate = Format(RsAdv!Rdate, "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        StrDate = Format(RsAdv!Rdate, "dd/MMM/yyyy")
                        strBillNo = (RsAdv!billno & "")
                        .Item(.Row, 0) = Format(RsAdv!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = RsAdv!billno & ""
                        .Item(.Row, 1) = (RsAdv!RecIssNo & "")
                        .Item(.Row, 8) = Val(RsAdv!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(RsAdv!projectcode & "")
                        If Trim(RsAdv!billdate & "") <> "" Then
                            .Item(.Row, 10) = Format(RsAdv!billdate, "dd/MMM/yyyy")
                        Else
                            .Item(.Row, 10) = ""
                        End If

                        .Item(.Row, 11) = Val(TxtCusCode.Text)
                    End If
                    If RadioNew.Checked = False Then
                        ' When editing, the record that belongs to the entry being edited is left
                        ' out of Payment and Receipt. The balance then shows what was open before
                        ' that entry. Its amount goes into Credit in the second pass.
                        If Val(RsAdv!RefNo & "") = Val(MsfView.Item(MsfView.Row, "RefNo") & "") And Val(RsAdv!RecIssNo & "") = Val(MsfView.Item(MsfView.Row, "BillNo") & "") And UCase(Format(RsAdv!Rdate, "dd/MMM/yyyy")) = UCase(Trim(Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy"))) Then
                        Else
                            If UCase(Trim(RsAdv!recIss & "")) = "R" Then
                                ' Receipts (R) accumulate in column 4 and everything else in
                                ' column 3. Val reads the formatted text back, so repeated
                                ' additions work on numbers, not strings.
                                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RsAdv!Amount & ""), "0.00")
                            Else
                                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RsAdv!Amount & ""), "0.00")
                            End If
                        End If
                    Else
                        If UCase(Trim(RsAdv!recIss & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RsAdv!Amount & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RsAdv!Amount & ""), "0.00")
                        End If
                    End If
                    ' Balance is Receipt minus Payment and is recomputed after every record, so
                    ' the last record of a group leaves the final figure. For example, a receipt
                    ' of 500 and a payment of 200 give 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days is the whole days from the group's first RDate to DtpBillDate. An RDate
                    ' of the 1st and a bill date of the 11th give 10, and a later RDate gives a
                    ' negative value.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, StrDate, DtpBillDate.Value)
                Loop
                RsAdv.Close()
                ' The Credit pass runs only when editing and only when at least one bill row was
                ' added.
                If MsfAdvance.Rows.Count > 1 Then
                    If RadioNew.Checked = False Then
                        ' Fetches only the records of the entry selected in MsfView. These are the
                        ' same records the first pass left out of the totals.
                        Var = "Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " and isnull(Flag,'') in('AD') and RefNo=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "BillNo") & "") & " and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and  isnull(de,'')<>'Y' and isnull(Billno,'')<>'' Order by  BillNo,RDate"
                        RsAdv = SKDATA(Var, TranCon)
                        Do While RsAdv.Read
                            With MsfAdvance
                                ' Each record is checked against every grid row, comparing
                                ' trimmed, upper-cased bill numbers.
                                For vscol = 1 To .Rows.Count - 1
                                    ' Credit is assigned, not added, so if the entry has several
                                    ' records for one bill, the last one read wins.
                                    If UCase(Trim((.Item(vscol, 7) & "" & ""))) = UCase(Trim((RsAdv!BillNo & ""))) Then
                                        If UCase(Trim(RsAdv!RecISs & "")) = "R" Then
                                            ' Receipts are stored negated: an R record of 200
                                            ' gives a Credit of -200, and any other record gives
                                            ' +200.
                                            .Item(vscol, 6) = Val(RsAdv!Amount & "") * -1
                                        Else
                                            .Item(vscol, 6) = Val(RsAdv!Amount & "")
                                        End If
                                    End If
                                Next
                            End With
                        Loop
                        RsAdv.Close()
                    End If
                End If
                ' calcAdv runs after the grid holds its final Payment, Receipt, Balance and Credit
                ' values.
                Call calcAdv()
            End With
        End If
    End Sub
    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        ' Passing 1 on Enter and 0 on Leave pairs the two calls to BackColorSk for this box.
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        ' Marking every key as handled stops key input here. The box is filled by code, and the
        ' grid is reached by double-click.
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged

    End Sub
    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged

    End Sub
    ''' <summary>
    ''' Cheque details are not typed into this box; double-clicking opens FrameBank and moves focus
    ''' to the bank list.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        FrameBank.Visible = True
        CboChequeBank.Focus()
    End Sub
    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Typed characters are discarded here as well, so the cash figure is set only by code.
    ''' </summary>
    Private Sub TxtCash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCash.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtCash_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCash_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.TextChanged

    End Sub
    ''' <summary>
    ''' The delete button passes False to DeleteFunction; all the work is done there.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        DeleteFunction(False)
    End Sub
End Class
