Partial Public Class FrmDatabaseTransfer
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>The copy starts from this company's databases on this server.</summary>
    Private Sub FrmDatabaseTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 650
        txtFrServerName.Text = Trim(server)
        txtFromDataBase.Text = Trim(compcode)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one table to the transfer list: the next serial, the source server, database and
    ''' table, the target server, database and table (TblCode), the group (MAIN, TRAN or BACK) in
    ''' the hidden Connection column and the row condition in the hidden Condition column. The
    ''' counts, selection and result are left for the refresh and the copy.
    ''' </summary>
    Private Sub FillTable(ByVal FrServer As String, ByVal ToServer As String, ByVal FrDataBase As String, ByVal ToDataBase As String,
                          ByVal TableName As String, ByVal TblCode As String, ByVal Condition As String, ByVal Group As String)
        With Msf
            .Rows.Count = .Rows.Count + 1
            Dim r As Integer = .Rows.Count - 1
            .Item(r, 0) = r
            .Item(r, 1) = FrServer
            .Item(r, 2) = FrDataBase
            .Item(r, 3) = TableName
            .Item(r, 5) = ToServer
            .Item(r, 6) = ToDataBase
            .Item(r, 7) = TblCode
            .Item(r, 12) = Group
            .Item(r, 13) = Condition
        End With
    End Sub
End Class
