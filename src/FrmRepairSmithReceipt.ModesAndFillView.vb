' Prepares the repair smith receipt form for either entering a new receipt or browsing saved ones.
' Clicking New clears the header, rebuilds the 32-column MsfSA grid header, settles the cash
' counter, and reads the bill date from DateSession. It then takes the next receipt number from
' BControl and calls Calc. Modify and Show both call FillView, which loads one row per saved
' receipt into MsfView. EntMode, ViewShowTF, CurViewRow and Node_ID are form-level state shared
' with the rest of the class.
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim BColCmd As SqlClient.SqlDataReader
        Dim NDCmd As SqlClient.SqlDataReader
        ' EntMode 1 marks new entry; FillView sets it to 3 for view and modify.
        EntMode = 1 : PanelFind.Visible = False
        TxtStaffName.Text = ""
        TxtRepairNo.Text = "" : CmbParty.Text = "" : IntLineSet = 0
        With MsfSA
            .Clear()
            ' With Rows.Count set to 1, only the header row is left, and .Row becomes 0, so each
            ' Item(.Row, n) below writes a column caption.
            .Cols.Count = 32 : .Rows.Count = 1 : .Row = MsfSA.Rows.Count - 1
            .Item(.Row, 0) = "Rno" : .Cols(0).Width = 40
            .Item(.Row, 1) = "ProductName" : .Cols(1).Width = 100 : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Description" : .Cols(2).Width = 200
            .Item(.Row, 3) = "Pieces" : .Cols(3).Width = 75
            .Item(.Row, 4) = "Weight" : .Cols(4).Width = 100
            .Item(.Row, 5) = "DustWt"
            .Item(.Row, 6) = "Recweight"
            .Item(.Row, 7) = "Remarks" : .Cols(7).Width = 200
            .Item(.Row, 8) = "RepairNo" : .Cols(8).Width = 100
            ' This column is hidden but still uses the date picker as its cell editor.
            .Item(.Row, 9) = "DueDate" : .Cols(9).Visible = False : .Cols(9).Editor = DtpDueDate
            .Item(.Row, 10) = "Procode" : .Cols(10).Visible = False
            .Item(.Row, 11) = "Subcode" : .Cols(11).Visible = False
            .Item(.Row, 12) = "Metal" : .Cols(12).Visible = False
            .Item(.Row, 13) = "CategoryCode" : .Cols(13).Visible = False
            .Item(.Row, 14) = "OrderNo" : .Cols(14).Visible = False
            .Item(.Row, 15) = "IntLineSet" : .Cols(15).Visible = False
            .Item(.Row, 16) = "RecIssNo" : .Cols(16).Visible = False
            .Item(.Row, 17) = "RefNo" : .Cols(17).Visible = False
            .Item(.Row, 18) = "YearControl" : .Cols(18).Visible = False
            .Item(.Row, 19) = "Branch" : .Cols(19).Visible = False
            .Item(.Row, 20) = "RDate" : .Cols(20).Visible = False
            .Item(.Row, 21) = "Wastage" : .Cols(21).Width = 75
            .Item(.Row, 22) = "AddWt" : .Cols(22).Width = 75
            .Item(.Row, 23) = "TotWt" : .Cols(23).Width = 75
            .Item(.Row, 24) = "Making" : .Cols(24).Width = 75
            .Item(.Row, 25) = "Cus_Charge" : .Cols(25).Width = 75
            .Item(.Row, 26) = "Rate" : .Cols(26).Width = 75
            .Item(.Row, 27) = "Amount" : .Cols(27).Width = 75
            .Item(.Row, 28) = "Rate" : .Cols(28).Visible = False
            .Item(.Row, 29) = "SmithCode" : .Cols(29).Visible = False
            .Item(.Row, 30) = "SmithPurity"
            .Item(.Row, 31) = "SmithPureWeight"
            .Focus()
        End With
        ' If the counter is blank and exactly one item exists, that item is chosen and its KeyDown
        ' handler runs. If the counter is blank otherwise, focus moves to the box so the user can
        ' pick one. A counter already filled reruns the handler.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0) : CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If

        ' The latest CurDate for project code 4 becomes the bill date. DateValid is False when
        ' that date is null, and the form closes when no row comes back at all.
        BColCmd = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If BColCmd.Read = True Then
            If Trim(BColCmd.Item("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(BColCmd.Item("Dates"), "dd/MMM/yyyy") : DateValid = True
            Else
                MsgBox("Date Session Failed") : DateValid = False
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        ' The receipt number is the stored SRepRecNO plus one, so a stored 57 gives 58. A missing
        ' BControl row or a null value leaves 0, which gives 1.
        TxtRecIssNo.Text = 0
        NDCmd = SKDATA("Select * from BControl", TranCon)
        If NDCmd.Read = True Then
            If NDCmd("SRepRecNO") Is DBNull.Value = False Then TxtRecIssNo.Text = Val(NDCmd("SRepRecNO"))
        End If
        If NDCmd.IsClosed = False Then NDCmd.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        Calc()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The totals are recomputed each time the current cell of MsfSA changes.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Calc()
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub

    ''' <summary>
    ''' Modify and Show load the same receipt list through FillView.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillView()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

    Private Sub FillView()
        ' ViewShowTF stays False while the view grid is rebuilt and is set back to True only after
        ' the grid has been filled.
        EntMode = 3 : ViewShowTF = False
        MsfView.DataSource = Nothing : MsfView.Refresh()
        Dim ConSK As New SqlClient.SqlConnection
        Dim daSK As SqlClient.SqlDataAdapter, dsSK As DataSet
        Dim SQLQuery As String = ""
        Dim TableName As String = " JewelRepairSmith"
        ConSK.ConnectionString = TranStr : ConSK.Open()
        ' The query keeps rows whose de flag is not 'Y', whose OrderNo starts with JR, whose
        ' RecIss is 'R', and whose entry point is this form. StaffName is the first Operator short
        ' name in MAINDB whose code matches SalesMan.
        SQLQuery = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & TableName & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JR%' and RecIss='R' and EntryPoint='REPAIR SMITH RECEIPT' "
        ' Grouping on the header fields turns the line items of one receipt into a single row per
        ' receipt.
        SQLQuery = SQLQuery & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        SQLQuery = SQLQuery & " order by RDate Desc, RecIssNo Desc"
        daSK = New SqlClient.SqlDataAdapter(SQLQuery, ConSK) : dsSK = New DataSet()
        Try
            ' The table name carries Node_ID as a suffix. The Finally block disposes the adapter
            ' and connection even if Fill throws.
            daSK.Fill(dsSK, "SKRepSmithRecView" & Node_ID)
        Finally
            daSK.Dispose() : ConSK.Dispose()
        End Try
        With MsfView : .Visible = True
            .DataSource = Nothing : .DataSource = dsSK.Tables("SKRepSmithRecView" & Node_ID) : .Refresh()
            .Cols(0).Width = 100 : .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            ' Only BillNo and BillDate stay visible; the hidden columns remain in the data source
            ' for later use.
            For I As Integer = 2 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
            ' The previously selected row is restored only if it still exists in the reloaded
            ' list.
            If CurViewRow <= MsfView.Rows.Count - 1 Then .Row = CurViewRow
            .Col = 0 : .Focus()
        End With
        ViewShowTF = True
    End Sub

End Class
