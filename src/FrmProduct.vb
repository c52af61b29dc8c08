' Maintains the SubProduct master in an editable grid. Rows are loaded from the local database,
' filtered by product and activity, and edited in place with keyboard navigation. Save writes them
' to the head office database and, when this site is not the head office, mirrors the same
' statements into the local database in a second transaction. Save runs four validation passes
' before opening any transaction, so a failed check leaves both databases untouched, and saved
' rows removed by Delete stay hidden in the grid so Save can mark them inactive. A picture panel
' shows the image stored as SubCode.jpg in a configured folder, which can be replaced from a file
' or a camera snapshot and written back with the picture update button.
Option Explicit On
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class FrmProduct
    ''' <summary>
    ''' Handle of the capture preview window made by cmdCamara_Click; zero means no window, and a
    ''' non-zero handle is destroyed before a new window is created.
    ''' </summary>
    Private hCap As Integer
    Private Declare Function DestroyWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    ''' <summary>
    ''' StrColumn and StrInsert hold the SQL text Save builds for each row; PictSavname is Code
    ''' &amp; ".jpg" in RowColChange but a full backup path in cmdUpDate_Click.
    ''' </summary>
    Private StrColumn, StrInsert, PictSavname As String
    ''' <summary>
    ''' HoCon is set by HoConChk and is True only after both head office connections opened.
    ''' ViewShowTF stays False while cmdView_Click rebinds the grid, so RowColChange ignores the row
    ''' churn, and becomes True afterwards.
    ''' </summary>
    Private HoCon, ViewShowTF As Boolean
    ''' <summary>
    ''' Result flag for Save: callers set it False, and only the commit path sets it True, so any
    ''' early exit or rollback reads as failure.
    ''' </summary>
    Private Saved As Boolean
    Private Productfilter As String = ""
    ''' <summary>
    ''' Extra WHERE clause on the grid query, written against alias D; it stays empty unless Load
    ''' matched the company code list.
    ''' </summary>
    Private ProductfilterD As String = ""
    Private Sub FrmProduct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Reapplied on every activation, so the form returns to this fixed size whenever it comes
        ' back to the front.
        Me.Width = 1250
        Me.Height = 500
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmProduct_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub FrmProduct_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MSGStr As String
        If cmdSave.Enabled = True Then
            ' MsgBoxStyle values are OR'd: OkCancel (1) with YesNoCancel (3) gives 3, so the box
            ' shows Yes, No and Cancel, and DefaultButton3 makes Cancel the default.
            MSGStr = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel, "LANVALIO Warning...")
            If MSGStr = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf MSGStr = vbYes Then
                ' Yes tries to save; a failed or rejected save cancels the close so the edits are
                ' not lost.
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' No discards the edits and lets the form close unsaved.
                cmdSave.Enabled = False
            End If
        End If
        ' Reached only when closing is allowed; it hands the display back to the main form and
        ' clears the VfrmProduct flag.
        MainForm.Picture1.Visible = True
        VfrmProduct = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 500
        SkTimer.Enabled = True
        ' Without both head office connections the form cannot validate or save, so it closes at
        ' once.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        ' The picture folder comes from a parameter; when it is empty, pictures are neither loaded
        ' per row nor stored.
        TxtPictPath.Text = SKPARAMCONTROL("PICTPATHSUBPRODUCT", "PARAMTEXT")
        ' For the listed company codes, sub-products whose ProCode appears in an active
        ' LinkProduct row outside project 4 are kept out of the grid; other companies get no extra
        ' filter.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' CboProductv is the filter list and has an ALL entry; CboProduct is the same list without
        ' it and serves as the Product column editor.
        CboProductv = FillComboBoxNormal(CboProductv, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        CboProduct = FillComboBoxNormal(CboProduct, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Fixed choices for the Types column; Save maps these texts to a one-letter MetalType.
        With CboType
            .Items.Clear()
            .Items.Add("ORNAMENT")
            .Items.Add("COIN")
            .Items.Add("METAL")
            .Items.Add("STONE")
        End With
        Dim I As Integer
        With Msf
            Dim PcadaptCon As New SqlClient.SqlConnection
            PcadaptCon.ConnectionString = MainStr
            PcadaptCon.Open()
            Dim StrSelect As String = ""
            Dim PcadaptAdapt As SqlClient.SqlDataAdapter
            ' The select list fixes the column order that the index-based code relies on: 0 SNo, 1
            ' SubProduct, 2 Code, 3 Description, 4 Product, 5 Taged, 6 Types, 7 Active, 8 Pieces,
            ' 9 TagID, 10 Mode, 11 ProCode, 12 Rno. Rows with Active 'AA' are never loaded.
            StrSelect = "Select 0 SNo,SubShName SubProduct,SubCode Code,SubProName Description,(Select top 1 ProName from Product where ProCode=D.ProCode) Product,Taged,SubName Types,Active,Pieces,EanCode TagID,SalCal Mode,ProCode,Rno From SubProduct D where isnull(Active,'')<>'AA' "
            If ChkActive.Checked = True Then
                StrSelect = StrSelect & " and isnull(Active,'')<>'N' "
            End If
            StrSelect = StrSelect & ProductfilterD
            ' A blank filter or ALL shows every product; otherwise the product name, with its
            ' quotes doubled, is resolved to a ProCode inside the query.
            If Trim(CboProductv.Text) <> "" And Trim(CboProductv.Text) <> "ALL" Then StrSelect = StrSelect & " and isnull(ProCode,0)=(select top 1 ProCode from Product where ProName='" & Replace(Trim(CboProductv.Text), "'", "''") & "') "
            StrSelect = StrSelect & " order by SubProduct"
            PcadaptAdapt = New SqlClient.SqlDataAdapter(StrSelect, PcadaptCon)
            Dim PcadaptDs As New DataSet
            ' The table name carries Node_ID, the same name cmdView_Click uses.
            PcadaptAdapt.Fill(PcadaptDs, "SKSubProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = PcadaptDs.Tables("SKSubProduct" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 150
            .Cols(2).Width = 75
            .Cols(3).Width = 250
            .Cols(4).Width = 100
            .Cols(5).Width = 60
            .Cols(6).Width = 175
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 100
            .Cols(10).Width = 50
            ' ProCode and Rno stay hidden; Save fills ProCode from the Product name before
            ' writing.
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(4).Editor = CboProduct
            .Cols(6).Editor = CboType
            .Refresh()
            .Focus()
            ' SNo is only a display counter from 1 over the data rows and is never stored.
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next I
            PcadaptCon.Close()
        End With
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Makes the form an MDI child of MainForm and shows MainForm before Load runs.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        ' Any edit enables Save, and FormClosing reads that enabled state as unsaved changes.
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            .Row = .Row
        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            ' Enter on the third-to-last column (Mode, when the grid holds just the thirteen
            ' selected columns) ends the row. On the last row it adds a new row and renumbers;
            ' otherwise it moves to column 1 of the next row.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 3 Then
                If .Rows.Count - 1 = .Row Then
                    .Rows.Add()
                    .Col = 1
                    .Row = .Rows.Count - 1
                    SnoFill()
                Else
                    e.Handled = True
                    .Row = .Row + 1
                    .Col = 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.F1 Then
                ' F1 on the Product column refills the product editor list.
                If .Col = 4 Then Call CboProduct_KeyDown(CboProduct, e)
            ElseIf e.KeyCode = Keys.Enter And .Col = 1 Then
                ' Enter on SubProduct copies its text into Description as a default and jumps over
                ' Code to Description.
                .Item(.Row, 3) = .Item(.Row, 1)
                .Row = .Row : .Col = 3
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 3 Then
                e.Handled = True
                ' Leaving Description fills an empty Product cell with the current filter product
                ' before moving to the Product column.
                If Trim(.Item(.Row, 4) & "") = "" Then .Item(.Row, 4) = CboProductv.Text
                .Row = .Row : .Col = 4
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
                If .Col = 2 Then SendKeys.Send("{Right}")
            End If
        End With
    End Sub

    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        With Msf
            ' Enter inside an editor commits by moving on: after SubProduct, Description gets the
            ' same text, and a queued Right key moves the cursor past the cell.
            If e.KeyCode = Keys.Enter Then
                .Row = .Row
                .Col = .Col
                If .Col = 1 Then
                    .Item(.Row, 3) = .Item(.Row, 1)
                    .Col = 2
                    If Trim(CboProductv.Text) <> "" Then .Item(.Row, .Col) = CboProductv.Text
                End If
                .Focus()
                SendKeys.Send("{Right}")
            ' Keys other than Enter are swallowed while editing column 2, Code.
            ElseIf .Col = 2 Then
                e.Handled = True
            End If
        End With
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            If .Col = 1 Then
                cmdSave.Enabled = True
                ' Typing on SubProduct outside the editor is upper-cased and enables Save.
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            End If
        End With
    End Sub
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            ' Taged and Active accept only Y or N: the upper-case letter is stored straight into
            ' the cell and Esc closes the editor; any other key is dropped.
            If .Col = 5 Or .Col = 7 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            ' Free-text columns are forced to upper case as they are typed.
            ElseIf .Col = 1 Or .Col = 3 Or .Col = 8 Or .Col = 9 Or .Col = 10 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            ElseIf .Col = 5 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            ElseIf .Col = 4 Or .Col = 6 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            Else
                ' Every other column, SNo and Code included, ignores typing in the editor.
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        ' Ignored until cmdView_Click has bound the grid at least once; Load alone does not enable
        ' it.
        If ViewShowTF = False Then Exit Sub
        With Msf
            If .Row < 0 Then Exit Sub
            ' The row's Code names the picture file in the picture folder, and sksun.jpg is the
            ' placeholder when the folder is unset or the file is missing. For example, Code 12
            ' loads folder\12.jpg.
            TxtSubCode.Text = Val(.Item(.Row, "Code") & "")
            TxtSubProName.Text = Trim(.Item(.Row, "Description") & "")
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            PictSavname = Val(TxtSubCode.Text) & ".jpg"
            If Trim(TxtPictPath.Text) = "" Then Exit Sub
            If Dir(Trim(TxtPictPath.Text) & "\" & PictSavname) <> "" Then
                PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & PictSavname)
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
        End With
    End Sub

    Private Sub Msf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit

        ' Every committed edit is upper-cased, whatever column or key path produced it.
        Msf.Editor.Text = Msf.Editor.Text.ToUpper()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim I As Integer = 0
        Dim J As Integer = 0
        With Msf
            ' Adds an empty row at the end, then renumbers SNo over visible rows only, so rows
            ' hidden by Delete take no new number.
            .Rows.Add()
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    J = J + 1
                    .Item(I, 0) = J
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Renumbers SNo 1, 2, 3 ... over visible data rows. With rows 1 to 4 and row 2 hidden, rows 1,
    ''' 3 and 4 get 1, 2 and 3, and row 2 keeps its old value.
    ''' </summary>
    Private Sub SnoFill()
        Dim I As Integer = 0
        Dim J As Integer = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    J = J + 1
                    .Item(I, 0) = J
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
    End Sub
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim sHeading As String = ""
        Dim sFooter As String = ""
        Dim PD As System.Drawing.Printing.PrintDocument
        ' The heading carries today's date. In the footer the two tabs push the page counter into
        ' the right-hand section, where PrintGrid fills {0} with the page number and {1} with the
        ' page count.
        sHeading = "STOCK TYPE MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        PD = Msf.PrintParameters.PrintDocument
        With PD.DefaultPageSettings
            .Landscape = False
            .Margins.Left = 50
            .Margins.Top = 100
            .Margins.Bottom = 100
            .Margins.Right = 10
        End With
        Dim PrintFlags As PrintGridFlags = PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog
        Msf.PrintGrid("STOCKTYPEMASTER", PrintFlags, sHeading, "" & vbTab & vbTab & "Page {0} of {1}")
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim FlName As String = ""
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "(*.xls)|*.xls"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FlName = SaveFileDialog1.FileName
        End If
        SaveFileDialog1.Dispose()
        ' A cancelled dialog leaves FlName empty, which is reported as an invalid file.
        If Trim(FlName) = "" Then
            MsgBox("InValid File")
            Exit Sub
        End If
        ' The grid writes the .xls file itself, fixed cells included; Excel is needed only to open
        ' it afterwards.
        Msf.SaveExcel(FlName, "STOCKTYPEMASTER", FileFlags.IncludeFixedCells)
        Dim ExcelObj As Object
        ' StartExcel returns Nothing when Excel cannot be started; by then the file is already
        ' saved.
        ExcelObj = StartExcel()
        If ExcelObj Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ExcelObj.Workbooks.Open(FlName)
        ExcelObj.Visible = True
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The button stays enabled after any failure, so the same edits can be saved again.
        Saved = False
        Save()
        If Saved = True Then cmdSave.Enabled = False
    End Sub
    Private Sub Save()
        ' Save needs the head office connections both for the duplicate lookups and as the target
        ' of the writes.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        Dim CBCon As SqlConnection
        Dim customCmdBuilder As New SqlClient.SqlCommandBuilder
        Dim CBDa As New SqlDataAdapter
        Dim CBDt As New DataTable
        CBCon = New SqlConnection
        CBCon.ConnectionString = HeadMainStr
        CBCon.Open()
        Dim CBrd1 As SqlDataReader
        Dim Brstr As String = ""
        CBDt = New DataTable
        ' All branches are loaded only to build Brstr.
        CBDa = New SqlDataAdapter("Select * from branch Order by BranchCode", CBCon)
        customCmdBuilder = New SqlClient.SqlCommandBuilder(CBDa)
        CBDa.Fill(CBDt)
        CBCon.Close()
        ' Brstr resets BCKUP and one BR<code> column for each non-zero branch code, and ends with
        ' a comma so it can sit before another assignment. Branches 1 and 3 give
        ' BCKUP='',BR1='',BR3='', and this text goes into every UPDATE below.
        Brstr = "BCKUP='',"
        Dim RJ As Integer
        For RJ = 0 To CBDt.Rows.Count - 1
            If Val(CBDt.Rows(RJ).Item("BranchCode") & "") <> 0 Then Brstr = Brstr & "BR" & Val(CBDt.Rows(RJ).Item("BranchCode") & "") & "='',"
        Next
        Dim I, J As Integer
        I = 0 : J = 0
        With Msf
            ' Pass 1: no two grid rows may share a Description or a SubProduct, compared trimmed
            ' and without regard to case. Only rows that have a Description are taken as the left
            ' side, but each is checked against every row, and the line shown is the grid row of
            ' the clash.
            For I = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(I, "Description") & "")) <> "" Then
                    For J = 1 To .Rows.Count - 1
                        If I <> J Then
                            If UCase(Trim(.Item(I, "Description") & "")) = UCase(Trim(.Item(J, "Description") & "")) Then MsgBox("This Description [" & UCase(Trim(.Item(I, "Description") & "")) & "] Already Exist in Line " & J, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                            If UCase(Trim(.Item(I, "SubProduct") & "")) = UCase(Trim(.Item(J, "SubProduct") & "")) Then MsgBox("This SubProduct [" & UCase(Trim(.Item(I, "SubProduct") & "")) & "] Already Exist in Line " & J, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                        End If
                    Next
                End If
            Next
            ' Pass 2: each row with a Description needs SubProduct, Types, Taged and a Product
            ' name that resolves to a positive ProCode in the local Product table. The code is
            ' written into the hidden ProCode column, and a blank Active becomes Y.
            For I = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(I, "Description") & "")) <> "" Then
                    If UCase(Trim(.Item(I, "SubProduct") & "")) = "" Then MsgBox("Select Valid SubProduct in Line " & I, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                    If UCase(Trim(.Item(I, "Types") & "")) = "" Then MsgBox("Select Valid Types in Line " & I, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                    If UCase(Trim(.Item(I, "Taged") & "")) = "" Then MsgBox("Select Valid Taged in Line " & I, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                    If UCase(Trim(.Item(I, "Product") & "")) = "" Then MsgBox("Select Valid Product in Line " & I, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                    Dim HA As Integer = 0
                    CBrd1 = SKDATA("Select * from Product where ProName='" & Replace(Trim(.Item(I, "Product") & ""), "'", "''") & "'", MainCon)
                    If CBrd1.Read Then
                        HA = CBrd1.Item("ProCode")
                    End If
                    If Val(HA) <= 0 Then MsgBox("Select Valid Product in Line " & I, MsgBoxStyle.Critical, "LANVALIO Update Error") : Exit Sub
                    .Item(I, "ProCode") = HA
                    If Trim(.Item(I, "Active") & "") = "" Then
                        .Item(I, "Active") = "Y"
                    Else
                        .Item(I, "Active") = UCase(Trim(.Item(I, "Active") & ""))
                    End If
                End If
            Next
            Dim HA1 As Integer = 0
            ' Pass 3: an apostrophe in SubProduct or Description stops the save and selects that
            ' row. These two values go into the SQL below without the quote doubling used for the
            ' other text fields.
            For I = 1 To .Rows.Count - 1
                If InStr(Trim(.Item(I, "SubProduct") & ""), "'") > 0 Then
                    MsgBox("Error This Name " & Trim(.Item(I, "SubProduct") & "") & " At Line " & I)
                    .Row = I
                    .Focus()
                    Exit Sub
                ElseIf InStr(Trim(.Item(I, "Description") & ""), "'") > 0 Then
                    MsgBox("Error This Name " & Trim(.Item(I, "Description") & "") & " At Line " & I)
                    .Row = I
                    .Focus()
                    Exit Sub
                End If
            Next
            ' Pass 4 checks the head office table. A new row (Code 0) must not match any stored
            ' SubProName or SubShName, and a saved row must not match them under any other
            ' SubCode, so a row may keep its own names.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Code") & "") = 0 Then
                    CBrd1 = SKDATA("Select * from SubProduct where SubProName='" & Trim(.Item(I, "Description") & "") & "'", HeadMainCon)
                    If CBrd1.Read Then
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                        MsgBox("This Description [" & Trim(.Item(I, "Description") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                        CBrd1 = SKDATA("Select * from SubProduct where SubShName='" & Trim(.Item(I, "SubProduct") & "") & "'", HeadMainCon)
                        If CBrd1.Read Then
                            If CBrd1.IsClosed = False Then CBrd1.Close()
                            MsgBox("This SubProduct [" & Trim(.Item(I, "SubProduct") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                            Exit Sub
                        End If
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                    End If
                Else
                    CBrd1 = SKDATA("Select * from SubProduct where SubProName='" & Trim(.Item(I, "Description") & "") & "' and isnull(SubCode,0)<>" & Val(.Item(I, "Code") & ""), HeadMainCon)
                    If CBrd1.Read Then
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                        MsgBox("This Description [" & Trim(.Item(I, "Description") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                        CBrd1 = SKDATA("Select * from SubProduct where SubShName='" & Trim(.Item(I, "SubProduct") & "") & "' and isnull(SubCode,0)<>" & Val(.Item(I, "Code") & ""), HeadMainCon)
                        If CBrd1.Read Then
                            If CBrd1.IsClosed = False Then CBrd1.Close()
                            MsgBox("This SubProduct [" & Trim(.Item(I, "SubProduct") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                            Exit Sub
                        End If
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                    End If
                End If

            Next
        End With

        ' From here any runtime error jumps to UpdateErr, which rolls back; the success path also
        ' falls through into that label.
        On Error GoTo UpdateErr
        Dim mbc As Integer = 0
        Dim MCon As New SqlConnection(HeadMainStr)
        MCon.Open()
        Dim MCmd As New SqlCommand("Select * from Code", MCon)
        Dim MRd As SqlDataReader
        MRd = MCmd.ExecuteReader
        If MRd.Read Then
            mbc = Val(MRd.Item("SubCode") & "")
        End If
        If MRd.IsClosed = False Then MRd.Close()
        ' mbc counts up from zero, so new rows probe SubCode 1 upward and take the lowest unused
        ' codes.
        mbc = 0
        Dim MCon1 As SqlConnection
        Dim MCmd1 As SqlCommand
        Dim MRd1 As SqlDataReader
        Dim MTrans, MTrans1 As SqlTransaction
        ' When this site is not the head office, a second connection to the local database gets
        ' the same statements in its own transaction, so both copies stay in step.
        If HeadOffice = False Then
            MCon1 = New SqlConnection(MainStr)
            MCon1.Open()
            MCmd1 = New SqlCommand("Select * from sysobjects", MCon1)
            MRd1 = MCmd1.ExecuteReader
            If MRd1.IsClosed = False Then MRd1.Close()
        End If
        MTrans = MCon.BeginTransaction()
        MCmd.Transaction = MTrans
        If HeadOffice = False Then
            MTrans1 = MCon1.BeginTransaction()
            MCmd1.Transaction = MTrans1
        End If
        Dim Types As String = ""
        With Msf
            ' Types maps to MetalType as follows: COIN to O, METAL to M, STONE to T, DIAMOND to D,
            ' and anything else, ORNAMENT included, to O.
            For I = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(I, "Types") & "")) = "COIN" Then
                    Types = "O"
                ElseIf UCase(Trim(.Item(I, "Types") & "")) = "METAL" Then
                    Types = "M"
                ElseIf UCase(Trim(.Item(I, "Types") & "")) = "STONE" Then
                    Types = "T"
                ElseIf UCase(Trim(.Item(I, "Types") & "")) = "DIAMOND" Then
                    Types = "D"
                Else
                    Types = "O"
                End If
                ' A row with a Code updates its record; a row without a Code but with a
                ' Description is inserted; a row with neither is skipped.
                If Val(Trim(.Item(I, "Code") & "")) <> 0 Then
                    StrColumn = "UpDate SubProduct Set SubProName='" & UCase(Trim(.Item(I, "Description") & "")) & "',"
                    StrColumn = StrColumn & "ProCode=" & Val(Trim(.Item(I, "ProCode") & "")) & ","
                    StrColumn = StrColumn & "SubShName='" & UCase(Trim(.Item(I, "SubProduct") & "")) & "',"
                    StrColumn = StrColumn & "Taged='" & Replace(UCase(Trim(.Item(I, "Taged") & "")), "'", "''") & "',"
                    StrColumn = StrColumn & "SubName='" & Replace(UCase(Trim(.Item(I, "Types") & "")), "'", "''") & "',"
                    StrColumn = StrColumn & "EanCode='" & Replace(UCase(Trim(.Item(I, "TagID") & "")), "'", "''") & "',"
                    StrColumn = StrColumn & "SalCal='" & Replace(UCase(Trim(.Item(I, "Mode") & "")), "'", "''") & "',"
                    StrColumn = StrColumn & "Pieces=" & Val(Trim(.Item(I, "Pieces") & "")) & ","
                    StrColumn = StrColumn & Brstr
                    ' Rows hidden by Delete are not removed from the database but set inactive.
                    If .Rows(I).Visible = False Then
                        StrColumn = StrColumn & "Active='N' where SubCode=" & Val(.Item(I, "Code") & "")
                    Else
                        StrColumn = StrColumn & "Active='" & Replace(UCase(Trim(.Item(I, "Active") & "")), "'", "''") & "' where SubCode=" & Val(.Item(I, "Code") & "")
                    End If
                    MCmd.CommandText = StrColumn
                    MCmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        MCmd1.CommandText = StrColumn
                        MCmd1.ExecuteNonQuery()
                    End If
                    ' After the row is written, Category and Metal are copied from its Product,
                    ' and that Product's MetalType is set from this row's Types. The last row
                    ' saved for a product therefore decides the product's MetalType.
                    MCmd.CommandText = "UpDate SubProduct Set " & Brstr & "Category=B.Category,Metal=B.Metal from SubProduct A,Product B where A.SubCode=" & Val(.Item(I, "Code") & "") & " and A.Procode=B.Procode"
                    MCmd.ExecuteNonQuery()
                    MCmd.CommandText = "UpDate Product Set " & Brstr & "MetalType='" & Types & "' where Procode=" & Val(Trim(.Item(I, "ProCode") & ""))
                    MCmd.ExecuteNonQuery()
                    If HeadOffice = False Then
                        MCmd1.CommandText = "UpDate SubProduct Set " & Brstr & "Category=B.Category,Metal=B.Metal from SubProduct A,Product B where A.SubCode=" & Val(.Item(I, "Code") & "") & " and A.Procode=B.Procode"
                        MCmd1.ExecuteNonQuery()
                        MCmd1.CommandText = "UpDate Product Set " & Brstr & "MetalType='" & Types & "' where ProCode=" & Val(Trim(.Item(I, "ProCode") & ""))
                        MCmd1.ExecuteNonQuery()
                    End If
                Else
                    If UCase(Trim(.Item(I, "Description") & "")) <> "" Then
                        ' Probes upward from the last assigned code until a SubCode is free, and
                        ' mbc carries over between rows. With codes 1, 2 and 4 taken, the first
                        ' new row gets 3 and the next gets 5.
                        Do
                            mbc = mbc + 1
                            CBrd1 = SKDATA("Select * from SubProduct with (nolock) where isnull(SubCode,0)=" & Val(mbc), HeadMainCon)
                            If CBrd1.Read Then
                                If CBrd1.IsClosed = False Then CBrd1.Close()
                            Else
                                Exit Do
                            End If
                        Loop
                        If CBrd1.IsClosed = False Then CBrd1.Close()
                        ' The column list and the value list are built side by side and must stay
                        ' in the same order.
                        StrColumn = "SubProName," : StrInsert = "'" & UCase(Trim(.Item(I, "Description") & "")) & "',"
                        StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & mbc & ","
                        StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(Trim(.Item(I, "ProCode") & "")) & ","
                        StrColumn = StrColumn & "SubShName," : StrInsert = StrInsert & "'" & UCase(Trim(.Item(I, "SubProduct") & "")) & "',"
                        StrColumn = StrColumn & "Taged," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(I, "Taged") & "")), "'", "''") & "',"
                        StrColumn = StrColumn & "SubName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(I, "Types") & "")), "'", "''") & "',"
                        StrColumn = StrColumn & "EanCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(I, "TagID") & "")), "'", "''") & "',"
                        StrColumn = StrColumn & "SalCal," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(I, "Mode") & "")), "'", "''") & "',"
                        StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & Val(Trim(.Item(I, "Pieces") & "")) & ","
                        StrColumn = StrColumn & "Active" : StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(I, "Active") & "")), "'", "''") & "'"
                        MCmd.CommandText = "insert into SubProduct (" & StrColumn & ") values (" & StrInsert & ")"
                        MCmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            MCmd1.CommandText = "insert into SubProduct (" & StrColumn & ") values (" & StrInsert & ")"
                            MCmd1.ExecuteNonQuery()
                        End If
                        MCmd.CommandText = "UpDate SubProduct Set " & Brstr & "Category=B.Category,Metal=B.Metal from SubProduct A,Product B where A.SubCode=" & Val(mbc) & " and A.Procode=B.Procode"
                        MCmd.ExecuteNonQuery()
                        MCmd.CommandText = "UpDate Product Set " & Brstr & "MetalType='" & Types & "' where Procode=" & Val(Trim(.Item(I, "ProCode") & ""))
                        MCmd.ExecuteNonQuery()
                        If HeadOffice = False Then
                            MCmd1.CommandText = "UpDate SubProduct Set " & Brstr & "Category=B.Category,Metal=B.Metal from SubProduct A,Product B where A.SubCode=" & Val(mbc) & " and A.Procode=B.Procode"
                            MCmd1.ExecuteNonQuery()
                            MCmd1.CommandText = "UpDate Product Set " & Brstr & "MetalType='" & Types & "' where ProCode=" & Val(Trim(.Item(I, "ProCode") & ""))
                            MCmd1.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next
        End With
UpdateErr:

        ' An empty error description means the loop finished cleanly. The last new code is then
        ' stored in Code.SubCode (0 when nothing was inserted), both transactions commit, and the
        ' grid is reloaded.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            ' A transaction that never began is not rolled back.
            If MTrans IsNot Nothing Then MTrans.Rollback()
            If HeadOffice = False AndAlso MTrans1 IsNot Nothing Then MTrans1.Rollback()
        Else
            MCmd.CommandText = "UpDate Code Set SubCode=" & mbc
            MCmd.ExecuteNonQuery()
            If HeadOffice = False Then
                MCmd1.CommandText = "UpDate Code Set SubCode=" & mbc
                MCmd1.ExecuteNonQuery()
            End If
            MTrans.Commit()
            If HeadOffice = False Then MTrans1.Commit()
            MsgBox("UpDate Sucess", MsgBoxStyle.Information, "LANVALIO Information")
            ' Reloading replaces hidden rows and zero Codes with what is now stored.
            Call cmdView_Click(cmdView, SKClick)
            Saved = True
        End If
        If MCon IsNot Nothing Then MCon.Close()
        If MCon1 IsNot Nothing Then MCon1.Close()
    End Sub

    ''' <summary>
    ''' Reopens the shared head office main and transaction connections from their connection
    ''' strings on every call. HoCon ends True only when both open; on any error the message is
    ''' shown and HoCon stays False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo ErrDesc
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If HeadTranCon.State <> ConnectionState.Closed Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        HoCon = True
        Exit Sub
ErrDesc:
        MsgBox(Err.Description)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim I As Integer = 0
        Dim J As Integer = 0
        With Msf
            ' An unsaved row is dropped at once. A saved row is only hidden, so Save can set it
            ' inactive, and the visible rows are then renumbered.
            If Val(.Item(.Row, "Code") & "") = 0 Then
                .Rows.Remove(.Row)
            Else
                .Rows(.Row).Visible = False
            End If
            For I = 1 To .Rows.Count - 1
                If .Rows(I).Visible = True Then
                    J = J + 1
                    .Item(I, 0) = J
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Keeps RowColChange quiet while the grid is rebound.
        ViewShowTF = False
        HoConChk()
        ' As in Load, a failed connection closes the form.
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        With Msf
            Dim PcadaptCon As New SqlClient.SqlConnection
            PcadaptCon.ConnectionString = MainStr
            PcadaptCon.Open()
            Dim StrSelect As String = ""
            Dim PcadaptAdapt As SqlClient.SqlDataAdapter
            StrSelect = "Select 0 SNo,SubShName SubProduct,SubCode Code,SubProName Description,(Select top 1 ProName from Product where ProCode=D.ProCode) Product,Taged,SubName Types,Active,Pieces,EanCode TagID,SalCal Mode,ProCode,Rno From SubProduct D where isnull(Active,'')<>'AA' "
            ' When ChkActive is ticked, inactive (N) rows are left out.
            If ChkActive.Checked = True Then
                StrSelect = StrSelect & " and isnull(Active,'')<>'N' "
            End If
            StrSelect = StrSelect & ProductfilterD
            If Trim(CboProductv.Text) <> "" And Trim(CboProductv.Text) <> "ALL" Then StrSelect = StrSelect & " and isnull(ProCode,0)=(select top 1 ProCode from Product where ProName='" & Replace(Trim(CboProductv.Text), "'", "''") & "') "
            StrSelect = StrSelect & " order by SubProduct"
            PcadaptAdapt = New SqlClient.SqlDataAdapter(StrSelect, PcadaptCon)
            Dim PcadaptDs As New DataSet
            PcadaptAdapt.Fill(PcadaptDs, "SKSubProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = PcadaptDs.Tables("SKSubProduct" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 150
            .Cols(2).Width = 75
            .Cols(3).Width = 250
            .Cols(4).Width = 175
            .Cols(5).Width = 50
            .Cols(6).Width = 100
            .Cols(7).Width = 50
            .Cols(8).Width = 50
            .Cols(9).Width = 100
            .Cols(10).Width = 50
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(4).Editor = CboProduct
            .Cols(6).Editor = CboType
            .Refresh()
            Dim I As Integer = 0
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next I
            PcadaptCon.Close()
            ' From now on, a row change loads that row's picture.
            ViewShowTF = True
        End With
    End Sub

    Public Sub CboProductv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductv.KeyDown
        ' Enter narrows the Product editor to the chosen filter product and preselects it, then
        ' reloads the grid for that product. It puts the cursor on SubProduct of the first data
        ' row, or of the header row when nothing came back.
        If e.KeyCode = Keys.Enter Then
            CboProduct = FillComboBoxNormal(CboProduct, "Select ProName Name from Product where isnull(Active,'')<>'N' and ProName='" & Replace(Trim(CboProductv.Text), "'", "''") & "' Order by Name", MainCon, "")
            If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items(0)
            Call cmdView_Click(cmdView, e)
            With Msf
                If .Rows.Count > 1 Then .Row = 1 Else .Row = 0
                .Col = 1
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the filter list and sends F4 to drop it open.
            CboProductv = FillComboBoxNormal(CboProductv, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 sets every sub-product of the chosen product active or inactive, in the local
            ' database only. It first asks for a password, which is compared without regard to
            ' case with the PRODUCTACTIVEPASSWORD parameter.
            MsgReturn = ""
            MsgMessage = "Enter Password"
            MsgTitle = "S.Solsatro"
            FrmMsgBox.TxtInput.PasswordChar = "*"c
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ControlChars.NullChar
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("PRODUCTACTIVEPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            Dim ProCode As Integer = 0
            Dim CBrd As SqlDataReader
            CBrd = SKDATA("Select * from Product where isnull(Active,'')<>'N' and ProName='" & Replace(Trim(CboProductv.Text), "'", "''") & "' ", MainCon)
            If CBrd.Read Then
                ProCode = Val(CBrd.Item("Procode") & "")
            End If
            CBrd.Close()
            If Val(ProCode) <= 0 Then MsgBox("Invalid Product") : Exit Sub
            Dim AC As String
            ' Yes gives Y and No gives N; Cancel leaves everything unchanged.
            AC = MsgBox("Active", MsgBoxStyle.YesNoCancel, "S.Solsatro")
            If AC = vbYes Then
                AC = "Y"
            ElseIf AC = vbNo Then
                AC = "N"
            Else
                Exit Sub
            End If
            If SKCREATE("UpDate SubProduct Set Active='" & Trim(AC) & "' where isnull(ProCode,0)=" & Val(ProCode), MainCon) = False Then
                MsgBox("Error. Kindly ReTry")
            Else
                MsgBox("UpDate Success")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Minimizes every other open form except those tagged mainform, so this form stands alone.
    ''' </summary>
    Private Sub VisibleSep()
        Dim ff As Form
        For Each ff In Application.OpenForms
            If Trim(ff.Tag) <> "mainform" And ff.Name <> Me.Name Then
                ff.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the full product list into the Product editor, undoing the narrowing done
            ' by Enter on the filter box.
            CboProduct = FillComboBoxNormal(CboProduct, "Select ProName Name from Product where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        ' The live preview is shown in PhotoPicture1 in place of the still picture.
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        If hCap <> 0 Then DestroyWindow(hCap)
        ' Creates a Video for Windows capture window as a visible child of PhotoPicture1, sized to
        ' it. It then connects driver 0, sets the preview rate to 66 ms per frame and turns
        ' preview on; none of this is sent when creation returns 0.
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE Or WS_CHILD, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        End If
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim Ret As Integer
        ' Disconnects the capture driver, clears hCap so cmdCamara_Click will not reuse the
        ' handle, and swaps the still picture back in.
        Ret = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        SendMessage(hCap, &H10, 0, 0)
        hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim obj As New SKWEBCAMARA.SKWEBCAM
        ' A snap that saves nothing leaves the file as it was, or missing; its time tells a new shot.
        Dim Shot As Date = Nothing
        If Dir(SKCurDir & "\" & Node_ID & "SpDr.jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & "SpDr.jpg")
        ' Preview is paused while the frame is written and resumed afterwards.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, False, 0)
        obj.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_ID & "SpDr.jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, True, 0)
        If Dir(SKCurDir & "\" & Node_ID & "SpDr.jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & "SpDr.jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & "SpDr.jpg")
        ' The camera is closed after every snap, whether or not a picture was taken.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        Me.Msf.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' When no file is picked, or the picked file is missing, the placeholder stays shown.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else
            ' The placeholder is loaded first so the box stops showing the Node_ID working file
            ' before the copy overwrites it.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & "SpDr.jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & "SpDr.jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        Me.Msf.Focus()
    End Sub

    Private Sub cmdUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpDate.Click
        ' Stores the shown picture as SubCode.jpg in the picture folder for the row last selected;
        ' the placeholder is never stored.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Picture Path Set in Settings [ PICTPATHSUBPRODUCT ] ")
        Else
            Dim CBrd As SqlDataReader
            CBrd = SKDATA("Select * from SubProduct where SubCode=" & Val(TxtSubCode.Text) & " ", MainCon)
            If CBrd.Read = True Then
                If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\sksun.jpg")) Then
                    PICTPATH = TxtPictPath.Text
                    PictSavname = ""
                    If Dir(PhotoPicture.ImageLocation) <> "" Then
                        ' If SubCode.jpg already exists and the user agrees, a backup named with
                        ' the code, "copy" and a time stamp to the millisecond is kept first. The
                        ' new picture passes through tmp<Node_ID>.jpg because it may be the very
                        ' file being deleted, as when RowColChange loaded it from this folder.
                        If Dir(PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & ".jpg") <> "" Then
                            If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                PictSavname = PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                FileCopy(PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & ".jpg", PictSavname)
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\tmp" & Node_ID & ".jpg")
                                Kill(PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & ".jpg")
                                FileCopy(PICTPATH & "\tmp" & Node_ID & ".jpg", PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & ".jpg")
                                Kill(PICTPATH & "\tmp" & Node_ID & ".jpg")
                                MsgBox("Picture UpDate")
                            End If
                        Else
                            ' No picture exists yet for this code, so the file is copied straight
                            ' in.
                            FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(CBrd.Item("SubCode") & "") & ".jpg")
                            MsgBox("Picture UpDate")
                        End If
                    Else
                        ' The shown file is no longer on disk, so the placeholder is shown
                        ' instead.
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    MsgBox("No Picture Available")
                End If
            Else
                MsgBox("No Record Exist")
            End If
        End If
    End Sub

    Private Sub TxtPictPath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPictPath.Enter
    End Sub

    Private Sub TxtPictPath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPictPath.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the folder from the PICTPATHSUBPRODUCT parameter, replacing any typed
            ' path.
            TxtPictPath.Text = SKPARAMCONTROL("PICTPATHSUBPRODUCT", "PARAMTEXT")
        End If
    End Sub

    Private Sub CboProductv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProductv.SelectedIndexChanged

    End Sub
End Class
