' Prepares the melting form for a new entry and drives keyboard entry in its grids. A new entry
' takes the next melting number and the current session date, then cls rebuilds every grid and
' ends by calling Calc so the totals match the empty form. The separating grid is loaded from the
' Melting table with the chosen metal and branch. The wastage and old item grids start with one
' blank numbered row, while the bar code grid gets its own column layout. Key handlers toggle row
' selections or move through the bar code columns, and each change that affects a total calls Calc
' again.
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim rssd As SqlClient.SqlDataReader
        ' Server date is only a fallback; the session date read below replaces it when one exists.
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        TxtRecIssNo.Text = ""
        rssd = SKDATA("Select * from BControl", TranCon)
        If rssd.Read Then
            ' Val turns a missing or empty MeltingNo into 0, so the first entry gets number 1
            ' after the increment below.
            TxtRecIssNo.Text = Val(rssd.Item("MeltingNo") & "")
        End If
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        MsfShow.Visible = False
        ' The latest session date for project 4 becomes the entry date. If there is no row or the
        ' value is blank, a message is shown and the server date stays.
        rssd = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If rssd.Read Then
            If Trim(rssd.Item("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(rssd.Item("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        ' This must run after the date is set, because cls filters the separating rows by
        ' DtpBillDate.
        Call cls()
        CboMetal.Focus()
    End Sub

    Private Sub cls()
        Dim strsql As String = ""
        TxtWastage.Text = ""
        TxtLoss.Text = ""
        TxtOldWeight.Text = ""
        TxtOldItem.Text = ""

        With MsfSeperating
            ' Each group's weight is issues minus receipts, so the HAVING clause keeps only groups
            ' with a positive balance left to melt.
            strsql = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo SeperatNo,Null Qty,sum(case when RecIss='I' then Weight else -Weight end) Weight,RefNo,BillNo,YearControl from Melting "
            strsql += " where entrypoint in('SEPERATING','MELTING') and flag='Melt' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            ' The metal name is passed as a parameter and mapped to its code through the main
            ' database's Metal table.
            strsql += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) "
            ' The branch number is read from the text after the backtick in CboBranch. For
            ' example, "Main`3" gives 3.
            strsql += " and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            strsql += " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo having isnull(sum(case when RecIss='I' then Weight else -Weight end),0)>0 order by RDate,RecIssNo"
            Dim sqlCon As New SqlClient.SqlConnection
            sqlCon.ConnectionString = TranStr
            sqlCon.Open()
            Dim da As New SqlClient.SqlDataAdapter(strsql, sqlCon)
            da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim ds As New DataSet
            ' The table name carries Node_ID, so each node fills its own table name in the
            ' DataSet.
            da.Fill(ds, "SKSeper" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSeper" & Node_ID)
            ' Columns follow the SELECT order: 0 Rno, 1 Sele, 2 metal, 3 Dates, 4 RDate, 5
            ' SeperatNo, 6 Qty, 7 Weight, 8 RefNo, 9 BillNo, 10 YearControl. Only Rno, Sele,
            ' Dates, SeperatNo and Weight stay on screen.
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
            sqlCon.Close()
        End With

        With MsfWastage
            ' Row 0 holds the headers and row 1 is the first entry row, numbered 1.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 3
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Wastage"
            .Item(.Row, 2) = "Weight"
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
        End With

        With MsfBarCode
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNo"
            .Cols(0).Width = 30
            .Item(.Row, 1) = "Item"
            .Cols(1).Width = 100
            ' The Item column is edited through the CboSASubName combo, not as free text.
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Weight"
            .Cols(2).Width = 80
            .Item(.Row, 3) = "LessWt"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "NetWt"
            .Cols(4).Width = 75
            .Item(.Row, 5) = "Purity"
            .Cols(5).Width = 75
            .Item(.Row, 6) = "PureWeight"
            .Cols(6).Width = 80
            .Item(.Row, 7) = "ProCode"
            .Cols(7).Visible = False
            .Item(.Row, 8) = "Qty"
            .Cols(8).Width = 75
            .Item(.Row, 9) = "SubCode"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "CategoryCode"
            .Item(.Row, 11) = "MetalType"
            .Item(.Row, 12) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
        End With

        With MsfOldItem
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Wastage"
            .Item(.Row, 2) = "Weight"
            .Item(.Row, 3) = "ProCode"
            .Cols(3).Visible = False
            .Item(.Row, 4) = "SubCode"
            .Cols(4).Visible = False
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = .Row
        End With
        ' Totals are recomputed so they match the freshly loaded and cleared grids.
        Call Calc()
    End Sub

    Private Sub MsfPu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSeperating.Click
    End Sub

    ''' <summary>
    ''' Space toggles Sele on the current row. Ctrl+R clears every row and Ctrl+A selects every row,
    ''' starting from row 1 so the header is skipped. Each action calls Calc again.
    ''' </summary>
    Private Sub MsfPu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSeperating.KeyDown
        Dim Row As Integer
        With MsfSeperating
            Row = 0
            If e.KeyCode = Keys.Space Then
                Row = .Row
                If UCase(Trim(.Item(Row, "Sele") & "")) = "Y" Then
                    .Item(Row, "Sele") = ""
                Else
                    .Item(Row, "Sele") = "Y"
                End If
                Call Calc()
            ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, "Sele") = ""
                Next
                Call Calc()
            ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, "Sele") = "Y"
                Next
                Call Calc()
            End If
        End With
    End Sub

    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        Dim Row As Integer
        With MsfWastage
            ' Only the sales returns bound by FillDatas have a Sele column; a new entry's grid has none.
            If .DataSource Is Nothing Then Exit Sub
            Row = 0
            If e.KeyCode = Keys.Space Then
                Row = .Row
                If UCase(Trim(.Item(Row, "Sele") & "")) = "Y" Then
                    .Item(Row, "Sele") = ""
                Else
                    .Item(Row, "Sele") = "Y"
                End If
                Call Calc()
            ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, "Sele") = ""
                Next
                Call Calc()
            ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, "Sele") = "Y"
                Next
                Call Calc()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Totals are recalculated whenever focus leaves the others box.
    ''' </summary>
    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        Call Calc()
    End Sub

    Private Sub MsfBarCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBarCode.KeyDown
        With MsfBarCode
            If e.KeyCode = Keys.Enter Then
                ' Enter on the last column (Amount) adds a new row only when this is the last row
                ' and it already has a positive pure weight. Otherwise the row is recalculated and
                ' the cursor returns to LessWt.
                If .Col = .Cols.Count - 1 Then
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 6) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                        ' Net weight is weight minus less weight, and pure weight is net times
                        ' purity divided by 100. For example, weight 10, less 0.5 and purity 91.6
                        ' give net 9.500 and pure 8.702.
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                        .Item(.Row, 6) = Format((Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100), "0.000")
                        .Col = 3
                        .Focus()
                    End If
                ' After LessWt the cursor skips the computed columns and jumps to Qty. From Qty it
                ' goes straight to the last column.
                ElseIf .Col = 3 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                    .Item(.Row, 6) = Format((Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100), "0.000")
                    .Col = 8
                    .Focus()
                ElseIf .Col = 8 Then
                    .Col = .Cols.Count - 1
                    .Focus()
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
                Call Calc()
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 adds an empty row and moves to it without filling its serial number.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
            End If
        End With
    End Sub

    Private Sub MsfBarCode_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfBarCode.KeyPressEdit
        With MsfBarCode
            ' Typing is blocked in columns 4 to 6 (NetWt, Purity, PureWeight), so those cells
            ' change only through code, not through keyboard editing.
            If .Col > 3 And .Col < 7 Then
                e.Handled = True
            End If
        End With
    End Sub
End Class
