' Maintains the SizeMaster table through an editable grid, Msf, loaded from the MainStr database.
' Adding, editing or deleting rows enables cmdSave, which is the form's unsaved-changes flag;
' closing with that flag set asks whether to save first. Save checks the grid against the head
' office database first: names must be unique and unused, and blank Active values become Y. It
' then writes every row in one transaction on the HeadMainStr connection, plus a matching
' transaction on MainStr when HeadOffice is False. HoConChk must succeed before loading or saving,
' because the duplicate-name queries and SKDATA lookups go through HeadMainCon.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing
Public Class FrmSize
    ''' <summary>
    ''' Holds the SQL text built per row in Save; for inserts it holds only the column list, and
    ''' StrInsert holds the matching values list.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Set by HoConChk: True only when HeadMainCon opened without error.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Save sets this to True only after both transactions commit. Callers clear it before calling
    ''' Save and read it afterwards to learn whether the save went through.
    ''' </summary>
    Dim Saved As Boolean
    Private Sub FrmSize_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Resets the size on each activation, and VisibleSep minimises the other open forms so
        ' this one is the only child left showing.
        Me.Width = 600 : Me.Height = 300 : Me.WindowState = FormWindowState.Normal : Call VisibleSep()
    End Sub
    Private Sub FrmSize_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' A pending save is signalled only by cmdSave being enabled. Yes saves and keeps the form open
    ''' if Save fails; Cancel, which is the default button, keeps it open; No discards the changes.
    ''' Only when the form really closes are the main form's picture and view state restored.
    ''' </summary>
    Private Sub FrmSize_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim MSGG As String
        If cmdSave.Enabled = True Then
            MSGG = MsgBox("Do You Want Save Changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If MSGG = vbCancel Then
                e.Cancel = True : Exit Sub
            ElseIf MSGG = vbYes Then
                Saved = False
                Call Save()
                If Saved = False Then
                    e.Cancel = True : Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If


        MainForm.Picture1.Visible = True
        VFrmStone = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' When the head office connection fails, the form closes before any grid data is loaded.
    ''' </summary>
    Private Sub FrmSize_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim StrSql As String, Cn1 As SqlConnection, DaRead As SqlDataAdapter, Ds As DataSet, LopI As Integer
        Me.Width = 600 : Me.Height = 300
        SkTimer.Enabled = True : Call HoConChk() : If HoCon = False Then MsgBox("Head Office Not Set") : Me.Close() : Exit Sub
        With Msf
            Cn1 = New SqlConnection
            Cn1.ConnectionString = MainStr
            StrSql = ""
            ' Aliases fix the grid layout: column 0 is a placeholder serial number, 1 the name, 2
            ' the hidden code, 3 the sort value (AscBy) and 4 the Active flag. Save and the key
            ' handlers rely on these positions and names.
            StrSql = "Select 0 SNo,SizeName SizeName,SizeCode Code,SizeValue AscBy,Active From SizeMaster "
            ' Rows with a null Active count as active, so only rows explicitly marked N are hidden
            ' when ChkActive is ticked.
            If ChkActive.Checked = True Then StrSql = StrSql & " where isnull(Active,'')<>'N' "
            StrSql = StrSql & " order by SizeName"
            DaRead = New SqlDataAdapter(StrSql, Cn1)
            Ds = New DataSet
            DaRead.Fill(Ds, "SKSize" & Node_ID)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSize" & Node_ID)
            ' Index 0 is the serial-number column, filled in below; the hidden Code column (index
            ' 2) tells saved rows apart from new ones.
            .Cols(0).Width = 40
            .Cols(1).Width = 250
            .Cols(2).Visible = False
            .Cols(3).Width = 65
            .Cols(4).Width = 65
            .Refresh()
            .Focus()
            LopI = 0
            ' Row 0 is the fixed header, so data rows start at 1, and each serial number equals
            ' its row index right after loading.
            For LopI = 1 To .Rows.Count - 1
                .Item(LopI, 0) = LopI
            Next
        End With

    End Sub
    Public Sub New()
        InitializeComponent()
        ' Makes the form an MDI child of MainForm and makes sure the parent is shown first.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            .Row = .Row

        End With
    End Sub

    ''' <summary>
    ''' Enter moves across the row, then wraps. With five columns, Col 0 to 3 step right; at Col 4
    ''' the cursor drops to column 1 of the next row. On the last row, a new row is added first and
    ''' numbered with its row index.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then
            With Msf
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    .Row = .Row
                    .Focus()
                Else
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Add()
                        .Item(.Row, 0) = .Row
                    Else
                        .Row = .Row + 1
                    End If
                    .Col = 1
                    .Focus()
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same column advance while a cell is being edited. At the last column it hands off to
    ''' Msf_KeyDown with E1 for the wrap to the next row.
    ''' </summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            With Msf
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    .Row = .Row
                    .Focus()
                Else
                    Call Msf_KeyDown(Msf, E1)
                End If
            End With
        End If
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            ' Forces upper case on name keystrokes typed outside the editor, and marks the grid as
            ' changed.
            If .Col = 1 Then cmdSave.Enabled = True : e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
        End With
    End Sub
    ''' <summary>
    ''' Filters keys per column while editing. Any keystroke enables Save, even one that is then
    ''' rejected.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            ' Active takes only Y or N. The value is written straight into the cell, and the Esc
            ' keystroke then ends the edit, so the editor never holds a longer string.
            If .Col = 4 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True : Exit Sub
                End If
            ElseIf .Col = 3 Then
                ' Sort value: digits, backspace (8) and the decimal point (46) are allowed. Save
                ' reads the cell through Val, so any text left over that is not a number comes out
                ' as 0 or as a leading number.
                If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 46 Then
                    e.Handled = True
                End If
            ElseIf .Col = 1 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

            Else
                ' Columns 0 and 2, the serial number and the code, cannot be edited from the
                ' keyboard.
                e.Handled = True : Exit Sub
            End If
        End With
    End Sub
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub

    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        ' Upper-cases whatever text the editor holds when the edit is committed, which covers text
        ' pasted into any column.
        Me.Msf.Editor.Text = Me.Msf.Editor.Text.ToUpper()
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The new row goes at the end. Serial numbers are then redone over visible rows only, so
    ''' hidden (deleted) rows are skipped. With rows 1–3 and row 2 hidden, rows 1, 3 and 4 get 1, 2
    ''' and 3.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim Rno As Integer, Lopj As Integer
        Msf.Rows.Add()
        Rno = 0
        Rno = 0
        For Lopj = 1 To Msf.Rows.Count - 1
            If Msf.Rows(Lopj).Visible = True Then
                Rno = Rno + 1
                Msf.Item(Lopj, 0) = Rno
                Msf.Col = 1
                Msf.Focus()
            End If
        Next
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim ReportTitle As String, HeaderStr As String, Pdoc As System.Drawing.Printing.PrintDocument
        ReportTitle = "" : HeaderStr = "" : HeaderStr = "SIZE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        With Msf
            Pdoc = .PrintParameters.PrintDocument
            With Pdoc.DefaultPageSettings
                .Landscape = False : .Margins.Left = 50 : .Margins.Top = 100 : .Margins.Bottom = 100 : .Margins.Right = 10
            End With
            ' Portrait, scaled to page width. The page setup, print and preview dialogs are shown,
            ' the header carries the date, and the footer shows "Page x of y", tabbed to the
            ' right.
            .PrintGrid("SIZEMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HeaderStr, vbTab & vbTab & "Page {0} of {1}")
        End With
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim sfd As New SaveFileDialog
        Dim DesPath As String = ""
        Dim ExcelWAppName As Object
        With sfd
            .Filter = "(*.xls)|*.xls"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then DesPath = .FileName
            .Dispose()
        End With
        If Trim(DesPath) = "" Then
            MsgBox("InValid File")
        Else
            ' IncludeFixedCells also writes the header row and the serial-number column.
            Msf.SaveExcel(DesPath, "SIZEMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            'Open the file 
            ExcelWAppName = StartExcel()
            ' StartExcel returns Nothing when Excel cannot be started. The file has already been
            ' written at that point, so only the opening step is skipped.
            If ExcelWAppName Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            Else
                ExcelWAppName.Workbooks.Open(DesPath)
                ExcelWAppName.Visible = True
            End If
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Save clears cmdSave only on success, so a failed or refused save leaves the changes
        ' flagged as unsaved.
        Saved = False : Call Save() : If Saved = True Then cmdSave.Enabled = False
    End Sub
    Private Sub Save()
        Dim convert As Integer
        Dim LopI As Integer, lopk As Integer, lopj As Integer
        Dim ScCn As SqlConnection
        Dim sTrans As SqlTransaction
        Dim objcmd As SqlCommand
        Dim HOCMD As SqlCommand
        Dim HOSCCON As SqlConnection
        Dim HOSTRANS As SqlTransaction
        Dim DRRead As SqlDataReader
        Dim dRead As SqlDataReader
        ' One slot per grid row, holding the SizeCode given to each inserted row. The codes are
        ' copied into the grid only after commit, so after a rollback those rows still have code 0
        ' and are inserted again on the next save.
        Dim NewCode(Msf.Rows.Count) As Integer
        Call HoConChk()
        If HoCon = False Then MsgBox("Head Office Not Set") : Exit Sub
        With Msf
            ' The validation pass makes no writes. The first duplicate found shows a message and
            ' leaves Save with Saved still False.
            For LopI = 1 To .Rows.Count - 1
                If Val(.Item(LopI, "Code") & "") = 0 Then
                    ' Among new rows, a name is refused if an earlier new row already has it,
                    ' compared trimmed and case-insensitive. Blank names are never matched against
                    ' each other.
                    For lopj = 1 To LopI - 1
                        If Val(.Item(lopj, "Code") & "") = 0 And Trim(.Item(lopj, "SizeName") & "") <> "" And UCase(Trim(.Item(lopj, "SizeName") & "")) = UCase(Trim(.Item(LopI, "SizeName") & "")) Then
                            MsgBox("This SizeName [" & Trim(.Item(LopI, "SizeName") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
                        End If
                    Next
                    ' A new row is also refused if the head office table already holds that name.
                    ' Quotes are doubled because the name is built into the SQL text.
                    DRRead = SKDATA("Select * from SizeMaster where SizeName='" & Replace(Trim(.Item(LopI, "SizeName") & ""), "'", "''") & "'", HeadMainCon)
                    If DRRead.Read Then
                        If DRRead.IsClosed = False Then DRRead.Close()
                        MsgBox("This SizeName [" & Trim(.Item(LopI, "SizeName") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
                    Else
                        If Not DRRead.IsClosed Then DRRead.Close()
                    End If
                Else
                    ' A saved row may keep its own name, but not one held by a different SizeCode.
                    DRRead = SKDATA("Select * from SizeMaster where SizeName='" & Replace(Trim(.Item(LopI, "SizeName") & ""), "'", "''") & "' and isnull(SizeCode,0)<>" & Val(.Item(LopI, "Code") & ""), HeadMainCon)
                    If DRRead.Read Then
                        If DRRead.IsClosed = False Then DRRead.Close()
                        MsgBox("This SizeName [" & Trim(.Item(LopI, "SizeName") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
                    Else
                        If DRRead.IsClosed = False Then DRRead.Close()
                    End If
                End If

                ' Blank Active defaults to Y, and any other value is stored upper-cased.
                If Trim(.Item(LopI, "Active") & "") = "" Then .Item(LopI, "Active") = "Y" Else .Item(LopI, "Active") = UCase(Trim(.Item(LopI, "Active") & ""))
            Next
        End With
        ' From here on, any runtime error jumps to Errodr, which rolls back and reports the error.
        On Error GoTo Errodr
        convert = 0
        ScCn = New SqlConnection(HeadMainStr)
        ScCn.Open()
        ' A throwaway query runs on each connection before any transaction starts, so a dead
        ' connection fails here with nothing yet written.
        objcmd = New SqlCommand("Select * from sysobjects", ScCn)
        Dim dr As SqlDataReader = objcmd.ExecuteReader
        If dr.IsClosed = False Then dr.Close()
        If HeadOffice = False Then
            HOSCCON = New SqlConnection(MainStr)
            HOSCCON.Open()
            HOCMD = New SqlCommand("Select * from sysobjects", HOSCCON)
            dRead = HOCMD.ExecuteReader
            If dRead.IsClosed = False Then dRead.Close()
        End If

        ' The head office transaction always runs. The MainStr transaction runs only at a branch
        ' (HeadOffice False), so the same statements go to both databases.
        sTrans = ScCn.BeginTransaction
        objcmd.Transaction = sTrans
        If HeadOffice = False Then
            HOSTRANS = HOSCCON.BeginTransaction
            HOCMD.Transaction = HOSTRANS
        End If
        With Msf
            For lopk = 1 To .Rows.Count - 1
                ' A nonzero code means the row is already in the table, so it is updated by
                ' SizeCode. A row with code 0 and a non-blank name is inserted. A row with code 0
                ' and a blank name is skipped.
                If Not Val(Trim(.Item(lopk, "Code") & "")) = 0 Then
                    StrColumn = "UpDate SizeMaster Set SizeName=@SizeName,"
                    StrColumn = StrColumn & "SizeValue=" & Val(Trim(.Item(lopk, "AscBy") & "")) & ","
                    ' Rows hidden by cmdDelete are never deleted from the table; they are stored
                    ' as inactive.
                    If .Rows(lopk).Visible = False Then
                        StrColumn = StrColumn & "Active='N' where SizeCode=" & Val(.Item(lopk, "Code") & "")
                    Else
                        StrColumn = StrColumn & "Active=@Active where SizeCode=" & Val(.Item(lopk, "Code") & "")
                    End If
                    objcmd.CommandText = StrColumn
                    ' The name and Active flag go as parameters; the code and sort value are
                    ' numbers from Val, built into the text.
                    SetSizeParams(objcmd, UCase(Trim(.Item(lopk, "SizeName") & "")), UCase(Trim(.Item(lopk, "Active") & "")))
                    objcmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        HOCMD.CommandText = StrColumn
                        SetSizeParams(HOCMD, UCase(Trim(.Item(lopk, "SizeName") & "")), UCase(Trim(.Item(lopk, "Active") & "")))
                        HOCMD.ExecuteNonQuery()
                    End If
                ElseIf UCase(Trim(.Item(lopk, "SizeName") & "")) <> "" Then
                    ' Finds the next unused SizeCode by probing upward from the last one taken.
                    ' Convert is not reset between rows. If codes 1, 2 and 4 exist, the first new
                    ' row gets 3, and the next starts probing at 4 and gets 5.
                    Do
                        convert = convert + 1
                        DRRead = SKDATA("Select * from SizeMaster with (nolock) where isnull(SizeCode,0)=" & Val(convert), HeadMainCon)
                        If DRRead.Read = True Then
                            If DRRead.IsClosed = False Then DRRead.Close()
                        Else
                            Exit Do
                        End If
                    Loop
                    If DRRead.IsClosed = False Then DRRead.Close()
                    ' The head office and local copies share the same SizeCode, because the insert
                    ' text carries convert as a literal.
                    StrColumn = "SizeName," : StrInsert = "@SizeName,"
                    StrColumn = StrColumn & "SizeCode," : StrInsert = StrInsert & convert & ","
                    StrColumn = StrColumn & "Sizevalue," : StrInsert = StrInsert & Val(Trim(.Item(lopk, "AscBy") & "")) & ","
                    StrColumn = StrColumn & "Active" : StrInsert = StrInsert & "@Active"
                    objcmd.CommandText = "insert into SizeMaster (" & StrColumn & ") values (" & StrInsert & ")"
                    SetSizeParams(objcmd, UCase(Trim(.Item(lopk, "SizeName") & "")), UCase(Trim(.Item(lopk, "Active") & "")))
                    objcmd.ExecuteNonQuery()
                    NewCode(lopk) = convert
                    If HeadOffice = False Then
                        HOCMD.CommandText = "insert into SizeMaster (" & StrColumn & ") values (" & StrInsert & ")"
                        SetSizeParams(HOCMD, UCase(Trim(.Item(lopk, "SizeName") & "")), UCase(Trim(.Item(lopk, "Active") & "")))
                        HOCMD.ExecuteNonQuery()
                    End If
                End If
            Next
        End With

' Reached after all rows are written, or on an error. Both transactions commit together, and only then is Saved
' set, which the Save button and the closing prompt rely on.
Errodr:
        ' Err.Description is empty only when the row loop finished without error. That decides
        ' between rollback and commit.
        If Not Trim(Err.Description) = "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning") : If Not sTrans Is Nothing Then sTrans.Rollback()
            If HeadOffice = False And Not HOSTRANS Is Nothing Then HOSTRANS.Rollback()
        Else
            sTrans.Commit()
            If HeadOffice = False Then HOSTRANS.Commit()
            For lopk = 1 To Msf.Rows.Count - 1
                If NewCode(lopk) <> 0 Then Msf.Item(lopk, "Code") = NewCode(lopk)
            Next
            Saved = True
        End If
        ' Both connections close whatever the outcome. HOSCCON is opened only for branches, so it
        ' is checked first.
        ScCn.Close()
        If Not HOSCCON Is Nothing Then HOSCCON.Close()
    End Sub
    Private Sub SetSizeParams(ByVal Cmd As SqlCommand, ByVal SizeName As String, ByVal Active As String)
        ' The parameters are cleared first because the same command object is reused for every
        ' row; without this, each call would add another @SizeName and @Active pair.
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@SizeName", SizeName)
        Cmd.Parameters.AddWithValue("@Active", Active)
    End Sub
    Private Sub HoConChk()
        On Error GoTo L1
        HoCon = False
        ' A State other than 0 (Closed) means the shared connection is open, so it is closed first
        ' and reopened with HeadMainStr.
        If HeadMainCon.State <> 0 Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open() : HoCon = True : Exit Sub
' On failure the error is shown and HoCon stays False; callers show their own message and stop.
L1:     MsgBox(Err.Description)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim Rno As Integer, Lopj As Integer
        Rno = 0
        Rno = 0
        With Msf
            ' A row with no code was never saved, so it is removed outright. A saved row is only
            ' hidden, and Save then marks it inactive.
            If Val(.Item(.Row, "Code") & "") = 0 Then
                Msf.Rows.Remove(.Row)
            Else
                Msf.Rows(Msf.Row).Visible = False
            End If
            ' Renumbers the visible rows 1, 2, 3 and so on, skipping hidden ones, as cmdAdd does.
            For Lopj = 1 To .Rows.Count - 1
                If .Rows(Lopj).Visible = True Then
                    Rno = Rno + 1
                    .Item(Lopj, 0) = Rno
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim StrSql As String, Cn1 As SqlConnection, DaRead As SqlDataAdapter, Ds As DataSet, LopI As Integer
        ' Unlike Load, this can also close the form when the head office check fails.
        Call HoConChk() : If HoCon = False Then MsgBox("Head Office Not Set") : Me.Close() : Exit Sub
        With Msf
            Cn1 = New SqlConnection
            Cn1.ConnectionString = MainStr
            StrSql = ""
            StrSql = "Select 0 SNo,SizeName SizeName,SizeCode Code,SizeValue AscBy,Active From SizeMaster "
            If ChkActive.Checked = True Then StrSql = StrSql & " where isnull(Active,'')<>'N' "
            StrSql = StrSql & " order by SizeName"
            DaRead = New SqlDataAdapter(StrSql, Cn1)
            Ds = New DataSet
            DaRead.Fill(Ds, "SKSize" & Node_ID)
            .DataSource = Nothing
            ' Rebinding replaces the grid contents, so unsaved edits and hidden rows are dropped;
            ' cmdSave is not reset here.
            .DataSource = Ds.Tables("SKSize" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 250
            .Cols(2).Visible = False
            .Cols(3).Width = 65
            .Cols(4).Width = 65
            .Refresh()
            .Focus()
            LopI = 0
            For LopI = 1 To .Rows.Count - 1
                .Item(LopI, 0) = LopI
            Next
        End With
    End Sub
    Private Sub VisibleSep()
        Dim mfrms As Form
        For Each mfrms In Application.OpenForms
            ' Forms whose Tag is "mainform" and this form are left alone; every other open form is
            ' minimised.
            If Not Trim(mfrms.Tag) = "mainform" And Not Trim(mfrms.Name) = Me.Name Then mfrms.WindowState = FormWindowState.Minimized
        Next
    End Sub
End Class
