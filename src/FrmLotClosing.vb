' Shows the open lot lines in a grid and closes the one selected. Loading sets the closing date
' from the latest session date and fills the grid. The save button checks that no pieces are left
' untagged and asks for confirmation. Then, in one transaction, it takes the next reference number
' from BControl, writes a LOTCLOSE row to LotTrans with the line's remaining figures, and marks
' the Lot line Completed. The grid is reloaded afterwards, so the closed line drops out of the
' list.
Imports System.Data.SqlClient

' Lot closing (MnuLotClosing): lists the lot lines still open (Lot, not Completed) with what is
' tagged of them, and closes the chosen line once all its pieces are tagged: the line is marked
' Completed, so the lot lists of tagging (frmTaged, FrmTagInternalTransfer) no longer offer it,
' and the weight left untagged goes to LotTrans (BType LOTCLOSE) under the lot's number.
Public Class FrmLotClosing

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmLotClosing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The latest session date for ProjectCode 4 becomes the posting date. If there is none,
        ' the picker keeps its default value and only a message is shown.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpDate.Value = Rs("Dates") Else MsgBox("Date Session Failed")
        Rs.Close()
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Da As New SqlDataAdapter("select L.LotNo,L.IntLineSet,convert(varchar,L.IDate,103) LotDate,(select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=L.SubCode) SubProName," &
            "isnull(L.Piece,0) Piece,isnull(L.GrsWeight,0) GrsWeight,isnull(L.CPiece,0) TagPcs,isnull(L.CGrsWeight,0) TagWt,isnull(L.Piece,0)-isnull(L.CPiece,0) BalPcs,isnull(L.GrsWeight,0)-isnull(L.CGrsWeight,0) BalWt," &
            "isnull(L.NetWeight,0)-isnull(L.CNetWeight,0) BalNetWt,L.SubCode,L.Maker,L.Branch,L.MetalCode from Lot L where isnull(L.Completed,'')<>'Y' and isnull(L.de,'')<>'Y' order by L.LotNo,L.IntLineSet", TranStr)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Msf.DataSource = Dt
    End Sub

    ''' <summary>Closes the lot line of the grid's current row.</summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' A grid row below 1 is treated as no selection.
        If Msf.Row < 1 Then MsgBox("No Record Found") : Exit Sub
        Dim LotNo As Integer = Val(Msf.Item(Msf.Row, "LotNo") & ""), Line As Integer = Val(Msf.Item(Msf.Row, "IntLineSet") & "")
        ' Only BalPcs is checked, so a line with no pieces left may still carry a weight balance,
        ' and that balance is what the LotTrans row records. Example: 10 pieces with 10 tagged
        ' passes, but 10 with 8 tagged is refused with a balance of 2.
        If Val(Msf.Item(Msf.Row, "BalPcs") & "") > 0 Then MsgBox("Lot Not Tagged Fully, Balance Pieces " & Val(Msf.Item(Msf.Row, "BalPcs") & "")) : Exit Sub
        If MsgBox("Do You Want Close Lot No : " & LotNo, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tr As SqlTransaction = Con.BeginTransaction()
        ' The next reference number is read and written back inside the transaction, so it is
        ' committed only together with the lot row and the Completed flag. An empty BControl gives
        ' RefNo 1 and a blank YearControl.
        Dim Cmd As New SqlCommand("select isnull(RefNo,0)+1,isnull(YearControl,'') from BControl", Con, Tr)
        Dim Rd As SqlDataReader = Cmd.ExecuteReader()
        Dim RefNo As Double = 1, YearControl As String = ""
        If Rd.Read Then RefNo = Rd(0) : YearControl = Rd(1)
        ' The reader must be closed before the same connection runs another command.
        Rd.Close()
        Cmd.CommandText = "update BControl set RefNo=@RefNo"
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        Cmd.ExecuteNonQuery()
        ' The insert is handed the command that is bound to the open transaction. BillNo is the
        ' lot number with an LC prefix, so lot 25 gives LC25, and both branch columns take the
        ' line's branch.
        SKInsertRow(Cmd, "LotTrans", New Dictionary(Of String, Object) From {
            {"IDate", DtpDate.Value.Date}, {"RecIssNo", LotNo}, {"BillNo", "LC" & LotNo}, {"Branch", Val(Msf.Item(Msf.Row, "Branch") & "")},
            {"IssBranch", Val(Msf.Item(Msf.Row, "Branch") & "")}, {"BType", "LOTCLOSE"}, {"de", "N"}, {"Maker", Val(Msf.Item(Msf.Row, "Maker") & "")},
            {"RefNo", RefNo}, {"YearControl", YearControl}, {"GrsWeight", Val(Msf.Item(Msf.Row, "BalWt") & "")},
            {"NetWeight", Val(Msf.Item(Msf.Row, "BalNetWt") & "")}, {"Piece", Val(Msf.Item(Msf.Row, "BalPcs") & "")},
            {"SubCode", Val(Msf.Item(Msf.Row, "SubCode") & "")}, {"LotNo", LotNo}, {"Metalcode", Trim(Msf.Item(Msf.Row, "MetalCode") & "")},
            {"IntLineSet", Line}})
        ' Parameters left from the earlier statements are cleared, so the update sees only its two
        ' keys.
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@LotNo", LotNo)
        Cmd.Parameters.AddWithValue("@Line", Line)
        ' Keying on both LotNo and IntLineSet closes only this line; other lines of the same lot
        ' stay open.
        Cmd.CommandText = "update Lot set Completed='Y',Transfered='' where LotNo=@LotNo and IntLineSet=@Line"
        Cmd.ExecuteNonQuery()
        Tr.Commit()
        Con.Close()
        MsgBox("Lot Closed : " & LotNo, MsgBoxStyle.Information, "S.Solsatro")
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
