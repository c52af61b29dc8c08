Imports System.Data.SqlClient
' The shop repair receipt (MnuShopRepairReceipt): a shop
' repair received back. The shop repair menu item opens the other issue as a REPAIR SHOP issue,
' whose save writes OthIssue and OthIssueStone rows with BillType RS (RecIss 'I'), takes the tags
' out of Taged under its RefNo and writes an issue row in NonTaged for stock without a tag. This
' screen lists an issue's items and writes its rows again as the receipt (RecIss 'R', under the
' issue's number, with a RefNo of its own and the receipt's date); the tags come back into stock.
Public Class FrmRepairShopReceipt

    Private StrEstimate As String, IssueRefNo As Double

    Private Sub FrmRepairShopReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stock the issue took the items from, as the other issue works it out: the estimate
        ' database when ESTIMATECODE names one.
        StrEstimate = Trim(SKPARAMCONTROL("ESTIMATECODE", "ParamText"))
        If StrEstimate <> "" Then StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo." Else StrEstimate = TRANDB & ".Dbo."
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then StrEstimate = "[" & Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) & "]." & StrEstimate
        With LstItem
            For Each Col As String In {"TagNo", "Item", "Pcs", "Weight", "NetWeight"}
                .Columns.Add(Col, IIf(Col = "Item", 200, 80))
            Next
        End With
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        TxtIssueNo.Text = "" : LblIssue.Text = "" : IssueRefNo = 0
        LstItem.Items.Clear()
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then DtpRecDate.Value = Rs.Item("Dates") Else DtpRecDate.Value = ServerDate
        Rs.Close()
        TxtIssueNo.Focus()
    End Sub

    ''' <summary>Enter lists the items of the shop repair issue, unless it is unknown or received already.</summary>
    Private Sub TxtIssueNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIssueNo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        LstItem.Items.Clear() : LblIssue.Text = "" : IssueRefNo = 0
        Dim Cmd As New SqlCommand("select RDate from OthIssue where RecIss='R' and BillType='RS' and RecIssNo=@No and isnull(de,'')<>'Y'", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@No", Val(TxtIssueNo.Text))
        Dim Dt As New DataTable
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        If Dt.Rows.Count > 0 Then MsgBox("Already Received on " & Format(Dt.Rows(0)("RDate"), "dd/MMM/yyyy")) : TxtIssueNo.Focus() : Exit Sub
        Dt = New DataTable
        Cmd.CommandText = "select TagId,(select SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=T.SubCode) SubProName,Pieces,Weight,NetWeight,RefNo,BillNo,RDate,BillRemarks from OthIssue T where RecIss='I' and BillType='RS' and RecIssNo=@No and isnull(de,'')<>'Y'"
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        If Dt.Rows.Count = 0 Then MsgBox("Invalid IssueNo") : TxtIssueNo.Focus() : Exit Sub
        For Each R As DataRow In Dt.Rows
            LstItem.Items.Add(New ListViewItem({R("TagId") & "", R("SubProName") & "", Val(R("Pieces") & ""), Format(Val(R("Weight") & ""), "0.000"), Format(Val(R("NetWeight") & ""), "0.000")}))
        Next
        IssueRefNo = Val(Dt.Rows(0)("RefNo") & "")
        LblIssue.Text = "BILL NO " & Dt.Rows(0)("BillNo") & "  " & Format(Dt.Rows(0)("RDate"), "dd/MMM/yyyy") & "  " & Dt.Rows(0)("BillRemarks")
        CmdSave.Focus()
    End Sub

    ''' <summary>
    ''' Writes the listed issue's rows again as its receipt under the next RefNo (BControl) on the
    ''' date, and puts its tags back in stock as the other issue's Delete does.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If LstItem.Items.Count = 0 Then MsgBox("Invalid IssueNo") : TxtIssueNo.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tran As SqlTransaction = Con.BeginTransaction
        Dim Cmd As New SqlCommand("update BControl set Lok='Y'", Con, Tran)
        Try
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select RefNo from BControl"
            Dim RefNo As Double = Val(Cmd.ExecuteScalar() & "") + 1
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.ExecuteNonQuery()
            For Each Table As String In {"OthIssue", "OthIssueStone", StrEstimate & "NonTaged"}
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@IssueRefNo", IssueRefNo)
                Cmd.CommandText = "select * from " & Table & " where RefNo=@IssueRefNo and RecIss='I' and isnull(de,'')<>'Y'"
                Dim Dt As New DataTable
                Call New SqlDataAdapter(Cmd).Fill(Dt)
                For Each R As DataRow In Dt.Rows
                    Dim V As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For Each C As DataColumn In Dt.Columns
                        If Not String.Equals(C.ColumnName, "Rno", StringComparison.OrdinalIgnoreCase) Then V(C.ColumnName) = R(C)
                    Next
                    V("RDate") = DtpRecDate.Value.Date : V("RefNo") = RefNo : V("RecIss") = "R"
                    SKInsertRow(Cmd, Table, V)
                Next
            Next
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@IssueRefNo", IssueRefNo)
            Cmd.CommandText = "update " & StrEstimate & "Taged set Transfered='',IDate=Null,IRefNo=Null,RecIssNo=Null,IYearControl=Null where IRefNo=@IssueRefNo and IType='OI' and isnull(de,'')<>'Y'"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update BControl set Lok='N'"
            Cmd.ExecuteNonQuery()
            Tran.Commit()
        Catch ex As Exception
            Tran.Rollback()
            MsgBox(ex.Message & " Sorry this Record Not Save")
            Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Received Issue No : " & Val(TxtIssueNo.Text))
        CmdAdd.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.Close()
        MainForm.ViewSet()
    End Sub
End Class
