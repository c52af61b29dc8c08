' Switches the order-issue form between new entry and viewing saved issues. New entry clears the
' MsfSA grid and rebuilds it with 21 columns and a caption row. It then picks or focuses the cash
' counter, loads the session date, proposes the next issue number and runs Calc. Modify and show
' both call FillView, which sets EntMode to 3 and fills MsfView with saved smith order issues.
' ViewShowTF stays false while MsfView is being rebuilt.
Imports System.Data.SqlClient
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Dr, DR1 As SqlDataReader

        ' EntMode 1 marks new entry, while FillView sets 3.
        EntMode = 1
        TxtStaffName.Text = ""
        CmbParty.Text = ""
        IntLineSet = 0
        With MsfSA
            .Clear()
            .Cols.Count = 21
            ' Only row 0 remains, and it receives the column captions below, so line data starts
            ' at row 1.
            .Rows.Count = 1
            .Row = .Rows.Count - 1

            .Cols.Item(0).Width = 40
            .Cols.Item(1).Width = 100
            .Cols.Item(2).Width = 200
            .Cols.Item(3).Width = 75
            .Cols.Item(4).Width = 100
            ' Hidden columns still carry per-line codes and references, such as Procode, Subcode,
            ' RecIssNo and Branch.
            .Cols.Item(5).Visible = False
            .Cols.Item(6).Visible = False
            .Cols.Item(7).Width = 250
            .Cols.Item(8).Width = 100
            .Cols.Item(9).Width = 100
            .Cols.Item(10).Visible = False
            .Cols.Item(11).Visible = False
            .Cols.Item(12).Visible = False
            .Cols.Item(13).Visible = False
            .Cols.Item(14).Visible = False
            .Cols.Item(15).Visible = False
            .Cols.Item(16).Visible = False
            .Cols.Item(17).Visible = False
            .Cols.Item(18).Visible = False
            .Cols.Item(19).Visible = False
            .Cols.Item(20).Visible = False

            ' Product cells are edited through CboSASubName and due-date cells through DtpDueDate.
            .Cols.Item(1).Editor = CboSASubName
            .Cols.Item(9).Editor = DtpDueDate

            .Item(.Row, 0) = "Rno"
            .Item(.Row, 1) = "ProductName"
            .Item(.Row, 2) = "Description"
            .Item(.Row, 3) = "Pieces"
            .Item(.Row, 4) = "Weight"
            .Item(.Row, 5) = "DustWt"
            .Item(.Row, 6) = "Netweight"
            .Item(.Row, 7) = "Remarks"
            .Item(.Row, 8) = "OrderNo"
            .Item(.Row, 9) = "DueDate"
            .Item(.Row, 10) = "Procode"
            .Item(.Row, 11) = "Subcode"
            .Item(.Row, 12) = "Metal"
            .Item(.Row, 13) = "CategoryCode"
            .Item(.Row, 14) = "OrderNo"
            .Item(.Row, 15) = "IntLineSet"
            .Item(.Row, 16) = "RecIssNo"
            .Item(.Row, 17) = "RefNo"
            .Item(.Row, 18) = "YearControl"
            .Item(.Row, 19) = "Branch"
            .Item(.Row, 20) = "RDate"

            .Focus()
        End With
        ' A blank counter with exactly one entry is filled in automatically and its KeyDown
        ' handler runs as if confirmed. With any other count the user must choose, so focus moves
        ' there.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If

        ' The latest CurDate for project 4 becomes the bill date. A null date only sets DateValid
        ' to False and leaves the form open, but no row at all closes the form.
        Dr = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Dr.Read Then
            If Trim(Dr("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(Dr("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        ' The reader is closed before the next SKDATA call on the same TranCon.
        If Dr.IsClosed = False Then Dr.Close()

        ' Starting from 0 means a missing BControl row or a null SOrdIssNO yields issue number 1,
        ' and a stored 57 yields 58.
        TxtRecIssNo.Text = 0

        DR1 = SKDATA("Select * from BControl", TranCon)
        If DR1.Read Then
            If DR1.Item("SOrdIssNO") IsNot DBNull.Value Then
                TxtRecIssNo.Text = Val(DR1.Item("SOrdIssNO"))
            End If
        End If
        If DR1.IsClosed = False Then DR1.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        Calc()
        CboCategory.Focus()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click


    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Totals are recalculated every time the current cell moves.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Calc()
    End Sub


    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillView()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

    Private Sub FillView()
        EntMode = 3
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()

        Dim QryStockView As String
        Dim ProdCon As New SqlConnection
        ProdCon.ConnectionString = TranStr
        ProdCon.Open()
        QryStockView = ""
        Dim strJRSMith As String
        strJRSMith = " JewelRepairSmith"
        ' The query keeps rows not marked deleted, with order numbers starting "JO", RecIss 'I'
        ' and the order smith issue entry point. The staff short name is looked up from the
        ' Operator table in MAINDB.
        QryStockView = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & strJRSMith & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and RecIss='I' and EntryPoint='ORDER SMITH ISSUE' "
        ' Grouping folds the item lines of one issue into a single row per issue.
        QryStockView = QryStockView & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        QryStockView = QryStockView & " order by RDate Desc, RecIssNo Desc"
        Dim ProdDA As New SqlDataAdapter(QryStockView, ProdCon)
        Dim ProdDS As New DataSet
        ' The table name is suffixed with Node_ID, and the grid binds to that same name.
        ProdDA.Fill(ProdDS, "SKOrdSmithIssView" & Node_ID)
        ProdCon.Close()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = ProdDS.Tables("SKOrdSmithIssView" & Node_ID)
            .Refresh()
            .Cols.Item(0).Width = 100
            .Cols.Item(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols.Item(1).Width = 100

            Dim i As Integer = 0
            ' Only BillNo and BillDate remain visible, while the other fields stay in the bound
            ' table.
            For i = 2 To .Cols.Count - 1
                .Cols.Item(i).Visible = False
            Next
            ' The earlier selection in CurViewRow is restored only while that row still exists.
            If CurViewRow <= MsfView.Rows.Count - 1 Then MsfView.Row = CurViewRow
            MsfView.Col = 0
            MsfView.Focus()
        End With
        ViewShowTF = True
    End Sub
End Class
