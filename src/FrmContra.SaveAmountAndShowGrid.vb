' Runs a contra voucher entry form. Double-clicking the entry grid Msf opens a ledger lookup grid
' (column 1) or calls FillStaff (column 5). Saving recomputes the total of column 7 through calc,
' checks every row that has an amount, and only then calls SAV. The Show radio loads past contra
' vouchers into MsfShow, where a click or cell entry calls FillDatas and Ctrl+F searches by bill
' number or date. CboBank holds a ledger code after a backtick, and both the lookup query and the
' save checks read it with the same Val/Mid/InStr expression.
Imports System.Data.SqlClient
Partial Public Class FrmContra
    Inherits System.Windows.Forms.Form

    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        FillAc()
    End Sub

    Private Sub FillAc()
        Dim Ac As C1.Win.C1FlexGrid.C1FlexGrid
        If Msf.Col = 1 Then
            Ac = MsfSaProduct
            Dim I As Integer
            Dim ii As Integer
            Dim Str As String
            ii = 0
            ii = Val(Msf.Row)
            If ii = 0 Then ii = 1
            ' The popup sits below the clicked row, 19 pixels per row from a base of 155. For
            ' example, row 3 gives 3*19+155 = 212, and row 0 is treated as row 1, giving 174.
            Ac.Top = (ii * 19) + 155
            Ac.Width = 550
            Ac.Height = 225
            Ac.Left = 25
            ' The check comes after positioning, so a second double-click only moves an open popup
            ' and does not query again.
            If Ac.Visible = True Then Exit Sub
            Ac.Visible = True
            Dim Con As New SqlConnection
            Dim oDataAdapter As SqlDataAdapter
            Dim oDs As DataSet
            Con.ConnectionString = conset.MainStr
            Con.Open()
            Str = ""
            ' The bank code is the text after the first backtick. For example, "Main`12" gives 12.
            ' With no backtick, InStr returns 0, Mid starts at 1 and Val reads the whole text. The
            ' query leaves out that bank, so the chosen ledger can't be both debit and credit. It
            ' lists only undeleted customers whose head in the transaction database is undeleted
            ' and whose subgroup starts with CASH or Bank.
            Str = "Select 0 SNo,CusName Ledgers,'' Description,CusCode From Customer where CusCode in(Select CusCode from " & conset.TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' AND (ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'Bank%')) and isnull(CusCode,0) <>" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
            Str = Str & " and isnull(de,'')<>'Y' "
            Str = Str & " order by CusName"
            oDataAdapter = New SqlClient.SqlDataAdapter(Str, Con)
            oDs = New DataSet
            oDataAdapter.Fill(oDs, "SKSalProduct" & conset.Node_ID)
            Con.Close()
            Ac.DataSource = Nothing
            ' The table name built from Node_ID must match the name used in Fill above, or the
            ' grid would bind to Nothing.
            Ac.DataSource = oDs.Tables("SKSalProduct" & conset.Node_ID)
            Ac.Cols(0).Width = 40
            Ac.Cols(1).Width = 350
            Ac.Cols(2).Visible = False
            Ac.Cols(3).Visible = False
            Ac.Refresh()
            I = 0
            ' The query returns 0 as SNo for every row, so this loop numbers the rows 1..n.
            For I = 1 To Ac.Rows.Count - 1
                Ac(I, 0) = I
            Next
            CboSASubName.Focus()
            Ac = Nothing
        ElseIf Msf.Col = 5 Then
            FillStaff()
        End If
    End Sub

    ''' <summary>
    ''' Sums column 7 over all data rows, counting a blank cell as 0, then formats to two decimals.
    ''' For example, 100.5 and 200 give "300.50". The box is cleared first so the sum starts from 0.
    ''' </summary>
    Private Sub calc()
        TxtAmount.Text = ""
        Dim i As Integer = 0
        With Msf
            For i = 1 To .Rows.Count - 1
                TxtAmount.Text = Val(TxtAmount.Text) + Val(.Item(i, 7) & "")
            Next
            TxtAmount.Text = Format(Val(TxtAmount.Text), "0.00")
        End With
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        calc()
        ' Each failed check shows a message and exits before SAV, so nothing is saved until every
        ' check passes.
        If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : Exit Sub
        If Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) = 0 Then MsgBox("Invalid Debit Account") : Exit Sub
        Dim i As Integer
        With Msf
            For i = 1 To .Rows.Count - 1
                ' Rows whose amount is 0 or less are skipped entirely, so their account, staff and
                ' date cells are not checked.
                If Val(.Item(i, 7) & "") > 0 Then
                    If Val(.Item(i, 11) & "") <= 0 Then MsgBox("Invalid Account") : Exit Sub
                    If Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) = Val(.Item(i, 11) & "") Then MsgBox("Debit And Credit Account Same") : Exit Sub
                    If Val(.Item(i, 13) & "") <= 0 Or Val(.Item(i, 14) & "") <= 0 Then MsgBox("Invalid Staff") : Exit Sub
                    If Trim(.Item(i, 5) & "") = "" Then MsgBox("Invalid Staff") : Exit Sub
                    ' A row with this account code also needs a positive value in column 12.
                    If Val(.Item(i, 11) & "") = 547.00004 And Val(.Item(i, 12) & "") <= 0 Then
                        MsgBox("Invalid Customer") : Exit Sub
                    End If
                    ' A row with either of these two account codes needs a valid due date in
                    ' column 8.
                    If Val(.Item(i, 11) & "") = 547.00004 Or Val(.Item(i, 11) & "") = 429.00004 Then
                        If Not conset.SKDate(Trim(.Item(i, 8) & "")) Then MsgBox("Invalid Due Date") : Exit Sub
                    End If
                    ' The cheque date in column 10 is checked only when column 9 has text.
                    If Trim(.Item(i, 9) & "") <> "" Then
                        If Not conset.SKDate(Trim(.Item(i, 10) & "")) Then MsgBox("Invalid Cheque Date") : Exit Sub
                    End If
                End If
            Next
        End With
        ' TxtTotal takes the total that calc just recomputed, not whatever the box held before the
        ' save.
        TxtTotal.Text = TxtAmount.Text
        SAV()
    End Sub

    ''' <summary>
    ''' Key input to TxtAmount is swallowed, so the amount changes only through calc.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        With MsfShow
            ' ViewShowTF stays False while the grid is rebound and becomes True only after the
            ' columns are set up.
            ViewShowTF = False
            .Visible = True
            Dim Con As New SqlConnection
            Dim oDataAdapter As SqlDataAdapter
            Dim oDs As DataSet
            Dim BillNoStr As String
            Con.ConnectionString = conset.TranStr
            Con.Open()
            BillNoStr = ""
            BillNoStr = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where cuscode=D.CusCode) [A/c Name],sum(case when RecIss='I' then Amount else -Amount end) Amount,BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode From Collection D "
            BillNoStr = BillNoStr & " where isnull(de,'')<>'Y' and  Entrypoint='CONTRA' and intline=9999 "
            BillNoStr = BillNoStr & " Group By RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"
            oDataAdapter = New SqlClient.SqlDataAdapter(BillNoStr, Con)
            oDs = New DataSet
            oDataAdapter.Fill(oDs, "SKSMRecS" & conset.Node_ID)
            Con.Close()
            .DataSource = Nothing
            .DataSource = oDs.Tables("SKSMRecS" & conset.Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 300
            .Cols(3).Width = 90
            .Cols(4).Visible = False 'BillNos
            .Cols(5).Visible = False 'RDate
            .Cols(6).Visible = False 'YearControl
            .Cols(7).Visible = False 'Branch
            .Cols(8).Visible = False 'RefNo
            .Cols(9).Visible = False 'CusCode
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            MsfShow.Visible = False
            Msf.Row = Msf.Row
            Msf.Col = 1
            Msf.Focus()
        ElseIf e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
            With MsfShow
                Dim i As Integer = 0
                ' The bill-number search scans from the first row and stops at the first match. If
                ' nothing matches, nothing changes.
                If .Col = 0 Then
                    Dim BillNo As Integer
                    BillNo = Val(InputBox("ENTER THE BILL NO"))
                    If Val(BillNo) <= 0 Then MsgBox("Invalid BillNo") : Exit Sub
                    For i = 1 To .Rows.Count - 1
                        If Val(.Item(i, 0) & "") = Val(BillNo) Then
                            .Row = i
                            .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 1 Then
                    conset.MsgReturn = ""
                    conset.MsgMessage = "ENTER THE BILL DATE"
                    MsgTitle = "R.Kannan"
                    ' The date dialog opens with the selected row's date, through SKDateMachineNew
                    ' and chkdate. An empty MsgReturn after the dialog means no date was given.
                    conset.SKDateMachineNew(.Item(.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(conset.MsgReturn) = "" Then MsgBox("Invalid Date") : Exit Sub
                    Dim DuDate As Date
                    DuDate = Trim(conset.MsgReturn)
                    ' The date search starts at the current row. Because rows are newest first, it
                    ' finds the first match at or below the selection.
                    For i = .Row To .Rows.Count - 1
                        ' The chosen date is formatted as dd/MM/yyyy so it matches the Dates
                        ' column text.
                        If Trim(.Item(i, 1) & "") = Format(DuDate, "dd/MM/yyyy") Then
                            .Row = i
                            .Col = 1
                            .Focus()
                            Exit Sub
                        End If
                    Next
                End If
            End With
        End If
    End Sub
End Class
