' Lets the user edit the Karat table in a grid and save the edits to the head-office database, and
' also to the local database when this site is not the head office. Load checks the head-office
' connection through HoConChk, then fills the grid from the local Karat table. The key handlers
' limit what each column accepts and enable the Save button, which doubles as the "unsaved
' changes" flag. Save first validates every row without writing anything, then runs all updates
' and inserts inside one transaction per connection. Save reports success through the Saved field,
' which the Save button and the closing handler both read.
Imports System.Data.SqlClient
Public Class FrmSalesRateSettings
#Region ""
    ''' <summary>
    ''' Save reuses these two strings to build each statement: the SET clause or column list in
    ''' StrColumn, and the matching values list in StrInsert.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' HoConChk sets this to True only after HeadMainCon opens successfully.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Callers reset this to False before calling Save, and Save sets it to True only after every
    ''' transaction has committed.
    ''' </summary>
    Dim Saved As Boolean
#End Region
    ''' <summary>
    ''' Runs each time the form gains focus, so the size is reapplied and the other forms are
    ''' minimized again.
    ''' </summary>
    Private Sub FrmSalesRateSettings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 600
        Me.Height = 300
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub FrmSalesRateSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub FrmSalesRateSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim StrResult As String
        ' An enabled Save button means there are edits that have not been saved.
        If Me.cmdSave.Enabled = True Then
            ' Cancel keeps the form open. Yes keeps the form open if the save fails. Any other
            ' answer goes to the Else branch, which discards the changes.
            StrResult = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.AbortRetryIgnore, "LANVALIO Warning...")
            If StrResult = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf StrResult = vbYes Then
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
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' The form closes straight away if the head office cannot be reached. The grid itself is read
    ''' from the local database (MainStr), not from the head office.
    ''' </summary>
    Private Sub FrmSalesRateSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 600
        Me.Height = 300
        SkTimer.Enabled = True
        Call HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            Exit Sub
        End If
        With Msf
            Dim SqlCon As New SqlConnection
            SqlCon.ConnectionString = MainStr
            Dim StrQuery As String = ""
            ' Save looks up cells by the aliases Karat, Code, AscBy and Active. Column indexes 0
            ' to 4 follow this select order, so the widths and the column checks in the key
            ' handlers depend on it.
            StrQuery = "Select 0 SNo,KaratName Karat,Karat_Code Code,KaratOrder AscBy,Active From Karat "
            StrQuery = StrQuery + " order by Karat"
            Dim SqlCmd As New SqlDataAdapter(StrQuery, SqlCon)
            Dim Dt As New DataSet()
            SqlCmd.Fill(Dt, "SKKarat" & Node_ID)
            .DataSource = Nothing
            .DataSource = Dt.Tables("SKKarat" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 250
            .Cols(2).Visible = False
            .Cols(3).Width = 65
            .Cols(4).Width = 65
            .Refresh()
            .Focus()
            Dim i As Integer = 0
            ' Row 0 is the header, so the data rows are numbered from 1. For example, three karats
            ' get SNo values 1, 2 and 3.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
        End With
    End Sub
    ''' <summary>
    ''' The form attaches itself to MainForm as an MDI child and shows MainForm.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()              ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        cmdSave.Enabled = True
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Msf.Row = Msf.Row
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            If .Col = 1 Then
                cmdSave.Enabled = True
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Column 4 (Active) accepts only Y or N, column 3 (AscBy) accepts only digits, and column 1 is
    ''' uppercased. All other columns (SNo and the hidden Code) reject every key. Save is enabled
    ''' even when the key is rejected.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            If .Col = 4 Then
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    ' The uppercased letter is written straight into the cell, and then Esc leaves
                    ' the editor with that value in place.
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else
                    e.Handled = True
                End If
            ElseIf .Col = 3 Then
                ' Asc value 8 is Backspace, so deleting still works in this numeric column.
                If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
                    e.Handled = True
                End If
            ElseIf .Col = 1 Then
                e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
            Else
                e.Handled = True
            End If
        End With
    End Sub
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub
    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        ' Every edited value is uppercased before it is committed to the cell.
        Msf.Editor.Text = Msf.Editor.Text.ToUpper()
    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Saved = False
        Save()
        ' Save stays enabled after a failed save, so the changes are still treated as pending.
        If Saved = True Then
            cmdSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Runs in two phases: first validation with no writes, then all writes inside transactions
    ''' that are either all committed or all rolled back.
    ''' </summary>
    Private Sub Save()
        ' This reopens HeadMainCon, which the SKDATA lookups below use.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        Dim i As Integer = 0
        Dim K As Integer = 0
        Dim Sno As Integer = 0
        With Msf
            For i = 1 To .Rows.Count - 1
                ' Row i is compared with every earlier row, trimmed and ignoring case, and blank
                ' names are skipped. For example, "22k" on row 3 and "22K" on row 1 reports row
                ' 3's value and stops the save.
                For K = 1 To i - 1
                    If Trim(.Item(i, "Karat") & "") <> "" And UCase(Trim(.Item(K, "Karat") & "")) = UCase(Trim(.Item(i, "Karat") & "")) Then
                        MsgBox("This Karat [" & Trim(.Item(i, "Karat") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    End If
                Next
                ' A Code of 0 means a new row, so any stored Karat with this name is a clash. For
                ' an existing row, only the same name under a different code is a clash.
                If Val(.Item(i, "Code") & "") = 0 Then
                    ' Single quotes are doubled so that the name stays inside the SQL literal.
                    Dim RS As SqlDataReader = SKDATA("Select * from Karat where KaratName='" & Replace(Trim(.Item(i, "Karat") & ""), "'", "''") & "'", HeadMainCon)
                    If RS.Read Then
                        If Not RS.IsClosed Then RS.Close()
                        MsgBox("This Karat [" & Trim(.Item(i, "Karat") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If Not RS.IsClosed Then RS.Close()
                    End If
                Else
                    Dim RS As SqlDataReader = SKDATA("Select * from Karat where KaratName='" & Replace(Trim(.Item(i, "Karat") & ""), "'", "''") & "' and isnull(Karat_Code,0)<>" & Val(.Item(i, "Code") & ""), HeadMainCon)
                    If RS.Read Then
                        If Not RS.IsClosed Then RS.Close()
                        MsgBox("This Karat [" & Trim(.Item(i, "Karat") & "") & "] Already Exist", MsgBoxStyle.Information, "LANVALIO")
                        Exit Sub
                    Else
                        If Not RS.IsClosed Then RS.Close()
                    End If
                End If
                ' The normalized Active value is written back into the grid, so the write phase
                ' reads Y for blank cells and uppercase letters otherwise.
                If Trim(.Item(i, "Active") & "") = "" Then
                    .Item(i, "Active") = "Y"
                Else
                    .Item(i, "Active") = UCase(Trim(.Item(i, "Active") & ""))
                End If
            Next
        End With

        ' From here on, any runtime error jumps to ErrLoop, which sends control to the shared
        ' result check.
        On Error GoTo ErrLoop
        Sno = 0
        Dim ConS As New SqlConnection(HeadMainStr)
        ConS.Open()
        ' A reader on sysobjects is opened and closed before the transaction starts, and cmdS is
        ' then reused for all head-office writes.
        Dim cmdS = New SqlCommand("Select * from sysobjects", ConS)
        Dim rs1 = cmdS.ExecuteReader
        If Not rs1.IsClosed Then rs1.Close()
        Dim CsC As SqlConnection = Nothing
        Dim cmdC As SqlCommand = Nothing
        ' Away from the head office, the local database receives the same statements on its own
        ' connection.
        If HeadOffice = False Then
            CsC = New SqlConnection(MainStr)
            CsC.Open()
            cmdC = New SqlCommand("Select * from sysobjects", CsC)
            Dim rsC = cmdC.ExecuteReader
            If Not rsC.IsClosed Then rsC.Close()
        End If
        Dim SqlTrn As SqlTransaction
        ' Each connection gets its own transaction, and each command is bound to the transaction
        ' of its connection.
        SqlTrn = ConS.BeginTransaction
        cmdS.Transaction = SqlTrn
        Dim SqlTrnC As SqlTransaction
        If HeadOffice = False Then
            SqlTrnC = CsC.BeginTransaction
            cmdC.Transaction = SqlTrnC
        End If
        With Msf
            For i = 1 To .Rows.Count - 1
                ' A nonzero Code means an UPDATE by Karat_Code. A zero Code with a non-blank name
                ' means an INSERT. Blank new rows are skipped.
                If Val(Trim(.Item(i, "Code") & "")) <> 0 Then
                    StrColumn = "UpDate Karat Set KaratName='" & Replace(UCase(Trim(.Item(i, "Karat") & "")), "'", "''") & "',"
                    StrColumn = StrColumn + "KaratOrder=" & Val(Trim(.Item(i, "AscBy") & "")) & ","
                    ' Hidden rows are saved as inactive, whatever their Active cell holds.
                    If .Rows(i).Visible = False Then
                        StrColumn = StrColumn + "Active='N' where Karat_Code=" & Val(.Item(i, "Code") & "")
                    Else
                        StrColumn = StrColumn + "Active='" & Replace(UCase(Trim(.Item(i, "Active") & "")), "'", "''") & "' where Karat_Code=" & Val(.Item(i, "Code") & "")
                    End If
                    cmdS.CommandText = StrColumn
                    cmdS.ExecuteNonQuery()
                    If HeadOffice = False Then
                        cmdC.CommandText = StrColumn
                        cmdC.ExecuteNonQuery()
                    End If
                Else
                    If UCase(Trim(.Item(i, "Karat") & "")) <> "" Then
                        ' Sno keeps its value across rows, so each new row probes upward from the
                        ' last code assigned. For example, if codes 1, 2 and 4 exist, the first
                        ' new row gets 3, and the next probes 4, finds it taken, and gets 5.
                        Do
                            Sno = Sno + 1
                            ' This probe goes through HeadMainCon, not through the ConS
                            ' transaction.
                            Dim RS As SqlDataReader = SKDATA("Select * from Karat with (nolock) where isnull(Karat_Code,0)=" & Val(Sno), HeadMainCon)
                            If RS.Read Then
                                If Not RS.IsClosed Then RS.Close()
                            Else
                                If Not RS.IsClosed Then RS.Close()
                                Exit Do
                            End If
                        Loop
                        ' The column list and the values are appended in the same order, so each
                        ' value lines up with its column.
                        StrColumn = "KaratName,"
                        StrInsert = "'" & Replace(UCase(Trim(.Item(i, "Karat") & "")), "'", "''") & "',"
                        StrColumn = StrColumn & "Karat_Code,"
                        StrInsert = StrInsert & Sno & ","
                        StrColumn = StrColumn & "KaratOrder,"
                        StrInsert = StrInsert & Val(Trim(.Item(i, "AscBy") & "")) & ","
                        StrColumn = StrColumn & "Active"
                        StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Item(i, "Active") & "")), "'", "''") & "'"
                        cmdS.CommandText = "insert into Karat (" & StrColumn & ") values (" & StrInsert & ")"
                        cmdS.ExecuteNonQuery()
                        If HeadOffice = False Then
                            cmdC.CommandText = "insert into Karat (" & StrColumn & ") values (" & StrInsert & ")"
                            cmdC.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next
        End With
0:      If Trim(Err.Description) <> "" Then
            ' Reached both by falling through after the loop and from ErrLoop. A non-empty error
            ' description means a statement failed, so both transactions roll back and Saved stays
            ' False.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "LANVALIO Warning")
            If Not SqlTrn Is Nothing Then SqlTrn.Rollback()
            If HeadOffice = False Then
                If Not SqlTrnC Is Nothing Then SqlTrnC.Rollback()
            End If
        Else
            ' The head-office transaction commits first, then the local one, and only then is
            ' Saved set.
            SqlTrn.Commit()
            If HeadOffice = False Then
                SqlTrnC.Commit()
            End If
            Saved = True
        End If
        ' Both connections are closed on either outcome.
        If Not ConS Is Nothing Then ConS.Close()
        If Not CsC Is Nothing Then CsC.Close()
        ' This stops the normal path from running into ErrLoop.
        Exit Sub
ErrLoop:
        ' Jumps back to the result check above, which handles the rollback.
        GoTo 0
    End Sub
    ''' <summary>
    ''' Closes and reopens HeadMainCon with HeadMainStr on every call. On failure it shows the error
    ''' and leaves HoCon False.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo Errpart
        HoCon = False
        If HeadMainCon.State = ConnectionState.Open Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
Errpart:
        MsgBox(Err.Description)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form, which is matched
    ''' by Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
End Class
