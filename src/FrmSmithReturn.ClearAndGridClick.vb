' Resets the smith-return entry form and links its grids. cls clears the customer, order and
' due-date fields and rebuilds the header rows of the three grids. Msf_Click filters MsfDetails so
' that it shows only the detail rows belonging to the selected Msf line. SnoFill renumbers a
' grid's visible rows after such filtering or other edits.
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

#Region "Cls Fn"
    Private Sub cls()
        
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        With Msf
            .Cols.Count = 22
            ' Setting the row count to 1 drops every data row and keeps only header row 0.
            ' Pointing Row at that header makes each following .Item(.Row, n) write a column
            ' caption.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 22
            .Item(.Row, 0) = "S.No" : .Cols(0).Width = 50
            ' Product cells are edited through the CboSASubName drop-down rather than by free
            ' typing.
            .Item(.Row, 1) = "Product" : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Qty" : .Cols(2).Width = 50
            .Item(.Row, 3) = "GrossWt" : .Cols(3).Width = 90
            .Item(.Row, 4) = "StoneWt" : .Cols(4).Width = 90
            .Item(.Row, 5) = "NetWt" : .Cols(5).Width = 90
            .Item(.Row, 6) = "Wastage" : .Cols(6).Width = 90
            .Item(.Row, 7) = "TotalWt" : .Cols(7).Width = 90
            .Item(.Row, 8) = "Purity" : .Cols(8).Width = 50
            .Item(.Row, 9) = "Was%" : .Cols(9).Width = 50
            .Item(.Row, 10) = "Nt Purity" : .Cols(10).Width = 50
            .Item(.Row, 11) = "PureWt" : .Cols(11).Width = 90
            .Item(.Row, 12) = "MC" : .Cols(12).Width = 90
            .Item(.Row, 13) = "StnAmount" : .Cols(13).Width = 90
            .Item(.Row, 14) = "HM" : .Cols(14).Width = 90
            .Item(.Row, 15) = "MU" : .Cols(15).Width = 35
            ' Columns 16 to 21 hold hidden keys for each line. Column 21 is the value that
            ' Msf_Click matches against the RNo column of MsfDetails.
            .Item(.Row, 16) = "SubCode" : .Cols(16).Visible = False
            .Item(.Row, 17) = "SubCode" : .Cols(17).Visible = False
            .Item(.Row, 18) = "CategoryCode" : .Cols(18).Visible = False
            .Item(.Row, 19) = "PurAcCode" : .Cols(19).Visible = False
            .Item(.Row, 20) = "Metal" : .Cols(20).Visible = False
            .Item(.Row, 21) = "Intlineset" : .Cols(21).Visible = False
        End With
        With MsfDetails
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 17
            .Item(.Row, 0) = "S.No" : .Cols(0).Width = 50
            ' RNo is hidden. It ties each detail row to the Msf line whose column 21 holds the
            ' same number.
            .Item(.Row, 1) = "RNo" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Size"
            .Item(.Row, 3) = "Range" : .Cols(3).Width = 50
            .Item(.Row, 4) = "Qty" : .Cols(4).Width = 50
            .Item(.Row, 5) = "NetWt" : .Cols(5).Width = 90
            .Item(.Row, 6) = "Method" : .Cols(6).Width = 90
            .Item(.Row, 7) = "Was%" : .Cols(7).Width = 50
            .Item(.Row, 8) = "FixWas" : .Cols(8).Width = 60
            .Item(.Row, 9) = "MCGm" : .Cols(9).Width = 75
            .Item(.Row, 10) = "MCPcs" : .Cols(10).Width = 75
            .Item(.Row, 11) = "DirPgm" : .Cols(11).Width = 75
            .Item(.Row, 12) = "Purity" : .Cols(12).Width = 75
            .Item(.Row, 13) = "Wastage" : .Cols(13).Width = 90
            .Item(.Row, 14) = "MC" : .Cols(14).Width = 90
            .Item(.Row, 15) = "HM" : .Cols(15).Width = 75
            .Item(.Row, 16) = "HmCharge" : .Cols(16).Width = 90

        End With
        ' Only the captions and column count are set here. Widths and visibility are left as they
        ' are.
        With MsfSmithTrans
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 17
            .Item(.Row, 0) = "S.No"
            .Item(.Row, 1) = "RNo"
            .Item(.Row, 2) = "Size"
            .Item(.Row, 3) = "Range"
            .Item(.Row, 4) = "Qty"
            .Item(.Row, 5) = "NetWt"
            .Item(.Row, 6) = "Method"
            .Item(.Row, 7) = "Was%"
            .Item(.Row, 8) = "FixWas"
            .Item(.Row, 9) = "MCGm"
            .Item(.Row, 10) = "MCPcs"
            .Item(.Row, 11) = "DirPgm"
            .Item(.Row, 12) = "Purity"
            .Item(.Row, 13) = "Wastage"
            .Item(.Row, 14) = "MC"
            .Item(.Row, 15) = "HM"
            .Item(.Row, 16) = "HmCharge"
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim i As Integer = 0
        With MsfDetails
            For i = 1 To .Rows.Count - 1
                ' Appending "" turns an empty cell into an empty string, and Val then reads it as
                ' 0. For example, if the selected Msf row has 3 in column 21, only detail rows
                ' with RNo 3 stay visible. Detail rows with an empty RNo show only when the
                ' selected row's key is also empty or 0.
                If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                    .Rows(i).Visible = True
                Else
                    .Rows(i).Visible = False
                End If
            Next
        End With
    End Sub
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' Passes the plain click EventArgs on to the mouse double-click handler.
        Msf_MouseDoubleClick(Msf, e)
    End Sub
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Sno, Row As Integer
        Dim Gsno As Double
        Row = 0 : Sno = 0 : Gsno = 0
        With MsfFill
            ' Starts at 1 to skip the header. With rows 1, 2 and 3, where row 2 is hidden, rows 1
            ' and 3 get 1 and 2, and row 2 keeps its old number.
            For Row = 1 To .Rows.Count - 1
                If .Rows(Row).Visible Then
                    Sno = Sno + 1
                    .Item(Row, 0) = Sno
                End If
            Next
            ' Moves to the last row even when it is hidden, then places the cursor in column 1 and
            ' gives the grid focus.
            .Row = .Rows.Count - 1
            .Col = 1 : .Focus()
        End With
    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
    End Sub
#End Region
End Class
