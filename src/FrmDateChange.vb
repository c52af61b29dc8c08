' FrmDateChange: changes the business day (DateSession.CurDate) of a project, which the entry
' screens date their entries with (the latest CurDate of the project). Opened from the main
' menu's Change Current Date and from the savings transaction's F3 on the node number.
Imports System.Data.SqlClient
Partial Public Class FrmDateChange
    Inherits System.Windows.Forms.Form

    Private Sub FrmDateChange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboProject = FillComboBox(CboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' order by ProjectCode", MainCon, "")
        If CboProject.Items.Count > 0 Then CboProject.Text = CboProject.Items(0)
    End Sub

    ''' <summary>The project's business day now.</summary>
    Private Sub CboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.SelectedIndexChanged, CboProject.TextChanged
        Dim Rs As SqlDataReader = SKReader("Select Max(CurDate) Dates from DateSession where projectcode=@Project", TranCon, "@Project", Val(Mid(CboProject.Text, InStr(CboProject.Text, "`") + 1)))
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpCurDate.Value = Rs("Dates")
        Rs.Close()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Project As Integer = Val(Mid(CboProject.Text, InStr(CboProject.Text, "`") + 1))
        If Project = 0 Then MsgBox("Invalid Project") : Exit Sub
        Dim Cmd As New SqlCommand("if exists (select * from DateSession where ProjectCode=@Project) update DateSession set CurDate=@CurDate where ProjectCode=@Project else insert into DateSession (ProjectCode,CurDate) values (@Project,@CurDate)", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@Project", Project)
        Cmd.Parameters.AddWithValue("@CurDate", DtpCurDate.Value.Date)
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        MsgBox("Date Changed : " & Format(DtpCurDate.Value, "dd/MMM/yyyy"))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
