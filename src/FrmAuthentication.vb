Imports System.Data.SqlClient
''' <summary>
''' The approval requests that screens raise in Authentication (such as the sales bill's
''' discount): the pending ones listed, and the chosen one approved (AcceptYN Y) or rejected (R,
''' with its reason) by the signed-in user, as the requesting screen then reads it back.
''' </summary>
Public Class FrmAuthentication

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmAuthentication_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub FrmAuthentication_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmAuthentication_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Dt As New DataTable("SKAUTH" & Trim(Node_ID))
        Call New SqlDataAdapter(SKCommand("select InsertDate,InsertTime,Node_ID,AgentName,ModuleName,RequestType,Details,RequestValue,BillNo,YearControl,Branch from Authentication with (nolock) " &
                                "where isnull(AcceptYN,'')='' and isnull(Adjt,'')<>'Y' order by InsertDate,InsertTime", BackCon)).Fill(Dt)
        With Msf
            .DataSource = Nothing
            .Rows.Count = 1 : .Rows.Fixed = 1
            .DataSource = Dt
        End With
    End Sub

    Private Sub CmdAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAccept.Click
        Answer("Y")
    End Sub

    Private Sub CmdReject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReject.Click
        If Trim(TxtReason.Text) = "" Then MsgBox("Enter the Reason", MsgBoxStyle.Critical) : TxtReason.Focus() : Exit Sub
        Answer("R")
    End Sub

    ''' <summary>Marks the grid's request approved (Y) or rejected (R) by the signed-in user.</summary>
    Private Sub Answer(ByVal YN As String)
        If Msf.Row < 1 Or Msf.Rows.Count <= 1 Then MsgBox("Select a Request", MsgBoxStyle.Critical) : Exit Sub
        Dim Cmd As SqlCommand = SKCommand("update Authentication set AcceptYN=@YN,AcceptOper_Code=@Oper,RejectReason=@Reason where InsertDate=@Date and InsertTime=@Time and Node_ID=@Node and AgentName=@Agent and Details=@Details and isnull(AcceptYN,'')=''", BackCon)
        Cmd.Parameters.AddWithValue("@YN", YN)
        Cmd.Parameters.AddWithValue("@Oper", Val(frmSKSUNMAIN.lblusercode.Text))
        Cmd.Parameters.AddWithValue("@Reason", Trim(TxtReason.Text))
        For Each F As String In {"Date:InsertDate", "Time:InsertTime", "Node:Node_ID", "Agent:AgentName", "Details:Details"}
            Cmd.Parameters.AddWithValue("@" & Split(F, ":")(0), Msf.Item(Msf.Row, Split(F, ":")(1)))
        Next
        If Cmd.ExecuteNonQuery() = 0 Then MsgBox("UpDate Error. Kindly ReTry.")
        TxtReason.Text = ""
        CmdView_Click(CmdView, EventArgs.Empty)
    End Sub
End Class
