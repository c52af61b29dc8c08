' Keeps the OldItem table in step with an edit panel and the Msf grid. FillList loads every row
' into the grid, a double-click copies the chosen row into the fields and its OldCode into
' LblCode, and CmdSave then updates or inserts. LblCode is the state the buttons share: blank or
' zero means the next save inserts, a positive code means it updates or deletes that item, and
' CmdNew clears it back to blank. The metal combo holds the metal name with its code after a
' backtick, and saving reads the code back from after that mark.
Imports System.Data.SqlClient
' The old item master (MnuOldItem): the kinds of
' old metal taken back (OldItem: code, short name, name, metal, purity, active), which the old item
' summary and the receipt against balance list. It lists the items, adds one under the next code,
' changes the one chosen in the list, and deletes it.
Public Class FrmOldItem

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmOldItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' Every metal is offered here, whatever its Active flag.
        CboMetal = FillComboBox(CboMetal, "Select MetalName Name,Metal_Code Code from Metal Order by MetalName", MainCon, "")
        ' Blanks the fields first, so the form opens ready for a new item.
        CmdNew.PerformClick()
        FillList()
    End Sub

    Private Sub FrmOldItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        LblCode.Text = ""
        TxtShName.Text = "" : TxtName.Text = "" : TxtPurity.Text = ""
        ChkActive.Checked = True
        TxtShName.Focus()
    End Sub

    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShName.KeyDown, TxtName.KeyDown, CboMetal.KeyDown, TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Trim(TxtShName.Text) = "" Or Trim(TxtName.Text) = "" Then MsgBox("Invalid Name") : TxtShName.Focus() : Exit Sub
        ' The code is whatever follows the first backtick: "GOLD`3" puts the backtick at 5, Mid
        ' from 6 gives "3", and MetalCode is 3.
        Dim MetalCode As Integer = Val(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1)))
        If InStr(CboMetal.Text, "`") <= 0 Or MetalCode <= 0 Then MsgBox("Invalid Metal") : CboMetal.Focus() : Exit Sub
        ' Purity must be above 0 and at most 100.
        If Val(TxtPurity.Text) <= 0 Or Val(TxtPurity.Text) > 100 Then MsgBox("Invalid Purity") : TxtPurity.Focus() : Exit Sub
        ' The upper-cased short name must not belong to any other code. For a new item @Code is 0,
        ' so every row is checked. All values are added here so the same command can then run the
        ' update or the insert.
        Dim Cmd As New SqlCommand("select count(*) from OldItem where OldShName=@ShName and OldCode<>@Code", New SqlConnection(MainStr))
        With Cmd.Parameters
            .AddWithValue("@Code", Val(LblCode.Text))
            .AddWithValue("@ShName", UCase(Trim(TxtShName.Text)))
            .AddWithValue("@Name", UCase(Trim(TxtName.Text)))
            .AddWithValue("@Metal", MetalCode)
            ' Purity is rounded to three places, so 91.6666 is stored as 91.667.
            .AddWithValue("@Purity", CDec(Format(Val(TxtPurity.Text), "0.000")))
            .AddWithValue("@Active", IIf(ChkActive.Checked, "Y", "N"))
        End With
        Cmd.Connection.Open()
        If Val(Cmd.ExecuteScalar & "") > 0 Then Cmd.Connection.Close() : MsgBox("Already Exist") : TxtShName.Focus() : Exit Sub
        If Val(LblCode.Text) > 0 Then
            Cmd.CommandText = "update OldItem set OldShName=@ShName,OldName=@Name,Metal_Code=@Metal,Purity=@Purity,Active=@Active where OldCode=@Code"
        Else
            ' The new code is the highest OldCode plus one, or 1 when the table is empty.
            Cmd.CommandText = "insert into OldItem (OldCode,OldShName,OldName,Metal_Code,Purity,Active) select isnull(max(OldCode),0)+1,@ShName,@Name,@Metal,@Purity,@Active from OldItem"
        End If
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        MsgBox("Saved")
        FillList()
        ' Clearing LblCode here means the next save adds a new item.
        CmdNew.PerformClick()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' A code exists only after a row was double-clicked.
        If Val(LblCode.Text) <= 0 Then MsgBox("Select the Item") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then Exit Sub
        Dim Cmd As New SqlCommand("delete from OldItem where OldCode=@Code", New SqlConnection(MainStr))
        Cmd.Parameters.AddWithValue("@Code", Val(LblCode.Text))
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        FillList()
        CmdNew.PerformClick()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>The item chosen in the list comes up to change or delete.</summary>
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' Row 0 holds the column headings, so it is ignored.
        If Msf.Row < 1 Then Exit Sub
        LblCode.Text = Val(Msf.Item(Msf.Row, "Code") & "")
        TxtShName.Text = Trim(Msf.Item(Msf.Row, "ShortName") & "")
        TxtName.Text = Trim(Msf.Item(Msf.Row, "Name") & "")
        ' Rebuilds the name`code text, so CmdSave can parse the metal code back out.
        CboMetal.Text = Trim(Msf.Item(Msf.Row, "Metal") & "") & "`" & Val(Msf.Item(Msf.Row, "MetalCode") & "")
        TxtPurity.Text = Format(Val(Msf.Item(Msf.Row, "Purity") & ""), "0.000")
        ChkActive.Checked = (Trim(Msf.Item(Msf.Row, "Active") & "") <> "N")
        TxtShName.Focus()
    End Sub

    Private Sub FillList()
        ' The metal name is looked up for each item; an item whose metal is missing shows an empty
        ' Metal.
        Dim Da As New SqlDataAdapter("select OldCode Code,OldShName ShortName,OldName Name,(select top 1 MetalName from Metal where Metal_Code=D.Metal_Code) Metal,Purity,Active,Metal_Code MetalCode from OldItem D order by OldShName", MainStr)
        Dim Ds As New DataSet
        Da.Fill(Ds, "SKOldItem" & Node_ID)
        With Msf
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKOldItem" & Node_ID)
            ' Column indexes follow the select list, so column 6 is MetalCode. It stays in the
            ' data for Msf_DoubleClick but is hidden.
            .Cols(0).Width = 60 : .Cols(1).Width = 120 : .Cols(2).Width = 300 : .Cols(6).Visible = False
            .AllowEditing = False
        End With
    End Sub
End Class
