Imports System.Data.SqlClient
''' <summary>
''' The back-up of the chosen databases of the company into the back-up path, as the main
''' window's hourly timer takes them: one file a database and weekday (SkMon..., SkTue...),
''' written by BACKUP DATABASE over the master database.
''' </summary>
Public Class FrmBackUp

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>The path set in BACKUPPATH1 and the company's databases, all ticked.</summary>
    Private Sub FrmBackUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtFile.Text = SKPARAMCONTROL("BACKUPPATH1", "PARAMTEXT")
        LstDatabase.Columns.Add("DATABASE", 500, HorizontalAlignment.Left)
        Dim Rd As SqlDataReader = SKDATA("select name from master.dbo.sysdatabases order by name", MainCon)
        Do While Rd.Read
            ' The company's databases share the first five letters of the main database's name.
            If UCase(Trim(Rd("name") & "")).StartsWith(UCase(Mid(Trim(MAINDB), 1, 5))) Then LstDatabase.Items.Add(Trim(Rd("name") & "")).Checked = True
        Loop
        Rd.Close()
    End Sub

    Private Sub FrmBackUp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmBackUp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CmdBackUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBackUp.Click
        If Trim(TxtFile.Text) = "" Then MsgBox("Please Fill Path") : TxtFile.Focus() : Exit Sub
        If LstDatabase.CheckedItems.Count = 0 Then MsgBox("Select Any Database") : LstDatabase.Focus() : Exit Sub
        ' A trailing backslash is dropped because the file name adds its own.
        Dim Path As String = Trim(TxtFile.Text)
        If Path.EndsWith("\") Then Path = Mid(Path, 1, Len(Path) - 1)
        Dim Day As String = "Sk" & Choose(Weekday(Now, FirstDayOfWeek.Sunday), "Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat")
        Try
            Using Mycon As New SqlConnection(MastStr)
                Mycon.Open()
                For Each It As ListViewItem In LstDatabase.CheckedItems
                    Dim MyCom As New SqlCommand("BACKUP DATABASE @Db TO DISK = @File with format,name=@Name", Mycon)
                    MyCom.Parameters.AddWithValue("@Db", Trim(It.Text))
                    MyCom.Parameters.AddWithValue("@File", Path & "\" & Day & Trim(It.Text) & ".bak")
                    MyCom.Parameters.AddWithValue("@Name", Day & Trim(It.Text) & ".bak")
                    ' A back-up of a large database is not cut off.
                    MyCom.CommandTimeout = 0
                    MyCom.ExecuteNonQuery()
                Next
            End Using
        Catch ex As SqlException
            MsgBox(ex.Message) : Exit Sub
        End Try
        MsgBox("BackUp Over")
    End Sub
End Class
