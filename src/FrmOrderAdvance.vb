' Looks up an undelivered JO order by its full order number or its numeric order number, shows the
' advances already held against its bill, and saves a new advance. The Enter handler fills OrderNo
' and CusCode, and the save will not run without them. The save takes the next AdvanceNo and RefNo
' from BControl and passes the amount to SaveOrderAdvance inside one transaction. It then reruns
' the lookup so the grid and total include the new receipt.
Imports System.Data.SqlClient
''' <summary>
''' Order advance (MnuOrderAdvance): money taken against a booked order that is not yet
''' delivered, in OutStanding and Collection as the order delivery and the order reports read it.
''' </summary>
Public Class FrmOrderAdvance
    ''' <summary>
    ''' Both are cleared at the start of every lookup and set only when it finds an order, so a
    ''' failed lookup leaves the save blocked.
    ''' </summary>
    Dim OrderNo As String = "", CusCode As Double = 0

    Private Sub FrmOrderAdvance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the branch that owns this node's active cash counter is offered; the selected text
        ' carries the code after a backquote, which the save parses.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        If CboBranch.Items.Count = 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        ' The bill date is the latest session date for ProjectCode 4; if there is none, a message
        ' is shown and the picker keeps its current value.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") Else MsgBox("Date Session Failed")
        Rs.Close()
    End Sub

    ''' <summary>Enter: the order (by its number or JO... order number) not yet delivered, its customer and the advances taken so far.</summary>
    Private Sub TxtOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrderNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        OrderNo = "" : CusCode = 0 : LblDetails.Text = ""
        ' JewelOrder holds one row per order line, and all of an order's rows share OrderNo,
        ' BillNo and TCusCode, so top 1 is enough. Only lines that are not deleted, not delivered
        ' and numbered JO... qualify.
        Dim Da As New SqlDataAdapter("select top 1 OrderNo,BillNo,TCusCode,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.TCusCode) CusName from JewelOrder S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(DeliveryDate,'')='' and (OrderNo=@No or RecIssNo=@RecIssNo)", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@No", Trim(TxtOrderNo.Text))
        Da.SelectCommand.Parameters.AddWithValue("@RecIssNo", Val(TxtOrderNo.Text))
        Dim Dt As New DataTable
        Da.Fill(Dt)
        If Dt.Rows.Count = 0 Then MsgBox("Invalid Order No") : Exit Sub
        OrderNo = Dt.Rows(0)("OrderNo") & "" : CusCode = Val(Dt.Rows(0)("TCusCode") & "")
        ' Receipts count as positive and other entries as negative, so the summed Amount is the
        ' net advance held.
        Da = New SqlDataAdapter("select RecIssNo ReceiptNo,convert(varchar,RDate,103) RDate,(case when RecIss='R' then Amount else -Amount end) Amount,EntryPoint from OutStanding where isnull(de,'')<>'Y' and BillNo=@BillNo order by RDate,RecIssNo", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@BillNo", Dt.Rows(0)("BillNo") & "")
        Dim Adv As New DataTable
        Da.Fill(Adv)
        Msf.DataSource = Adv
        ' Example: receipts of 500 and 200 and one non-receipt entry of 100 give Advance 600.00;
        ' with no rows the sum is null, which becomes 0.00.
        LblDetails.Text = OrderNo & "  " & Dt.Rows(0)("CusName") & "  Advance " & Format(Val(Adv.Compute("sum(Amount)", "") & ""), "0.00")
        TxtAmount.Focus()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim Branch As Double = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        If Trim(OrderNo) = "" Then MsgBox("Invalid Order No") : TxtOrderNo.Focus() : Exit Sub
        If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
        If Branch <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        Dim CashCode As Double = Val(SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If CashCode = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ADMIN") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Dim Trans As SqlTransaction = Nothing
        Try
            Con.Open()
            Trans = Con.BeginTransaction
            ' Both counters are raised before they are read, inside the transaction, so the
            ' update's row lock keeps another save from taking the same numbers until commit.
            Dim Cmd As New SqlCommand("update BControl set RefNo=isnull(RefNo,0)+1,AdvanceNo=isnull(AdvanceNo,0)+1", Con, Trans)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select RefNo,AdvanceNo,YearControl from BControl"
            Dim Rd As SqlDataReader = Cmd.ExecuteReader
            Rd.Read()
            Dim RefNo As Double = Val(Rd("RefNo") & ""), No As Double = Val(Rd("AdvanceNo") & ""), YearCode As String = Trim(Rd("YearControl") & "")
            Rd.Close()
            TxtRecIssNo.Text = No
            ' SaveOrderAdvance receives this same command, with the transaction and these
            ' parameters already on it.
            Cmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            Cmd.Parameters.AddWithValue("@YearControl", YearCode)
            Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
            Cmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            ' The advance is numbered from the AdvanceNo series, whereas the booking passes its
            ' order number in this position.
            SaveOrderAdvance(Cmd, OrderNo, CusCode, Val(TxtAmount.Text), No, RefNo, Branch, CashCode, "ORDER ADVANCE")
            Trans.Commit()
        Catch ex As Exception
            ' Trans is Nothing when the connection fails to open.
            If Trans IsNot Nothing Then Trans.Rollback()
            MsgBox(ex.Message) : Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Saved Advance No  " & TxtRecIssNo.Text, MsgBoxStyle.Information, "R.Admin")
        TxtAmount.Text = ""
        ' Rerunning the lookup refreshes the grid and the advance total with the saved row.
        TxtOrderNo_KeyDown(TxtOrderNo, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Close()
    End Sub
End Class
