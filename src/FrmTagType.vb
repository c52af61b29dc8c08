''' <summary>
''' Maintains the TagType master table in the C1FlexGrid Msf. Rows are loaded from the MainStr
''' database and edited in place, with keystrokes filtered per column. Save writes them back in a
''' transaction on the head office database, and when HeadOffice is False the same statements run in
''' a second transaction on the MainStr database. Load, view and save each call HoConChk first,
''' which reopens the shared HeadMainCon and sets HoCon; a False result stops the action. Deleting
''' hides saved rows rather than removing them, so Save can mark them inactive, and cmdSave.Enabled
''' serves as the unsaved-changes flag that FormClosing checks.
''' </summary>
Public Class FrmTagType
    ''' <summary>
    ''' Scratch buffers for the SQL text Save builds for each row; they carry nothing between saves.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' Set only by HoConChk, and True only once HeadMainCon has opened with HeadMainStr.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Save is a Sub, so it reports through this flag: callers set it False, call Save, then read
    ''' it, and Save sets it True only after both transactions commit.
    ''' </summary>
    Dim Saved As Boolean

    Private Sub FrmTagType_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size is forced on every activation, not just at load, and a minimized or maximized
        ' window is restored.
        Me.Width = 600
        Me.Height = 300
        Me.WindowState = FormWindowState.Normal

        ' Minimizes the other open forms so this child stands alone inside the MDI parent.
        VisibleSep()
    End Sub

    Private Sub FrmTagType_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmTagType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Ans As String
        ' Edits, adds and deletes enable the save button and a successful save disables it, so an
        ' enabled button means unsaved changes.
        If cmdSave.Enabled = True Then
            ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the Yes/No/Cancel button set,
            ' and DefaultButton3 makes Cancel the default.
            Ans = MsgBox("Do You Want Save Changes?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If Ans = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf Ans = MsgBoxResult.Yes Then
                ' Saved is reset so that a Save which stops on a duplicate message or an
                ' unreachable head office leaves it False and the close is cancelled.
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Any other answer closes the form without saving.
                cmdSave.Enabled = False
            End If
        End If

        ' Runs on every close that is not cancelled, restoring the main form's picture and view.
        MainForm.Picture1.Visible = True
        VFrmStone = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmTagType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 600
        Me.Height = 300
        SkTimer.Enabled = True

        ' The head office must be reachable even though the grid is read from MainStr; if it is
        ' not, the form closes before any data loads.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If

        With Msf
            Dim Cmd As String
            Dim Adp As SqlClient.SqlDataAdapter
            Dim Con As New SqlClient.SqlConnection
            Dim Ds As DataSet
            Dim I As Integer
            Con.ConnectionString = MainStr
            Cmd = ""
            ' The aliases fix the grid layout: 0 SNo (a constant 0 filled in below), 1 TagType, 2
            ' Code, 3 AscBy, 4 Active; Save and the key handlers address columns by these names
            ' and positions.
            Cmd = "Select 0 SNo,Type TagType,TagTypeCode Code,TagTypeOrder AscBy,Active From TagType "
            ' With the box checked, rows whose Active is 'N' are left out, and a NULL Active
            ' counts as active through isnull.
            If ChkActive.Checked = True Then
                Cmd = Cmd & " where isnull(Active,'')<>'N' "
            End If
            Cmd = Cmd & " order by Type"
            Adp = New SqlClient.SqlDataAdapter(Cmd, Con)
            Ds = New DataSet
            Adp.Fill(Ds, "SKTagType" & Node_ID)
            ' Setting DataSource to Nothing first detaches the previous table before the new one
            ' is bound.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKTagType" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 250
            ' Code stays hidden; Save uses it to tell saved rows (nonzero) from new ones (zero).
            .Cols(2).Visible = False
            .Cols(3).Width = 65
            .Cols(4).Width = 65
            .Refresh()
            .Focus()
            I = 0
            ' Row 0 is the header, so numbering starts at row 1; three tag types get SNo 1, 2 and
            ' 3 in name order.
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next
        End With
    End Sub

    Public Sub New()
        InitializeComponent()
        ' MainForm is shown so the child has a visible MDI parent.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Msf.Row = Msf.Row
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then
            With Msf
                ' With five columns Cols.Count - 2 is 3, so Enter in columns 0 to 3 steps right
                ' and only Enter in Active (column 4) moves down.
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    .Row = .Row
                    .Focus()
                Else
                    ' On the last row Enter appends a blank row and gives it the next serial
                    ' number; otherwise it moves down a row. Either way the cursor returns to the
                    ' TagType column.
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

    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            With Msf
                ' Same stepping rule while the cell editor is open.
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    .Row = .Row
                    .Focus()
                Else
                    ' Hands E1 to Msf_KeyDown, which moves down or appends a row only when
                    ' E1.KeyCode is Enter.
                    Msf_KeyDown(Msf, E1)
                End If
            End With
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            ' Typing in the TagType column marks the grid dirty and uppercases the character.
            If .Col = 1 Then
                cmdSave.Enabled = True
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            End If
        End With
    End Sub

    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            ' Any key in the editor enables saving, including keys the filters below reject.
            cmdSave.Enabled = True
            If .Col = 4 Then
                ' Active accepts only Y or N in either case; the uppercase letter is written
                ' straight into the cell and Escape is sent to leave the editor, so the cell holds
                ' just that letter.
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            ElseIf .Col = 3 Then
                ' AscBy accepts digits, backspace (code 8) and the period (code 46); any other key
                ' is dropped.
                If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 46 Then
                    e.Handled = True
                End If
            ElseIf .Col = 1 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            Else
                ' Columns 0 and 2 (SNo and Code) cannot be typed into.
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange

    End Sub

    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        ' Uppercases the editor's text when an edit is committed, covering text that did not pass
        ' through the key handlers.
        Msf.Editor.Text = Msf.Editor.Text.ToUpper
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        With Msf
            Dim I, J As Integer
            ' The new row is appended with an empty Code, so Save treats it as an insert.
            .Rows.Add()
            I = 0
            J = 0
            ' Hidden rows are deletions awaiting Save and are skipped, so visible rows get
            ' consecutive numbers; rows 1 to 4 with row 2 hidden get SNo 1, none, 2, 3.
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    J = J + 1
                    .Item(I, 0) = J
                    .Col = 1
                    .Focus()
                End If
            Next
            cmdSave.Enabled = True
        End With
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim Tstr, Stitle As String
        Tstr = ""
        Stitle = ""
        Stitle = "TAGTYPE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        With Msf
            With .PrintParameters.PrintDocument
                With .DefaultPageSettings
                    ' PageSettings margins are in hundredths of an inch, so the left margin is
                    ' half an inch and the top and bottom are one inch each.
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
            End With
            ' {0} and {1} in the footer become the page number and page count; the flags stretch
            ' the last column, fit the grid to the page, and show the page setup and preview
            ' dialogs first.
            .PrintGrid("TagType", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, Stitle, vbTab & vbTab & "Page {0} of {1}")
        End With
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim SaveFile As New SaveFileDialog
        Dim ExFile As String = ""
        SaveFile.Filter = "(*.xls)|*.xls"
        If SaveFile.ShowDialog = DialogResult.OK Then
            ExFile = SaveFile.FileName
        End If
        SaveFile.Dispose()
        ' A cancelled dialog leaves ExFile empty and ends the export here.
        If Trim(ExFile) = "" Then Call MsgBox("InValid File") : Exit Sub
        With Msf
            ' IncludeFixedCells writes the header row too, so the sheet carries the column names.
            .SaveExcel(ExFile, "TagType", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlexcel As Object
            ' Excel is driven late-bound through an Object, and a Nothing result means it could
            ' not be started.
            xlexcel = StartExcel()
            If xlexcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Else
                xlexcel.Workbooks.Open(ExFile)
                xlexcel.Visible = True
            End If
        End With
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The button stays enabled unless Save reaches a commit and sets Saved.
        Saved = False
        Save()
        If Saved Then
            cmdSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Validates every grid row, then writes all changes on the head office database and, when
    ''' HeadOffice is False, on the MainStr database; codes for new rows are copied into the grid
    ''' only after both commit.
    ''' </summary>
    Private Sub Save()
        Dim J, K, L As Integer
        ' NewCode holds the code assigned to each inserted row by grid row index; zero means the
        ' row was not inserted.
        Dim NewCode(Msf.Rows.Count) As Integer
        ' Stops before any write if the head office cannot be opened.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        J = 0
        K = 0
        With Msf
            For J = 1 To .Rows.Count - 1
                ' Val turns an empty Code into 0, which marks a row not yet saved.
                If Val(.Item(J, "Code") & "") = 0 Then
                    ' Only earlier unsaved rows are compared, case-insensitively and trimmed, and
                    ' blank names are not compared.
                    For L = 1 To J - 1
                        If Val(.Item(L, "Code") & "") = 0 And UCase(Trim(.Item(L, "TagType") & "")) <> "" And UCase(Trim(.Item(L, "TagType") & "")) = UCase(Trim(.Item(J, "TagType") & "")) Then
                            MsgBox("This TagType [" & Trim(.Item(J, "TagType") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                            Exit Sub
                        End If
                    Next
                    Dim HoRs As SqlClient.SqlDataReader
                    ' A new row's name must not exist anywhere in the head office TagType table;
                    ' single quotes are doubled so the name stays one SQL literal.
                    HoRs = SKDATA("Select * from TagType where Type='" & Replace(Trim(.Item(J, "TagType") & ""), "'", "''") & "'", HeadMainCon)
                    If HoRs.Read = True Then
                        If HoRs.IsClosed = False Then HoRs.Close()
                        MsgBox("This TagType [" & Trim(.Item(J, "TagType") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If HoRs.IsClosed = False Then HoRs.Close()
                    End If
                Else
                    Dim HoRs As SqlClient.SqlDataReader
                    ' A saved row may keep its own name, so its own code is excluded and only
                    ' another code with the same name counts as a duplicate.
                    HoRs = SKDATA("Select * from TagType where Type='" & Replace(Trim(.Item(J, "TagType") & ""), "'", "''") & "' and isnull(TagTypeCode,0)<>" & Val(.Item(J, "Code") & ""), HeadMainCon)
                    If HoRs.Read = True Then
                        If HoRs.IsClosed = False Then HoRs.Close()
                        MsgBox("This TagType [" & Trim(.Item(J, "TagType") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If HoRs.IsClosed = False Then HoRs.Close()
                    End If
                End If
                ' Blank Active defaults to Y and other values are uppercased in the grid itself,
                ' so @Active later reads the normalized cell.
                If Trim(.Item(J, "Active") & "") = "" Then
                    .Item(J, "Active") = "Y"
                Else
                    .Item(J, "Active") = UCase(Trim(.Item(J, "Active") & ""))
                End If
            Next
        End With
        ' From here a runtime error jumps to ErrLine, but the success path also falls through to
        ' ErrLine; an empty Err.Description there means no error occurred.
        On Error GoTo ErrLine
        K = 0
        Dim Con As New SqlClient.SqlConnection(HeadMainStr)
        Con.Open()
        ' The sysobjects query is read and closed before BeginTransaction, and Cmd is then reused
        ' for every row's statement.
        Dim Cmd As New SqlClient.SqlCommand("Select * from sysobjects", Con)
        Dim RdPrn As SqlClient.SqlDataReader
        RdPrn = Cmd.ExecuteReader
        If RdPrn.IsClosed = False Then RdPrn.Close()
        Dim Bcon As SqlClient.SqlConnection
        Dim Bcmd As SqlClient.SqlCommand
        Dim Brdr As SqlClient.SqlDataReader
        ' When not at the head office, MainStr's database gets the same statements in its own
        ' transaction so both copies match.
        If HeadOffice = False Then
            Bcon = New SqlClient.SqlConnection(MainStr)
            Bcon.Open()
            Bcmd = New SqlClient.SqlCommand("Select * from sysobjects", Bcon)
            Brdr = Bcmd.ExecuteReader
            If Brdr.IsClosed = False Then Brdr.Close()
        End If
        Dim tran As SqlClient.SqlTransaction
        tran = Con.BeginTransaction
        Cmd.Transaction = tran
        Dim Btran As SqlClient.SqlTransaction
        If HeadOffice = False Then
            Btran = Bcon.BeginTransaction
            Bcmd.Transaction = Btran
        End If
        With Msf
            For J = 1 To .Rows.Count - 1
                If Not Val(Trim(.Item(J, "Code") & "")) = 0 Then
                    StrColumn = "UpDate TagType Set Type=@Type,"
                    StrColumn = StrColumn & "TagTypeOrder=" & Val(Trim(.Item(J, "AscBy") & "")) & ","
                    ' A hidden row was deleted in the grid; it stays in the table but is marked
                    ' inactive.
                    If .Rows(J).Visible = False Then
                        StrColumn = StrColumn + "Active='N' where TagTypeCode=" & Val(.Item(J, "Code") & "")
                    Else
                        StrColumn = StrColumn + "Active=@Active where TagTypeCode=" & Val(.Item(J, "Code") & "")
                    End If
                    Cmd.CommandText = StrColumn
                    ' The same command object serves every row, so its parameters are cleared and
                    ' refilled for row J.
                    SetTagTypeParams(Cmd, J)
                    Cmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        Bcmd.CommandText = StrColumn
                        SetTagTypeParams(Bcmd, J)
                        Bcmd.ExecuteNonQuery()
                    End If

                ElseIf UCase(Trim(.Item(J, "TagType") & "")) <> "" Then
                    Dim Rs As SqlClient.SqlDataReader = Nothing
                    ' K carries over between new rows, so each insert probes upward from the last
                    ' code used; with codes 1, 2 and 4 taken, the first new row gets 3 and the
                    ' next probes 4, then 5, and gets 5.
                    While True
                        K = K + 1
                        Rs = SKDATA("Select * from TagType with (nolock) where isnull(TagTypeCode,0)=" & Val(K), HeadMainCon)
                        If Rs.Read = False Then
                            Exit While
                        Else
                            If Rs.IsClosed = False Then Rs.Close()
                        End If
                    End While
                    If Rs.IsClosed = False Then Rs.Close()
                    StrColumn = "Type,"
                    StrInsert = "@Type,"
                    StrColumn = StrColumn & "TagTypeCode,"
                    ' The code and the order are inlined as numbers, while the name and Active go
                    ' through parameters.
                    StrInsert = StrInsert & K & ","
                    StrColumn = StrColumn & "TagTypeOrder,"
                    StrInsert = StrInsert & Val(Trim(.Item(J, "AscBy") & "")) & ","
                    StrColumn = StrColumn & "Active"
                    StrInsert = StrInsert & "@Active"
                    Cmd.CommandText = "insert into TagType (" & StrColumn & ") values (" & StrInsert & ")"
                    SetTagTypeParams(Cmd, J)
                    Cmd.ExecuteNonQuery()
                    ' Kept aside and copied into the grid only after the commit.
                    NewCode(J) = K
                    If HeadOffice = False Then
                        Bcmd.CommandText = "insert into TagType (" & StrColumn & ") values (" & StrInsert & ")"
                        SetTagTypeParams(Bcmd, J)
                        Bcmd.ExecuteNonQuery()
                    End If

                End If
            Next
        End With
ErrLine:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            ' Both transactions are rolled back, so neither database keeps part of the save and
            ' new rows keep a zero code.
            If Not tran Is Nothing Then tran.Rollback()
            If HeadOffice = False AndAlso Not Btran Is Nothing Then Btran.Rollback()
        Else
            ' The head office commits first, then the MainStr database.
            tran.Commit()
            If HeadOffice = False Then Btran.Commit()
            ' Only after both commits do new rows receive their codes, so a retry after a failure
            ' inserts them again rather than updating them.
            For J = 1 To Msf.Rows.Count - 1
                If NewCode(J) <> 0 Then Msf.Item(J, "Code") = NewCode(J)
            Next
            Saved = True
        End If
        If Not Con Is Nothing Then Con.Close()
        If Not Bcon Is Nothing Then Bcon.Close()
    End Sub

    Private Sub SetTagTypeParams(ByVal SqlCmd As SqlClient.SqlCommand, ByVal Row As Integer)
        ' Clearing first lets one command carry a different row on each call.
        SqlCmd.Parameters.Clear()
        ' Names are stored trimmed and uppercased, matching the uppercase typing in the grid.
        SqlCmd.Parameters.AddWithValue("@Type", UCase(Trim(Msf.Item(Row, "TagType") & "")))
        SqlCmd.Parameters.AddWithValue("@Active", UCase(Trim(Msf.Item(Row, "Active") & "")))
    End Sub

    Private Sub HoConChk()
        ' A failure to open shows the error text and leaves HoCon False.
        On Error GoTo L1
        HoCon = False
        ' The shared connection is closed and reopened on each call, so on success it is open with
        ' HeadMainStr.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
L1:
        MsgBox(Err.Description)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        With Msf
            Dim I, J As Integer
            I = 0
            J = 0
            ' An unsaved row has nothing in the database and is dropped outright; a saved row is
            ' hidden so that Save marks it Active='N'.
            If Val(.Item(.Row, "Code") & "") = 0 Then
                .Rows.Remove(Msf.Row)
            Else
                .Rows(Msf.Row).Visible = False
            End If
            ' Renumbers the visible rows as cmdAdd_Click does.
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    J = J + 1
                    .Item(I, 0) = J
                    .Col = 1
                    .Focus()
                End If
            Next
            cmdSave.Enabled = True
        End With
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Repeats the load query; rebinding replaces any unsaved edits in the grid.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If

        With Msf
            Dim Cmd As String
            Dim Adp As SqlClient.SqlDataAdapter
            Dim Con As New SqlClient.SqlConnection
            Dim Ds As DataSet
            Dim I As Integer
            Con.ConnectionString = MainStr
            Cmd = ""
            Cmd = "Select 0 SNo,Type TagType,TagTypeCode Code,TagTypeOrder AscBy,Active From TagType "
            If ChkActive.Checked = True Then
                Cmd = Cmd & " where isnull(Active,'')<>'N' "
            End If
            Cmd = Cmd & " order by Type"
            Adp = New SqlClient.SqlDataAdapter(Cmd, Con)
            Ds = New DataSet
            Adp.Fill(Ds, "SKTagType" & Node_ID)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKTagType" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 250
            .Cols(2).Visible = False
            .Cols(3).Width = 65
            .Cols(4).Width = 65
            .Refresh()
            .Focus()
            I = 0
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next
        End With
    End Sub

    Private Sub VisibleSep()
        ' Minimizes every open form except this one and any form whose Tag is "mainform".
        For Each F As Form In Application.OpenForms
            If Not Trim(F.Tag) = "mainform" And Not Trim(F.Name) = Me.Name Then
                F.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
