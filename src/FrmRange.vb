' Maintains range records (name, product group, value, active flag and a from/to weight pair) in
' an editable grid that is loaded from the MainStr database and saved to the head-office database.
' Load and cmdView_Click fill the grid; the grid's key handlers restrict and move input;
' cmdAdd_Click and cmdDelete_Click add rows and mark rows for removal. Save validates every row
' first and only then writes all changes inside one transaction per connection. When HeadOffice is
' False, each statement is also repeated on MainCon. HoConChk must succeed before loading or
' saving, and the Saved flag tells callers whether Save committed.
Imports System.Data.SqlClient

Public Class FrmRange
    ''' <summary>
    ''' Built by Save for each row: for an update it holds the whole statement, for an insert the
    ''' column list.
    ''' </summary>
    Dim StrColumn As String
    ''' <summary>
    ''' Value list paired with StrColumn when Save builds an insert.
    ''' </summary>
    Dim StrInsert As String
    ''' <summary>
    ''' Set by HoConChk: True only when HeadMainCon opened without error.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Cleared by callers before Save and set True only after both transactions commit, so a
    ''' validation stop or error leaves it False.
    ''' </summary>
    Dim Saved As Boolean

    Private Sub FrmRange_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Re-applies the fixed 750x500 size each time the form is activated, then minimizes the
        ' other child forms.
        Me.Width = 750
        Me.Height = 500
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmRange_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If cmdSave.Enabled Then
            Dim StrMsg As String
            ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the YesNoCancel style, and
            ' DefaultButton3 makes Cancel the default, so the reply is compared against vbCancel
            ' and vbYes.
            StrMsg = MsgBox("Do You Want Save Changes?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If StrMsg = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf StrMsg = vbYes Then
                ' Save reports success only through the Saved flag, so the flag is cleared first;
                ' a save that fails validation or errors cancels the close.
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Answering No discards the edits and lets the form close.
                cmdSave.Enabled = False
            End If
        End If
        MainForm.Picture1.Visible = True
        VFrmStone = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 750
        Me.Height = 500
        SkTimer.Enabled = True
        ' Loading stops unless the head-office connection opens, because every later save writes
        ' to that connection.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        Dim MsfSkGrid As C1.Win.C1FlexGrid.C1FlexGrid
        MsfSkGrid = Msf
        Dim CN As New SqlConnection
        CN.ConnectionString = MainStr
        CN.Open()
        Dim StrVar As String

        StrVar = ""
        ' Column order here fixes the grid indexes used everywhere else: 0 SNo, 1 RangeName, 2
        ' Code, 3 ProductGroup, 4 ProductGroupCode, 5 Value, 6 Active, 7 Frm, 8 Tos. The Code
        ' column is 0 only for rows not yet saved.
        StrVar = "Select 0 SNo,RangeName RangeName,RangeCode Code,(Select Top 1 ProductGroup from ProductGroup with (nolock) Where ProductGroupCode=D.ProductGroupCode) ProductGroup,ProductGroupCode,RangeValue Value,Active,FromWeight Frm,ToWeight Tos From RangeMaster D with (nolock) "
        ' With the box unchecked, no filter is added and inactive ranges are listed as well.
        If ChkActive.Checked = True Then StrVar = StrVar & " where isnull(Active,'')<>'N' "
        StrVar = StrVar & " order by RangeValue,RangeName"
        Dim Da As New SqlDataAdapter(StrVar, CN)
        Dim DSet As New DataSet
        Da.Fill(DSet, "SKRange" & Node_ID)
        CN.Close()
        MsfSkGrid.DataSource = Nothing
        MsfSkGrid.DataSource = DSet.Tables("SKRange" & Node_ID)

        MsfSkGrid.Cols(0).Width = 40
        MsfSkGrid.Cols(1).Width = 100
        ' Code and ProductGroupCode are hidden but still read and written by Save and
        ' cmdDelete_Click.
        MsfSkGrid.Cols(2).Visible = False
        ' The product group is picked through the CboProduct combo rather than typed.
        MsfSkGrid.Cols(3).Editor = CboProduct
        MsfSkGrid.Cols(3).Width = 150
        MsfSkGrid.Cols(4).Visible = False
        MsfSkGrid.Cols(5).Width = 65
        MsfSkGrid.Cols(6).Width = 50
        MsfSkGrid.Cols(7).Width = 85
        MsfSkGrid.Cols(8).Width = 85
        MsfSkGrid.Refresh()
        MsfSkGrid.Focus()

        Dim j As Integer = 0
        ' Row 0 is the fixed header, so data rows are numbered from 1 in the SNo column.
        For j = 1 To MsfSkGrid.Rows.Count - 1
            MsfSkGrid(j, 0) = j
        Next
        MsfSkGrid = Nothing
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The form always opens as a child of MainForm.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Msf.Row = Msf.Row
    End Sub

    ''' <summary>
    ''' Enter walks rightward across the editable columns and skips hidden columns 2 and 4, e.g.
    ''' from column 1 the step lands on 2 and is moved on to 3, and from 3 it lands on 4 and is
    ''' moved on to 5.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then
            With Msf
                ' With nine columns the bound is 7, so only Enter on the last column (8) wraps to
                ' column 1 of the next row.
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    If .Col = 2 Then
                        .Col = 3
                    ElseIf .Col = 4 Then
                        .Col = 5
                    End If
                    .Row = .Row
                    .Focus()
                Else
                    ' On the last row the wrap appends a new row and numbers it instead of leaving
                    ' the grid.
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
    ''' Same column walk as Msf_KeyDown while a cell editor is open; on the last column it calls
    ''' Msf_KeyDown with E1, and that handler only acts when the KeyCode it receives is Enter.
    ''' </summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            With Msf
                If .Col <= .Cols.Count - 2 Then
                    .Col = .Col + 1
                    If .Col = 2 Then
                        .Col = 3
                    ElseIf .Col = 4 Then
                        .Col = 5
                    End If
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
            ' Range names are forced to upper case as they are typed.
            If .Col = 1 Then
                cmdSave.Enabled = True
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Any keystroke in an editor counts as a change and enables Save, even one the checks below
    ''' reject.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            ' The Active column takes only Y or N. The upper-case letter is written straight into
            ' the cell, and Esc ends the editor so it cannot overwrite that value.
            If .Col = 6 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = (UCase(Chr(Asc(e.KeyChar))))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            ElseIf .Col = 5 Then
                ' The Value column allows digits, Backspace (8) and the period (46) only.
                If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 46 Then
                    e.Handled = True
                End If
            ' The weight columns 7 and 8 accept any key unchanged.
            ElseIf .Col = 7 Or .Col = 8 Then
                Exit Sub
            ElseIf .Col = 1 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            Else
                ' Any remaining column, such as the product group, ignores typing, so its value
                ' can only come from the editor's list.
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub

    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        ' Every edited cell, including the chosen product group, is stored in upper case.
        Msf.Editor.Text = Msf.Editor.Text.ToUpper()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Msf.Rows.Add()
        Dim j As Integer = 0
        Dim k As Integer = 0
        With Msf
            ' Numbering counts only visible rows, so rows hidden by cmdDelete_Click are skipped
            ' and the SNo values stay consecutive.
            For k = 1 To .Rows.Count - 1
                If .Rows(k).Visible = True Then
                    j = j + 1
                    .Item(k, 0) = j
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim Str As String = ""
        Dim Stradd As String = ""
        ' Page header with today's date; the footer fills in the current page and the page count.
        Stradd = "RANGE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        Dim pd As System.Drawing.Printing.PrintDocument
        pd = Msf.PrintParameters.PrintDocument
        With pd.DefaultPageSettings
            .Landscape = False
            ' PrintDocument margins are measured in hundredths of an inch.
            .Margins.Left = 50
            .Margins.Top = 100
            .Margins.Bottom = 100
            .Margins.Right = 10
        End With
        Msf.PrintGrid("RANGEMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, Stradd, vbTab & vbTab & "Page {0} of {1}")
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim sfd As New SaveFileDialog()
        Dim Strpath As String = ""
        sfd.Filter = "(*.xls)|*.xls"
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Strpath = sfd.FileName
        End If
        sfd.Dispose()
        ' A cancelled dialog leaves the path empty, and then nothing is exported.
        If Trim(Strpath) = "" Then
            MsgBox("InValid File")
            Exit Sub
        End If
        ' Writes the grid, header row included, to the chosen file before trying to open it in
        ' Excel.
        Msf.SaveExcel(Strpath, "RANGEMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

        Dim appl As Object
        appl = StartExcel()
        If appl Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. " & _
                           "This operation requires MS Excel to be installed on this machine.", vbCritical)
        Else
            ' Late-bound call on the object StartExcel returns, which opens the exported file and
            ' shows it.
            appl.Workbooks.Open(Strpath)
            appl.Visible = True
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Saved = False
        Save()
        If Saved = True Then
            ' Save stays enabled after a failed save so the user can correct the rows and retry.
            cmdSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' First pass validates every row and returns before any write on the first problem found.
    ''' Second pass writes all rows inside transactions and commits only if nothing raised an error.
    ''' </summary>
    Private Sub Save()
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        Dim Rs As SqlDataReader
        Dim CN As SqlConnection
        Dim Trans As SqlTransaction
        Dim Cmd As SqlCommand
        Dim CmdH As SqlCommand
        Dim TransH As SqlTransaction
        Dim MsfSkGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim ProdCode As Integer
        MsfSkGrid = Msf
        For i = 1 To MsfSkGrid.Rows.Count - 1
            ' Rows with a blank range name are skipped in both validation and writing.
            If Trim(MsfSkGrid.Item(i, "RangeName") & "") <> "" Then
                ' A new row's name must not exist in the head-office table and must not match,
                ' ignoring case, any earlier new row in the grid.
                If (Val(MsfSkGrid.Item(i, "Code") & "")) = 0 Then
                    Rs = SKDATA("Select * from RangeMaster with (nolock) Where RangeName='" & Replace(Trim(MsfSkGrid.Item(i, "RangeName") & ""), "'", "''") & "'", HeadMainCon)
                    If Rs.Read Then
                        If Rs.IsClosed = False Then Rs.Close()
                        MsgBox("This RangeName [ " & Trim(MsfSkGrid.Item(i, "RangeName") & "") & " ] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If Rs.IsClosed = False Then Rs.Close()
                    End If
                    For k = 1 To i - 1
                        If Val(MsfSkGrid.Item(k, "Code") & "") = 0 And UCase(Trim(MsfSkGrid.Item(k, "RangeName") & "")) = UCase(Trim(MsfSkGrid.Item(i, "RangeName") & "")) Then
                            MsgBox("This RangeName [ " & Trim(MsfSkGrid.Item(i, "RangeName") & "") & " ] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                            Exit Sub
                        End If
                    Next
                Else
                    ' A saved row may keep its own name but may not take one held by a different
                    ' RangeCode.
                    Rs = SKDATA("Select * from RangeMaster with (nolock) Where RangeName='" & Replace(Trim(MsfSkGrid.Item(i, "RangeName") & ""), "'", "''") & "' and isnull(RangeCode,0)<>" & Val(MsfSkGrid.Item(i, "Code") & ""), HeadMainCon)
                    If Rs.Read Then
                        If Rs.IsClosed = False Then Rs.Close()
                        MsgBox("This RangeName [ " & Trim(MsfSkGrid.Item(i, "RangeName") & "") & " ] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If Rs.IsClosed = False Then Rs.Close()
                    End If
                End If
                ProdCode = 0
                ' The product group text is looked up on MainCon, and the code found is written
                ' into the hidden ProductGroupCode column for the write pass to use.
                Rs = SKDATA("Select * from ProductGroup where ProductGroup='" & Replace(Trim(MsfSkGrid.Item(i, "ProductGroup") & ""), "'", "''") & "'", MainCon)
                If Rs.Read Then
                    ProdCode = Rs!ProductGroupCode
                End If
                If Rs.IsClosed = False Then Rs.Close()
                If Val(ProdCode) <= 0 Then
                    MsgBox("Select Valid ProductGroup in Line " & i, MsgBoxStyle.Critical, "LANVALIO Update Error")
                    Exit Sub
                Else
                    MsfSkGrid.Item(i, "ProductGroupCode") = ProdCode
                End If
                ' A blank Active value is saved as Y.
                If Trim(MsfSkGrid.Item(i, "Active") & "") = "" Then
                    MsfSkGrid.Item(i, "Active") = "Y"
                Else
                    MsfSkGrid.Item(i, "Active") = UCase(Trim(MsfSkGrid.Item(i, "Active") & ""))
                End If
            End If
        Next
        MsfSkGrid = Nothing

        ' From here on any runtime error jumps to ErrDetail, which rolls back and closes.
        On Error GoTo ErrDetail

        Dim LastCode As Integer = 0

        CN = New SqlConnection(HeadMainStr)
        CN.Open()
        ' Executing a throwaway query sets up Cmd on the head-office connection so it can be given
        ' the transaction below.
        Cmd = New SqlCommand("Select * from sysobjects", CN)
        Rs = Cmd.ExecuteReader
        If Rs.IsClosed = False Then
            Rs.Close()
        End If

        ' For a non-head-office node, CmdH is prepared the same way on MainCon so each statement
        ' can be repeated there.
        If HeadOffice = False Then
            CmdH = New SqlCommand("Select * from sysobjects", MainCon)
            Rs = CmdH.ExecuteReader
            If Rs.IsClosed = False Then
                Rs.Close()
            End If
        End If
        Trans = CN.BeginTransaction
        Cmd.Transaction = Trans

        If HeadOffice = False Then
            TransH = MainCon.BeginTransaction
            CmdH.Transaction = TransH
        End If

        MsfSkGrid = Msf
        For i = 1 To MsfSkGrid.Rows.Count - 1
            ' A nonzero Code updates the existing record; otherwise a non-blank name inserts a new
            ' one.
            If Val(Trim(MsfSkGrid.Item(i, "Code") & "")) <> 0 Then    'Update
                StrColumn = "UpDate RangeMaster Set RangeName='" & Replace(UCase(Trim(MsfSkGrid.Item(i, "RangeName") & "")), "'", "''") & "',"
                StrColumn = StrColumn & "ProductGroupCode=" & Val(Trim(MsfSkGrid.Item(i, "ProductGroupCode") & "")) & ","
                StrColumn = StrColumn & "RangeValue=" & Val(Trim(MsfSkGrid.Item(i, "Value") & "")) & ","
                StrColumn = StrColumn & "FromWeight=" & Val(Trim(MsfSkGrid.Item(i, "Frm") & "")) & ","
                StrColumn = StrColumn & "ToWeight=" & Val(Trim(MsfSkGrid.Item(i, "Tos") & "")) & ","
                ' A row hidden by cmdDelete_Click is kept in the table and saved with Active='N'.
                If MsfSkGrid.Rows(i).Visible = False Then
                    StrColumn = StrColumn & "Active='N' where RangeCode=" & Val(MsfSkGrid.Item(i, "Code") & "")
                Else
                    StrColumn = StrColumn & "Active='" & Replace(UCase(Trim(MsfSkGrid.Item(i, "Active") & "")), "'", "''") & "' where RangeCode=" & Val(MsfSkGrid.Item(i, "Code") & "")
                End If
                Cmd.CommandText = StrColumn
                Cmd.ExecuteNonQuery()
                If HeadOffice = False Then 'Transfer to Your Ho
                    CmdH.CommandText = StrColumn
                    CmdH.ExecuteNonQuery()
                End If
            Else
                If UCase(Trim(MsfSkGrid.Item(i, "RangeName") & "")) <> "" Then    'Insert
                    ' Finds the next unused RangeCode by probing upward through HeadMainCon.
                    ' LastCode keeps its value across rows, so with codes 1, 2 and 4 taken the
                    ' first insert gets 3 and the next probe starts at 4 and gives 5.
                    Do While True
                        LastCode = LastCode + 1
                        Rs = SKDATA("Select * from RangeMaster with (nolock) where isnull(RangeCode,0)=" & Val(LastCode), HeadMainCon)
                        If Rs.Read = False Then Exit Do Else Rs.Close()
                    Loop
                    If Rs.IsClosed = False Then Rs.Close()

                    StrColumn = "RangeName,"
                    StrInsert = "'" & Replace(UCase(Trim(MsfSkGrid.Item(i, "RangeName") & "")), "'", "''") & "',"

                    StrColumn = StrColumn & "RangeCode,"
                    StrInsert = StrInsert & LastCode & ","

                    StrColumn = StrColumn & "ProductGroupCode,"
                    StrInsert = StrInsert & Val(Trim(MsfSkGrid.Item(i, "ProductGroupCode") & "")) & ","

                    StrColumn = StrColumn & "Rangevalue,"
                    StrInsert = StrInsert & Val(Trim(MsfSkGrid.Item(i, "Value") & "")) & ","

                    StrColumn = StrColumn & "FromWeight,"
                    StrInsert = StrInsert & Val(Trim(MsfSkGrid.Item(i, "Frm") & "")) & ","

                    StrColumn = StrColumn & "ToWeight,"
                    StrInsert = StrInsert & Val(Trim(MsfSkGrid.Item(i, "Tos") & "")) & ","

                    StrColumn = StrColumn & "Active"
                    StrInsert = StrInsert & "'" & Replace(UCase(Trim(MsfSkGrid.Item(i, "Active") & "")), "'", "''") & "'"

                    Cmd.CommandText = "insert into RangeMaster (" & StrColumn & ") values (" & StrInsert & ")"
                    Cmd.ExecuteNonQuery()
                    ' The same insert text is run on MainCon so both databases get matching codes.
                    If HeadOffice = False Then  'Transfer to Your Ho
                        CmdH.CommandText = "insert into RangeMaster (" & StrColumn & ") values (" & StrInsert & ")"
                        CmdH.ExecuteNonQuery()
                    End If
                End If
            End If
        Next
        MsfSkGrid = Nothing

' Reached either through an error or by running on after the loop; an empty Err.Description means
' no error occurred.
ErrDetail:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            ' Both transactions are rolled back so neither database keeps a partial save.
            If Trans IsNot Nothing Then Trans.Rollback()
            If Not HeadOffice AndAlso TransH IsNot Nothing Then
                TransH.Rollback()
            End If
            If CN IsNot Nothing Then CN.Close()
            Exit Sub
        End If

        ' The head-office transaction commits first, then the local one.
        Trans.Commit()
        If Not HeadOffice Then
            TransH.Commit()
        End If
        CN.Close()
        Saved = True
    End Sub

    ''' <summary>
    ''' Reopens HeadMainCon from HeadMainStr. On failure the error is shown and HoCon stays False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo EndErr
        HoCon = False
        ' A nonzero State means the connection is already open; it is closed so the connection
        ' string can be reassigned.
        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
EndErr:
        MsgBox(Err.Description)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim j As Integer = 0
        Dim k As Integer = 0
        With Msf
            ' An unsaved row is removed outright. A saved row is only hidden so that Save can mark
            ' it inactive.
            If Val(.Item(.Row, "Code") & "") = 0 Then
                Msf.Rows.Remove(.Row)
            Else
                Msf.Rows(.Row).Visible = False
            End If
            For k = 1 To .Rows.Count - 1
                If .Rows(k).Visible = True Then
                    j = j + 1
                    .Item(k, 0) = j
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Reloads the grid the same way Load does, with the active filter and an optional
    ''' product-group filter added.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        Dim MsfSkGrid As C1.Win.C1FlexGrid.C1FlexGrid
        MsfSkGrid = Msf
        Dim CN As New SqlConnection
        CN.ConnectionString = MainStr
        CN.Open()
        Dim StrVar As String
        StrVar = ""
        StrVar = "Select 0 SNo,RangeName RangeName,RangeCode Code,(Select Top 1 ProductGroup from ProductGroup with (nolock) Where ProductGroupCode=D.ProductGroupCode) ProductGroup,ProductGroupCode,RangeValue Value,Active,FromWeight Frm,ToWeight Tos From RangeMaster D with (nolock) "
        ' The unchecked branch still emits a WHERE clause that lets every row through, except one
        ' whose Active is literally XXXXX, so the product-group condition can always start with
        ' "and".
        If ChkActive.Checked = True Then StrVar = StrVar & " where isnull(Active,'')<>'N' " Else StrVar = StrVar & " where isnull(Active,'')<>'XXXXX' "
        ' A blank or ALL selection in the filter combo means no product-group filter.
        If Trim(CboProductGroupv.Text) <> "" And Trim(CboProductGroupv.Text) <> "ALL" Then StrVar = StrVar & " and isnull(ProductGroupCode,0)=(select top 1 ProductGroupCode from ProductGroup where ProductGroup='" & Replace(Trim(CboProductGroupv.Text), "'", "''") & "') "
        StrVar = StrVar & " order by RangeValue,RangeName"
        Dim Da As New SqlDataAdapter(StrVar, CN)
        Dim DSet As New DataSet
        Da.Fill(DSet, "SKRange" & Node_ID)
        CN.Close()
        MsfSkGrid.DataSource = Nothing
        MsfSkGrid.DataSource = DSet.Tables("SKRange" & Node_ID)

        MsfSkGrid.Cols(0).Width = 40
        MsfSkGrid.Cols(1).Width = 100
        MsfSkGrid.Cols(2).Visible = False
        MsfSkGrid.Cols(3).Editor = CboProduct
        MsfSkGrid.Cols(3).Width = 150
        MsfSkGrid.Cols(4).Visible = False
        MsfSkGrid.Cols(5).Width = 65
        MsfSkGrid.Cols(6).Width = 50
        MsfSkGrid.Cols(7).Width = 85
        MsfSkGrid.Cols(8).Width = 85
        MsfSkGrid.Refresh()
        MsfSkGrid.Focus()

        Dim j As Integer = 0
        For j = 1 To MsfSkGrid.Rows.Count - 1
            MsfSkGrid(j, 0) = j
        Next
        MsfSkGrid = Nothing
    End Sub

    Private Sub VisibleSep()
        ' Minimizes every other open form except one tagged "mainform", leaving this form in
        ' front.
        For Each FrmSepe As Form In Application.OpenForms
            If Trim(FrmSepe.Tag) <> "mainform" And Trim(FrmSepe.Name) <> Me.Name Then
                FrmSepe.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Public Sub CboProductv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroupv.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter limits the grid's product editor to the group typed in the filter box, selects
            ' it, reloads the grid and puts the cursor on the first data row's name cell (row 0 if
            ' the grid is empty).
            CboProduct = FillComboBoxNormal(CboProduct, "Select ProductGroup Name from ProductGroup where isnull(Active,'')<>'N' and ProductGroup='" & Replace(Trim(CboProductGroupv.Text), "'", "''") & "' Order by Name", MainCon, "")
            If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items.Item(0)
            cmdView_Click(cmdView, e)
            With Msf
                If .Rows.Count > 1 Then
                    .Row = 1
                Else
                    .Row = 0
                End If
                .Col = 1
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the filter box with all active product groups, with "ALL" passed as the
            ' last argument, then sends F4 to drop the list open.
            CboProductGroupv = FillComboBoxNormal(CboProductGroupv, "Select ProductGroup Name from ProductGroup where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub
End Class
