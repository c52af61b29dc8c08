' Runs a journal entry form's grid: picking a ledger or staff for a row, totalling row amounts,
' checking rows before saving, and listing saved journal vouchers for lookup. Double-clicking grid
' Msf opens a ledger picker near the row in column 1, or calls FillStaff in column 5.
' cmdSave_Click reruns calc, checks the debit account parsed from CboBank and every row that has
' an amount, then copies the total to TxtTotal and calls SAV. RadioShow_Click loads saved vouchers
' into MsfShow, whose click and cell entry call FillDatas, and ViewShowTF stays False while that
' grid is being rebound.
Imports System.Data.SqlClient
Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        FillAc()
    End Sub
    ''' <summary>
    ''' Places the MsfSaProduct picker below the current row, using 19 pixels per row plus an offset
    ''' of 155, with row 0 treated as row 1. Row 3, for example, gives a top of 212. If the picker
    ''' is already visible it is only moved, not reloaded.
    ''' </summary>
    Private Sub FillAc()
        If Msf.Col = 1 Then
            With MsfSaProduct
                Dim Row As Integer = 0
                Row = Val(Msf.Row)
                If Row = 0 Then Row = 1
                .Top = (Row * 19) + 155
                .Width = 550
                .Height = 225
                .Left = 25
                If .Visible = True Then Exit Sub
                .Visible = True
                Dim Con As New SqlConnection
                Dim Dup As SqlDataAdapter
                Dim Ds As DataSet
                Dim j As Integer = 0
                Dim StrSql As String = ""
                Con.ConnectionString = Mainstr
                Con.Open()
                StrSql = ""
                ' The debit account code is the text after the first backtick in CboBank, so
                ' "Bank`12" yields 12. With no backtick, InStr returns 0 and the whole text goes
                ' to Val. The query lists customers whose codes are in AcHeadMaster, excluding
                ' deleted heads, cash and bank subgroups, and the selected debit account.
                StrSql = "Select 0 SNo,CusName Ledgers,'' Description,CusCode From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' AND ISNULL(AcSubGroup,'') not like 'CASH%' and ISNULL(AcSubGroup,'') not like 'Bank%') and isnull(CusCode,0) <>" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & ""
                StrSql = StrSql & " and isnull(de,'')<>'Y' "

                StrSql = StrSql & " order by CusName"
                Dup = New SqlDataAdapter(StrSql, Con)
                Ds = New DataSet
                ' The table name includes Node_ID, and the same name is used to bind the result.
                Dup.Fill(Ds, "SKSalProduct" & Node_ID & "")
                Con.Close()
                .DataSource = Nothing
                .DataSource = Ds.Tables("SKSalProduct" & Node_ID & "")

                .Cols(0).Width = 40
                .Cols(1).Width = 350
                .Cols(2).Visible = False
                .Cols(3).Visible = False

                .Refresh()

                ' The query fills SNo with 0, so this loop replaces it with 1-based serial
                ' numbers.
                j = 0
                For j = 1 To .Rows.Count - 1
                    .Item(j, 0) = j
                Next
                CboSASubName.Focus()
            End With

        Else
            If Msf.Col = 5 Then
                FillStaff()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds column 7 of each data row; Val reads blank or non-numeric cells as 0. Amounts of 100
    ''' and 25.5 give "125.50", and an empty grid gives "0.00".
    ''' </summary>
    Private Sub calc()
        TxtAmount.Text = ""
        Dim I As Integer = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                TxtAmount.Text = Val(TxtAmount.Text) + Val(.Item(I, 7) & "")
            Next
        End With
        TxtAmount.Text = Format(Val(TxtAmount.Text), "0.00")
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        calc()
        ' A zero or negative total stops the save before any row is checked.
        If Val(TxtAmount.Text) <= 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If
        If Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Debit Account")
            Exit Sub
        End If

        Dim I As Integer
        With Msf
            For I = 1 To .Rows.Count - 1
                ' Rows without a positive amount in column 7 skip every check below, so blank rows
                ' do not block saving.
                If Val(.Item(I, 7) & "") > 0 Then
                    ' Column 11 holds the credit account code, which must be positive and must
                    ' differ from the debit code.
                    If Val(.Item(I, 11) & "") <= 0 Then
                        MsgBox("Invalid Account")
                        Exit Sub
                    End If

                    If Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) = Val(.Item(I, 11) & "") Then
                        MsgBox("Debit And Credit Account Same")
                        Exit Sub
                    End If
                    ' Columns 13 and 14 must both be positive and column 5 must be non-blank;
                    ' otherwise the row counts as having no staff.
                    If Val(.Item(I, 13) & "") <= 0 Or Val(.Item(I, 14) & "") <= 0 Then
                        MsgBox("Invalid Staff")
                        Exit Sub
                    End If
                    If Trim(.Item(I, 5) & "") = "" Then
                        MsgBox("Invalid Staff")
                        Exit Sub
                    End If

                    ' For account 547.00004, column 12 must be positive. Both 547.00004 and
                    ' 429.00004 also need a due date in column 8 that SKDate accepts.
                    If Val(Msf.Item(I, 11) & "") = 547.00004 And Val(.Item(I, 12) & "") <= 0 Then
                        MsgBox("Invalid Customer")
                        Exit Sub
                    End If

                    If Val(Msf.Item(I, 11) & "") = 547.00004 Or Val(Msf.Item(I, 11) & "") = 429.00004 Then

                        If SKDate(Trim(.Item(I, 8) & "")) = False Then
                            MsgBox("Invalid Due Date")
                            Exit Sub
                        End If

                    End If

                    ' Column 10 is checked as a cheque date only when column 9 has text.
                    If Trim(.Item(I, 9) & "") <> "" Then
                        If SKDate(Trim(.Item(I, 10) & "")) = False Then
                            MsgBox("Invalid Cheque Date")
                            Exit Sub
                        End If

                    End If
                End If
            Next
        End With
        ' TxtTotal is set only after every row passes, just before SAV runs.
        TxtTotal.Text = TxtAmount.Text
        SAV()
    End Sub

    ''' <summary>
    ''' This handler and the KeyPress handler below swallow all keys, so TxtAmount changes only
    ''' through calc.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        With MsfShow
            ' ViewShowTF is False while MsfShow is rebound and is set to True once loading ends.
            ViewShowTF = False
            .Visible = True
            Dim Con As New SqlConnection
            Dim Dup As SqlDataAdapter
            Dim Ds As DataSet
            Dim StrSql As String = ""
            Con.ConnectionString = TranStr
            Con.Open()
            StrSql = ""
            ' Groups JOURNAL entries with intline 9999 into one row per voucher. Issues add to the
            ' amount and receipts subtract, so an issue of 500 and a receipt of 200 show 300. The
            ' customer name comes from MAINDB, and rows are ordered newest date first, then
            ' highest number.
            StrSql = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) [A/c Name],sum(case when RecIss='I' then Amount else -Amount end) Amount,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode From Collection D "
            StrSql = StrSql & " where isnull(de,'')<>'Y' and  Entrypoint='JOURNAL' and intline=9999 "
            StrSql = StrSql & " Group By RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
            Dup = New SqlDataAdapter(StrSql, Con)
            Ds = New DataSet
            Dup.Fill(Ds, "SKSMRecS" & Node_ID & "")
            Con.Close()
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSMRecS" & Node_ID & "")
            ' For these two company codes the bill-number column is hidden instead of given a
            ' width.
            If UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "RRRRR" Then
                .Cols(0).Visible = False
            Else
                .Cols(0).Width = 100
            End If
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 300
            .Cols(3).Width = 90
            ' Columns 4 to 9 are hidden but stay in the bound table.
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub MsfShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        ' Escape only hides the list. Enter hides it and returns focus to column 1 of Msf on the
        ' current row.
        If e.KeyCode = Keys.Escape Then MsfShow.Visible = False : Exit Sub

        If e.KeyCode = Keys.Enter Then
            MsfShow.Visible = False
            Msf.Row = Msf.Row
            Msf.Col = 1
            Msf.Focus()
            Exit Sub
        End If
        ' Ctrl+F searches by the current column: column 0 searches by bill number from the first
        ' row, and column 1 searches by date from the current row down.
        If e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
            With MsfShow
                Dim I As Integer = 0
                If .Col = 0 Then
                    ' A cancelled or non-numeric entry gives 0 and is rejected.
                    Dim BillNo As Integer = Val(InputBox("ENTER THE BILL NO", "", "", -1, -1))
                    If Val(BillNo) <= 0 Then
                        MsgBox("Invalid BillNo")
                        Exit Sub
                    End If
                    For I = 1 To .Rows.Count - 1
                        If Val(.Item(I, 0) & "") = Val(BillNo) Then
                            .Row = I
                            .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 1 Then
                    Dim DDate As Date
                    ' FrmMsgBox is opened in mode "4", preset with the current row's date through
                    ' SKDateMachineNew and chkdate. The chosen date comes back in MsgReturn.
                    MsgReturn = "" : MsgMessage = "ENTER THE BILL DATE" : MsgTitle = "J.Doe"
                    Call SKDateMachineNew(.Item(.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(MsgReturn) = "" Then
                        MsgBox("Invalid Date")
                        Exit Sub
                    End If
                    DDate = Trim(MsgReturn)
                    For I = .Row To .Rows.Count - 1
                        ' The query shows dates in style 103, so the target date is formatted as
                        ' dd/MM/yyyy before comparing the text.
                        If Trim(.Item(I, 1) & "") = Format(DDate, "dd/MM/yyyy") Then
                            .Row = I
                            .Col = 1
                            .Focus()
                            Exit Sub
                        End If
                    Next
                End If
            End With
            Exit Sub
        End If
    End Sub

End Class
