' Runs the pop-up product pickers for the tagged and non-tagged grids and the radio buttons that
' lock both grids. FillProduct positions MsfPaProduct under the current MsfTaged row, shows it and
' loads sub-products for the chosen metal. Typing in CboPaSubName or CboSaNonTaged moves the
' visible picker's current row to the first prefix match. Enter copies the picked row's values
' into the current grid row and passes the same key event on. Escape only hides the picker. A
' picker's Visible flag also marks it as already loaded.
Imports System.Data.SqlClient

Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Val turns an empty or non-numeric cell into 0, and appending "" turns a Nothing cell into an
    ''' empty string first.
    ''' </summary>
    Private Sub MsfNonTagProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfNonTagProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfNonTagProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            MsfNonTaged.Item(MsfNonTaged.Row, 2) = (MsfNonTagProduct.Item(MsfNonTagProduct.Row, 1) & "")
            MsfNonTaged.Item(MsfNonTaged.Row, 1) = Val(MsfNonTagProduct.Item(MsfNonTagProduct.Row, 3) & "")
            ' Column 3 of the picked row goes into both column 1 and column 7 of the target row.
            MsfNonTaged.Item(MsfNonTaged.Row, 7) = Val(MsfNonTagProduct.Item(MsfNonTagProduct.Row, 3) & "")
            MsfNonTaged.Item(MsfNonTaged.Row, 8) = Val(MsfNonTagProduct.Item(MsfNonTagProduct.Row, 4) & "")
            ' The forwarded event still carries Keys.Enter, so MsfNonTaged_KeyDown sees an Enter
            ' on the row that now holds the copied values.
            MsfNonTaged_KeyDown(MsfNonTaged, e)
            MsfNonTaged.Focus()
            MsfNonTagProduct.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both radio handlers read RadioBarYes.Checked rather than which button was clicked. Either
    ''' click therefore gives the same result: both grids are disabled when Yes is checked and
    ''' enabled otherwise.
    ''' </summary>
    Private Sub RadioBarNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBarNo.Click
        If RadioBarYes.Checked = True Then
            MsfTransfer.Enabled = False
            MsfNonTaged.Enabled = False
        Else
            MsfTransfer.Enabled = True
            MsfNonTaged.Enabled = True
        End If
    End Sub

    Private Sub RadioBarYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBarYes.Click
        If RadioBarYes.Checked = True Then
            MsfTransfer.Enabled = False
            MsfNonTaged.Enabled = False
        Else
            MsfTransfer.Enabled = True
            MsfNonTaged.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Type-ahead compares the typed text, ignoring case, with the same-length prefix of each
    ''' trimmed column 1 value and selects the first match. For example, "ri" matches "Ring" because
    ''' Mid("Ring",1,2) is "Ri". Row 0 is never checked.
    ''' </summary>
    Private Sub CboSaNonTaged_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaNonTaged.TextChanged
        Dim I As Integer
        If Trim(CboSaNonTaged.Text) <> "" And MsfNonTagProduct.Visible = True Then
            With MsfNonTagProduct
                For I = 1 To MsfNonTagProduct.Rows.Count - 1
                    ' An error while comparing a row is passed over, and the loop moves on to the
                    ' next row.
                    On Error Resume Next
                    If UCase(CboSaNonTaged.Text) = UCase(Mid(Trim(MsfNonTagProduct.Item(I, 1) & ""), 1, Len(CboSaNonTaged.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub
    Private Sub CboBranchS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchS.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list ordered by code. A branch is listed unless Active is 'N',
            ' so a null Active counts as active.
            CboBranchS = conset.FillComboBox(CboBranchS, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Code", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboBranchS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchS.SelectedIndexChanged
        ' Every change of the selected branch calls cls.
        cls()
    End Sub

    Private Sub MsfNonTaged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfNonTaged.Click
    End Sub

    Private Sub MsfTaged_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfTaged.MouseDoubleClick
        ' The picker opens only when the double-click leaves column 3 current.
        If MsfTaged.Col = 3 Then FillProduct()
    End Sub
    Private Sub FillProduct()
        Dim Con As SqlConnection
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim I As Integer
        Dim Sql As String
        Dim RowPos As Integer
        With MsfPaProduct
            RowPos = 0
            RowPos = Val(MsfTaged.Row)
            If RowPos = 0 Then RowPos = 1
            ' Row 4 gives Top = 4*17+175 = 243 with height 200. Row 0 is treated as row 1, giving
            ' Top 192 with height 250.
            .Top = RowPos * 17 + 175
            .Width = 525
            If RowPos > 3 Then
                .Height = 200
            Else
                .Height = 250
            End If
            .Left = 175
            ' If the picker is already visible, a second call only repositions it and does not
            ' query again.
            If .Visible = True Then Exit Sub
            .Visible = True

            Con = New SqlConnection
            Con.ConnectionString = MainStr
            Con.Open()
            Sql = ""

            Sql = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
            Sql = Sql & " where isnull(Active,'')<>'N' and isnull(Taged,'')<>'Y' "
            Sql = Sql & " and isnull(SubCode,0) in((select subcode from subproduct where ProCode in(select ProCode from Product where ProductGroupCode in(select ProductGroupCode from productGroup where StockGroupCode in(select StockGroupCode from StockGroup where StockTypeCode in(select StockTypeCode from StockType where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from Metal where MetalCode=@MetalCode)) and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N')) "
            Sql = Sql & " order by SubShName"

            Da = New SqlDataAdapter(Sql, Con)
            ' The parameter is the first character of the trimmed CboMetal text.
            Da.SelectCommand.Parameters.AddWithValue("@MetalCode", Mid(Trim(CboMetal.Text), 1, 1))
            Ds = New DataSet
            Try
                Da.Fill(Ds, "SKSalProduct" & Node_ID)
            Finally
                Con.Close()
            End Try
            ' Clearing DataSource first makes the grid bind again to the new table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSalProduct" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 100
            .Cols(2).Width = 350
            ' SubCode stays hidden but is the value Enter copies out.
            .Cols(3).Visible = False
            .Refresh()
            ' The SNo column, selected as 0, is overwritten with row numbers starting at 1.
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next
            CboPaSubName.Focus()
        End With
    End Sub

    Private Sub CboPaSubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPaSubName.Click
        ' Reusing the double-click handler means a click opens the picker only when MsfTaged's
        ' current column is 3.
        MsfTaged_MouseDoubleClick(MsfTaged, e)

    End Sub

    Private Sub CboPaSubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPaSubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfPaProduct.Visible = True Then MsfPaProduct_KeyDown(MsfPaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfPaProduct.Visible = True Then MsfPaProduct.Focus()
        End If
    End Sub

    Private Sub CboPaSubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboPaSubName.KeyPress
        ' Any key press opens the picker when hidden, without checking MsfTaged's column.
        If MsfPaProduct.Visible = False Then FillProduct()
    End Sub

    Private Sub CboPaSubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPaSubName.TextChanged
        Dim I As Integer
        If Trim(CboPaSubName.Text) <> "" And MsfPaProduct.Visible = True Then
            With MsfPaProduct
                For I = 1 To MsfPaProduct.Rows.Count - 1
                    On Error Resume Next
                    ' Same prefix search as the non-tagged combo, but it matches against column 2,
                    ' the description.
                    If UCase(CboPaSubName.Text) = UCase(Mid(Trim(MsfPaProduct.Item(I, 2) & ""), 1, Len(CboPaSubName.Text))) Then
                        .Row = I
                        .Col = 1
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub MsfPaProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfPaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            MsfPaProduct.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' The hidden SubCode in column 3 is written as a number to MsfTaged column 2 and to
            ' TxtTagNo. The Enter event is then handed to TxtTagNo_KeyDown, which runs before the
            ' picker hides.
            MsfTaged.Item(MsfTaged.Row, 2) = Val(MsfPaProduct.Item(MsfPaProduct.Row, 3) & "")
            Me.TxtTagNo.Text = Val(MsfPaProduct.Item(MsfPaProduct.Row, 3) & "")
            TxtTagNo_KeyDown(TxtTagNo, e)
            MsfPaProduct.Visible = False
        End If
    End Sub

    Private Sub MsfTaged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.Click
    End Sub

    Private Sub MsfOldItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfOldItem.Click
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
    End Sub

    Private Sub TxtTransferWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTransferWeight.TextChanged
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
    End Sub
End Class
