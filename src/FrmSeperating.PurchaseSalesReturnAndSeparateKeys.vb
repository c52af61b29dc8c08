' Handles keyboard input for three grids on the separation form. In two of them, MsfPu and MsfSR,
' Space, Ctrl+R and Ctrl+A change the per-row Sele flag, and each change calls Calc so the totals
' follow the selection. F1 in either grid reloads it from the sales table for the chosen metal,
' branch and bill date. MsfPu takes received entries whose bill type is not SR, and MsfSR takes
' those whose bill type is SR. In modify mode each reload also adds the rows already linked to the
' current MsfShow row, marked Y. In MsfSeperate, Enter walks a fixed column path that derives net
' weight, a percentage value and an amount, while F3 appends a row.
Imports System.Data.SqlClient
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    Private Sub MsfPu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfPu.Click
    End Sub

    Private Sub MsfPu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPu.KeyDown
        With MsfPu
            Dim iRow As Integer = 0
            If e.KeyCode = Keys.Space Then
                iRow = .Row
                ' Any value other than "Y" (trimmed, any case), including empty or null, counts as
                ' unselected, so Space turns it into "Y".
                If UCase(Trim(.Item(iRow, "Sele") & "")) = "Y" Then
                    .Item(iRow, "Sele") = ""
                Else
                    .Item(iRow, "Sele") = "Y"
                End If
                Calc()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                ' The loop starts at row 1, leaving row 0 (the header row) untouched.
                For iRow = 1 To .Rows.Count - 1
                    .Item(iRow, "Sele") = ""
                Next
                Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For iRow = 1 To .Rows.Count - 1
                    .Item(iRow, "Sele") = "Y"
                Next
                Calc()
            ElseIf e.KeyCode = Keys.F1 Then
                Dim SSQL As String
                Dim Cmd As SqlConnection
                Dim adp As SqlDataAdapter
                Dim ds As DataSet
                SSQL = ""
                With MsfPu
                    .Clear()
                    ' This first part lists only entries not yet linked (MelRefNo null or 0),
                    ' excluding rows with de='Y'. It is grouped per bill so quantity, weight and
                    ' amount are sums, and it tags each row Rno1=1.
                    SSQL = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,1 Rno1 from sales "
                    SSQL = SSQL & " where isnull(billtype,'') not in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                    ' The metal code is looked up by the combo's metal name in the main database;
                    ' top 1 keeps the subquery to a single value if a name repeats.
                    SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and isnull(MelRefNo,0)=0 "
                    ' The branch number is the text after the backtick in CboBranchS: "Main`3"
                    ' gives InStr 5, Mid from 6, so Branch=3. Without a backtick InStr is 0, Mid
                    ' starts at 1, and Val of text starting with a letter yields 0.
                    SSQL = SSQL & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
                    SSQL = SSQL & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo "
                    If RadioModify.Checked = True Then
                        ' Rows already linked to the MsfShow row (MelNo equals its BillNos,
                        ' MelRefNo equals its RefNo) come back pre-selected with Sele 'Y' and
                        ' Rno1=0.
                        SSQL = SSQL & " union all select 0 Rno,'Y' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,0 Rno1 from sales "
                        SSQL = SSQL & " where ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " and isnull(billtype,'') not in ('SR') and RecIss='R' "
                        SSQL = SSQL & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
                        SSQL = SSQL & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
                        SSQL = SSQL & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo"
                    End If
                    ' Sorting on Rno1 first puts the already-linked rows (0) above the new
                    ' candidates (1), then orders by date and receipt number.
                    SSQL = SSQL & " order by Rno1,RDate,RecIssNo"
                    Cmd = New SqlConnection
                    Cmd.ConnectionString = TranStr
                    adp = New SqlDataAdapter(SSQL, Cmd)
                    ds = New DataSet
                    adp.Fill(ds, "SKPurDetailsM" & Node_ID)
                    ' The binding is cleared before the new table is assigned, so the grid takes
                    ' its columns from the fresh result.
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKPurDetailsM" & Node_ID)
                    ' Widths and visibility are set by column position, so they depend on the
                    ' order of the select list above; changing that order changes which fields
                    ' show.
                    .Cols(0).Width = 30
                    .Cols(1).Width = 30
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Visible = False
                    .Cols(5).Width = 65
                    .Cols(6).Visible = False
                    .Cols(7).Width = 90
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(12).Visible = False
                End With
            End If
        End With

    End Sub

    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSR.KeyDown
        With MsfSR
            Dim iRow As Integer = 0
            If e.KeyCode = Keys.Space Then
                iRow = .Row
                If UCase(Trim(.Item(iRow, "Sele") & "")) = "Y" Then
                    .Item(iRow, "Sele") = ""
                Else
                    .Item(iRow, "Sele") = "Y"
                End If
                Calc()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For iRow = 1 To .Rows.Count - 1
                    .Item(iRow, "Sele") = ""
                Next
                Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For iRow = 1 To .Rows.Count - 1
                    .Item(iRow, "Sele") = "Y"
                Next
                Calc()
            ElseIf e.KeyCode = Keys.F1 Then
                Dim SSQL As String
                Dim Cmd As SqlConnection
                Dim adp As SqlDataAdapter
                Dim ds As DataSet
                SSQL = ""
                With MsfSR
                    .Clear()
                    SSQL = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,1 Rno1 from sales "
                    ' This mirrors the MsfPu query but keeps only bill type SR, so an entry falls
                    ' into exactly one of the two grids by its bill type.
                    SSQL = SSQL & " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                    SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and isnull(MelRefNo,0)=0  "
                    SSQL = SSQL & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
                    SSQL = SSQL & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo "
                    If RadioModify.Checked = True Then
                        SSQL = SSQL & " Union all select 0 Rno,'Y' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,0 Rno1 from sales "
                        ' In modify mode, linked SR rows are matched on the same MelNo/MelRefNo of
                        ' the current MsfShow row and added as pre-selected.
                        SSQL = SSQL & " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and MelNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "")) & " "
                        SSQL = SSQL & " and Metal='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""), "'", "''") & "' "
                        SSQL = SSQL & " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
                        SSQL = SSQL & " group by Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo "
                    End If
                    SSQL = SSQL & " order by Rno1,RDate,RecIssNo"
                    Cmd = New SqlConnection
                    Cmd.ConnectionString = TranStr
                    adp = New SqlDataAdapter(SSQL, Cmd)
                    ds = New DataSet
                    adp.Fill(ds, "SKPurDetailsM" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKPurDetailsM" & Node_ID)
                    .Cols(0).Width = 30
                    .Cols(1).Width = 30
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Visible = False
                    .Cols(5).Width = 65
                    .Cols(6).Visible = False
                    .Cols(7).Width = 90
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(12).Visible = False
                End With
            End If
        End With
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        ' Recalculates on leaving the field so the edited others value is part of the totals.
        Calc()
    End Sub


    Private Sub MsfSeperate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MsfSeperate.KeyDown
        Dim dbRd As SqlDataReader
        With MsfSeperate
            ' Enter follows a path through the columns: from 1 and 2 it steps right, 3 computes
            ' and jumps to 8, 8 jumps to 10, and 10 either opens a new row or goes back to 3.
            If e.KeyCode = Keys.Enter Then
                If .Col = 10 Then
                    ' A new row opens only from the last row when column 6 is positive. Otherwise
                    ' the row's values are recomputed and focus returns to column 3 of the same
                    ' row.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 6) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1 : .Col = 1 : .Focus()
                    Else
                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                        ' Column 4 is column 2 minus column 3, and column 6 is column 4 times
                        ' column 5 over 100. Example: 10 - 0.5 = 9.500, then 9.5 * 91.6 / 100 =
                        ' 8.702. Non-numeric cells count as 0 through Val.
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                        .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                        .Col = 3 : .Focus()
                    End If
                ElseIf .Col = 3 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                    .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                    ' MetalCode is cleared first so a metal name with no match leaves it empty;
                    ' the first matching row sets it.
                    MetalCode = ""
                    dbRd = SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
                    If dbRd.Read Then MetalCode = Trim(dbRd("MetalCode") & "")
                    dbRd.Close()
                    ' Column 10 becomes net weight times the server rate, rounded to whole units
                    ' (e.g. 9.5 * 6000 = 57000). For a code other than G or S, column 10 keeps its
                    ' old value.
                    If Trim(MetalCode) = "G" Then
                        .Item(.Row, 10) = Format(Val(.Item(.Row, 4) & "") * Val(ServerGRate), "0")
                    ElseIf Trim(MetalCode) = "S" Then
                        .Item(.Row, 10) = Format(Val(.Item(.Row, 4) & "") * Val(ServerSRate), "0")
                    End If
                    .Col = 8 : .Focus()
                ElseIf .Col = 8 Then
                    .Col = 10 : .Focus()
                Else : .Row = .Row : .Col = .Col + 1 : .Focus()
                End If
                ' Calc runs after every Enter in this grid, whichever column branch was taken.
                Calc()
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 appends a row without the column-6 check that Enter applies, and moves to it.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
            End If
        End With
    End Sub

    Private Sub MsfSeperate_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSeperate.KeyPressEdit
        With MsfSeperate
            ' Columns 4 to 6 are filled by the Enter handler, so typed keys there are discarded by
            ' marking them handled.
            If .Col > 3 And .Col < 7 Then e.Handled = True
        End With
    End Sub

End Class
