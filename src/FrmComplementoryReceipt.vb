' Receipts for complimentary gifts that were issued are recorded here. Load sets up the list's
' columns and then clicks Add, which clears the form and picks the receipt date. Enter on the
' issue number first looks for a live receipt against that issue. If none is found, it lists the
' issue's live rows. Save copies those rows into one transaction under the next receipt number and
' then clicks Add again. Save selects the rows by whatever TxtIssueNo holds at that moment, not by
' the listed items.
Imports System.Data.SqlClient
' The complimentary receipt (MnuComplementoryReceipt): the gifts of a complimentary issue received
' back. It lists the live rows of the issue (ComplementTrans, RecIss 'I', as FrmComplementoryIssue
' writes them) and saves them again as one receipt (RecIss 'R') against that issue (AgainstNo),
' which FrmComplementoryReport counts as received.
Public Class FrmComplementoryReceipt

    Private Sub FrmComplementoryReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With LstGift
            For Each Col As String In {"TagNo", "Gift", "Pcs", "Weight", "Amount"}
                ' IIf makes the Gift column 200 wide and every other column 80.
                .Columns.Add(Col, IIf(Col = "Gift", 200, 80))
            Next
        End With
        ' Running Add's reset here means the form opens with a date set and focus on the issue
        ' number.
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        TxtIssueNo.Text = "" : LblCustomer.Text = ""
        LstGift.Items.Clear()
        ' Max always returns one row, so having no session shows up as a null Dates value, and the
        ' Trim test then falls back to ServerDate.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then DtpRecDate.Value = Rs.Item("Dates") Else DtpRecDate.Value = ServerDate
        Rs.Close()
        TxtIssueNo.Focus()
    End Sub

    ''' <summary>Enter lists the gifts of the issue, unless it is unknown or received already.</summary>
    Private Sub TxtIssueNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIssueNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        LstGift.Items.Clear() : LblCustomer.Text = ""
        ' Val turns text that is not a number into 0. Rows with de 'Y' count as deleted and are
        ' ignored in every query here.
        Dim Cmd As New SqlCommand("select RecIssNo,TranDate from ComplementTrans where RecIss='R' and AgainstNo=@No and isnull(de,'')<>'Y'", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@No", Val(TxtIssueNo.Text))
        Dim Dt As New DataTable
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        ' Only the first receipt found is reported, and the gifts are not listed.
        If Dt.Rows.Count > 0 Then MsgBox("Already Received at ReceiptNo " & Dt.Rows(0)("RecIssNo") & " on " & Format(Dt.Rows(0)("TranDate"), "dd/MMM/yyyy")) : Exit Sub
        Dt = New DataTable
        ' The same command is reused, so @No keeps its value while the query switches to the issue
        ' rows themselves. The gift name is looked up in the main database.
        Cmd.CommandText = "select TagId,(select SubProName from " & MAINDB & ".dbo.SubProduct where subcode=G.SubCode) SubProName,Pieces,GrsWeight,Amount,SavNo,Remarks from ComplementTrans G where RecIss='I' and RecIssNo=@No and isnull(de,'')<>'Y'"
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        ' No live issue row with that number, for example text "abc", which Val reads as 0.
        If Dt.Rows.Count = 0 Then MsgBox("Invalid IssueNo") : TxtIssueNo.Focus() : Exit Sub
        For Each R As DataRow In Dt.Rows
            ' Appending "" before Val turns a null into 0. Weight shows three decimals and amount
            ' two.
            LstGift.Items.Add(New ListViewItem({R("TagId") & "", R("SubProName") & "", Val(R("Pieces") & ""), Format(Val(R("GrsWeight") & ""), "0.000"), Format(Val(R("Amount") & ""), "0.00")}))
        Next
        ' The bill number and remarks come from the first issue row only.
        LblCustomer.Text = "BILL NO " & Dt.Rows(0)("SavNo") & "  " & Dt.Rows(0)("Remarks")
        CmdSave.Focus()
    End Sub

    ''' <summary>Writes the listed issue's rows again as the next receipt (RecIss 'R') on the date.</summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If LstGift.Items.Count = 0 Then MsgBox("Invalid IssueNo") : TxtIssueNo.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tran As SqlTransaction = Con.BeginTransaction
        ' The number is one more than the highest receipt number, so the first receipt gets 1. It
        ' is read inside the same transaction as the insert.
        Dim Cmd As New SqlCommand("select isnull(max(RecIssNo),0)+1 from ComplementTrans where RecIss='R'", Con, Tran)
        Dim ReceiptNo As Long
        Try
            ReceiptNo = Val(Cmd.ExecuteScalar() & "")
            ' Each live issue row is copied with RecIss 'R', the new number and AgainstNo set to
            ' the issue's RecIssNo, which is what the Enter check looks for next time. The issue
            ' rows are left unchanged.
            Cmd.CommandText = "insert into ComplementTrans(SavNo,TranDate,ProCode,SubCode,Pieces,Weight,GrsWeight,NetWeight,PureWeight,Rate,Amount,TagId,NonTag,CategoryCode,Metal,Purity,StockCategoryRep,Projectcode,CashCounterCode,Branch,CusCode,Remarks,RecIss,RecIssNo,AgainstNo,YearControl,Node_Id,EntryPoint,upstaff,updated,uptime,edi,de)" &
                " select SavNo,@Date,ProCode,SubCode,Pieces,Weight,GrsWeight,NetWeight,PureWeight,Rate,Amount,TagId,NonTag,CategoryCode,Metal,Purity,StockCategoryRep,Projectcode,CashCounterCode,Branch,CusCode,Remarks,'R',@ReceiptNo,RecIssNo,YearControl,@Node_Id,'COMPLEMENTORY RECEIPT',@Staff,@Updated,@UpTime,'N','N'" &
                " from ComplementTrans where RecIss='I' and RecIssNo=@No and isnull(de,'')<>'Y'"
            Cmd.Parameters.AddWithValue("@Date", DtpRecDate.Value.Date)
            Cmd.Parameters.AddWithValue("@ReceiptNo", ReceiptNo)
            Cmd.Parameters.AddWithValue("@Node_Id", Trim(Node_ID))
            Cmd.Parameters.AddWithValue("@Staff", Val(frmSKSUNMAIN.lblusercode.Text))
            Cmd.Parameters.AddWithValue("@Updated", Now.Date)
            ' The parts are not zero-padded, so 9:05:07 is stored as 9:5:7.
            Cmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.Parameters.AddWithValue("@No", Val(TxtIssueNo.Text))
            Cmd.ExecuteNonQuery()
            Tran.Commit()
        Catch ex As Exception
            ' Rolling back undoes the insert, and Exit Sub skips the reset so the entry stays on
            ' screen.
            Tran.Rollback()
            MsgBox(ex.Message & " Sorry this Record Not Save")
            Exit Sub
        Finally
            ' The connection closes on both the commit and the rollback path.
            Con.Close()
        End Try
        MsgBox("Receipt No : " & ReceiptNo)
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.Close()
        MainForm.ViewSet()
    End Sub
End Class
