' A product-to-size link editor: the user picks a product, sees every active size with that
' product's linked sizes listed first, and pressing Escape rewrites the product's LinkSize rows
' from the ticked items. Load and Save each call HoConChk first and stop when HoCon comes back
' False. Enter in the product box runs FillDetails, which resolves the product code through the
' head-office connection and fills LstSize. Save deletes and reinserts the links inside a
' transaction on the head-office database, and mirrors every statement on the local database when
' conset.HeadOffice is False.
Imports System.Data.SqlClient

Public Class FrmLinkSizeMaster
    ''' <summary>
    ''' StrColumn and StrInsert hold the column list and matching value list for one LinkSize
    ''' insert; Save rebuilds both for every inserted row.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' HoCon is written only by HoConChk, which sets it False first and True once the head-office
    ''' connection opens; callers read it right after the call.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Becomes True only after the commit branch in Save.
    ''' </summary>
    Dim Saved As Boolean

    Private Sub FrmLinkSizeMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 450
        Me.Height = 450
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim Cnt As Form
        ' Every open form except this one and those tagged "mainform" is minimized, so this form
        ' stands alone in the MDI area.
        For Each Cnt In Application.OpenForms
            If Trim(Cnt.Tag) <> "mainform" And Trim(Cnt.Name) <> Me.Name Then
                Cnt.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmLinkSizeMaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.ViewSet()
    End Sub

    Private Sub FrmLinkSizeMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 450
        Me.Height = 450
        SkTimer.Enabled = True
        Call HoConChk()
        ' Without a head-office connection the form closes before the product list is filled.
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        ' Names are listed from MainCon, but FillDetails and Save look them up in the head-office
        ' Product table, so a name missing there gives "Invalid Product".
        Me.CboProduct = conset.FillComboBoxNormal(Me.CboProduct, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "")
    End Sub

    Public Sub New()
        Me.InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Save()
        Dim i As Integer
        Dim j As Integer
        Dim Code As Integer
        Dim cmd1 As SqlClient.SqlCommand
        Dim Tran1 As SqlClient.SqlTransaction
        Dim Tran2 As SqlClient.SqlTransaction
        Dim da As New SqlClient.SqlDataAdapter
        Dim cb As New SqlClient.SqlCommandBuilder
        Dim dt As New DataTable
        Dim dr2 As SqlClient.SqlDataReader
        Dim con1 As SqlClient.SqlConnection
        Dim con2 As SqlClient.SqlConnection

        ' Checked again because the connection may have dropped since Load.
        Call HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        con1 = New SqlConnection
        con1.ConnectionString = conset.HeadMainStr
        con1.Open()
        Dim cmd4 As SqlClient.SqlCommand
        Dim rd4 As SqlClient.SqlDataReader
        Dim rd3 As SqlClient.SqlDataReader

        Dim Str3 As String = ""
        dt = New DataTable
        da = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", con1)
        cb = New SqlClient.SqlCommandBuilder(da)
        da.Fill(dt)
        con1.Close()
        Str3 = "BCKUP='',"
        For i = 0 To dt.Rows.Count - 1
            If Val(dt.Rows(i).Item("BranchCode") & "") <> 0 Then
                Str3 = Str3 & "BR" & Val(dt.Rows(i).Item("BranchCode") & "") & "='',"
            End If
        Next

        j = 0
        Code = 0
        ' The name is trimmed and single quotes are doubled, so a name like O'Neil still matches;
        ' a missing or non-positive ProCode stops the save before any connection is opened for
        ' writing.
        dr2 = conset.SKDATA("Select * from Product where ProName='" & Replace(Trim(CboProduct.Text), "'", "''") & "'", conset.HeadMainCon)
        If dr2.Read Then Code = Val(dr2.Item("ProCode") & "")
        If Val(Code) <= 0 Then
            MsgBox("Invalid Product")
            Exit Sub
        End If
        ' From here, any runtime error jumps to Err1, where a non-empty Err.Description selects
        ' rollback instead of commit.
        On Error GoTo Err1
        con2 = New SqlConnection(conset.HeadMainStr)
        con2.Open()
        ' cmd1 is bound to con2 here and reused for every head-office statement below.
        cmd1 = New SqlClient.SqlCommand("Select * from sysobjects", con2)
        rd3 = cmd1.ExecuteReader
        If rd3.IsClosed = False Then rd3.Close()
        ' con1 is reopened on the local database, and cmd4 repeats each head-office statement
        ' there.
        If conset.HeadOffice = False Then
            con1 = New SqlConnection(conset.MainStr)
            con1.Open()
            cmd4 = New SqlClient.SqlCommand("Select * from sysobjects", con1)
            rd4 = cmd4.ExecuteReader
            If rd4.IsClosed = False Then rd4.Close()
        End If
        ' Both transactions are committed together or rolled back together at Err1.
        Tran1 = con2.BeginTransaction
        cmd1.Transaction = Tran1
        If conset.HeadOffice = False Then
            Tran2 = con1.BeginTransaction
            cmd4.Transaction = Tran2
        End If

        With LstSize
            ' All existing links for the product are removed first, so after commit the table
            ' holds exactly the inserted set, not a merge.
            cmd1.CommandText = "Delete from LinkSize where ProCode=" & Val(Code) & " "
            cmd1.ExecuteNonQuery()

            If conset.HeadOffice = False Then
                cmd4.CommandText = "Delete from LinkSize where ProCode=" & Val(Code) & " "
                cmd4.ExecuteNonQuery()
            End If

            ' Item 0 is never inserted itself; when it is checked, every later item is linked
            ' whatever its own check state.
            For j = 1 To .Items.Count - 1
                If .Items.Item(j).Checked = True Or .Items.Item(0).Checked = True Then
                    StrColumn = "Active,"
                    StrInsert = "'Y',"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(Code) & ","
                    StrColumn = StrColumn & "SizeCode"
                    ' The SizeCode comes from the text after the first backtick, so "Large `12"
                    ' gives 12. With no backtick, InStr returns 0 and Val reads the whole text,
                    ' which gives 0 for text that starts with letters.
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(.Items.Item(j).Text), InStr(Trim(.Items.Item(j).Text), "`") + 1))) & ""
                    ' For example, ProCode 5 and SizeCode 12 give insert into
                    ' LinkSize(Active,ProCode,SizeCode) values ('Y',5,12).
                    cmd1.CommandText = "insert into LinkSize(" & StrColumn & ") values (" & StrInsert & ")"
                    cmd1.ExecuteNonQuery()
                    If conset.HeadOffice = False Then
                        cmd4.CommandText = "insert into LinkSize(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd4.ExecuteNonQuery()
                    End If
                End If
            Next
        End With
Err1:
        ' An empty description means the loop finished without an error.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If Not Tran1 Is Nothing Then Tran1.Rollback()
            If conset.HeadOffice = False Then
                If Not Tran2 Is Nothing Then Tran2.Rollback()
            End If
        Else
            Tran1.Commit()
            If conset.HeadOffice = False Then
                Tran2.Commit()
            End If
            Saved = True
        End If
        If Not con2 Is Nothing Then con2.Close()
        ' con1 is the local connection when HeadOffice is False, otherwise the branch-read
        ' connection that is already closed; closing a closed SqlConnection does nothing.
        con1.Close()
    End Sub

    Private Sub HoConChk()
        On Error GoTo Err1
        HoCon = False
        ' The connection is closed first because a SqlConnection's ConnectionString cannot be
        ' changed while it is open.
        If conset.HeadMainCon.State Then conset.HeadMainCon.Close()
        conset.HeadMainCon.ConnectionString = conset.HeadMainStr
        conset.HeadMainCon.Open()
        HoCon = True
        Exit Sub
Err1:
        ' On failure the message is shown and HoCon stays False.
        MsgBox(Err.Description)
    End Sub

    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call FillDetails()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the product names without touching LstSize.
            Me.CboProduct = conset.FillComboBoxNormal(Me.CboProduct, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", conset.MainCon, "")
        End If
    End Sub

    Private Sub FillDetails()
        Dim Code As Integer
        Dim dr2 As SqlClient.SqlDataReader
        Code = 0
        dr2 = conset.SKDATA("Select * from Product where ProName='" & Replace(Trim(CboProduct.Text), "'", "''") & "'", conset.HeadMainCon)
        If dr2.Read Then Code = Val(dr2.Item("ProCode") & "")
        If Val(Code) <= 0 Then
            MsgBox("Invalid Product")
            Exit Sub
        End If

        ' Linked sizes get Sno 1 and unlinked ones 999, so ordering by Sno puts the product's
        ' current sizes first, each group sorted by SizeValue and then Name.
        Me.LstSize = conset.FillListViewChecked(Me.LstSize, 560, "select SizeName Name,SizeCode Code,1 Sno,SizeValue from SizeMaster where isnull(Active,'')<>'N' and SizeCode in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=" & Val(Code) & ") union select SizeName Name,SizeCode Code,999 Sno,SizeValue from SizeMaster where isnull(Active,'')<>'N' and SizeCode not in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=" & Val(Code) & ") Order By Sno,Sizevalue,Name ", conset.HeadMainCon, "ALL", 1)

    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' The control is late-bound: Pattern 1 marks focus with Aqua, and any other value restores
    ''' White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Only answering No skips the save; Yes runs Save.
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...") = MsgBoxResult.No Then
                MsgBox("No Record Save")
            Else
                Save()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list from the database, discarding ticks not yet saved.
            Call FillDetails()
        End If
    End Sub

    Private Sub LstSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub LstSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

    End Sub
End Class
