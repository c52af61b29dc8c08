' Drives the testing form's entry grid Msf through three pop-up lookup grids (lab, old item, old
' pure), and checks in ChkDatas whether the selected melting row still qualifies. Double-clicking
' column 1, 3 or 6 of Msf loads, positions and shows the matching lookup grid, then focuses its
' search combo. Typing in that combo moves the lookup selection to the first row whose name starts
' with the typed text. Enter in either the combo or the lookup copies the chosen name and code
' into the current Msf row, forwards the key to Msf_KeyDown and hides the lookup, while Escape
' only hides it. Typed characters are refused in Msf columns 5 and 8 and anywhere in MsfMeltNo.
Imports System.Data.SqlClient
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the Melting query, built from the selected MsfMeltNo row plus
    ''' TxtMeltingNo, CboMetal and DtpBillDate, yields at least one row. The filters on bill, ref,
    ''' year and branch must all match that grid row exactly.
    ''' </summary>
    Private Function ChkDatas() As Boolean
        ChkDatas = False
        Dim CMD As SqlDataReader
        Dim Str As String = ""
        With MsfMeltNo
            Str = ""
            ' New mode requires the melting bill to be free of any live Testing row. The other
            ' branch instead requires it to be a bill already settled against the row selected in
            ' MsfShow.
            If RadioNew.Checked = True Then
                Str = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch from Melting "
                Str = Str & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' "
                ' Excludes melting bills already used by a non-deleted Testing entry, so the same
                ' melting cannot be tested twice.
                Str = Str & " and BillNo not in(select billno from Testing where isnull(de,'')<>'Y') "
                ' The date is written as dd/MMM/yyyy, for example 05/Mar/2024, so SQL Server reads
                ' it the same way whatever its date order setting. A null or zero SettRefNo marks
                ' an unsettled melting.
                Str = Str & " and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and isnull(SettRefNo,0)=0 "
                ' Text values have single quotes doubled before being embedded, and numbers pass
                ' through Val. For example, Val("12abc") gives 12 and an empty cell gives 0, so a
                ' blank RefNo or Branch matches only rows where that value is 0.
                Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) & " and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(.Item(.Row, "Branch"))
                Str = Str & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,RecIssNo"
            Else

                Str = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,RefNo,BillNo,YearControl,Branch from Melting "
                Str = Str & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' "
                ' Links to Testing rows whose settlement fields equal MsfShow's BillNo (as a
                ' number), BillNos and RefNo columns of its current row.
                Str = Str & " and BillNo in(select billno from Testing where isnull(de,'')<>'Y' "
                Str = Str & " and Entrypoint='TESTING' and SettRecIssNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "BillNo") & "")) & " and SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & ""))
                Str = Str & ") and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                             " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') and RecIssNo=" & Val(TxtMeltingNo.Text) _
                             & " and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(.Item(.Row, "Branch"))
                Str = Str & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,RecIssNo"
            End If

            ' The query runs through SKDATA on TranCon. Only the presence of a first row matters,
            ' and the reader is closed before returning.
            CMD = SKDATA(Str, TranCon)
            If CMD.Read = True Then ChkDatas = True
            CMD.Close()
        End With
    End Function

    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        With Msf
        End With
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            ' Enter is let through so row navigation still works. Any other key is swallowed in
            ' columns 5 and 8, which keeps those cells from being typed into.
            If e.KeyChar = Chr(13) Then
            Else
                If .Col = 5 Or .Col = 8 Then
                    e.Handled = True
                End If
            End If
        End With
    End Sub
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf

            ' Applies the same block while the cell editor is open, so typing cannot reach columns
            ' 5 and 8 by way of the editor either.
            If .Col = 5 Or .Col = 8 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseClick
    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        ' Escape closes the lookup and leaves the Msf row unchanged.
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Lookup columns are Sno, short name, description, code and purity. The short name
            ' goes to Msf column 3 and the hidden code, made numeric by Val, goes to column 12.
            Msf.Item(Msf.Row, 3) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            Msf.Item(Msf.Row, 12) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            ' Passes the same key arguments on to Msf's own key handler so Enter carries on there
            ' as if pressed in the grid.
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Routes a click in the search combo to Msf's mouse-click handler.
        Msf_MouseClick(Msf, e)
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        ' Enter in the search combo picks the highlighted lookup row, but only while the lookup is
        ' showing.
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        ' Runs only for non-empty text while the lookup is visible, so clearing the combo leaves
        ' the current selection where it is.
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            Dim i As Integer = 0

            With MsfSaProduct
                For i = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' Matches case-insensitively on a prefix of column 1. For example, typed "go"
                    ' compares against the first two letters of each name and stops at the first
                    ' row starting with "Go". With no match the selection does not move.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next

            End With
        End If
    End Sub
    Private Sub MsfLab_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfLab.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfLab.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The lab short name goes to Msf column 1 and the hidden customer code to column 14.
            Msf.Item(Msf.Row, 1) = MsfLab.Item(MsfLab.Row, 1) & ""
            Msf.Item(Msf.Row, 14) = Val(MsfLab.Item(MsfLab.Row, 3) & "")
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfLab.Visible = False
        End If
    End Sub

    Private Sub Cbolab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLab.Click
        Msf_MouseClick(Msf, e)

    End Sub

    Private Sub Cbolab_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLab.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfLab.Visible = True Then
                MsfLab_KeyDown(MsfLab, e)
            End If
        End If
    End Sub

    Private Sub Cbolab_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLab.TextChanged
        If Trim(CboLab.Text) <> "" And MsfLab.Visible = True Then
            Dim i As Integer = 0

            With MsfLab
                For i = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' Uses the same first-prefix search as the old-item combo, applied to lab
                    ' short names.
                    If UCase(CboLab.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboLab.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next

            End With
        End If
    End Sub
    Private Sub MsfPureOld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPureOld.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfPureOld.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The old-pure short name goes to Msf column 6 and the item code to column 13.
            Msf.Item(Msf.Row, 6) = MsfPureOld.Item(MsfPureOld.Row, 1) & ""
            Msf.Item(Msf.Row, 13) = Val(MsfPureOld.Item(MsfPureOld.Row, 3) & "")
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfPureOld.Visible = False
        End If
    End Sub

    Private Sub CboPureOld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPureOld.Click
        Msf_MouseClick(Msf, e)

    End Sub

    Private Sub CboPureOld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPureOld.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfPureOld.Visible = True Then
                MsfPureOld_KeyDown(MsfPureOld, e)
            End If
        End If
    End Sub

    Private Sub CboPureOld_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPureOld.TextChanged
        If Trim(CboPureOld.Text) <> "" And MsfPureOld.Visible = True Then
            Dim i As Integer = 0

            With MsfPureOld
                For i = 1 To .Rows.Count - 1
                    On Error Resume Next
                    If UCase(CboPureOld.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboPureOld.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next

            End With
        End If
    End Sub

    Private Sub MsfMeltNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfMeltNo.KeyPress
        ' Refuses every typed character, so MsfMeltNo can be navigated but never edited by typing.
        e.Handled = True
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub MsfMeltNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfMeltNo.Click

    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Msf.MouseDoubleClick

        ' The Msf column decides the lookup: column 1 opens labs, column 3 old items and column 6
        ' old pure items. Each lookup has its own left edge.
        If Msf.Col = 1 Then '-------- LAB
            With MsfLab
                Dim RowIndex As Integer = 0
                RowIndex = Val(Msf.Row)
                ' The header row is treated as row 1. The top edge follows the row, so row 4 gives
                ' 4 × 25 + 142 = 242.
                If RowIndex = 0 Then RowIndex = 1
                .Top = (RowIndex * 25) + 142
                .Width = 550
                .Height = 225
                .Left = 25

                ' Position and size are set before this check. A second double-click therefore
                ' moves a lookup that is already open without reloading it.
                If .Visible = True Then Exit Sub
                .Visible = True

                Dim sid As New SqlConnection
                sid.ConnectionString = MainStr
                Dim STR As String = ""


                ' Lists non-deleted LAB customers in short-name order. The leading 0 Sno column is
                ' renumbered after the load.
                STR = "Select 0 Sno,Oper_ShName Lab,CusName Description,CusCode From Customer where isnull(de,'')<>'Y' and Category='LAB' Order by Lab"
                Dim hgf As New SqlDataAdapter(STR, sid)
                Dim nhgf As New DataSet
                ' The adapter opens and closes the connection itself around the fill, and a new
                ' DataSet is built on every load.
                hgf.Fill(nhgf, "SKOldItems" & Node_ID)
                ' Clearing the DataSource first makes the grid rebuild its columns from the new
                ' table before the widths below are applied.
                .DataSource = Nothing
                .DataSource = nhgf.Tables("SKOldItems" & Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                ' Column 3 holds the code. It stays hidden but is still read when Enter copies it
                ' into Msf.
                .Cols(3).Visible = False
                .Refresh()
                ' Replaces the query's placeholder 0 with row numbers 1 to n, skipping the fixed
                ' header row 0.
                For i As Integer = 1 To .Rows.Count - 1

                    .Item(i, 0) = i
                Next

                ' Moves focus to the combo so the user can type to search and press Enter to
                ' choose.
                CboLab.Focus()

            End With
        ElseIf Msf.Col = 3 Then '-------- SAPRODUCT

            With MsfSaProduct
                Dim RowIndex As Integer = 0
                RowIndex = Val(Msf.Row)

                If RowIndex = 0 Then RowIndex = 1
                .Top = (RowIndex * 25) + 142
                .Width = 550
                .Height = 225
                .Left = 227

                If .Visible = True Then Exit Sub
                .Visible = True

                Dim sid As New SqlConnection
                sid.ConnectionString = MainStr
                Dim STR As String = ""


                ' Lists active old items for the metal named in CboMetal, passed as a parameter
                ' rather than joined into the text. Items whose Active flag is null count as
                ' active.
                STR = "Select 0 Sno,OldShName Old,OldName Description,OldCode,Purity From OldItem where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) " _
                    & " order by oldshName"
                Dim hgf As New SqlDataAdapter(STR, sid)
                hgf.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                Dim nhgf As New DataSet
                hgf.Fill(nhgf, "SKOldItems" & Node_ID)
                .DataSource = Nothing
                .DataSource = nhgf.Tables("SKOldItems" & Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()
                For i As Integer = 1 To .Rows.Count - 1

                    .Item(i, 0) = i
                Next

                CboSASubName.Focus()

            End With
        ElseIf Msf.Col = 6 Then '--------OLD PURE

            With MsfPureOld
                Dim RowIndex As Integer = 0
                RowIndex = Val(Msf.Row)

                If RowIndex = 0 Then RowIndex = 1
                .Top = (RowIndex * 25) + 142
                .Width = 550
                .Height = 225
                ' Placed at the right-hand side, near Msf column 6. Its loading is otherwise the
                ' same as the old-item lookup.
                .Left = 525

                If .Visible = True Then Exit Sub
                .Visible = True

                Dim sid As New SqlConnection
                sid.ConnectionString = MainStr
                Dim STR As String = ""


                STR = "Select 0 Sno,OldShName Old,OldName Description,OldCode,Purity From OldItem where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) " _
                & " order by oldshName"
                Dim hgf As New SqlDataAdapter(STR, sid)
                hgf.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                Dim nhgf As New DataSet
                hgf.Fill(nhgf, "SKOldItems" & Node_ID)
                .DataSource = Nothing
                .DataSource = nhgf.Tables("SKOldItems" & Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()
                For i As Integer = 1 To .Rows.Count - 1

                    .Item(i, 0) = i
                Next

                CboPureOld.Focus()

            End With
        End If
    End Sub
End Class
