' Switches the smith order receipt form between entry modes. The New radio button sets EntMode to
' 1 and clears the fields. It then rebuilds the 30-column header row of MsfSA, settles the cash
' counter and loads the session date. Finally it proposes the next receipt number from BControl
' and calls Calc. The Modify and Show buttons both call FillView, which sets EntMode to 3 and
' binds a grouped list of saved receipts to MsfView. ViewShowTF is False while that grid is being
' rebound and True once it is ready.
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        PanelFind.Visible = False
        TxtStaffName.Text = ""
        TxtOrderNo.Text = ""
        CmbParty.Text = ""
        IntLineSet = 0

        ' Rows.Count set to 1 leaves only the header row, so .Row (Rows.Count - 1) is row 0.
        ' Columns 9 to 20, 28 and 29 are hidden and hold per-line codes alongside the visible
        ' values.
        With MsfSA
            .Clear()
            .Cols.Count = 30
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Cols(0).Width = 40
            .Item(.Row, 1) = "ProductName"
            .Cols(1).Width = 100
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Description"
            .Cols(2).Width = 200
            .Item(.Row, 3) = "Pieces"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "Weight"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "DustWt"
            .Item(.Row, 6) = "Recweight"
            .Item(.Row, 7) = "Remarks"
            .Cols(7).Width = 200
            .Item(.Row, 8) = "OrderNo"
            .Cols(8).Width = 100
            .Item(.Row, 9) = "DueDate"
            .Cols(9).Visible = False
            .Cols(9).Editor = DtpDueDate
            .Item(.Row, 10) = "Procode"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "Subcode"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "Metal"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "CategoryCode"
            .Cols(13).Visible = False
            ' The captions repeat: "OrderNo" is at columns 8 and 14, and "Rate" at 26 and 28. Read
            ' these cells by column index, not by caption.
            .Item(.Row, 14) = "OrderNo"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "IntLineSet"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "RecIssNo"
            .Cols(16).Visible = False
            .Item(.Row, 17) = "RefNo"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "YearControl"
            .Cols(18).Visible = False
            .Item(.Row, 19) = "Branch"
            .Cols(19).Visible = False
            .Item(.Row, 20) = "RDate"
            .Cols(20).Visible = False

            .Item(.Row, 21) = "Wastage"
            .Cols(21).Width = 75
            .Item(.Row, 22) = "AddWt"
            .Cols(22).Width = 75
            .Item(.Row, 23) = "TotWt"
            .Cols(23).Width = 75
            .Item(.Row, 24) = "Making"
            .Cols(24).Width = 75
            .Item(.Row, 25) = "Cus_Charge"
            .Cols(25).Width = 75

            .Item(.Row, 26) = "Rate"
            .Cols(26).Width = 75
            .Item(.Row, 27) = "Amount"
            .Cols(27).Width = 75

            .Item(.Row, 28) = "Rate"
            .Cols(28).Visible = False

            .Item(.Row, 29) = "SmithCode"
            .Cols(29).Visible = False
            .Focus()

        End With
        ' A blank counter with exactly one item is filled in and its KeyDown handler runs as if a
        ' key were pressed. With several items, focus waits for the user to choose. An existing
        ' value runs the handler directly.
        With CboCashCounter
            If Trim(.Text) = "" Then
                If (.Items.Count = 1) Then
                    .Text = .Items.Item(0)
                    CboCashCounter_KeyDown(CboCashCounter, E1)
                Else
                    .Focus()
                End If
            Else
                CboCashCounter_KeyDown(CboCashCounter, E1)
            End If
        End With
        Dim RdDate As SqlClient.SqlDataReader
        ' The latest CurDate for ProjectCode 4 becomes the bill date. A null date shows a message
        ' and sets DateValid to False. No row at all shows a message and closes the form.
        RdDate = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If (RdDate.Read) Then
            If (Trim(RdDate.Item("Dates") & "") <> "") Then
                DtpBillDate.Value = Format(RdDate.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed") : DateValid = False
            End If
        Else
            MsgBox("Date Session Failed") : Me.Close()
        End If
        If Not RdDate.IsClosed Then RdDate.Close()

        ' The number starts at 0 and takes SOrdRecNO from the first BControl row when it is not
        ' null, then adds 1. A stored 57 gives 58, while a null value or no row gives 1.
        TxtRecIssNo.Text = 0
        Dim RdRecIssNo As SqlClient.SqlDataReader
        RdRecIssNo = SKDATA("Select * from BControl", TranCon)
        If (RdRecIssNo.Read) Then
            If (RdRecIssNo.Item("SOrdRecNO") Is DBNull.Value) = False Then TxtRecIssNo.Text = Val(RdRecIssNo.Item("SOrdRecNO"))
        End If
        If Not RdRecIssNo.IsClosed Then RdRecIssNo.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        Calc()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Calc runs again every time the current cell moves in the grid.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Calc()
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillView()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub
    ''' <summary>
    ''' Uses its own connection, opened for the fill and closed before binding. The grid is cleared
    ''' first so the old rows do not show while the query runs.
    ''' </summary>
    Private Sub FillView()
        EntMode = 3
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()
        Dim CONRE As New SqlClient.SqlConnection
        CONRE.ConnectionString = TranStr
        CONRE.Open()
        Dim CmdRe As SqlClient.SqlDataAdapter
        Dim DsRe As DataSet
        Dim StrQry As String = ""
        Dim SysName = " JewelRepairSmith"

        ' Keeps rows with de not 'Y', an order number starting with 'JO', RecIss 'R' and this
        ' entry point. Staff name comes from the operator table in the MAINDB database. Grouping
        ' folds the line rows of a receipt into one row. BillNo here is RecIssNo, and the stored
        ' BillNo appears as BillNos.
        StrQry = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & SysName & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and RecIss='R' and EntryPoint='ORDER SMITH RECEIPT' "

        StrQry = StrQry & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        ' Newest receipt date first, then the highest receipt number within a date.
        StrQry = StrQry & " order by RDate Desc, RecIssNo Desc"

        CmdRe = New SqlClient.SqlDataAdapter(StrQry, CONRE)
        DsRe = New DataSet
        ' The table name carries Node_ID, and the binding below uses that same name.
        CmdRe.Fill(DsRe, "SKRepSmithRecView" & Node_ID)
        CONRE.Close()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = DsRe.Tables("SKRepSmithRecView" & Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            ' Only BillNo and BillDate stay visible. The hidden columns remain in the bound table
            ' for reading the selected receipt.
            For I As Integer = 2 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
            ' CurViewRow is restored only while it is within the new row count. Otherwise the grid
            ' keeps its default row.
            If Not (CurViewRow > MsfView.Rows.Count - 1) Then MsfView.Row = CurViewRow
            MsfView.Col = 0
            MsfView.Focus()
        End With

        ViewShowTF = True
    End Sub
End Class
