Imports System.Data.SqlClient
''' <summary>
''' The user's side buttons on the main window: each button (TblLcmd1 to TblLcmd15 on the left,
''' TblRcmd1 to TblRcmd15 on the right) of a user is given a menu item (its Tag, which the
''' button's click opens) and a caption, in ButViews, which the main window reads when the user
''' signs in (TblMnuView).
''' </summary>
Public Class FrmButViews

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is set before the form is shown, so the screen opens inside the main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>The users, the fifteen buttons of each side and every menu item that has a Tag.</summary>
    Private Sub FrmButViews_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillComboBox(CboOperator, "select OperName Name,Oper_Code Code from Operator with (nolock) order by OperName", MainCon)
        CboButton.Items.Clear()
        For Each Side As String In New String() {"TblLcmd", "TblRcmd"}
            For I As Integer = 1 To 15
                CboButton.Items.Add(Side & I)
            Next
        Next
        CboMenu.Items.Clear()
        For Each Mnu As MenuItem In MainForm.SKMainMenu.MenuItems
            AddMenus(Mnu)
        Next
    End Sub

    Private Sub AddMenus(ByVal Mnu As MenuItem)
        If Trim(Mnu.Tag & "") <> "" And Trim(Mnu.Text) <> "-" Then CboMenu.Items.Add(LSet(Replace(Mnu.Text, "&", ""), 100) & "`" & Trim(Mnu.Tag))
        For Each SubMnu As MenuItem In Mnu.MenuItems
            AddMenus(SubMnu)
        Next
    End Sub

    Private Sub FrmButViews_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub FrmButViews_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOperator.SelectedIndexChanged
        FillButtons()
    End Sub

    ''' <summary>The live buttons of the chosen user.</summary>
    Private Sub FillButtons()
        Dim Cmd As SqlCommand = SKCommand("select ButID,MnuText,MnuName from ButViews with (nolock) where oper_code=@Oper and isnull(de,'')<>'Y' order by ButID", MainCon)
        Cmd.Parameters.AddWithValue("@Oper", Val(SKPickCode(CboOperator.Text)))
        Dim Dt As New DataTable("SKBUTVIEWS" & Trim(Node_ID))
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        With Msf
            .DataSource = Nothing
            .Rows.Count = 1 : .Rows.Fixed = 1
            .DataSource = Dt
        End With
    End Sub

    ''' <summary>
    ''' Gives the button the menu item: the button's live row of the user is marked deleted and the
    ''' new one written; for the signed-in user the main window's button shows it at once.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Oper As Integer = Val(SKPickCode(CboOperator.Text))
        If Oper = 0 Then MsgBox("Select Any User", MsgBoxStyle.Critical) : CboOperator.Focus() : Exit Sub
        If Not CboButton.Items.Contains(Trim(CboButton.Text)) Then MsgBox("Select Any Button", MsgBoxStyle.Critical) : CboButton.Focus() : Exit Sub
        If SKPickCode(CboMenu.Text) = "" Then MsgBox("Select Any Menu", MsgBoxStyle.Critical) : CboMenu.Focus() : Exit Sub
        If Trim(TxtMnuText.Text) = "" Then TxtMnuText.Text = Trim(Mid(CboMenu.Text, 1, InStr(CboMenu.Text, "`") - 1))
        RemoveButton(Oper, Trim(CboButton.Text))
        Dim Cmd As SqlCommand = SKCommand("insert into ButViews (ButID,MnuName,MnuText,oper_code,de) values (@But,@Mnu,@Text,@Oper,'')", MainCon)
        Cmd.Parameters.AddWithValue("@But", Trim(CboButton.Text))
        Cmd.Parameters.AddWithValue("@Mnu", SKPickCode(CboMenu.Text))
        Cmd.Parameters.AddWithValue("@Text", Trim(TxtMnuText.Text))
        Cmd.Parameters.AddWithValue("@Oper", Oper)
        Cmd.ExecuteNonQuery()
        ShowOnMain(Oper, Trim(CboButton.Text))
        TxtMnuText.Text = ""
        FillButtons()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Msf.Row < 1 Or Msf.Rows.Count <= 1 Then MsgBox("Select a Button", MsgBoxStyle.Critical) : Exit Sub
        Dim Oper As Integer = Val(SKPickCode(CboOperator.Text))
        RemoveButton(Oper, Trim(Msf.Item(Msf.Row, "ButID") & ""))
        ShowOnMain(Oper, Trim(Msf.Item(Msf.Row, "ButID") & ""))
        FillButtons()
    End Sub

    Private Sub RemoveButton(ByVal Oper As Integer, ByVal ButID As String)
        Dim Cmd As SqlCommand = SKCommand("update ButViews set de='Y' where ButID=@But and oper_code=@Oper and isnull(de,'')<>'Y'", MainCon)
        Cmd.Parameters.AddWithValue("@But", ButID)
        Cmd.Parameters.AddWithValue("@Oper", Oper)
        Cmd.ExecuteNonQuery()
    End Sub

    Private Sub ShowOnMain(ByVal Oper As Integer, ByVal ButID As String)
        If Oper <> Val(UserCode) Then Exit Sub
        For Each But As Control In MainForm.Controls.Find(ButID, True)
            If TypeOf But Is Button Then TblMnuView(But, Oper)
        Next
    End Sub
End Class
