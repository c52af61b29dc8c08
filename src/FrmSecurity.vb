Imports System.Data.SqlClient
''' <summary>
''' User authorization (SecurityMast): every item of the main menu, by its Tag, with the user's
''' rights on it: Visible (MenuVisible shows the item), Access (SKAccess) and the add, edit,
''' delete and view counts that SKAllowCnt reads. Save replaces the user's rows.
''' </summary>
Public Class FrmSecurity
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmSecurity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboOperator = FillComboBoxNormal(CboOperator, "Select OperName Name from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "")
    End Sub

    Private Sub CboOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOperator.KeyDown
        If e.KeyCode = Keys.Enter Then Call CmdView_Click(CmdView, e) : Msf.Focus()
    End Sub

    ''' <summary>Lists the menu, each item indented under its parent, with the chosen user's rights.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Rights As New DataTable, T As New DataTable
        Dim Da As New SqlDataAdapter("select controlcode,visible,Access,AddCnt,EditCnt,DeleteCnt,ViewCnt from SecurityMast where Oper_Code=@Oper_Code", MainStr)
        Da.SelectCommand.Parameters.AddWithValue("@Oper_Code", MasterParent("Operator", "Oper_Code", "OperName", CboOperator.Text))
        Da.Fill(Rights)
        For Each Col As String In New String() {"SNo", "Menu", "Code", "Visible", "Access", "AddCnt", "EditCnt", "DeleteCnt", "ViewCnt"}
            T.Columns.Add(Col, IIf(Col Like "*Cnt" Or Col = "SNo", GetType(Integer), GetType(String)))
        Next
        Call MenuRows(MainForm.SKMainMenu.MenuItems, "", Rights, T)
        With Msf
            .DataSource = T
            .Cols("Code").Visible = False : .Cols(1).Width = 300
            For LopI As Integer = 1 To .Rows.Count - 1
                .Item(LopI, 0) = LopI
            Next
        End With
    End Sub

    Private Sub MenuRows(ByVal Items As Menu.MenuItemCollection, ByVal Indent As String, ByVal Rights As DataTable, ByVal T As DataTable)
        For Each Item As MenuItem In Items
            If Trim(Item.Tag & "") = "" Then Continue For
            Dim Right() As DataRow = Rights.Select("controlcode='" & Replace(Item.Tag, "'", "''") & "'")
            If Right.Length > 0 Then
                T.Rows.Add(0, Indent & Item.Text, Item.Tag, Right(0)("visible") & "", Right(0)("Access") & "", Val(Right(0)("AddCnt") & ""), Val(Right(0)("EditCnt") & ""), Val(Right(0)("DeleteCnt") & ""), Val(Right(0)("ViewCnt") & ""))
            Else
                T.Rows.Add(0, Indent & Item.Text, Item.Tag, "N", "N", 0, 0, 0, 0)
            End If
            Call MenuRows(Item.MenuItems, Indent & "    ", Rights, T)
        Next
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim User As Double = MasterParent("Operator", "Oper_Code", "OperName", CboOperator.Text)
        If User = 0 Then MsgBox("Select The User", MsgBoxStyle.Information, "LANVALIO") : CboOperator.Focus() : Exit Sub
        Dim Con As New SqlConnection(MainStr), Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction
            Dim Cmd As New SqlCommand("delete from SecurityMast where Oper_Code=@Oper_Code", Con, Tr)
            Cmd.Parameters.AddWithValue("@Oper_Code", User)
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "insert into SecurityMast (controlcode,Oper_Code,active,Access,visible,AddCnt,EditCnt,DeleteCnt,ViewCnt) values (@controlcode,@Oper_Code,'Y',@Access,@visible,@AddCnt,@EditCnt,@DeleteCnt,@ViewCnt)"
            For Each Col As String In New String() {"@controlcode", "@Access", "@visible", "@AddCnt", "@EditCnt", "@DeleteCnt", "@ViewCnt"}
                Cmd.Parameters.AddWithValue(Col, "")
            Next
            With Msf
                For LopI As Integer = 1 To .Rows.Count - 1
                    Cmd.Parameters("@controlcode").Value = .Item(LopI, "Code") & ""
                    Cmd.Parameters("@Access").Value = IIf(UCase(Trim(.Item(LopI, "Access") & "")) = "Y", "Y", "N")
                    Cmd.Parameters("@visible").Value = IIf(UCase(Trim(.Item(LopI, "Visible") & "")) = "Y", "Y", "N")
                    For Each Col As String In New String() {"AddCnt", "EditCnt", "DeleteCnt", "ViewCnt"}
                        Cmd.Parameters("@" & Col).Value = Val(.Item(LopI, Col) & "")
                    Next
                    Cmd.ExecuteNonQuery()
                Next
            End With
            Tr.Commit()
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "LANVALIO Warning")
        Finally
            Con.Close()
        End Try
    End Sub

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
