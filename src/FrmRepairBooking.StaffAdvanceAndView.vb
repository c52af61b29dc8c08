' Handles staff entry and the booking list on the repair booking form. Pressing Enter in the staff
' box turns the typed short name into an operator code in SalManCod, then moves focus to the
' advance box. A blank name is allowed only for a fixed list of company codes. F1 instead opens a
' lookup panel of active operators. Enter in the advance box calls the save handler, and FillView
' loads JR-numbered bookings into MsfView, using EntMode, ViewShowTF and CurViewRow.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    'Sales Man Code
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SalManCod is reset first, so a code from an earlier entry cannot outlive a failed
            ' lookup or a blank name.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                ' A blank name passes only when the trimmed, upper-cased company code is in this
                ' list. The empty Then branch means "allowed", and control falls through to the
                ' check below.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            Else
                Dim ITTab As SqlClient.SqlDataReader
                ' Operators flagged de or Retd = 'Y' are left out. Single quotes are doubled so
                ' that a name containing one still forms a valid literal. Only the first row read
                ' is used.
                ITTab = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
                If ITTab.Read = True Then
                    ' Appending "" turns a DBNull code into an empty string, which Val reads as 0.
                    SalManCod = Val(ITTab.Item("Oper_Code") & "")
                Else
                    MsgBox("Invalid Staff Name Kindly Check")
                    Exit Sub
                End If
            End If

            ' This catches both a blank name and a found operator whose code gives 0 or less (for
            ' example "ABC" → Val 0), and it applies the same company list.
            If Val(SalManCod) <= 0 Then
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            End If
            ' Focus reaches the advance box only when validation passes. Every failure exits
            ' earlier and leaves focus in the staff box.
            TxtAdvance.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The panel opens at a fixed size and position. The combo shows full names, with the
            ' short name as the code column.
            With PanelFind
                .Width = 380
                .Height = 200
                .Top = 96
                .Left = 332
                .Visible = True
                .Refresh()
                CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                CboFind.Focus()
            End With
        End If
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the advance box runs the save handler directly, passing SKClick as its
            ' event argument.
            cmdSave_Click(cmdSave, SKClick)
        End If
    End Sub

    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub FillView()
        ' ViewShowTF stays False until the grid has been rebound and positioned, so it reads True
        ' only after a complete load.
        EntMode = 3
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()
        Dim con As New SqlClient.SqlConnection
        con.ConnectionString = TranStr
        con.Open()
        Dim Sql, SqlS As String
        Sql = ""
        ' TmpTab starts with a space so it can follow "from". Appending "Stone" gives the
        ' companion table queried in the second half.
        Dim TmpTab As String = " " & "" & "JewelOrder" & ""
        SqlS = ""

        ' Grouping collapses line rows into one row per booking. StaffName comes from the Operator
        ' table in MAINDB, matched on S.SalesMan.
        Sql = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName" & _
        " from " & TmpTab & " S where isnull(de,'')<>'Y' and isnull(BillNo,'') like 'JR%' "
        Sql = Sql & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"
        Sql = Sql & " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName" & _
        " from " & TmpTab & "Stone S where isnull(de,'')<>'Y'  and isnull(BillNo,'') like 'JR%' "
        ' A Stone-table booking is kept only if its RefNo has no undeleted row in the main table,
        ' so a booking in both tables is listed once, from the first half.
        Sql = Sql & " and refno not in(select distinct refno from " & TmpTab & " where  isnull(de,'')<>'Y')"

        Sql = Sql & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"
        Sql = Sql & " order by RDate Desc, RecIssNo Desc"


        Dim da As New SqlClient.SqlDataAdapter(Sql, con)
        Dim ds As New DataSet()
        da.Fill(ds, "SKRepBookView" & Node_ID)
        ' The connection can be disposed right after Fill, because the rows already sit in the
        ' DataSet.
        con.Dispose()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKRepBookView" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            Dim I As Integer = 0
            ' Columns from index 2 onward are hidden but stay in the bound table, so their values
            ' can still be read from the grid.
            For I = 2 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
        End With
        ' The previous row is restored only if it still exists. For example, CurViewRow 15 with 10
        ' rows keeps the grid's default row.
        If CurViewRow <= MsfView.Rows.Count - 1 Then MsfView.Row = CurViewRow
        MsfView.Col = 0
        MsfView.Focus()
        ViewShowTF = True
    End Sub
End Class
