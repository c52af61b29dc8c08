' Selects the melting number text on entry, and soft-deletes the chosen Testing entry's rows with
' one SQL update before returning the form to New mode.
Imports System.Data.SqlClient
' More handlers of FrmTesting: the melting number box, and
' Delete (Button3), which marks the testing entry chosen in Modify deleted, as the save marks an
' entry's rows before writing them again.
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles both Enter and Click, so clicking into the box also selects all of its text and
    ''' typing replaces the number.
    ''' </summary>
    Private Sub TxtMeltingNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.Enter, TxtMeltingNo.Click
        TxtMeltingNo.SelectAll()
    End Sub

    Private Sub TxtMeltingNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.TextChanged
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A row below 1 means that no data row is selected in the grid.
        If RadioModify.Checked = False Or MsfShow.Row < 1 Then MsgBox("Not Allow Delete") : Exit Sub
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "R.Smith") = MsgBoxResult.No Then MsgBox("No Record Delete") : Exit Sub
        ' Rows are flagged, not removed, and rows already marked deleted or with another entry
        ' point are left untouched.
        Dim Cmd As New SqlCommand("update Testing set de='Y',DelReason='DELETE',Transfered='',DeDated=@Dated,DeTime=@Time,DeStaff=@Staff where SettBillNo=@SettBillNo and SettRefNo=@RefNo and SettRecIssNo=@RecIssNo and isnull(de,'')<>'Y' and EntryPoint='TESTING'", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@Staff", Val(MainForm.lblUserCode.Text))
        ' Appending an empty string turns a missing cell value into text, and Val then gives 0 for
        ' an empty cell.
        Cmd.Parameters.AddWithValue("@RefNo", Val(MsfShow.Item(MsfShow.Row, "RefNo") & ""))
        Cmd.Parameters.AddWithValue("@RecIssNo", Val(MsfShow.Item(MsfShow.Row, "BillNo") & ""))
        Cmd.Parameters.AddWithValue("@SettBillNo", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
        Cmd.Parameters.AddWithValue("@Dated", Now.ToString("dd/MMM/yyyy"))
        ' The parts are not zero-padded, so 9:05:07 is stored as 9:5:7.
        Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        MsgBox("Delete Success")
        RadioNew.Checked = True
        ' Switches back to New mode as though the New option had been clicked.
        RadioNew_Click(RadioNew, SKClick)
    End Sub
End Class
