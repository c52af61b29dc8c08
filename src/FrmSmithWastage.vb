' Maintains the weight-range charge rows in SmithHMMCWastage for one smith or vendor, one
' sub-product and one size. These rows hold wastage, making charge, hallmark, purity and rate-plus
' percent. The party, product and size pickers each call cmdView_Click, which rebinds the Msf grid
' from the branch database filtered by those three keys. Save replaces the whole set: it marks the
' existing rows De='Y', then inserts every visible grid row that has a To weight, inside a
' transaction on the head office database and, when not at head office, inside a second one on the
' branch database. RefNo numbers come from BControl. EntMode records the radio-button mode, and
' cmdSave.Enabled is the shared "unsaved changes" flag that every mode switch and the close path
' check before discarding edits.
Imports System.Data.SqlClient

Public Class FrmSmithWastage
    ''' <summary>
    ''' Buffers filled only by Save: StrColumn first holds the soft-delete UPDATE, then, for each
    ''' inserted row, the column list, while StrInsert holds the matching value list in the same
    ''' order.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String
    ''' <summary>
    ''' Set only by HoConChk; it is True only after HeadMainCon has opened against HeadMainStr, and
    ''' every caller refuses to go on while it is False.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Callers set this to False before calling Save and read it afterwards; Save sets it to True
    ''' only as its last step after both commits, so a validation exit or a rolled-back error leaves
    ''' it False.
    ''' </summary>
    Dim Saved As Boolean
    ''' <summary>
    ''' Set to the chosen view row's SubCode in Modify mode and reset to 0 by New mode and by the
    ''' view grid outside Modify.
    ''' </summary>
    Dim Procode As Integer = 0
    ''' <summary>
    ''' 1 = New, 2 = Modify, 3 = Show. With 3, Save refuses to run and the unsaved-changes prompts
    ''' are skipped.
    ''' </summary>
    Dim EntMode As Integer
    ''' <summary>
    ''' True only while TxtSearchParty has focus, so the party lookup query runs only for typed
    ''' text; text set by code while the box is unfocused just hides the popup.
    ''' </summary>
    Dim SearchFilter As Boolean
    ''' <summary>
    ''' Same role as SearchFilter, but for TxtSubProName and its MsfPFilters popup.
    ''' </summary>
    Dim SearchPFilter As Boolean

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and makes sure the main form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
    End Sub

    ''' <summary>
    ''' Forces the fixed 1250 x 470 size and normal state on every activation, and minimizes the
    ''' other open child forms through VisibleSep.
    ''' </summary>
    Private Sub FrmSmithWastage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 470
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmSmithWastage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' While edits are pending outside Show mode, asks Yes/No/Cancel, with Cancel as the default
    ''' button. Cancel keeps the form open. Yes saves, and keeps the form open if Save did not set
    ''' Saved. No drops the edits. On every path that actually closes, the main form's picture is
    ''' restored and MainForm.ViewSet is called.
    ''' </summary>
    Private Sub FrmSmithWastage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim DR As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            DR = MsgBox("Do You Want Save Changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If DR = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf DR = vbYes Then
                ' Saved is cleared here because Save sets it only on success.
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        MainForm.Picture1.Visible = True
        VFrmProductSubGroup = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Requires a reachable head office connection first and closes the form without one. It then
    ''' fills the size list, binds an initial grid and finishes with RadioNew.PerformClick. That
    ''' click runs RadioNew_Click, so the form always starts in New mode with the party cleared and
    ''' the grid reloaded by cmdView_Click.
    ''' </summary>
    Private Sub FrmSmithWastage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 470
        SkTimer.Enabled = True
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If

        ' Only sizes whose Active flag is not 'N' are listed.
        CboSize = FillComboBoxNormal(CboSize, "Select SizeName Name from SizeMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "")

        Dim Cnt As SqlClient.SqlConnection
        Dim DA As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim StrQuery As String = ""
        With Msf
            Cnt = New SqlClient.SqlConnection
            Cnt.ConnectionString = MainStr

            ' The form's column indexes follow this select list: 0 SNo, 1 SubProName, 2 Code
            ' (Rno), 3 From, 4 To, 5 Rate, 6-9 wastage (Per, Gm, Fix, Pcs), 10-13 making charge
            ' (Per, Gm, Fix, Pcs), 14-17 hallmark (Per, Gm, Fix, Pcs), 18 Purity, 19 BRP%, 20
            ' RefNo, 21 ProCode. Rows with De='Y' are soft-deleted and excluded.
            StrQuery = "Select 0 SNo,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,Rno Code,FromWeight [From],ToWeight [To],Rate,WasPer,WasGm,WasFix,WasPcs,MCPer,McGm,McFix,MCPcs,HMPer,HMGm,HMFix,HMPcs,Purity,RatePlusPer [BRP%],RefNo,ProCode from SmithHMMCWastage D where isnull(de,'')<>'Y' "
            ' Single quotes in the product name are doubled so the name can sit inside the SQL
            ' literal.
            StrQuery += " and isnull(SubCode,0)=(select SubCode from SubProduct where SubProName='" & Replace(Trim(CboProductGroup.Text), "'", "''") & "') "
            StrQuery += " and CusCode=000099.99999"
            StrQuery += " order by SubProName,[From] "

            DA = New SqlClient.SqlDataAdapter(StrQuery, Cnt)
            DS = New DataSet
            ' The table name carries the Node_ID suffix, the same naming used by the other grids
            ' on this form.
            DA.Fill(DS, "SKSmithWas" & Node_ID)
            ' Clearing DataSource first makes the grid rebind and rebuild its columns from the new
            ' table before the widths and visibility below are applied by index.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSmithWas" & Node_ID)
            .Cols(0).Width = 75
            ' Visible columns are SNo, From, To, WasPer, WasGm, WasFix, McGm, MCPcs and Purity;
            ' the others stay bound but hidden, so Save can still read them by name.
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 100
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Width = 100
            .Cols(12).Visible = False
            .Cols(13).Width = 100
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Width = 100
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Refresh()
            .Focus()

            ' The query returns 0 for SNo, so serial numbers 1..n are written into column 0 after
            ' binding.
            Dim I As Integer = 0
            With Msf
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
            End With
        End With
        ' PerformClick raises the Click event, so RadioNew_Click does the New-mode reset here.
        RadioNew.PerformClick()
    End Sub

    Private Sub Msf_CellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Msf.CellChanged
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
    ''' Grid navigation and row handling. Enter on the third-from-last column (BRP% with this select
    ''' list) either adds a row or moves to the next row. Enter on any other column moves across,
    ''' zeroing rival charge bases. Delete removes the current row outright.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 3 Then
                ' On the last row, Enter appends a row and puts the cursor in its To column.
                ' SnoFill then numbers it and gives it a From value that continues the previous
                ' range.
                If .Rows.Count - 1 = .Row Then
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
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                If .Col > 5 Then
                    If Val(Trim(.Item(.Row, .Col) & "")) > 0 Then
                        If .Col = 6 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 9) = 0
                            .Item(.Row, 10) = 0
                            .Col = 11
                        ElseIf .Col = 7 Then
                            .Item(.Row, 6) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 9) = 0
                            .Item(.Row, 10) = 0
                            .Col = 11
                        ElseIf .Col = 8 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 6) = 0
                            .Item(.Row, 9) = 0
                            .Item(.Row, 10) = 0
                            .Col = 11
                        ElseIf .Col = 9 Then
                            .Item(.Row, 7) = 0
                            .Item(.Row, 8) = 0
                            .Item(.Row, 6) = 0
                            .Item(.Row, 10) = 0
                            .Col = 11

                        ElseIf .Col = 10 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 13) = 0
                            .Col = 18
                        ElseIf .Col = 11 Then
                            .Item(.Row, 10) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 13) = 0
                            .Col = 18
                        ElseIf .Col = 12 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 10) = 0
                            .Item(.Row, 13) = 0
                            .Col = 18
                        ElseIf .Col = 13 Then
                            .Item(.Row, 11) = 0
                            .Item(.Row, 12) = 0
                            .Item(.Row, 10) = 0
                            .Col = 18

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

                            'purity
                        ElseIf .Col = 18 Then
                            .Item(.Row, 19) = 0
                            .Col = 19
                        End If
                        .Focus()
                    Else
                        .Row = .Row
                        .Col = .Col + 1
                        If .Cols(.Col).Visible = False Then
                            Msf_KeyDown(Msf, E1)
                        End If
                        .Focus()
                        If .Col = 2 Then
                            SendKeys.Send("{Right}")
                        End If
                    End If
                Else
                    ' Columns up to Rate (5) always just step right, using the same hidden-column
                    ' and column-2 handling as above.
                    .Row = .Row
                    .Col = .Col + 1
                    If .Cols(.Col).Visible = False Then
                        Msf_KeyDown(Msf, E1)
                    End If
                    .Focus()
                    If .Col = 2 Then
                        SendKeys.Send("{Right}")
                    End If
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                Msf.Rows.Remove(.Row)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter inside the cell editor returns focus to the grid, which ends the edit, and then runs
    ''' the normal Enter navigation through Msf_KeyDown with E1.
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
    ''' Typing in column 1 marks the form as changed and upper-cases the character.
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
    ''' Any edit keystroke enables Save. Columns 0-2 (SNo, SubProName, Code) swallow the character,
    ''' so they can't be typed into; the others get upper-case characters.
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
    ''' Upper-cases the whole editor text before it is committed, which also covers pasted text.
    ''' </summary>
    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        Msf.Editor.Text = Msf.Editor.Text.ToUpper
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends a blank row, then SnoFill numbers it and fills its From from the previous row's To,
    ''' and the form is marked changed.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        With Msf
            .Rows.Add()
            SnoFill()
            .Focus()
            cmdSave.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Renumbers visible rows 1..n in column 0, skipping rows hidden by cmdDelete. For each visible
    ''' row whose From is zero, it sets From to the previous row's To plus 0.001. For example, a
    ''' previous To of 10.000 gives a new From of 10.001. For the first data row the previous row is
    ''' the header, whose caption gives Val 0, so its From becomes 0.001. The previous row is taken
    ''' as ii-1 even when that row is hidden.
    ''' </summary>
    Private Sub SnoFill()
        Dim ii As Integer = 0
        Dim i As Integer = 0
        Dim nAmount As Double = 0
        With Msf
            For ii = 1 To .Rows.Count - 1
                If .Rows(ii).Visible = True Then

                    i = i + 1
                    .Item(ii, 0) = i
                    If Val(.Item(ii, 3) & "") = 0 Then
                        .Item(ii, 3) = Val(.Item(ii - 1, 4) & "") + 0.001
                    End If
                    .Col = 4
                    .Focus()
                End If
            Next
        End With
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim HDR As String = ""
        Dim S1 As String = ""

        ' Page header text with today's date in dd/MMM/yyyy form.
        S1 = "PRODUCT SUBGROUP MASTER AS ON " & Now.ToString("dd/MMM/yyyy")
        With Msf
            With .PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
            End With

            ' Shows the print, page-setup and preview dialogs and scales the grid to the page
            ' width. In the footer, the tab-separated layout puts "Page {0} of {1}" in the
            ' right-hand section.
            .PrintGrid("PRODUCTSUBGROUPMASTER", C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth, S1, "" & vbTab & vbTab & "Page {0} of {1}")
        End With
    End Sub

    ''' <summary>
    ''' Writes the grid, with its header row and serial column, to a user-chosen .xls file, then
    ''' opens it in Excel if StartExcel returns an instance.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim FilePath As String = ""

        Dim ofd1 As New SaveFileDialog
        ofd1.Filter = "(*.xls)|*.xls"

        If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FilePath = ofd1.FileName
        End If
        ofd1.Dispose()
        ' A cancelled dialog leaves FilePath empty, so a cancel also shows the invalid-file
        ' message.
        If Trim(FilePath) = "" Then
            MsgBox("InValid File")
            Exit Sub
        Else
            Msf.SaveExcel(FilePath, "PRODUCTSUBGROUPMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(FilePath)
            xlApp.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' On success, Save has already reset the form through RadioNew_Click. cmdSave.Enabled is False
    ''' by then, so the extra click here runs New mode again without a save prompt.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Saved = False
        Save()
        If Saved = True Then
            cmdSave.Enabled = False
            RadioNew.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Validates the mode, the head office connection, product, size and party, and loads the
    ''' branch list and the BControl counter. It then, inside one transaction per database,
    ''' soft-deletes the current rows for (SubCode, SizeCode, CusCode) and inserts the grid rows.
    ''' The same statements run on the head office connection and, when HeadOffice is False, on the
    ''' branch connection.
    ''' </summary>
    Private Sub Save()
        If EntMode = 3 Then
            MsgBox("This Option is Show Only Kidnly Select Modify/New", MsgBoxStyle.Information, "LANVALIO")
            Exit Sub
        End If
        ' The head office connection is reopened for every save, not only when the form loads.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If

        If Trim(CboProductGroup.Text) = "" Then
            MsgBox("Select Valid Product", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        ' The branch list comes from the head office database through HeadMainStr, independently
        ' of the branch connection used for the inserts.
        Dim dscmd As New SqlCommandBuilder
        Dim daf As New SqlDataAdapter
        Dim Bdt As DataTable = New DataTable
        Dim Cnt As SqlConnection
        Cnt = New SqlConnection
        Cnt.ConnectionString = HeadMainStr
        Dim StrQuery As String = ""
        Bdt = New Data.DataTable
        daf = New SqlDataAdapter("Select * from branch Order by BranchCode", Cnt)
        dscmd = New SqlCommandBuilder(daf)
        daf.Fill(Bdt)

        Dim rr As Integer = 0
        ' Builds a SET fragment that blanks BCKUP and one BR<code> column per non-zero branch
        ' code, all on the rows being soft-deleted. For example, branches 1 and 3 give
        ' "BCKUP='',BR1='',BR3='',", and its trailing comma joins it to De='Y' below.
        Dim StrBCKup As String = "BCKUP='',"
        For rr = 0 To Bdt.Rows.Count - 1
            If Val(Bdt.Rows(rr)("BranchCode") & "") <> 0 Then
                StrBCKup += "BR" & Val(Bdt.Rows(rr)("BranchCode") & "") & "='',"
            End If
        Next rr
        'Product Code
        Dim SubCode As Integer = 0
        Dim DR As SqlDataReader
        ' The product is resolved by its exact SubProName; a name not in SubProduct stops the save
        ' before any connection or transaction is opened.
        DR = SkDATA("Select * from SubProduct D where SubProName='" & Replace(Trim(CboProductGroup.Text), "'", "''") & "'", MainCon)
        If DR.Read = True Then
            SubCode = Val(DR!SubCode & "")
        Else
            MsgBox("Select Valid Product", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        Dim SizeCode As Integer = 0
        DR = SkDATA("Select * from SizeMaster D where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "'", MainCon)
        If DR.Read = True Then
            SizeCode = Val(DR!SizeCode & "")
        Else
            MsgBox("Select Valid Size", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        ' The codes must also be positive, so a matching master row whose code is zero or null is
        ' rejected as well.
        If Val(SubCode) <= 0 Then
            MsgBox("Select Valid Product", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If
        If Val(SizeCode) <= 0 Then
            MsgBox("Select Valid Size", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If
        Dim nCusCode As Double = 0

        ' The party code is the number after the backtick in the combo text. For example,
        ' "NAME`27" gives 27. Text without a backtick is read from its first character, and Val of
        ' a name is 0, which is rejected below.
        nCusCode = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))

        If Val(nCusCode) <= 0 Then
            MsgBox("Invalid Smith", MsgBoxStyle.Information, "LANVALIO Warning...")
            Exit Sub
        End If

        Dim J As Integer = 0
        Dim II As Integer = 0
        ' From here any runtime error jumps to LL, which rolls back whichever transactions are
        ' attached and closes the connections.
        On Error GoTo LL

        Dim nSNo As Integer = 0
        Dim RefNo As Double = 0

        Dim YearCon As String = ""
        Dim DR2 As SqlDataReader
        ' First read of the RefNo counter and YearControl from BControl in the head transaction
        ' database. RefNo is read again under lock once the transaction has started.
        DR2 = SkDATA("Select * from " & HeadTranDB & ".Dbo.BControl", HeadMainCon)

        If DR2.Read = True Then
            If Not DR2!RefNo Is System.DBNull.Value Then RefNo = DR2!RefNo
            ' A null or empty YearControl is stored as an empty string.
            YearCon = IIf(DR2!YearControl & "" = "", "", DR2!YearControl)
        End If
        If DR2.IsClosed = False Then DR2.Close()

        ' A separate head office connection is opened for the transaction, apart from the shared
        ' HeadMainCon used by SkDATA.
        Dim cntH As New SqlConnection(HeadMainStr)
        cntH.Open()
        Dim cmdH As SqlCommand
        Dim drH As SqlDataReader
        Dim trnH As SqlTransaction

        cmdH = New SqlCommand("Select * from sysobjects", cntH)
        drH = cmdH.ExecuteReader
        If drH.IsClosed = False Then drH.Close()

        Dim cntB As SqlConnection
        Dim cmd As SqlCommand
        Dim drB As SqlDataReader
        Dim trn As SqlTransaction
        ' Outside head office, a second connection to the branch database MainStr carries the same
        ' statements in its own transaction.
        If HeadOffice = False Then
            cntB = New SqlConnection(MainStr)
            cntB.Open()
            cmd = New SqlCommand("Select * from sysobjects", cntB)
            drB = cmd.ExecuteReader
            If drB.IsClosed = False Then drB.Close()
        End If
        ' Both commands are bound to their transactions before the first write, so every statement
        ' below is part of one commit or rollback per database.
        trnH = cntH.BeginTransaction
        cmdH.Transaction = trnH
        If HeadOffice = False Then
            trn = cntB.BeginTransaction
            cmd.Transaction = trn
        End If

        ' The BControl row is locked inside the transaction and RefNo is read again, so another
        ' save waits here until this one commits.
        cmdH.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=RefNo"
        cmdH.ExecuteNonQuery()
        cmdH.CommandText = "Select RefNo from " & HeadTranDB & ".Dbo.BControl"
        drH = cmdH.ExecuteReader
        If drH.Read = True Then
            If Not drH!RefNo Is System.DBNull.Value Then RefNo = drH!RefNo
        End If
        drH.Close()
        cmdH.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=" & RefNo
        cmdH.ExecuteNonQuery()

        With Msf
            StrColumn = ""
            StrInsert = ""
            ' Soft-deletes every live row for this party, product and size, on both databases,
            ' before reinserting, so the saved set is exactly what the grid holds now.
            Me.StrColumn = "UpDate SmithHMMCWastage Set " & StrBCKup & "De='Y' where SubCode=" & Val(SubCode) & " and SizeCode=" & Val(SizeCode) & " and Cuscode=" & Val(nCusCode)
            cmdH.CommandText = StrColumn
            cmdH.ExecuteNonQuery()
            If HeadOffice = False Then
                cmd.CommandText = StrColumn
                cmd.ExecuteNonQuery()
            End If


            ' Only visible rows with a non-zero To are inserted. Blank trailing rows and rows
            ' hidden by cmdDelete are skipped, and they stay soft-deleted.
            For J = 1 To .Rows.Count - 1
                If ((Val(Trim(.Item(J, "To") & "")) <> 0) And (.Rows(J).Visible = True)) Then
                    StrColumn = ""
                    StrInsert = ""
                    StrColumn += "CusCode,"
                    StrInsert += Val(nCusCode) & ","

                    StrColumn += "FromWeight,"
                    ' Weights are written with three decimals (5 becomes 5.000); rates, making and
                    ' hallmark charges with two.
                    StrInsert += Format(Val(.Item(J, "From") & ""), "0.000") & ","

                    StrColumn += "ToWeight,"
                    StrInsert += Format(Val(.Item(J, "To") & ""), "0.000") & ","

                    StrColumn += "Rate,"
                    StrInsert += Format(Val(.Item(J, "Rate") & ""), "0.00") & ","

                    StrColumn += "ProCode,"
                    ' ProCode is always written as 0, while SubCode and SizeCode come from the
                    ' lookups above.
                    StrInsert += "0" & ","
                    StrColumn += "SubCode,"
                    StrInsert += SubCode & ","
                    StrColumn += "SizeCode,"
                    StrInsert += SizeCode & ","


                    StrColumn += "MCfix,"
                    StrInsert += Format(Val(.Item(J, "McFix") & ""), "0.00") & ","

                    StrColumn += "MCgm,"
                    StrInsert += Format(Val(.Item(J, "McGm") & ""), "0.00") & ","

                    StrColumn += "MCpcs,"
                    StrInsert += Format(Val(.Item(J, "McPcs") & ""), "0.00") & ","

                    StrColumn += "MCper,"
                    StrInsert += Format(Val(.Item(J, "McPer") & ""), "0.00") & ","

                    StrColumn += "HMfix,"
                    StrInsert += Format(Val(.Item(J, "HMFix") & ""), "0.00") & ","

                    StrColumn += "HMgm,"
                    StrInsert += Format(Val(.Item(J, "HMGm") & ""), "0.00") & ","

                    StrColumn += "HMpcs,"
                    StrInsert += Format(Val(.Item(J, "HMPCs") & ""), "0.00") & ","

                    StrColumn += "HMper,"
                    StrInsert += Format(Val(.Item(J, "HMPer") & ""), "0.00") & ","


                    StrColumn += "Wasfix,"
                    ' The wastage fixed, gram and piece values keep three decimals; the wastage
                    ' percent keeps two.
                    StrInsert += Format(Val(.Item(J, "WasFix") & ""), "0.000") & ","
                    StrColumn += "Wasgm,"
                    StrInsert += Format(Val(.Item(J, "WasGm") & ""), "0.000") & ","
                    StrColumn += "Waspcs,"
                    StrInsert += Format(Val(.Item(J, "WasPcs") & ""), "0.000") & ","
                    StrColumn += "Wasper,"
                    StrInsert += Format(Val(.Item(J, "WasPer") & ""), "0.00") & ","

                    'purity
                    StrColumn += "Purity,"
                    StrInsert += Format(Val(.Item(J, "Purity") & ""), "0.00") & ","

                    StrColumn += "RatePlusper,"
                    ' The BRP% grid column is stored as RatePlusPer.
                    StrInsert += Format(Val(.Item(J, "BRP%") & ""), "0.00") & ","


                    ' Each inserted row takes the next counter value. For example, a counter of
                    ' 100 and three rows give RefNo 101, 102 and 103, and 103 is written back to
                    ' BControl at HH.
                    RefNo = RefNo + 1
                    StrColumn += "RefNo,"
                    StrInsert += RefNo & ","

                    StrColumn += "YearControl,"
                    StrInsert += "'" & YearCon & "',"

                    StrColumn += "Branch,"
                    StrInsert += DefaultBranch & ","

                    StrColumn += "TagType,"
                    StrInsert += "0,"

                    StrColumn += "updated,"
                    ' The date is stored as a dd/MMM/yyyy string, and the time as H:M:S without
                    ' zero padding, for example 9:5:7.
                    StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn += "uptime,"
                    StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn += "edi,"
                    StrInsert += "'N',"

                    StrColumn += "de"
                    StrInsert += "'N'"

                    ' The identical INSERT runs on the head office and branch transactions, so
                    ' both databases get the same RefNo values.
                    cmdH.CommandText = "insert into SmithHMMCWastage (" & StrColumn & ") values (" & StrInsert & ")"
                    cmdH.ExecuteNonQuery()
                    If HeadOffice = False Then
                        cmd.CommandText = "insert into SmithHMMCWastage (" & StrColumn & ") values (" & StrInsert & ")"
                        cmd.ExecuteNonQuery()
                    End If
                End If

            Next J
        End With

        ' A run without errors jumps past the error handling straight to the commit at HH.
        GoTo HH
LL:
        ' After a rollback, Saved stays False, so the calling prompt keeps the form open or stays
        ' in the current mode.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If trnH IsNot Nothing AndAlso trnH.Connection IsNot Nothing Then trnH.Rollback()
            If HeadOffice = False AndAlso trn IsNot Nothing AndAlso trn.Connection IsNot Nothing Then
                trn.Rollback()
            End If
            If cntH IsNot Nothing Then cntH.Close()
            If cntB IsNot Nothing Then cntB.Close()
            Exit Sub
        Else
HH:
            ' Stores the last RefNo used, then commits head office first and branch second.
            cmdH.CommandText = "Update " & HeadTranDB & ".Dbo.Bcontrol set RefNo=" & RefNo
            cmdH.ExecuteNonQuery()

            trnH.Commit()
            If HeadOffice = False Then
                trn.Commit()
            End If
            cntH.Close()
            If cntB IsNot Nothing Then cntB.Close()
            cmdSave.Enabled = False
            RadioNew.Checked = True
            RadioNew.Focus()
            ' Called with cmdSave already disabled, so RadioNew_Click resets to New mode without
            ' prompting; Saved is set only after that.
            RadioNew_Click(RadioNew, SKClick)
            Saved = True
        End If
    End Sub

    ''' <summary>
    ''' Closes HeadMainCon if it is open and reopens it with HeadMainStr. HoCon becomes True only
    ''' when Open succeeds; any error shows its message and leaves HoCon False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo LL
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then Call HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
LL:
        MsgBox(Err.Description)
    End Sub


    ''' <summary>
    ''' A row not yet saved (Code 0) is removed. A saved row is hidden instead, so SnoFill and Save
    ''' skip it, and after the save it stays soft-deleted. The visible rows are then renumbered and
    ''' the form is marked changed.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim II As Integer = 0
        Dim iRep As Integer = 0
        With Msf
            If Val(.Item(.Row, "Code") & "") = 0 Then
                .Rows.Remove(.Row)
            Else
                .Rows(.Row).Visible = False
            End If

            For II = 1 To .Rows.Count - 1
                If .Rows(II).Visible = True Then
                    iRep = iRep + 1
                    .Item(II, 0) = iRep
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current party, product and size. It hides the view frame and closes
    ''' the form if the head office is unreachable. An unknown or cleared party leaves CusCode at 0,
    ''' so the grid shows the rows stored under customer 0.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        FrameView.Visible = False

        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If

        Dim DR As SqlDataReader
        Dim iSize As Integer = 0
        Dim iSubCode As Integer = 0
        Dim CusCode As Double = 0
        CusCode = 0
        ' Only customers not soft-deleted (de<>'Y') are matched, using the code after the
        ' backtick.
        DR = SkDATA("select * from Customer where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        If DR.Read = True Then
            CusCode = Val(DR!CusCode & "")
        End If
        iSize = 0
        iSubCode = 0
        DR = SkDATA("Select * from SubProduct D where SubProName='" & Replace(Trim(CboProductGroup.Text), "'", "''") & "'", MainCon)
        If DR.Read = True Then
            iSubCode = Val(DR!SubCode & "")
        End If
        DR = SkDATA("Select * from SizeMaster D where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "'", MainCon)
        If DR.Read = True Then
            iSize = Val(DR!SizeCode & "")
        End If
        With Msf
            Dim Cnt As SqlClient.SqlConnection
            Dim DA As SqlClient.SqlDataAdapter
            Dim DS As DataSet
            Dim StrQuery As String = ""
            Cnt = New SqlClient.SqlConnection
            Cnt.ConnectionString = MainStr

            ' Same select list as the form load, so the column indexes used elsewhere still hold.
            ' The product and size filters match by name through subqueries.
            StrQuery = "Select 0 SNo,(select top 1 SubProName from SubProduct where Subcode=D.Subcode) SubProName,Rno Code,FromWeight [From],ToWeight [To],Rate,WasPer,WasGm,WasFix,WasPcs,MCPer,McGm,McFix,MCPcs,HMPer,HMGm,HMFix,HMPcs,Purity,RatePlusPer [BRP%],RefNo,ProCode from SmithHMMCWastage D where isnull(de,'')<>'Y' "
            StrQuery += " and isnull(SubCode,0)=(select SubCode from SubProduct where SubProName='" & Replace(Trim(CboProductGroup.Text), "'", "''") & "') "
            StrQuery += " and isnull(SizeCode,0)=(select SizeCode from SizeMaster where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "') "
            StrQuery += " and CusCode=" & CusCode
            StrQuery += " order by SubProName,[From] "

            DA = New SqlClient.SqlDataAdapter(StrQuery, Cnt)
            DS = New DataSet
            DA.Fill(DS, "SKSmithWas" & Node_ID)
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSmithWas" & Node_ID)
            .Cols(0).Width = 50
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 100
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Width = 100
            .Cols(12).Visible = False
            .Cols(13).Width = 100
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Width = 100
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Refresh()
            .Focus()

            Dim I As Integer = 0
            With Msf
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
            End With
        End With
    End Sub

    Private Sub CboMetalV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalV.Enter
    End Sub

    ''' <summary>
    ''' Enter reloads the grid; F1 fills the metal list with an extra ALL entry and sends F4 to drop
    ''' it open.
    ''' </summary>
    Private Sub CboMetalV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalV.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdView_Click(cmdView, e)
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetalV = FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Focus is sent to the product search box, so products are picked through the MsfPFilters
    ''' popup or set by code rather than typed here.
    ''' </summary>
    Private Sub CboProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Enter
        TxtSubProName.Focus()
    End Sub

    ''' <summary>
    ''' Enter checks that the product name exists in SubProduct and moves to the size field. F1
    ''' rebuilds the product list for the chosen party, provided the party code is positive.
    ''' </summary>
    Private Sub CboProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboProductGroup.Text) = "" Then
                MsgBox("Select Valid Product Name", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            Else
                Dim nDR As SqlDataReader
                nDR = SkDATA("Select * from SubProduct D where SubProName='" & Replace(Trim(CboProductGroup.Text), "'", "''") & "'", MainCon)
                If nDR.Read = True Then
                    CboSize.Focus()
                Else
                    MsgBox("Select Valid ProductGroup", MsgBoxStyle.Information, "LANVALIO Warning...")
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                Dim DR As SqlDataReader
                Dim StrQuery As String = ""
                Dim Metals As String = ""
                DR = SkDATA("Select * from Customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                If DR.Read = True Then
                    Metals = Trim(DR!Metals & "")
                    ' Keeps only active sub-products whose chain SubProduct, Product,
                    ' ProductGroup, StockGroup, StockType leads to the metal whose MetalCode
                    ' equals the party's Metals field. Every level of the chain must be active.
                    StrQuery = " and isnull(SubCode,0) in((select subcode from subproduct where ProCode in(select ProCode from Product where ProductGroupCode in(select ProductGroupCode from productGroup where StockGroupCode in(select StockGroupCode from StockGroup where StockTypeCode in(select StockTypeCode from StockType where isnull(Active,'')<>'N' and Metal_Code=(Select Top 1 Metal_Code from Metal where isnull(MetalCode,'')='" & Replace(Metals, "'", "''") & "')) and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N')) "
                Else
                    ' A party not found in Customer limits the list to SubCode 0.
                    StrQuery = " and isnull(SubCode,0)=0 "
                End If
                CboProductGroup = FillComboBoxNormal(CboProductGroup, "Select SubProName Name from SubProduct where isnull(Active,'')<>'N' " & StrQuery & " Order By Name", MainCon, "")
            End If
        End If
    End Sub


    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
    End Sub

    ''' <summary>
    ''' Prompts about pending edits the same way as closing does, with Cancel or a failed save
    ''' leaving everything unchanged. It then switches to New mode, clears the party and both search
    ''' boxes, and reloads the grid, which with no party shows customer 0's rows.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim DR As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            DR = MsgBox("Do You Want Save Changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If DR = vbCancel Then
                Exit Sub
            ElseIf DR = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        cmdSave.Enabled = False
        EntMode = 1
        Procode = 0
        TxtSearchParty.Text = ""
        CmbParty.Text = ""
        TxtSubProName.Text = ""
        cmdView_Click(cmdView, e)
        CmbParty.Focus()
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub

    Private Sub cmdClose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose1.Click
        FrameView.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the MsfView picker with active sub-products that have at least one live wastage row
    ''' for the selected party, optionally narrowed by a name prefix. Each row also shows its
    ''' product, stock group, stock type, karat and metal, found by walking Product, ProductGroup,
    ''' StockGroup and StockType with top-1 subqueries. Columns are 0 Sno, 1 ProductName, 2 SubCode,
    ''' 3 ProductSubGroup, 4 ProCode, 5 StockGroup, 6 StockType, 7 Karat, 8 Metal.
    ''' </summary>
    Private Sub FillView()

        With MsfView
            Dim Cnt As SqlClient.SqlConnection
            Dim DA As SqlClient.SqlDataAdapter
            Dim DS As DataSet
            Dim StrQuery As String = ""
            Dim i As Integer = 0
            Cnt = New SqlClient.SqlConnection
            Cnt.ConnectionString = MainStr

            StrQuery = "Select 0 Sno,SubProName ProductName,SubCode,(select top 1 ProName from Product where ProCode=D.ProCode) ProductSubGroup,ProCode,"
            StrQuery += "(Select top 1 StockGroup from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from Product where ProCode=D.ProCode)))StockGroup,"
            StrQuery += "(select top 1 StockType from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from Product where ProCode=D.ProCode))))StockType,"
            StrQuery += "(select top 1 KaratName from Karat where Karat_code=(select top 1 Karat_Code from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from Product where ProCode=D.ProCode))))) Karat,"
            StrQuery += "(select top 1 MetalName from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from Product where ProCode=D.ProCode))))) Metal "

            StrQuery += " from SubProduct D where isnull(Active,'')<>'N'  "

            If Trim(TxtProductSubGroupV.Text) <> "" Then
                ' The typed text is used as a starts-with match on SubProName.
                StrQuery += " and SubProName like '" & Replace(TxtProductSubGroupV.Text, "'", "''") & "%' "
            End If
            ' With no party selected the code parses as 0, so only rows stored for customer 0
            ' qualify.
            StrQuery += " and SubCode in(Select subcode from SmithHMMCWastage where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ")"
            StrQuery += " order by SubProName"

            DA = New SqlClient.SqlDataAdapter(StrQuery, Cnt)
            DS = New DataSet
            DA.Fill(DS, "SKSmithWasV" & Node_ID)
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSmithWasV" & Node_ID)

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

            With MsfView
                For i = 1 To .Rows.Count - 1
                    .Item(i, 0) = i
                Next
            End With
        End With
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        FillView()
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    ''' <summary>
    ''' After the usual unsaved-changes prompt, it switches to Show mode (3) and opens the picker
    ''' frame at 1120 x 422. From now on Save refuses and the prompts stay silent until New or
    ''' Modify is chosen.
    ''' </summary>
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Dim DR As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            DR = MsgBox("Do You Want Save Changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If DR = vbCancel Then
                Exit Sub
            ElseIf DR = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        EntMode = 3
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
    ''' Same flow as Show but sets Modify mode (2), so edits made after picking a product can be
    ''' saved.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Dim DR As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            DR = MsgBox("Do You Want Save Changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If DR = vbCancel Then
                Exit Sub
            ElseIf DR = vbYes Then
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
    ''' Every keystroke in the filter box re-runs the picker query.
    ''' </summary>
    Private Sub TxtProductSubGroupV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtProductSubGroupV.TextChanged
        FillView()
    End Sub


    Private Sub MsfView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfView.Click

    End Sub


    ''' <summary>
    ''' Enter copies the chosen ProductName into the product combo and reloads the grid for the
    ''' current party and size. In Modify mode it also records that row's SubCode in Procode, then
    ''' closes the picker.
    ''' </summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Enter Then
            With MsfView
                CboProductGroup.Text = Trim(.Item(.Row, "ProductName") & "")
                cmdView_Click(cmdView, SKClick)

                If RadioModify.Checked = True Then
                    Procode = Val(Trim(.Item(.Row, "Subcode") & ""))
                Else
                    Procode = 0
                End If

                FrameView.Visible = False
            End With
        End If
    End Sub

    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and those whose Name equals this
    ''' form's Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Focus is sent to the party search box, so the party is normally set through the MsfFilters
    ''' popup.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        TxtSearchParty.Focus()
    End Sub

    ''' <summary>
    ''' Enter goes on to the product field only when the text carries a positive code after the
    ''' backtick. F1 reloads the list of non-deleted customers whose Category contains SMITH or
    ''' VENDOR.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                CboProductGroup.Focus()
            Else
                MsgBox("Invalid Smith")
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like '%SMITH%' or Category like '%VENDOR%') Order by Name", MainCon, "", 1)
        End If
    End Sub

    ''' <summary>
    ''' When a party with a positive code is chosen, the product list is narrowed to its metal, as
    ''' in the F1 handler but with the Metals value upper-cased. The grid is reloaded on every
    ''' change, even without a valid code.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
            Dim DR As SqlDataReader
            Dim StrQuery As String = ""
            Dim Metals As String = ""
            DR = SkDATA("Select * from Customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            If DR.Read = True Then
                Metals = UCase(Trim(DR!Metals & ""))

                StrQuery = " and isnull(SubCode,0) in((select subcode from subproduct where ProCode in(select ProCode from Product where ProductGroupCode in(select ProductGroupCode from productGroup where StockGroupCode in(select StockGroupCode from StockGroup where StockTypeCode in(select StockTypeCode from StockType where isnull(Active,'')<>'N' and Metal_Code=(Select Top 1 Metal_Code from Metal where isnull(MetalCode,'')='" & Replace(Metals, "'", "''") & "')) and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N')) "

            Else
                StrQuery = " and isnull(SubCode,0)=0 "
            End If
            CboProductGroup = FillComboBoxNormal(CboProductGroup, "Select SubProName Name from SubProduct where isnull(Active,'')<>'N' " & StrQuery & " Order By Name", MainCon, "")
        End If
        cmdView_Click(cmdView, SKClick)
    End Sub

    ''' <summary>
    ''' Enter reloads the grid for the typed size before checking that the size exists. For a known
    ''' size it makes sure there is at least one data row and puts the cursor in row 1's To column.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSize.Text) = "" Then
                MsgBox("Select Valid Size", MsgBoxStyle.Information, "LANVALIO Warning...")
                Exit Sub
            Else
                cmdView_Click(cmdView, SKClick)
                Dim nDR As SqlDataReader
                nDR = SkDATA("Select * from SizeMaster D where SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "'", MainCon)
                If nDR.Read = True Then
                    With Msf
                        If .Rows.Count <= 1 Then
                            .Rows.Add()
                        End If
                        .Row = 1
                        .Col = 4
                        .Focus()
                    End With
                Else
                    MsgBox("Select Valid Size", MsgBoxStyle.Information, "LANVALIO Warning...")
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboSize = FillComboBoxNormal(CboSize, "Select SizeName Name from SizeMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub


    ''' <summary>
    ''' Picking a size from the list reloads the grid at once.
    ''' </summary>
    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged
        cmdView_Click(cmdView, SKClick)
    End Sub

    ''' <summary>
    ''' Highlights the box and turns on live party filtering while it has focus.
    ''' </summary>
    Private Sub TxtSearchParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchParty.Enter
        BackColorSk(sender, 1)
        SearchFilter = True
    End Sub

    ''' <summary>
    ''' Escape hides the popup and Down moves focus into it. Enter takes the popup's current row:
    ''' column 2 is the name and column 3 the code, written as "NAME`27" into CmbParty. It then runs
    ''' the party's Enter check, which moves on to the product field.
    ''' </summary>
    Private Sub TxtSearchParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchParty.KeyDown
        With MsfFilters
            If e.KeyCode = Keys.Escape Then
                .Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                .Focus()
            ElseIf e.KeyCode = Keys.Enter Then
                If .Rows.Count <= 1 Then Exit Sub
                CmbParty.Text = .Item(.Row, 2) & "`" & Val(.Item(.Row, 3) & "")
                CmbParty_KeyDown(CmbParty, e)
                .Visible = False
            End If
        End With
    End Sub

    Private Sub TxtSearchParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchParty.Leave
        BackColorSk(sender, 0)
        SearchFilter = False
    End Sub

    ''' <summary>
    ''' While focused, each change re-queries non-deleted smiths and vendors whose name or short
    ''' name starts with the typed text. The popup is hidden while rebinding and shown again
    ''' afterwards. Unfocused changes, such as RadioNew clearing the box, only hide it.
    ''' </summary>
    Private Sub TxtSearchParty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchParty.TextChanged
        With MsfFilters
            If SearchFilter = False Then
                .Visible = False
            Else
                .Top = 35
                .Width = 550
                .Height = 225
                .Left = 60

                .Visible = False
                Dim Cnt As SqlClient.SqlConnection
                Dim DA As SqlClient.SqlDataAdapter
                Dim DS As DataSet
                Dim StrQuery As String = ""
                Cnt = New SqlClient.SqlConnection
                Cnt.ConnectionString = MainStr

                StrQuery = ""
                StrQuery = "Select 0 SNo,Oper_SHName Smith,CusName SmithName,CusCode From Customer "
                StrQuery += " where isnull(de,'')<>'Y' and (CusName Like '" & Replace(TxtSearchParty.Text, "'", "''") & "%' or Oper_SHName Like '" & Replace(TxtSearchParty.Text, "'", "''") & "%') and (Category like '%SMITH%' or Category like '%VENDOR%') Order by Oper_SHName,CusName "

                DA = New SqlClient.SqlDataAdapter(StrQuery, Cnt)
                DS = New DataSet
                DA.Fill(DS, "SKFilters" & Node_ID)
                .DataSource = Nothing
                .DataSource = DS.Tables("SKFilters" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()

                Dim I1 As Integer = 0
                With MsfFilters
                    For I1 = 1 To .Rows.Count - 1
                        .Item(I1, 0) = I1
                    Next I1
                End With
                .Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets BackColor late-bound on whatever control is passed in: 1 gives aqua, 2 gives RGB
    ''' 255,224,192, and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Highlights the box and turns on live product filtering while it has focus.
    ''' </summary>
    Private Sub TxtSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubProName.Enter
        BackColorSk(sender, 1)
        SearchPFilter = True
    End Sub

    ''' <summary>
    ''' Same keys as the party search. Enter copies column 2 (Description, the SubProName) into the
    ''' product combo and runs its Enter check, which moves on to the size field.
    ''' </summary>
    Private Sub TxtSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSubProName.KeyDown
        With MsfPFilters
            If e.KeyCode = Keys.Escape Then
                .Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                .Focus()
            ElseIf e.KeyCode = Keys.Enter Then
                If .Rows.Count <= 1 Then Exit Sub
                CboProductGroup.Text = .Item(.Row, 2) & ""
                CboProductGroup_KeyDown(CboProductGroup, e)
                .Visible = False
            End If
        End With
    End Sub

    Private Sub TxtSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSubProName.Leave
        BackColorSk(sender, 0)
        SearchPFilter = False
    End Sub

    ''' <summary>
    ''' Lists active sub-products for the party's metal, taken from Metals in AcHeadMaster of TRANDB
    ''' and walked through the same Product-to-StockType chain, and matching the typed prefix on
    ''' either name. The popup sits 405 pixels to the right of the party popup.
    ''' </summary>
    Private Sub TxtSubProName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSubProName.TextChanged
        With MsfPFilters
            If SearchPFilter = False Then
                .Visible = False
            Else
                .Top = 35
                .Width = 550
                .Height = 225
                .Left = 60 + 405
                .Visible = False
                Dim Cnt As SqlClient.SqlConnection
                Dim DA As SqlClient.SqlDataAdapter
                Dim DS As DataSet
                Dim StrQuery As String = ""
                Cnt = New SqlClient.SqlConnection
                Cnt.ConnectionString = MainStr

                StrQuery = ""
                StrQuery = "Select 0 SNo,SubSHName ProductName,SubProName Description,SubCode From SubProduct "
                StrQuery += " where isnull(Active,'')<>'N'  "
                StrQuery += " and isnull(SubCode,0) in((select subcode from subproduct where ProCode in(select ProCode from Product where ProductGroupCode in(select ProductGroupCode from productGroup where StockGroupCode in(select StockGroupCode from StockGroup where StockTypeCode in(select StockTypeCode from StockType where isnull(Active,'')<>'N' and Metal_Code=(select top 1 Metal_Code from Metal where MetalCode=(Select Top 1 Metals from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "))) and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N') and isnull(Active,'')<>'N')) "
                StrQuery += " and (isnull(SubProName,'') Like '" & Replace(TxtSubProName.Text, "'", "''") & "%' or isnull(SubShName,'') Like '" & Replace(TxtSubProName.Text, "'", "''") & "%')"
                StrQuery += " Order by SubSHName,SubProName "


                DA = New SqlClient.SqlDataAdapter(StrQuery, Cnt)
                DS = New DataSet
                DA.Fill(DS, "SKPFilters" & Node_ID)
                .DataSource = Nothing
                .DataSource = DS.Tables("SKPFilters" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                .Cols(3).Visible = False
                .Refresh()

                Dim I1 As Integer = 0
                With MsfPFilters
                    For I1 = 1 To .Rows.Count - 1
                        .Item(I1, 0) = I1
                    Next I1
                End With
                .Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Escape hides the popup and returns to CmbParty, whose Enter handler passes focus on to the
    ''' search box. Enter applies the row the same way as the search box and copies the name back.
    ''' That text change only hides the popup, because the search box lost focus and SearchFilter is
    ''' False.
    ''' </summary>
    Private Sub MsfFilters_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfFilters.KeyDown
        With MsfFilters
            If e.KeyCode = Keys.Escape Then
                .Visible = False
                CmbParty.Focus()
            ElseIf e.KeyCode = Keys.Enter Then
                CmbParty.Text = .Item(.Row, 2) & "`" & Val(.Item(.Row, 3) & "")
                CmbParty_KeyDown(CmbParty, e)
                TxtSearchParty.Text = Trim(.Item(.Row, 2) & "")
                .Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Escape returns to the product search box. Enter sets the product from column 2, validates it
    ''' through the combo's Enter handling and copies the name back into the search box.
    ''' </summary>
    Private Sub MsfPFilters_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPFilters.KeyDown
        With MsfPFilters
            If e.KeyCode = Keys.Escape Then
                .Visible = False
                TxtSubProName.Focus()
            ElseIf e.KeyCode = Keys.Enter Then
                CboProductGroup.Text = .Item(.Row, 2)
                CboProductGroup_KeyDown(CboProductGroup, e)
                TxtSubProName.Text = Trim(.Item(.Row, 2) & "")
                .Visible = False
            End If
        End With
    End Sub


    ''' <summary>
    ''' Any product change reloads the grid for the current party and size.
    ''' </summary>
    Private Sub CboProductGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboProductGroup.SelectedIndexChanged
        cmdView_Click(cmdView, SKClick)
    End Sub
End Class
