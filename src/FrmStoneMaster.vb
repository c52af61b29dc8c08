''' <summary>
''' Maintains stones and their weight-slab rates. A stone is a SubProduct row stored with Metal 'T'
''' and SubName 'STONE', and its slabs are CentRateMaster rows for the customer named FIXWASTAGE,
''' edited in the Msf grid. The radio buttons set EntMode to 1 (new), 2 (modify) or 3 (show only).
''' Modify and show open a searchable list in FrameView, and Enter on a list row copies that stone
''' into the header fields and reloads its slabs; in modify mode it also puts the stone's SubCode
''' into Procode. Save checks the header fields, then in one head-office transaction marks the
''' stone's stored slabs deleted, inserts or updates the stone and inserts each visible slab with a
''' fresh RefNo; when HeadOffice is False the branch database gets the same statements in its own
''' transaction. Closing the form or switching mode first asks about pending changes, which it
''' judges by whether the Save button is enabled.
''' </summary>
Public Class FrmStoneMaster
    ''' <summary>
    ''' Column list of the SQL statement Save is building; in the update branch it holds the whole
    ''' UPDATE text.
    ''' </summary>
    Dim StrColumn As String
    ''' <summary>
    ''' Values list built in step with StrColumn when Save composes an INSERT.
    ''' </summary>
    Dim StrInsert As String
    ''' <summary>
    ''' True only after HoConChk has opened HeadMainCon without error; loading, viewing, mode
    ''' changes and saving check it first.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Callers set this False before Save, and Save sets it True only after the transactions
    ''' commit, so callers can tell whether to go on.
    ''' </summary>
    Dim Saved As Boolean
    ''' <summary>
    ''' SubCode of the stone being modified; 0 means a new stone, for which Save picks the first
    ''' unused SubCode and keeps it here.
    ''' </summary>
    Dim Procode As Integer = 0
    ''' <summary>
    ''' 1 new, 2 modify, 3 show only (Save refuses to write). It starts at 0, which Save handles
    ''' like modify, so a stone must be picked first.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' Each activation restores the fixed size and normal window state and minimizes the other
    ''' child forms through VisibleSep.
    ''' </summary>
    Private Sub FrmStoneMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 470
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmStoneMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' Pending edits (Save enabled outside show mode) trigger a prompt; the form stays open on
    ''' Cancel or when the chosen save fails.
    ''' </summary>
    Private Sub FrmStoneMaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Ans As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the YesNoCancel style, so the
            ' box offers Yes, No and Cancel, with the third button, Cancel, as default.
            Ans = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If Ans = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf Ans = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' No discards the edits; disabling Save keeps later prompts from asking again.
                cmdSave.Enabled = False
            End If
        End If
        ' These main-form updates run on every close that is not cancelled.
        MainForm.Picture1.Visible = True
        VFrmProductSubGroup = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The form closes at once if the head-office database cannot be opened, since every save
    ''' writes there.
    ''' </summary>
    Private Sub FrmStoneMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 470
        SkTimer.Enabled = True
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        ' Choices for the CalcType grid column; Save stores only the first letter, so PIECES,
        ' CARAT and GRAM are stored as P, C and G.
        With CboCalcType
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("CARAT")
            .Items.Add("GRAM")
        End With
        Dim sqlstr As String = ""
        sqlstr = ""
        ' Only active products flagged Metal 'T' are offered, the same product filter FillView
        ' applies to the stones it lists.
        sqlstr = "Select ProName Name from Product where isnull(Active,'')<>'N' and isnull(Metal,'')='T' "
        sqlstr = sqlstr + " Order by Name"
        CboProductSubGroup = FillComboBoxNormal(CboProductSubGroup, sqlstr, MainCon, "")

        ' Slab rates belong to the customer named FIXWASTAGE; its CusCode keys every
        ' CentRateMaster row this form reads or writes.
        Dim FixWastCode As Double = 0
        Dim MrDr As SqlClient.SqlDataReader
        MrDr = SKDATA("select * from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE' ", MainCon)
        If MrDr.Read = True Then
            FixWastCode = Val(MrDr("CusCode") & "")
        End If
        ' Without that customer the grid is left unloaded, but unlike Save the form stays open.
        If Val(FixWastCode) <= 0 Then
            MsgBox("FIXWASTAGE IN ACHEAD MASTER", MsgBoxStyle.Information, "LANVALIO Warning...")
        Else
            With Msf
                Dim sqlconn As New SqlClient.SqlConnection
                sqlconn.ConnectionString = MainStr
                sqlstr = ""
                ' Stored CalcType letters are mapped back to names, with an empty or unknown code
                ' shown as PIECES, and only slabs whose de is not 'Y' are read.
                sqlstr = "Select 0 SNo,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) Stone,Rno Code,FromWeight [From],ToWeight [To],Rate,(case when isnull(CalcType,'')='P' then 'PIECES' when isnull(CalcType,'')='C' then 'CARAT' when isnull(CalcType,'')='G' then 'GRAM' else 'PIECES' end) CalcType,RefNo,SubCode from CentRateMaster D where isnull(de,'')<>'Y' "
                ' Slabs are matched through the SubCode of the stone named in TxtStone; when no
                ' stone has that name the subquery gives NULL and no rows return.
                sqlstr = sqlstr + " and isnull(subCode,0)=(select subCode from SubProduct where SubProName='" & Trim(TxtStone.Text).Replace("'", "''") & "') "
                sqlstr = sqlstr + " and CusCode=" & FixWastCode
                sqlstr = sqlstr + " order by Stone,[From] "
                Dim ReadAdp As New SqlClient.SqlDataAdapter(sqlstr, sqlconn)
                Dim ReadDs As New DataSet
                ' The table name carries Node_ID, the same naming cmdView_Click uses.
                ReadAdp.Fill(ReadDs, "SKCentRateMaster" & Node_ID)
                .DataSource = Nothing
                .DataSource = ReadDs.Tables("SKCentRateMaster" & Node_ID)
                ' Columns by position: 0 SNo, 1 Stone, 2 Code, 3 From, 4 To, 5 Rate, 6 CalcType, 7
                ' RefNo, 8 SubCode. Code, RefNo and SubCode are hidden, and CalcType is edited
                ' through the CboCalcType dropdown.
                .Cols(0).Width = 75
                .Cols(1).Width = 400
                .Cols(2).Visible = False
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 100
                .Cols(6).Width = 100
                .Cols(6).Editor = CboCalcType
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Refresh()
                .Focus()
                ' The query returns 0 for every SNo, so serial numbers are filled here from the
                ' row index.
                Dim i As Integer = 0
                For i = 1 To .Rows.Count - 1
                    .Item(i, 0) = i
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows the main form so the child has a visible
    ''' parent.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub Msf_CellChanged(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Msf.CellChanged
        With Msf
        End With
    End Sub
    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            .Row = .Row
        End With
    End Sub
    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
    End Sub
    ''' <summary>
    ''' Enter handling for the slab grid. Cols.Count - 3 is column 6 (CalcType), the last visible
    ''' column, so Enter there either adds a slab row at the end or moves to column 1 of the next
    ''' row.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If (e.KeyCode = Keys.Enter And .Col = .Cols.Count - 3) Then
                If .Rows.Count - 1 = .Row Then
                    ' The new last row gets its serial number and a From value continuing the
                    ' previous To through SnoFill, and the cursor lands on To (column 4).
                    .Rows.Add()
                    .Col = 4
                    .Row = .Rows.Count - 1
                    SnoFill()
                Else
                    e.Handled = True
                    .Row = .Row + 1
                    .Col = 1
                    .Focus()
                End If
            ElseIf (e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1) Then
                e.Handled = True
                ' For columns past 5 holding a positive number, columns are treated in blocks of
                ' four (6-9, 10-13, 14-17): the entered column keeps its value, the other three in
                ' its block are set to 0, and the cursor jumps to the first column of the next
                ' block; column 18 zeroes 19 and moves there.
                If .Col > 5 Then
                    If Val(Trim(.Item(.Row, .Col) & "")) > 0 Then
                        If .Col = 6 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 9) = 0
                            .Col = 10
                        ElseIf .Col = 7 Then
                            .Item(.Row, 6) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 9) = 0
                            .Col = 10
                        ElseIf .Col = 8 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 6) = 0
                            .Item(.Row, 9) = 0
                            .Col = 10
                        ElseIf .Col = 9 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 6) = 0
                            .Col = 10
                        ElseIf .Col = 10 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 13) = 0
                            .Col = 14
                        ElseIf .Col = 11 Then
                            .Item(.Row, 10) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 13) = 0
                            .Col = 14
                        ElseIf .Col = 12 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 10) = 0
                            .Item(.Row, 13) = 0
                            .Col = 14
                        ElseIf .Col = 13 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 10) = 0
                            .Col = 14
                        ElseIf .Col = 14 Then
                            .Item(.Row, 15) = 0
                            .Item(.Row, 16) = 0
                            .Item(.Row, 17) = 0
                            .Col = 18
                        ElseIf .Col = 15 Then
                            .Item(.Row, 14) = 0
                            .Item(.Row, 16) = 0
                            .Item(.Row, 17) = 0
                            .Col = 18
                        ElseIf .Col = 16 Then
                            .Item(.Row, 15) = 0
                            .Item(.Row, 14) = 0
                            .Item(.Row, 17) = 0
                            .Col = 18
                        ElseIf .Col = 17 Then
                            .Item(.Row, 15) = 0
                            .Item(.Row, 16) = 0
                            .Item(.Row, 14) = 0
                            .Col = 18
                        ElseIf .Col = 18 Then
                            .Item(.Row, 19) = 0
                            .Col = 19
                        End If
                        .Focus()
                    Else
                        .Row = .Row
                        .Col = .Col + 1
                        .Focus()
                        ' Column 2 is the hidden Code, so an extra Right key moves the cursor on
                        ' past it.
                        If .Col = 2 Then
                            SendKeys.Send("{Right}")
                        End If
                    End If
                Else
                    ' Columns up to 5 step one column right in the same way.
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                    If .Col = 2 Then
                        SendKeys.Send("{Right}")
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enter pressed inside an open cell editor is handed to Msf_KeyDown after refocusing the grid,
    ''' so moving on from the editor follows the same rules.
    ''' </summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            With Msf
                .Focus()
                Msf_KeyDown(Msf, E1)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Typing in column 1 marks the form as changed and upper-cases the key.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            If .Col = 1 Then
                cmdSave.Enabled = True
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Any key in an open editor marks the form as changed. Keys in columns 0 to 2 (SNo, Stone,
    ''' Code) are swallowed so those cells cannot be typed into; keys in other columns are
    ''' upper-cased.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            If .Col > 2 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            Else
                e.Handled = True
            End If
        End With
    End Sub
    Private Sub Msf_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.LeaveCell
    End Sub
    Private Sub Msf_LeaveEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Msf.LeaveEdit
    End Sub
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub
    ''' <summary>
    ''' Editor text is upper-cased again before the grid commits it, which also covers text that did
    ''' not arrive through KeyPressEdit.
    ''' </summary>
    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        Msf.Editor.Text = Msf.Editor.Text.ToUpper
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Appends a blank slab row, lets SnoFill number it and fill its From, and marks the form as
    ''' changed.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Msf.Rows.Add()
        SnoFill()
        Msf.Focus()
        cmdSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Renumbers visible rows from 1, skipping hidden (deleted) ones, and fills an empty From with
    ''' the previous row's To plus 0.001 so slabs follow on. For example, a row after To 0.500 gets
    ''' From 0.501; for row 1 the header's 'To' caption reads as 0, giving 0.001. The previous row
    ''' is I - 1 even when that row is hidden.
    ''' </summary>
    Private Sub SnoFill()
        Dim I As Integer = 0
        Dim N As Integer = 0
        Dim Tag As Double = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    N = N + 1
                    .Item(I, 0) = N
                    If (Val(.Item(I, 3) & "") = 0) Then
                        .Item(I, 3) = Val(.Item(I - 1, 4) & "") + 0.001
                    End If
                    ' Column and focus are reset for every visible row, so the cursor ends on
                    ' column 4 (To).
                    .Col = 4
                    .Focus()
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Prints the grid in portrait with a dated title and a page counter in the footer.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim s As String = ""
        Dim txt As String = ""
        txt = "PRODUCT SUBGROUP MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        Dim prn As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
        ' PageSettings margins are measured in hundredths of an inch.
        With prn.DefaultPageSettings
            .Landscape = False
            .Margins.Left = 50   'set the left margin
            .Margins.Top = 100   'set the top margin
            .Margins.Bottom = 100  'set the bottom margin
            .Margins.Right = 10  'set the right margin
        End With
        ' In the footer text, {0} and {1} take the current page and the page total.
        Msf.PrintGrid("PRODUCTSUBGROUPMASTER", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), txt, "" & vbTab & vbTab & "Page {0} of {1}")
    End Sub
    ''' <summary>
    ''' Saves the grid as an .xls file, then opens it in Excel through late-bound automation when
    ''' StartExcel returns an instance.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim f As New SaveFileDialog
        Dim Fpath As String = ""
        f.Filter = "(*.xls)|*.xls"
        If f.ShowDialog = DialogResult.OK Then
            Fpath = f.FileName
        End If
        f.Dispose()
        ' A cancelled dialog leaves the path empty and ends the export before anything is written.
        If Trim(Fpath) = "" Then
            MsgBox("InValid File", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Msf.SaveExcel(Fpath, "PRODUCTSUBGROUPMASTER", CType(1, C1.Win.C1FlexGrid.FileFlags))
        Dim xlApp As Object
        xlApp = StartExcel()
        ' StartExcel returning Nothing is treated as Excel being unavailable; the file has already
        ' been written either way.
        If xlApp Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
        Else
            xlApp.Workbooks.Open(Fpath)
            xlApp.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Only a successful Save disables the button, so after a failure the edits stay pending and
    ''' the close and mode prompts still appear.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Saved = False
        Save()
        If Saved Then
            cmdSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the stone and its slabs. All checks run before any transaction starts, and each
    ''' failing check returns with a message and Saved still False.
    ''' </summary>
    Private Sub Save()

        If EntMode = 3 Then
            MsgBox("This Option is Show Only Kidnly Select Modify/New", MsgBoxStyle.Information, My.Application.Info.Title)
            Exit Sub
        End If
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        ' The stone name, product and metal must all resolve; the metal name comes from TxtMetal,
        ' which CboProductSubGroup_KeyDown or the view list fills.
        If Trim(TxtStone.Text) = "" Then
            MsgBox("Fill Valid Stone")
            Exit Sub
        End If
        If Trim(CboProductSubGroup.Text) = "" Then
            MsgBox("Select Valid ProductSubGroup", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If
        Dim Dr As SqlClient.SqlDataReader
        Dim MetalCode As Integer
        Dim ProductCode As Integer = 0

        Dr = SKDATA("Select * from Metal D where MetalName='" & Trim(TxtMetal.Text).Replace("'", "''") & "'", MainCon)
        If Dr.Read Then
            MetalCode = Val(Dr("Metal_Code") & "")
        End If
        ' The metal must resolve to a positive Metal_Code for the save to continue.
        If Val(MetalCode) <= 0 Then
            MsgBox("Select Valid Metal", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        ' An unknown product leaves ProductCode at 0, which the next check then rejects.
        Dr = SKDATA("Select * from Product D where ProName='" & Trim(CboProductSubGroup.Text).Replace("'", "''") & "'", MainCon)
        If Dr.Read Then
            ProductCode = Val(Dr("ProCode") & "")
        Else
            MsgBox("Select Valid ProductSubGroup", MsgBoxStyle.Information, "LANVALIO Warning...")
        End If
        If Val(ProductCode) <= 0 Then
            MsgBox("Select Valid ProductSubGroupCode", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        ' The FIXWASTAGE code is read again, and the slabs are keyed by it below.
        Dim FixWastCode As Double = 0
        Dr = SKDATA("select * from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE' ", MainCon)
        If Dr.Read = True Then
            FixWastCode = Val(Dr("CusCode") & "")
        End If
        If Val(FixWastCode) <= 0 Then
            MsgBox("FIXWASTAGE IN ACHEAD MASTER", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If
        ' A new stone must have an unused name; Procode is cleared so a code is allocated further
        ' down.
        If EntMode = 1 Then

            Procode = 0
            Dr = SKDATA("Select * from SubProduct where SubProName='" & Trim(TxtStone.Text).Replace("'", "''") & "'", MainCon)
            If Dr.Read Then
                MsgBox("This Stone Already Exist", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            End If
        Else

            ' Modify needs a stone picked from the list; the name may stay the same but must not
            ' belong to another SubCode.
            If Val(Procode) <= 0 Then
                MsgBox("This Stone Invalid Kindly Select Modify Option", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            End If
            Dr = SKDATA("Select * from SubProduct where SubProName='" & Trim(TxtStone.Text).Replace("'", "''") & "' and SubCode<>" & Val(Procode), MainCon)
            If Dr.Read Then
                MsgBox("This Stone Already Exist", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            End If
        End If
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' From here a runtime error jumps to DelErr, which rolls back. The normal path also falls
        ' through to DelErr, where an empty Err.Description means success and commit.
        On Error GoTo DelErr
        Dim r As Integer = 0
        Dim RefNo As Double = 0
        Dim TrDr As SqlClient.SqlDataReader
        Dim YearControl As String = ""
        ' RefNo is read from the head-office BControl, and again inside the transaction. Each saved
        ' slab takes the next number and the last one is written back at commit. For example,
        ' RefNo 120 and three slab rows give refs 121, 122 and 123, and BControl is left at 123.
        TrDr = SKDATA("Select * from " & HeadTranDB & ".Dbo.BControl", HeadMainCon)
        ' RefNo stays 0 when the stored value is NULL; YearControl is copied onto every slab row
        ' inserted below.
        If TrDr.Read Then
            If TrDr("RefNo") IsNot DBNull.Value Then
                RefNo = TrDr("RefNo")
            End If
            YearControl = IIf((TrDr("YearControl") & "") = "", "", TrDr("YearControl"))
        End If
        If TrDr.IsClosed = False Then
            TrDr.Close()
        End If
        Dim trcon As New SqlClient.SqlConnection(HeadMainStr)
        trcon.Open()
        ' TrCmd is created here and reused for every head-office statement in the transaction,
        ' with only CommandText changing.
        Dim TrCmd As New SqlClient.SqlCommand("Select * from sysobjects", trcon)
        TrDr = TrCmd.ExecuteReader()
        If TrDr.IsClosed = False Then
            TrDr.Close()
        End If
        Dim MyCon As SqlClient.SqlConnection
        Dim MyCmd As SqlClient.SqlCommand
        Dim MyDr As SqlClient.SqlDataReader
        ' When not running at the head office, the branch database on MainStr gets the same
        ' statements through MyCmd, in its own transaction.
        If HeadOffice = False Then
            MyCon = New SqlClient.SqlConnection(MainStr)
            MyCon.Open()
            MyCmd = New SqlClient.SqlCommand("Select * from sysobjects", MyCon)
            MyDr = MyCmd.ExecuteReader()
            If MyDr.IsClosed = False Then
                MyDr.Close()
            End If
        End If
        ' These are two separate transactions: HoTrans commits first, then MyTrans.
        Dim HoTrans As SqlClient.SqlTransaction
        Dim MyTrans As SqlClient.SqlTransaction
        HoTrans = trcon.BeginTransaction
        TrCmd.Transaction = HoTrans
        If HeadOffice = False Then
            MyTrans = MyCon.BeginTransaction
            MyCmd.Transaction = MyTrans
        End If
        ' The BControl row is locked inside HoTrans and RefNo is read again, so another save waits
        ' here until this one commits.
        TrCmd.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=RefNo"
        TrCmd.ExecuteNonQuery()
        TrCmd.CommandText = "Select RefNo from " & HeadTranDB & ".Dbo.BControl"
        TrDr = TrCmd.ExecuteReader()
        If TrDr.Read Then
            If TrDr("RefNo") IsNot DBNull.Value Then
                RefNo = TrDr("RefNo")
            End If
        End If
        TrDr.Close()
        ' RefNo is written back unchanged at once; the value after all new slab numbers is written
        ' again just before commit.
        TrCmd.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=" & RefNo
        TrCmd.ExecuteNonQuery()
        With Msf
            StrColumn = ""
            ' All stored slabs of this stone for FIXWASTAGE are marked De 'Y' first, and the
            ' visible grid rows are then inserted again, so rows hidden by cmdDelete are not
            ' re-created. For a new stone Procode is still 0 here, so the update targets SubCode
            ' 0.
            StrColumn = "UpDate CentRateMaster Set De='Y' where SubCode=" & Val(Procode) & " and Cuscode=" & Val(FixWastCode)
            TrCmd.CommandText = StrColumn
            TrCmd.ExecuteNonQuery()
            If HeadOffice = False Then
                MyCmd.CommandText = StrColumn
                MyCmd.ExecuteNonQuery()
            End If
            ' For a new stone, SubCode is the lowest free number counting up from 1, probed on
            ' HeadMainCon outside the transaction with nolock. For example, with codes 1, 2 and 3
            ' taken, Procode becomes 4.
            If Val(Procode) = 0 Then

NewLine0:
                Procode = Procode + 1
                TrDr = SKDATA("Select * from Subproduct with (nolock) where Subcode=" & Val(Procode), HeadMainCon)
                If TrDr.Read Then
                    TrDr.Close()
                    GoTo NewLine0
                Else
                    TrDr.Close()
                End If

                ' Builds the column list and values in step; every new stone is stored with
                ' SubName and Subshname 'STONE', Taged 'N', Metal 'T' and Active 'Y'.
                StrColumn = ""
                StrInsert = ""

                StrColumn = "SubProname,"
                StrInsert = "'" & UCase(Trim(TxtStone.Text)).Replace("'", "''") & "',"

                StrColumn = StrColumn & "Subcode,"
                StrInsert = StrInsert & "" & Val(Procode) & ","

                StrColumn = StrColumn & "Procode,"
                StrInsert = StrInsert & "" & Val(ProductCode) & ","
                StrColumn = StrColumn & "Subshname,"
                StrInsert = StrInsert & "'STONE',"
                StrColumn = StrColumn & "Taged,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "SubName,"
                StrInsert = StrInsert & "'STONE',"
                StrColumn = StrColumn & "metal,"
                StrInsert = StrInsert & "'T',"

                StrColumn = StrColumn & "Active"
                StrInsert = StrInsert & "'Y'"

                TrCmd.CommandText = "insert into SubProduct(" & StrColumn & ") values (" & StrInsert & ")"
                TrCmd.ExecuteNonQuery()
                If HeadOffice = False Then
                    MyCmd.CommandText = "insert into SubProduct(" & StrColumn & ") values (" & StrInsert & ")"
                    MyCmd.ExecuteNonQuery()
                End If

            Else

                ' For an existing stone the same fixed fields are rewritten along with the
                ' upper-cased name and the product, keyed by Procode.
                StrColumn = "Update SubProduct Set SubProname='" & UCase(Trim(TxtStone.Text)).Replace("'", "''") & "',"
                StrColumn = StrColumn & "ProCode=" & Val(ProductCode) & ","
                StrColumn = StrColumn & "Subshname='STONE',"
                StrColumn = StrColumn & "Subname='STONE',"
                StrColumn = StrColumn & "Metal='T',"
                StrColumn = StrColumn & "Active='Y' "
                StrColumn = StrColumn & " where Subcode=" & Val(Procode)
                TrCmd.CommandText = StrColumn
                TrCmd.ExecuteNonQuery()
                If HeadOffice = False Then
                    MyCmd.CommandText = StrColumn
                    MyCmd.ExecuteNonQuery()
                End If
            End If
            ' Each visible row with a nonzero To becomes a new slab row; rows whose To is 0 or
            ' empty are dropped.
            For i = 1 To .Rows.Count - 1
                If (Val(Trim(.Item(i, "To") & "")) <> 0) And .Rows(i).Visible Then
                    StrColumn = ""
                    StrInsert = ""
                    StrColumn = "CusCode,"
                    StrInsert = Val(FixWastCode) & ","
                    StrColumn = StrColumn & "FromWeight,"
                    ' From and To are stored to three decimals and Rate to two, so a From of 0.5
                    ' is written as 0.500.
                    StrInsert = StrInsert & Format(Val(.Item(i, "From") & ""), "0.000") & ","
                    StrColumn = StrColumn & "ToWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(i, "To") & ""), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(.Item(i, "Rate") & ""), "0.00") & ","
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "" & Val(ProductCode) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(Procode) & ","
                    StrColumn = StrColumn & "CalcType,"
                    ' Only the first letter of the CalcType text is stored; for example, CARAT
                    ' becomes 'C'.
                    StrInsert = StrInsert & "'" & UCase(Mid(Trim(.Item(i, "CalcType") & ""), 1, 1)).Replace("'", "''") & "',"
                    ' Each inserted slab takes the next reference number.
                    RefNo = RefNo + 1
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & DefaultBranch & ","
                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "updated,"
                    ' The update date and time are written as text from the local clock; the time
                    ' parts are not zero-padded, so 9:05:03 is written as 9:5:3.
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"
                    TrCmd.CommandText = "insert into CentRateMaster (" & StrColumn & ") values (" & StrInsert & ")"
                    TrCmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        MyCmd.CommandText = "insert into CentRateMaster (" & StrColumn & ") values (" & StrInsert & ")"
                        MyCmd.ExecuteNonQuery()
                    End If
                End If
            Next
        End With
DelErr:
        ' When an error has left a description, both transactions are rolled back if they are
        ' still attached to a connection.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If HoTrans IsNot Nothing AndAlso HoTrans.Connection IsNot Nothing Then
                HoTrans.Rollback()
            End If
            If HeadOffice = False AndAlso MyTrans IsNot Nothing AndAlso MyTrans.Connection IsNot Nothing Then
                MyTrans.Rollback()
            End If
        Else
            ' On success the last RefNo handed out is stored, both transactions are committed and
            ' Saved is set for the caller.
            TrCmd.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=" & RefNo
            TrCmd.ExecuteNonQuery()
            HoTrans.Commit()
            If HeadOffice = False Then
                MyTrans.Commit()
            End If
            Saved = True
        End If
        ' Both transaction connections are closed on the error path and on the success path.
        If trcon IsNot Nothing Then trcon.Close()
        If MyCon IsNot Nothing Then MyCon.Close()
    End Sub

    ''' <summary>
    ''' Reopens the shared HeadMainCon from HeadMainStr, closing it first if it is open. HoCon
    ''' becomes True only when Open succeeds; otherwise the error text is shown and HoCon stays
    ''' False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo LOne
        HoCon = False
        If HeadMainCon.State <> 0 Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
LOne:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' A row never saved (Code 0) is removed outright; a saved row is only hidden, and Save leaves
    ''' hidden rows out after marking the stored slabs deleted.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim i As Integer = 0
        Dim N As Integer = 0
        With Msf
            If Val(.Item(.Row, "Code") & "") = 0 Then
                Msf.Rows.Remove(Msf.Row)
            Else
                Msf.Rows(Msf.Row).Visible = False
            End If
            ' Visible rows are renumbered from 1 after the removal.
            For i = 1 To .Rows.Count - 1
                If .Rows(i).Visible Then
                    N = N + 1
                    .Item(i, 0) = N
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Reloads the slab grid for the stone named in TxtStone, using the same query and layout as
    ''' the form load, and hides the list panel first.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        FrameView.Visible = False
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        With Msf
            Dim sqlstr As String = ""
            Dim FixWastCode As Double = 0
            Dim MrDr As SqlClient.SqlDataReader
            MrDr = SKDATA("select * from Customer where isnull(de,'')<>'Y' and CusName='FIXWASTAGE' ", MainCon)
            If MrDr.Read = True Then
                FixWastCode = Val(MrDr("CusCode") & "")
            End If
            If Val(FixWastCode) <= 0 Then
                MsgBox("FIXWASTAGE IN ACHEAD MASTER", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            End If
            Dim sqlconn As New SqlClient.SqlConnection
            sqlconn.ConnectionString = MainStr
            sqlstr = ""
            sqlstr = "Select 0 SNo,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) Stone,Rno Code,FromWeight [From],ToWeight [To],Rate,(case when isnull(CalcType,'')='P' then 'PIECES' when isnull(CalcType,'')='C' then 'CARAT' when isnull(CalcType,'')='G' then 'GRAM' else 'PIECES' end) CalcType,RefNo,SubCode from CentRateMaster D where isnull(de,'')<>'Y' "
            sqlstr = sqlstr + " and isnull(subCode,0)=(select subCode from SubProduct where SubProName='" & Trim(TxtStone.Text).Replace("'", "''") & "') "
            sqlstr = sqlstr + " and CusCode=" & FixWastCode
            sqlstr = sqlstr + " order by Stone,[From] "
            Dim ReadAdp As New SqlClient.SqlDataAdapter(sqlstr, sqlconn)
            Dim ReadDs As New DataSet
            ReadAdp.Fill(ReadDs, "SKCentRateMaster" & Node_ID)
            .DataSource = Nothing
            .DataSource = ReadDs.Tables("SKCentRateMaster" & Node_ID)
            .Cols(0).Width = 75
            .Cols(1).Width = 400
            .Cols(2).Visible = False
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(6).Editor = CboCalcType
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Refresh()
            .Focus()
            Dim i As Integer = 0
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
        End With
    End Sub
    Private Sub CboMetalV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalV.Enter
    End Sub
    ''' <summary>
    ''' Enter reloads the grid. F1 fills the metal list, passing "ALL" where the product list passes
    ''' an empty string, then sends F4 to drop the list open.
    ''' </summary>
    Private Sub CboMetalV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalV.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdView_Click(cmdView, e)
        ElseIf e.KeyCode = Keys.F1 Then
            Dim strsql As String = ""
            strsql += "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name"
            CboMetalV = FillComboBoxNormal(CboMetalV, strsql, MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub
    ''' <summary>
    ''' Enter in the stone name moves on to the product box; MsfView_KeyDown calls this with its own
    ''' Enter event to get the same move.
    ''' </summary>
    Private Sub TxtProductSubGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStone.KeyDown
        If e.KeyCode = Keys.Enter Then CboProductSubGroup.Focus()
    End Sub
    ''' <summary>
    ''' Enter checks the product and fills TxtMetal through the chain Product, ProductGroup,
    ''' StockGroup, StockType, Metal, taking the first match at each step; Save later needs that
    ''' metal name to resolve.
    ''' </summary>
    Private Sub CboProductSubGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductSubGroup.KeyDown
        Dim Dr As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(CboProductSubGroup.Text) = "" Then
                MsgBox("Select Valid ProductSubGroup", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            End If
            Dr = SKDATA("Select (select top 1 MetalName from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(select top 1 StockGroupCode from ProductGroup where ProductGroupCode=D.ProductGroupCode)))) Metal,* from Product D where ProName='" & Trim(CboProductSubGroup.Text).Replace("'", "''") & "'", MainCon)
            If Dr.Read Then
                TxtMetal.Text = Trim((Dr("Metal") & ""))
                ' The grid gets one data row if it holds only the header, and the cursor goes to
                ' row 1, column 4 (To).
                If Msf.Rows.Count <= 1 Then
                    Msf.Rows.Add()
                End If
                Msf.Row = 1
                Msf.Col = 4
                Msf.Focus()
            Else
                MsgBox("Select Valid ProductSubGroup", MsgBoxStyle.Information, "LANVALIO Warning...")
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim strsql As String = ""
            strsql = ""
            strsql = "Select ProName Name from Product where isnull(Active,'')<>'N' and isnull(Metal,'')='T' "
            CboProductSubGroup = FillComboBoxNormal(CboProductSubGroup, strsql, MainCon, "")
        End If
    End Sub
    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub
    ''' <summary>
    ''' Starts a new stone: after the usual save prompt, clears the name and Procode and reloads the
    ''' grid for the empty name.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Ans As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            Ans = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If Ans = vbCancel Then
                Exit Sub
            ElseIf Ans = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        EntMode = 1
        Procode = 0
        TxtStone.Text = ""
        cmdView_Click(cmdView, e)
        TxtStone.Focus()
    End Sub
    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub
    ''' <summary>
    ''' Closes the list panel without picking a stone.
    ''' </summary>
    Private Sub cmdClose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose1.Click
        FrameView.Visible = False
    End Sub
    ''' <summary>
    ''' Lists active stones whose product is flagged Metal 'T', each with its product, product
    ''' group, stock group, stock type and metal names, resolved through first-match subqueries.
    ''' </summary>
    Private Sub FillView()
        With MsfView
            Dim sqlconn As New SqlClient.SqlConnection
            sqlconn.ConnectionString = MainStr
            Dim sqlstr As String = ""
            sqlstr = ""
            sqlstr = "Select 0 Sno,SubProName Stone,SubCode,(select top 1 ProName from Product where ProCode=D.ProCode) ProductSubGroup,ProCode,"
            sqlstr = sqlstr + "(Select top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)) ProductGroup,"
            sqlstr = sqlstr + "(Select top 1 StockGroup from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockGroup,"
            sqlstr = sqlstr + "(select top 1 StockType from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))StockType,"
            sqlstr = sqlstr + "(select top 1 MetalName from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal "
            sqlstr = sqlstr + " from SubProduct D where isnull(Active,'')<>'N'  "
            sqlstr = sqlstr + " and isnull(ProCode,0) in(Select Procode from Product where isnull(Metal,'')='T' )"
            ' Text in TxtProductSubGroupV filters the list by name prefix; for example, AB becomes
            ' like 'AB%'.
            If Trim(TxtProductSubGroupV.Text) <> "" Then
                sqlstr = sqlstr + " and SubProName like '" & TxtProductSubGroupV.Text.Replace("'", "''") & "%' "
            End If
            sqlstr = sqlstr + " order by Stone"
            Dim ReadAdp As New SqlClient.SqlDataAdapter(sqlstr, sqlconn)
            Dim ReadDs As New DataSet
            ReadAdp.Fill(ReadDs, "SKStoneV" & Node_ID)
            .DataSource = Nothing
            .DataSource = ReadDs.Tables("SKStoneV" & Node_ID)
            ' Columns: 0 Sno, 1 Stone, 2 SubCode, 3 ProductSubGroup, 4 ProCode, 5 ProductGroup, 6
            ' StockGroup, 7 StockType, 8 Metal. The two code columns are hidden, and
            ' MsfView_KeyDown reads SubCode back by name.
            .Cols(0).Width = 40
            .Cols(1).Width = 300
            .Cols(2).Visible = False
            .Cols(3).Width = 175
            .Cols(4).Visible = False
            .Cols(5).Width = 175
            .Cols(6).Width = 175
            .Cols(7).Width = 100
            .Cols(8).Width = 125
            .Refresh()
            Dim i As Integer = 0
            ' SNo is numbered here because the query returns 0.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
        End With
    End Sub
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        FillView()
    End Sub
    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub
    ''' <summary>
    ''' Show mode: after the save prompt, EntMode 3 makes Save refuse, Procode is cleared and the
    ''' list panel opens.
    ''' </summary>
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Dim Ans As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            Ans = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If Ans = vbCancel Then
                Exit Sub
            ElseIf Ans = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If

        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        EntMode = 3
        Procode = 0

        With FrameView
            .Width = 1120
            .Height = 422
            .Visible = True
            .Refresh()
            FillView()
        End With
    End Sub
    ''' <summary>
    ''' Modify mode: the list panel opens so a stone can be picked; Procode is set only when a row
    ''' is chosen with Enter.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Dim Ans As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            Ans = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If Ans = vbCancel Then
                Exit Sub
            ElseIf Ans = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        EntMode = 2

        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        With FrameView
            .Width = 1120
            .Height = 422
            .Visible = True
            .Refresh()
            FillView()
        End With
    End Sub
    ''' <summary>
    ''' The list is queried again on every change to the filter text.
    ''' </summary>
    Private Sub TxtProductSubGroupV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtProductSubGroupV.TextChanged
        FillView()
    End Sub
    Private Sub MsfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.Click
    End Sub
    ''' <summary>
    ''' Enter on a list row loads that stone: the header fields are filled, focus moves to the
    ''' product box, and the slab grid is reloaded for the name. Procode takes the row's SubCode
    ''' only in modify mode, so new and show modes keep 0.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Enter Then
            With MsfView
                TxtStone.Text = ""

                TxtStone.Text = Trim(.Item(.Row, "Stone") & "")
                CboProductSubGroup.Text = Trim(.Item(.Row, "ProductSubGroup") & "")
                TxtMetal.Text = Trim(.Item(.Row, "Metal") & "")
                TxtProductSubGroup_KeyDown(TxtStone, e)
                cmdView_Click(cmdView, SKClick)
                If RadioModify.Checked Then
                    Procode = Val(Trim(.Item(.Row, "Subcode") & ""))
                Else
                    Procode = 0
                End If

            End With
            FrameView.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Minimizes every other open form except those tagged "mainform"; forms are matched by Name,
    ''' so another instance of this form is also left as it is.
    ''' </summary>
    Private Sub VisibleSep()
        Dim Frm As Form
        For Each Frm In Application.OpenForms
            If Trim(Frm.Tag) <> "mainform" And Trim(Frm.Name) <> Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
