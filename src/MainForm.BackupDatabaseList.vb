Imports System.Data.SqlClient

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the company's databases on the server in CboDatabase for the hourly backup, each one
    ''' checked: every database whose name starts with the company code (MAIN, the years' TRAN
    ''' and BACK, REP).
    ''' </summary>
    Private Sub Fill_grid1()
        Dim Cmd As SqlCommand
        Dim Rs As SqlDataReader
        CboDatabase.Items.Clear()
        Cmd = New SqlCommand("Select Name from Master.dbo.SysDataBases with (nolock) where Name like @Name order by Name", MainCon)
        Cmd.Parameters.AddWithValue("@Name", Trim(compcode) & "%")
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Rs = Cmd.ExecuteReader
        Do While Rs.Read
            CboDatabase.Items.Add(Trim(Rs("Name") & "")).Checked = True
        Loop
        Rs.Close()
        Cmd.Connection.Close()
    End Sub
End Class
