' Keeps the operator master in step with a grid and an entry panel. Load fills the branch combo
' and the list, Enter on a grid row copies that operator into the boxes, and Save or Delete writes
' through MasterLine and MasterWrite before reloading the list and clearing the panel. TxtOperCode
' is the shared state: empty means a new operator, otherwise it holds the code being edited.
Imports System.Data.SqlClient
''' <summary>
''' Operator and staff master (Operator): name, short name, cell, administrator (AUser) and
''' retired flags, and the password, kept as the login compares it (SKPassCode); a blank
''' password leaves the saved one. The branch a staff member works at is his OperDepartMent row,
''' which the staff lists of the branch screens read.
''' </summary>
Public Class frmOperator
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
        TxtPassword.PasswordChar = "*"c
    End Sub

    Private Sub frmOperator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboBranch = FillComboBoxNormal(CboBranch, "Select Branch Name from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        Call OperatorList()
    End Sub

    Private Sub OperatorList()
        ' SNo is selected as 0 for every row. Branch is the first non-deleted OperDepartMent row
        ' of each operator, or null when he has none.
        MasterView(MsfView, "Select 0 SNo,OperName Name,Oper_Code Code,Oper_ShName ShName,Cell,AUser,Retd,(select top 1 B.Branch from OperDepartMent D inner join Branch B on B.BranchCode=D.Branch where D.Oper_Code=O.Oper_Code and isnull(D.de,'')<>'Y') Branch from Operator O where isnull(de,'')<>'Y' order by OperName")
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Clearing TxtOperCode as well makes the next save a new operator rather than an edit.
        For Each Box As Control In New Control() {TxtOperCode, TxtOperName, TxtShName, TxtPassword, TxtCell, CboBranch}
            Box.Text = ""
        Next
        ChkAUser.Checked = False : ChkRetd.Checked = False
        TxtOperName.Focus()
    End Sub

    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOperName.KeyDown, TxtShName.KeyDown, TxtPassword.KeyDown, TxtCell.KeyDown, CboBranch.KeyDown, ChkAUser.KeyDown, ChkRetd.KeyDown
        ' Enter moves to the next tab stop in this set, wrapping from the last control back to the
        ' first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, False, True)
    End Sub

    ''' <summary>Enter on a listed operator brings him into the entry to modify.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Rows below 1 are the header row or no selection.
        If e.KeyCode <> Keys.Enter Or MsfView.Row < 1 Then Exit Sub
        With MsfView
            TxtOperCode.Text = .Item(.Row, "Code") & "" : TxtOperName.Text = .Item(.Row, "Name") & "" : TxtShName.Text = .Item(.Row, "ShName") & ""
            ' The password box is blanked, so saving without retyping leaves operpass out of the
            ' written line.
            TxtCell.Text = .Item(.Row, "Cell") & "" : CboBranch.Text = .Item(.Row, "Branch") & "" : TxtPassword.Text = ""
            ' Each box is ticked only when the stored value is exactly "Y".
            ChkAUser.Checked = .Item(.Row, "AUser") & "" = "Y" : ChkRetd.Checked = .Item(.Row, "Retd") & "" = "Y"
        End With
        TxtOperName.Focus()
    End Sub

    ''' <summary>
    ''' Saves the operator; the login finds him by his password, so no two may share one. His
    ''' branch replaces his OperDepartMent row.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' The same command and connection are reused for the branch update below, opened and
        ' closed around each use.
        Dim Cmd As New SqlCommand("select count(*) from Operator where operpass=@operpass and isnull(de,'')<>'Y' and Oper_Code<>@Oper_Code", New SqlConnection(MainStr))
        Cmd.Parameters.AddWithValue("@operpass", SKPassCode(TxtPassword.Text))
        ' For a new operator the code box is empty and Val gives 0, so the count covers every
        ' other operator whose code is not 0.
        Cmd.Parameters.AddWithValue("@Oper_Code", Val(TxtOperCode.Text))
        Cmd.Connection.Open()
        Dim Used As Integer = Cmd.ExecuteScalar()
        Cmd.Connection.Close()
        If Trim(TxtPassword.Text) <> "" And Used > 0 Then MsgBox("This Password Already Exist", MsgBoxStyle.Information, "LANVALIO") : TxtPassword.Focus() : Exit Sub
        Dim Lines = MasterLine(TxtOperCode.Text, False, "OperName", UCase(Trim(TxtOperName.Text)), "Oper_ShName", UCase(Trim(TxtShName.Text)), "Cell", Trim(TxtCell.Text),
                               "AUser", IIf(ChkAUser.Checked, "Y", "N"), "Retd", IIf(ChkRetd.Checked, "Y", "N"), "active", "Y")
        ' operpass is added to the first line only when a password was typed.
        If Trim(TxtPassword.Text) <> "" Then Lines(0)("operpass") = SKPassCode(TxtPassword.Text)
        If Not MasterWrite("Operator", "Oper_Code", "OperName", "de", Lines) Then TxtOperName.Focus() : Exit Sub
        Dim Branch As Double = MasterParent("Branch", "BranchCode", "Branch", CboBranch.Text)
        ' A Branch of 0 skips this block, so the existing OperDepartMent rows are left unchanged.
        If Branch <> 0 Then
            Cmd.CommandText = "delete from OperDepartMent where Oper_Code=@Oper_Code; insert into OperDepartMent (Oper_Code,Branch,de) values (@Oper_Code,@Branch,'N')"
            ' For a new operator the code is read from the first line after MasterWrite has run.
            ' The @operpass parameter stays on the command but this text does not use it.
            Cmd.Parameters("@Oper_Code").Value = IIf(Trim(TxtOperCode.Text) = "", Lines(0)("Oper_Code"), Val(TxtOperCode.Text))
            Cmd.Parameters.AddWithValue("@Branch", Branch)
            Cmd.Connection.Open() : Cmd.ExecuteNonQuery() : Cmd.Connection.Close()
        End If
        Call OperatorList()
        Call CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' Only an operator brought in from the grid has a code, so a new, unsaved entry cannot be
        ' deleted.
        If Trim(TxtOperCode.Text) = "" Then MsgBox("Select The Operator", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
        If MasterWrite("Operator", "Oper_Code", "OperName", "de", MasterLine(TxtOperCode.Text, True)) Then Call OperatorList() : Call CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
