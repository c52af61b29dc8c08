' Builds the transfer grid MsfTransfer row by row, with a lookup grid MsfSaProduct for picking
' items. Double-clicking column 1 fills the lookup from SQL with the active sub-products of the
' metal chosen in CboMetal and their net weight balance. Typing in CboSASubName jumps the lookup
' to the first item that starts with the typed text. Pressing Enter copies the chosen lookup row
' into the current transfer row and then moves the transfer cursor through MsfTransfer_KeyDown.
' Calc runs on every Enter, so it must handle partly filled rows.
Imports System
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Drawing.Printing
Imports System.Math
Imports System.Management

Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    ''' <summary>
    ''' Escape only hides the lookup. Enter copies lookup columns 1, 3, 4, 6, 7 and 8 into transfer
    ''' columns 1, 4, 5, 6, 7 and 8 by index, so the two grids' column layouts must stay in step.
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            MsfTransfer.Item(MsfTransfer.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            MsfTransfer.Item(MsfTransfer.Row, 4) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            MsfTransfer.Item(MsfTransfer.Row, 5) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, 4) & ""), "0.00")
            MsfTransfer.Item(MsfTransfer.Row, 6) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 6) & "") 'Purity
            MsfTransfer.Item(MsfTransfer.Row, 7) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 7) & "") 'StockCategoryCode
            MsfTransfer.Item(MsfTransfer.Row, 8) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, 8) & "")  'Metal Type
            ' Sends the same Enter to the transfer grid so its cursor moves as if Enter were
            ' pressed there. The lookup only opens from column 1, so this normally lands on column
            ' 2 after a Calc.
            MsfTransfer_KeyDown(MsfTransfer, e)

            MsfTransfer.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enter moves column 1 to 2 to 3. Other columns move one to the right. F3 adds a row, and
    ''' Delete removes the current row only when RadioNew is checked.
    ''' </summary>
    Private Sub MsfTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTransfer.KeyDown
        With MsfTransfer
            If e.KeyCode = Keys.Enter Then
                If .Col = 3 Then
                    ' A new row is added only from the last row and only when columns 2 and 3 are
                    ' both positive. Val of a blank cell is 0, so an empty cell keeps the cursor
                    ' on column 3.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 2) & "") > 0 And Val(.Item(.Row, 3) & "") > 0 Then
                        Call Calc()
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                        Call Calc()
                        .Col = 3
                        .Focus()
                    End If
                ElseIf .Col = 1 Then
                    Call Calc()
                    .Col = 2
                    .Focus()
                ElseIf .Col = 2 Then
                    Call Calc()
                    .Col = 3
                    ' Pads column 2 to three decimals, e.g. "12.5" becomes "12.500".
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                    .Row = .Row
                    .Focus()
                Else
                    Call Calc()
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                If RadioNew.Checked = True Then
                    .Rows.Remove(.Row)
                    Calc()
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Places and fills the lookup only when the transfer cursor is in column 1.
    ''' </summary>
    Private Sub MsfTransfer_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfTransfer.MouseDoubleClick
        If MsfTransfer.Col = 1 Then
            Dim n As Integer
            n = 0
            With MsfSaProduct
                n = Val(MsfTransfer.Row)
                If n = 0 Then n = 1
                ' Row 0 counts as 1, giving Top 442. Row 4 gives 4*17+425 = 493, and because n > 3
                ' the height shrinks to 100.
                .Top = (n * 17) + 425
                .Width = 525
                If n > 3 Then
                    .Height = 100
                Else : .Height = 150
                End If
                .Left = 720
                ' The lookup is moved before this check, so a second call only repositions an open
                ' lookup and skips the query.
                If .Visible Then Exit Sub
                .Visible = True
                Dim cn As New SqlClient.SqlConnection
                cn.ConnectionString = MainStr
                cn.Open()
                Dim sql As String
                sql = ""
                SKCLEAR("SKOldSumCh" & Trim(Node_ID), BackCon)
                sql = "select sum(case when RecIss='R' then Weight Else -Weight end) Weight,SubCode into SKOldSumCh" & Trim(Node_ID) & _
                                " from " & TRANDB & ".Dbo.meltingtrans D where isnull(de,'')<>'Y' "
                sql = sql & " group by Subcode "
                sql = sql & " union all select sum(case when RecIss='R' then Weight Else -Weight end) Weight,SubCode from " & TRANDB & ".Dbo.DPurchase D where isnull(de,'')<>'Y' and RecIss='I' and Flag='D' and EntryPoint='SMITH ISSUE'  and isnull(BillType,'')='OLD' "
                sql = sql & " group by SubCode "

                ' If creation fails, the connection is released and the lookup hidden before
                ' leaving, so a later double-click runs the query again.
                If SKCREATE(sql, BackCon) = False Then cn.Dispose() : .Visible = False : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Ramesh") : Exit Sub

                ' Purity is taken from the first StockType reached through Product, ProductGroup
                ' and StockGroup. Weight sums this SubCode's rows in the per-node table, and a
                ' sub-product with no rows there gets NULL.
                sql = "Select 0 Sno,SubShName Item,SubProName Description,ProCode,(select top 1 Purity from StockType where StockTypeCode="
                sql = sql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                sql = sql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                sql = sql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))) Purity,(Select sum(Weight) from " & BACKDB & ".Dbo.SKOldSumCh" & Trim(Node_ID) & " where Subcode=D.SubCode) Weight,SubCode,(Select Top 1 Category from " & MAINDB & ".Dbo.Product where Procode=D.Procode) CategoryCode,(Select Top 1 MetalType from " & MAINDB & ".Dbo.Product where Procode=D.Procode) MetalType  From SubProduct D where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName))  order by Item"
                Dim cmd1 As New SqlClient.SqlDataAdapter(sql, cn)
                ' The metal name is passed as a parameter, while the database names and Node_ID
                ' are joined into the SQL text.
                cmd1.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                Dim ds As New DataSet

                ' The DataSet table name carries Node_ID, like the work table.
                cmd1.Fill(ds, "SKOldItems" & Node_ID)
                cn.Dispose()
                .DataSource = Nothing
                .DataSource = ds.Tables("SKOldItems" & Node_ID)
                .Cols(0).Width = 30
                .Cols(1).Width = 90
                .Cols(2).Width = 240
                .Cols(3).Visible = False
                .Cols(4).Width = 50
                .Cols(5).Width = 90
                .Cols(6).Visible = False
                .Refresh()

                Dim i As Integer
                i = 0

                ' Replaces the constant 0 in the Sno column with running numbers 1..n.
                For i = 1 To (.Rows.Count - 1)
                    .Item(i, 0) = i
                Next
                ' Focus moves to the combo so typing at once drives the search in
                ' CboSASubName_TextChanged.
                CboSASubName.Focus()
            End With
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' Clicking the combo reuses the double-click logic, so it does nothing unless the transfer
        ' cursor is in column 1.
        MsfTransfer_MouseDoubleClick(MsfTransfer, e)
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                ' Enter in the combo picks whichever lookup row the search last highlighted.
                Call MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then
                MsfSaProduct.Focus()
            End If
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        Dim i As Integer
        ' Blank text or a hidden lookup leaves the selection unchanged.
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            With MsfSaProduct
                i = 0
                For i = 1 To (.Rows.Count - 1)
                    On Error Resume Next
                    ' The match ignores case and compares the typed text with the same-length
                    ' start of the trimmed item. "gol" matches "GOLD RING", and only the first
                    ' match is selected.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then
                        .Row = i
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub TxtTransferQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransferQty.KeyDown
        ' Marking every key as handled keeps this box from being changed by typing, so its text
        ' comes only from code.
        e.Handled = True
    End Sub

    Private Sub TxtTransferQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTransferQty.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTransferQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransferQty.TextChanged

    End Sub

    ''' <summary>
    ''' Like the quantity box, this one ignores all typed keys.
    ''' </summary>
    Private Sub TxtTransferWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransferWeight.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTransferWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTransferWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTransfer.Click

    End Sub

    ''' <summary>
    ''' The number box also ignores typing, so only code sets it.
    ''' </summary>
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRecIssNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecIssNo.TextChanged

    End Sub

End Class
