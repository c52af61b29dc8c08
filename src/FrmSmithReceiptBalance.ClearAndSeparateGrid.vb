' Runs data entry for a smith receipt balance screen: clearing the form, numbering grid rows, and
' keyboard and mouse handling for the old-item grid and its lookup popup. cls rebuilds three grids
' to header-only. Choosing an old item double-clicks open MsfSaProduct, which loads items for the
' chosen metal; typing in CboSASubName moves its highlight and Enter copies the row back into
' MsfSeperate. After grid edits the handlers call CalC, and saving only proceeds when CalC leaves
' SaveYN set to True.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub cls()
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        TxtOpAmt.Text = ""
        TxtOpWeight.Text = ""
        TxtReceiptAmt.Text = ""
        TxtReceiptPureWt.Text = ""
        TxtIssueAmt.Text = ""
        TxtIssuePureWt.Text = ""
        TxtRate.Text = ""
        TxtCurAmt.Text = ""
        TxtCurWt.Text = ""
        With MsfSeperate
            ' Setting the row count to 1 drops every data row and keeps header row 0; Row is then
            ' 0, so the captions below are written into that header row.
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Old Item"
            ' Column 1 is edited through CboSASubName, whose text drives the lookup popup.
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Weight"
            .Item(.Row, 3) = "Purity"
            .Item(.Row, 4) = "PureWeight"
            .Item(.Row, 5) = "OldCode"
            .Cols(5).Visible = False
            .Cols(0).Width = 50
            .Cols(1).Width = 200
            .Cols(2).Width = 100
            .Cols(3).Width = 75
            .Cols(4).Width = 100
            .Cols(5).Visible = False
        End With
        With MsfTagNonTag
            .Rows.Count = 1
            ' Columns 12 to 20 carry values that are not shown; only column 12 gets a caption.
            .Cols.Count = 21
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "BarCode"
            .Cols(1).Editor = TxtTagNo
            .Item(.Row, 2) = "P"
            .Item(.Row, 3) = "Product"
            .Item(.Row, 4) = "Qty"
            .Item(.Row, 5) = "GrossWt"
            .Item(.Row, 6) = "StoneWt"
            .Item(.Row, 7) = "NetWt"
            .Item(.Row, 8) = "Purity"
            .Item(.Row, 9) = "PureWt"
            .Item(.Row, 10) = "Rate"
            .Item(.Row, 11) = "Amount"
            .Item(.Row, 12) = "SubCode"
            .Cols(0).Width = 50
            .Cols(1).Width = 125
            .Cols(2).Width = 50
            .Cols(3).Width = 150
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 75
            .Cols(9).Width = 100
            .Cols(10).Width = 100
            .Cols(11).Width = 125
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
        End With
        With MsfAmount
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "A/c"
            ' The account column is edited through CboSaAmount; CusCode in column 5 stays hidden.
            .Cols(1).Editor = CboSaAmount
            .Item(.Row, 2) = "Amount"
            .Item(.Row, 3) = "ChequeNo"
            .Item(.Row, 4) = "ChequeDate"
            .Item(.Row, 5) = "CusCode"
            .Cols(0).Width = 50
            .Cols(1).Width = 350
            .Cols(2).Width = 100
            .Cols(3).Width = 150
            .Cols(4).Width = 150
            .Cols(5).Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Renumbers column 0 over visible data rows only, so hidden rows leave no gaps. For example,
    ''' if row 2 is hidden, rows 1 and 3 become 1 and 2. Afterwards the cursor goes to column 1 of
    ''' the last row.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim RowNo As Integer = 0
        Dim Cnt As Integer = 0
        Dim CalcFld As Double = 0
        With MsfFill
            For RowNo = 1 To .Rows.Count - 1
                If .Rows(RowNo).Visible Then
                    Cnt += 1
                    .Item(RowNo, 0) = Cnt
                End If
            Next
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With
    End Sub
    Private Sub MsfSeperate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSeperate.KeyDown
        With MsfSeperate
            If e.KeyCode = Keys.Enter Then
                ' Enter on the last column adds a new row only when the cursor is on the last row
                ' and its weight is above zero. Otherwise the weight and pure weight are
                ' reformatted and the cursor returns to purity.
                If .Col = .Cols.Count - 1 Then
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 2) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                        ' Pure weight is weight times purity over 100, at three decimals: 10 and
                        ' 91.6 give 9.160.
                        .Item(.Row, 4) = Format(Val((Val(.Item(.Row, 2) & "")) * (Val(.Item(.Row, 3) & ""))) / 100, "0.000")
                        .Col = 3
                        .Focus()
                    End If
                ElseIf .Col = 2 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val((Val(.Item(.Row, 2) & "")) * (Val(.Item(.Row, 3) & ""))) / 100, "0.000")
                    .Col = 3
                    .Focus()
                ElseIf .Col = 3 Then
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Item(.Row, 4) = Format(Val((Val(.Item(.Row, 2) & "")) * (Val(.Item(.Row, 3) & ""))) / 100, "0.000")
                    ' After recomputing, the cursor jumps to the last column and the handler calls
                    ' itself again, so the add-row-or-return logic above runs.
                    .Col = .Cols.Count - 1
                    .Focus()
                    MsfSeperate_KeyDown(MsfSeperate, E1)
                Else
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
                ' Totals are recalculated after every Enter, whichever branch ran.
                Call CalC()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete removes the current row; F3 appends an empty row. Both recalculate
                ' totals.
                .Rows.Remove(.Row)
                Call CalC()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Call CalC()
            End If
        End With
    End Sub
    Private Sub MsfSeperate_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSeperate.KeyPressEdit
        With MsfSeperate
            ' Blocks typing in columns 4 and 5, the pure weight and hidden code, which are only
            ' filled by code.
            If .Col > 3 And .Col < 7 Then e.Handled = True
        End With
    End Sub
    Private Sub MsfSeperate_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSeperate.MouseDoubleClick
        If MsfSeperate.Col = 1 Then
            With MsfSaProduct
                Dim Con As SqlConnection
                Dim Da As SqlDataAdapter
                Dim ds As DataSet
                Dim strSql As String
                Dim i As Integer
                Dim k As Integer
                i = 0
                i = Val(MsfSeperate.Row)
                If i = 0 Then
                    i = 1
                End If
                ' The popup is placed under the current row, 17 pixels per row plus 30: row 3
                ' gives 81. Row 0 is treated as 1, giving 47.
                .Top = (i * 17) + 30
                .Width = 550
                .Height = 225
                .Left = 15
                ' If the popup is already open, it is only repositioned and the data is not
                ' reloaded.
                If .Visible = True Then Exit Sub
                .Visible = True
                Con = New SqlConnection
                Con.ConnectionString = MainStr
                Con.Open()
                strSql = ""
                ' Lists active old items for the metal named in CboMetal, ordered by short name.
                ' Sno is returned as 0 and numbered below; grid columns are 0 Sno, 1 short name, 2
                ' description, 3 code, 4 purity.
                strSql = "Select 0 Sno,OldShName Old,OldName Description,OldCode,Purity From OldItem where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from " & MAINDB & ".dbo.Metal where MetalName=@MetalName)  order by oldshName"
                Da = New SqlDataAdapter(strSql, Con)
                Da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                ds = New DataSet
                ' The table name carries Node_ID, and the same name is used to bind the grid on
                ' the next lines.
                Da.Fill(ds, "SKOldItems" & Node_ID)
                Con.Close()
                .DataSource = Nothing
                .DataSource = ds.Tables("SKOldItems" & Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()
                k = 0
                For k = 1 To .Rows.Count - 1
                    .Item(k, 0) = k
                Next
                ' Focus goes to the column editor so typing filters the popup through
                ' CboSASubName_TextChanged.
                CboSASubName.Focus()
            End With
        End If
    End Sub
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Copies the highlighted item's short name, code and purity (two decimals) into the
            ' current separate-grid row. It then forwards this Enter key to the grid handler,
            ' which moves on from column 1 to weight when the cursor is still there.
            MsfSeperate.Item(MsfSeperate.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfSeperate.Item(MsfSeperate.Row, 5) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            MsfSeperate.Item(MsfSeperate.Row, 3) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, 4) & ""), "0.00")
            MsfSeperate_KeyDown(MsfSeperate, e)
            MsfSeperate.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                ' Enter in the column editor takes the row highlighted in the popup; Down moves
                ' focus into the popup so the user can browse it.
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If
    End Sub
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then
        End If
    End Sub
    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            With MsfSaProduct
                Dim i As Integer
                For i = 1 To .Rows.Count - 1
                    ' Errors inside the loop are skipped and the search goes on with the next
                    ' statement.
                    On Error Resume Next
                    ' Case-insensitive prefix match on the short name column. The first matching
                    ' row, counting from the first data row, is selected.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Comparisons bind before And, so this minimizes every open form except one tagged
            ' mainform and this form itself.
            If Trim(frm.Tag) = "mainform" = False And Trim(frm.Name) = Me.Name = False Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' SaveYN is cleared first so that only CalC, run here, can allow the save; otherwise the
        ' totals are reported as not matching.
        SaveYN = False
        CalC()
        If SaveYN = True Then
            Save()
        Else
            MsgBox("Not Tally")
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
