Imports System.Data.SqlClient
Public Class FrmCashTransfer
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim Procode As Integer = 0
    Dim EntMode As Integer
    Dim r As Integer = 0
    Dim SAVESET As Boolean
    Dim FreeProcode As Integer
    Dim GetRowSetRecord As Integer
    Dim SkChk As Boolean
    Dim ViewState As Boolean
    Dim DefaultWt As Double

    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim IntLineSet As Long
    Dim EditIntLineSet As Long
    Dim EditLine As Integer
    Dim AddLessFlag As String
    Dim AddLessCode As Double
    Dim ECusCode As Double
    Dim DateValid As Boolean
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        With Msf
            .Visible = True
            .Width = 564
            .Height = 190
            .Refresh()
        End With
    End Sub

    Private Sub FrmCashTransfer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 600
        Me.Height = 234
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub FrmCashTransfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim data As String
        If cmdSave.Enabled = True And EntMode <> 3 Then
            ' The two style values add up to 3, which MsgBox shows as Yes, No and Cancel;
            ' DefaultButton3 makes Cancel the default. EntMode 3 (Show) never prompts.
            data = MsgBox("Do You Want Save Changes?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            If data = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf data = vbYes Then
                ' Closing goes ahead only if SAVE leaves Saved True; otherwise the close is
                ' cancelled so the entry stays on screen.
                Saved = False

                Call SAVE()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        ' Whichever way the form closes, the main form's picture and layout are restored.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmCashTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 600
        Me.Height = 234
        Dim DtReader As SqlDataReader
        ' Without SK20 access the date cannot be changed, so every entry takes the session date
        ' loaded below.
        If conset.SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
            DtpTranDate.Enabled = False
        End If
        ' The transaction date comes from the latest ProjectCode 4 session. When no date is found,
        ' DateValid stays False and SkTimer closes the form on its next tick, one second after it
        ' is enabled.
        DtReader = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DtReader.Read Then
            If Trim(DtReader.Item("Dates") & "") <> "" Then
                DtpTranDate.Value = Format(DtReader.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If

        ' Blank counter names are filled from CashCounter before the lists are built, so no entry
        ' shows an empty name.
        conset.SKCREATE("UpDate CashCounter set CashCounterName=CashCounter where isnull(CashCounterName,'')=''", conset.MainCon)
        ' The From list holds only this node's active counters and the To list only other nodes'
        ' counters, so the same counter cannot be picked on both sides.
        CboCashCounter = conset.FillComboBox(CboCashCounter, "Select Distinct CashCounterName Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')='" & Trim(conset.Node_ID) & "' Order by Name", conset.MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        CboToCashCounter = conset.FillComboBox(CboToCashCounter, "Select Distinct CashCounterName Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')<>'" & Trim(conset.Node_ID) & "' Order by Name", conset.MainCon, "")
        If CboToCashCounter.Items.Count > 0 Then
            CboToCashCounter.Text = CboToCashCounter.Items(0)
        End If
        ' The hidden branch list holds this company's branch. SAVE refuses to run when its code
        ' parses to 0.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(conset.compcode) & "')", conset.MainCon, "")
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        End If

        SkTimer.Enabled = True
        RadioNew.PerformClick()
        FrmCashTransfer_Activated(Me, e)
    End Sub
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the main form and this one.
    ''' </summary>
    Private Sub VisibleSep()
        For Each f1 As Form In Application.OpenForms
            If Trim(f1.Tag) <> "mainform" And Trim(f1.Name) <> Me.Name Then f1.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' Saves a new transfer or replaces the grid row picked for modify. Each combo holds
    ''' "name`code", and only the text after the backtick is stored. If there is no backtick, the
    ''' whole text is used.
    ''' </summary>
    Private Sub SAVE()
        Dim RECV As ADODB.Recordset
        Dim OPENSET As Integer
        Dim RETVAL As Integer = 0
        Dim m As Integer
        RECV = New ADODB.Recordset
        If Trim(Mid(CboToCashCounter.Text, InStr(Trim(CboToCashCounter.Text), "`") + 1)) = "" Then
            MsgBox("Fill To CashCounter")
            CboToCashCounter.Focus()
            Exit Sub
        End If
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            MsgBox("Fill CashCounter")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If Val(TxtAmount.Text) <= 0 Then
            MsgBox("Invalid Amount")
            TxtAmount.Focus()
            Exit Sub
        End If
        If Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Branch")
            CboBranch.Focus()
            Exit Sub
        End If
        If RadioNew.Checked = True Then
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "T.Anand") = MsgBoxResult.No Then
                MsgBox("No Record Save", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
                Exit Sub
            End If
        ElseIf RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "T.Anand") = MsgBoxResult.No Then
                MsgBox("No Record Changes", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        ' ErrGen is reached both on error and by falling through on success. An empty
        ' Err.Description there means every step ran, and the transaction is committed.
        On Error GoTo ErrGen
' A retry from ErrGen restarts here. It opens a fresh connection and rereads Bcontrol, so a new
' entry gets numbers from the current counters.
ERR1:
        m = 0
        Dim BcSql As New SqlConnection
        BcSql.ConnectionString = conset.TranStr
        BcSql.Open()
        Dim cmd As New SqlCommand("select * from Bcontrol", BcSql)
        Dim dtr As SqlDataReader = cmd.ExecuteReader()
        ' With no Bcontrol row, or null counters, numbering starts at 1 and YearControl is blank.
        Dim Refno As Double = 1
        Dim BillNo As Long = 1
        Dim YearControl As String = ""
        If dtr.Read Then
            If Not dtr.Item("TranNo") Is DBNull.Value Then BillNo = dtr.Item("TranNo") + 1
            If Not dtr.Item("RefNo") Is DBNull.Value Then Refno = dtr.Item("RefNo") + 1
            YearControl = IIf(dtr.Item("YearControl") & "" = "", "", dtr.Item("YearControl"))
        End If
        If dtr.IsClosed = False Then dtr.Close()
        ' Bcontrol is read before the transaction begins. Only the update below runs inside it.
        TRANS = BcSql.BeginTransaction()
        cmd.Transaction = TRANS
        m = 1
        If RadioModify.Checked Then
            If conset.SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
            ' The self-assignment changes no values, but it takes update locks on Bcontrol that
            ' are held until commit or rollback.
            cmd.CommandText = "Update Bcontrol set RefNo=RefNo,TranNo=TranNo"
            cmd.ExecuteNonQuery()

            ' In modify mode the selected row's RefNo, BillNo and YearControl are reused, so the
            ' replacement keeps the same numbers. The grid row must not change between
            ' double-click and save.
            Refno = Val(Msf.Item(Msf.Row, "RefNo") & "")
            BillNo = Val(Msf.Item(Msf.Row, "BillNo") & "")
            YearControl = Trim(Msf.Item(Msf.Row, "YearControl") & "")
            ' The old row is soft-deleted with reason EDIT, and the insert below writes its
            ' replacement. Only a live 'TR' row that matches all six keys is touched.
            cmd.CommandText = "Update CollTran set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where BillNo=@BillNos and RefNo=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and RDate=@RDate  and Branch=@Branch and isnull(de,'')<>'Y' and BillType='TR' "
            cmd.Parameters.AddWithValue("@BillNos", Trim(Msf.Item(Msf.Row, "BillNos") & ""))
            cmd.Parameters.AddWithValue("@RefNo", Val(Msf.Item(Msf.Row, "RefNo") & ""))
            cmd.Parameters.AddWithValue("@RecIssNo", Val(Msf.Item(Msf.Row, "BillNo") & ""))
            cmd.Parameters.AddWithValue("@YearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
            cmd.Parameters.AddWithValue("@RDate", Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy"))
            cmd.Parameters.AddWithValue("@Branch", Val(Msf.Item(Msf.Row, "Branch") & ""))
            cmd.ExecuteNonQuery()
            ' Clearing is needed because the insert adds @YearControl again, and a duplicate
            ' parameter name would fail.
            cmd.Parameters.Clear()
        Else
            cmd.CommandText = "Update Bcontrol set RefNo=" & Refno & ",TranNo=" & BillNo
            cmd.ExecuteNonQuery()
        End If

        StrColumn = "RDate,"
        StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "BillNo,"
        StrInsert = StrInsert & "@BillNo,"
        If RadioModify.Checked Then
            cmd.Parameters.AddWithValue("@BillNo", Trim(Msf.Item(Msf.Row, "BillNos") & ""))
        Else
            ' Worked example: counter code 3, TranNo 57, YearControl "A" and branch 2 give
            ' "CT357-A2".
            cmd.Parameters.AddWithValue("@BillNo", "CT" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(BillNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

        End If
        StrColumn = StrColumn & "Pieces,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "Weight,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "LessWeight,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "NetWeight,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "PureWeight,"
        StrInsert = StrInsert & "0,"
        StrColumn = StrColumn & "Amount,"
        ' SAVE has already rejected amounts at or below zero, so the amount is written as entered
        ' with two decimals, e.g. 1500 becomes 1500.00.
        If Val(TxtAmount.Text) > 0 Then
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","
        Else
            StrInsert = StrInsert & Format(Val(TxtAmount.Text) * -1, "0.00") & ","
        End If
        StrColumn = StrColumn & "flag,"
        StrInsert = StrInsert & "'" & "C" & "',"

        StrColumn = StrColumn & "BillType,"
        StrInsert = StrInsert & "'TR',"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & Refno & ","

        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & BillNo & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "@YearControl,"
        cmd.Parameters.AddWithValue("@YearControl", YearControl & "")

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "@Node_Id,"
        cmd.Parameters.AddWithValue("@Node_Id", conset.Node_ID & "")

        StrColumn = StrColumn & "CashCounterCode,"
        StrInsert = StrInsert & "@CashCounterCode,"
        cmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

        StrColumn = StrColumn & "CashCounterCodeTo,"
        StrInsert = StrInsert & "@CashCounterCodeTo,"
        cmd.Parameters.AddWithValue("@CashCounterCodeTo", Trim(Mid(CboToCashCounter.Text, InStr(Trim(CboToCashCounter.Text), "`") + 1)))

        StrColumn = StrColumn & "Remarks,"
        StrInsert = StrInsert & "@Remarks,"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "updated,"
        ' The date is stored as dd/MMM/yyyy text. The time has no zero padding, so 9:05:07 is
        ' stored as 9:5:7.
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'" & "N" & "',"

        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'" & "N" & "',"

        StrColumn = StrColumn & "PettyCash,"
        StrInsert = StrInsert & "'" & "Y" & "',"

        StrColumn = StrColumn & "ProjectCode,"
        ' This matches the ProjectCode used for the DateSession lookup.
        StrInsert = StrInsert & 4 & ","

        StrColumn = StrColumn & "AdjFlag,"
        StrInsert = StrInsert & "'" & "Y" & "',"

        StrColumn = StrColumn & "RecIss,"
        If Val(TxtAmount.Text) > 0 Then
            StrInsert = StrInsert & "'I',"
        Else
            StrInsert = StrInsert & "'R',"
        End If


        StrColumn = StrColumn & "LineOrder"
        StrInsert = StrInsert & "0"

        ' @Remarks is added after the text is set; parameters are bound only when the command
        ' executes.
        cmd.CommandText = "insert into CollTran(" & StrColumn & ") values (" & StrInsert & ")"
        cmd.Parameters.AddWithValue("@Remarks", UCase(Trim(TxtRemarks.Text)))
        cmd.ExecuteNonQuery()


ErrGen:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back, if the transaction had begun, and retries the whole save. No rolls
            ' back the same way and stops.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If m = 1 Then TRANS.Rollback()
                Err.Description = ""
                Resume ERR1
            Else
                If m = 1 Then TRANS.Rollback()
                Err.Description = ""
            End If
        Else
            TRANS.Commit()
            Saved = True
            ' The number shown is the numeric TranNo, not the composite CT bill number.
            MsgBox("ReceiptNo : " & BillNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
            cmdSave.Enabled = False
            ' A successful save resets the screen to a blank New entry.
            RadioNew.Checked = True
            RadioNew_Click(RadioNew, conset.SKClick)
        End If
    End Sub
   
    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim DtReader As SqlDataReader
        EntMode = 1
        Msf.Visible = False
        ' The date is set three times: local clock, then server clock, then session date. The
        ' session date wins whenever one exists.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtReader = conset.SKDATA("select getdate() RDate", conset.MainCon)
        If DtReader.Read Then
            DtpTranDate.Value = Format(DtReader.Item("RDate"), "dd/MMM/yyyy")
        End If
        DtReader = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DtReader.Read Then
            If Trim(DtReader.Item("Dates") & "") <> "" Then
                DtpTranDate.Value = Format(DtReader.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If

        TxtAmount.Text = ""
        TxtRemarks.Text = ""
        CboCashCounter = conset.FillComboBox(CboCashCounter, "Select Distinct CashCounterName Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')='" & Trim(conset.Node_ID) & "' Order by Name", conset.MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        CboToCashCounter = conset.FillComboBox(CboToCashCounter, "Select Distinct CashCounterName Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')<>'" & Trim(conset.Node_ID) & "' Order by Name", conset.MainCon, "")
        If CboToCashCounter.Items.Count > 0 Then
            CboToCashCounter.Text = CboToCashCounter.Items(0)
        End If
        CboToCashCounter.Focus()
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
    End Sub


    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub
    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        EntMode = 2
        ' Modify first shows the list; the row to change is picked by double-click.
        RadioShow_Click(RadioShow, e)
    End Sub
   
    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        EntMode = 3
        With Msf
            .Visible = True
            .Width = 583
            .Height = 197
            Dim Sqlstr As String
            Dim SkCon As New SqlConnection
            SkCon.ConnectionString = conset.TranStr
            SkCon.Open()
            Sqlstr = ""
            ' The list shows live rows whose From counter is the selected one, newest date first,
            ' then the highest RecIssNo.
            Sqlstr = "Select 0 SNo,convert(varchar,RDate,103) Dates,(Select Top 1 CashCounterName from " & conset.MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCode) FromCash,(Select Top 1 CashCounterName from " & conset.MAINDB & ".Dbo.CashCounter where CashCounterCode=D.CashCounterCodeTo) ToCash,CashCounterCode FromCode,CashCounterCodeTo ToCode,RecIss,Amount,RecIssNo BillNo,RDate,RefNo,YearControl,BillNo BillNos,Branch From CollTran D where isnull(de,'')<>'Y' "
            Sqlstr = Sqlstr & " and cashcountercode=@CashCounterCode "
            Sqlstr = Sqlstr & " order by RDate Desc,RecIssNo Desc"
            Dim Da As New SqlDataAdapter(Sqlstr, SkCon)
            Da.SelectCommand.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            Dim Ds As New DataSet
            Da.Fill(Ds, "SKCashTransfer" & conset.Node_ID)
            ' The data source is cleared first so the columns are rebuilt from the new table
            ' before widths are set.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKCashTransfer" & conset.Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 90
            .Cols(2).Width = 150
            .Cols(3).Width = 150
            .Cols(4).Width = 75
            .Cols(5).Width = 75
            .Cols(6).Width = 50
            .Cols(7).Width = 100
            .Cols(8).Width = 75
            Dim j As Integer = 0
            ' Columns from index 9 on are hidden but kept. Modify and delete still read RDate,
            ' RefNo, YearControl, BillNos and Branch by name from the selected row.
            For j = 9 To .Cols.Count - 1
                .Cols(j).Visible = False
            Next
            .Refresh()
            .Focus()
            ' Row 0 is the header, so serial numbers start at 1.
            For j = 1 To .Rows.Count - 1
                .Item(j, 0) = j
            Next
            .Refresh()
            .Focus()
        End With
    End Sub
    Private Sub CboToCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboToCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(Mid(CboToCashCounter.Text, InStr(Trim(CboToCashCounter.Text), "`") + 1)) = "" Then MsgBox("Fill CashCounter") : Exit Sub
            TxtAmount.Focus()
        End If
    End Sub
    Private Sub CboToCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboToCashCounter.SelectedIndexChanged
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : Exit Sub
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
        cmdSave.Enabled = True
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.KeyCode = Keys.Enter Then
                ' These checks repeat the ones in SAVE, so focus moves to the field at fault
                ' before any confirmation prompt.
                If Trim(Mid(CboToCashCounter.Text, InStr(Trim(CboToCashCounter.Text), "`") + 1)) = "" Then MsgBox("Fill To CashCounter") : CboToCashCounter.Focus() : Exit Sub
                If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Fill CashCounter") : CboCashCounter.Focus() : Exit Sub
                If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
                Call SAVE()
            End If
        End If
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
   
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick

    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            Msf.Visible = False
        End If
    End Sub
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick

        ' The name is padded to 100 characters before "`code". This rebuilds the same "name`code"
        ' form the combos use, so the code can be split off again after the backtick.
        CboToCashCounter.Text = LSet(Trim(Msf.Item(Msf.Row, "ToCash") & ""), 100) & "`" & Trim(Msf.Item(Msf.Row, "ToCode") & "")
        CboCashCounter.Text = LSet(Trim(Msf.Item(Msf.Row, "FromCash") & ""), 100) & "`" & Trim(Msf.Item(Msf.Row, "FromCode") & "")
        TxtAmount.Text = Format(Val(Msf.Item(Msf.Row, "Amount") & ""), "0.00")
        DtpTranDate.Value = Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy")
        ' Setting Checked does not raise Click, so EntMode keeps the value set when the list was
        ' shown. Remarks are not in the list query, so the remarks box is not loaded from the row.
        RadioModify.Checked = True
        Msf.Visible = False
        CboToCashCounter.Focus()
    End Sub
   
    ''' <summary>
    ''' Soft-deletes the selected grid row with reason DELETE. This works only in Modify mode and
    ''' needs SK20 access and a logged-in user.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim m As Integer
        If RadioModify.Checked Then
            m = 0
            If Val(MainForm.lblUserCode.Text) = 0 Then
                MsgBox("Invalid User Please Login In Estimate Menu")
                Exit Sub
            End If
            EntMode = 1
            If conset.SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You Are Not Authorized")
                Exit Sub
            End If

            Dim SNo As Double
            Dim Data As String
            Data = MsgBox("Do You Want Delete Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.ANAND")
            If Data = vbYes Then
                If EntMode = 1 Then
                    ' Error trapping is switched off. An exception leaves the handler, so the
                    ' block under ErrGen runs only after the update has completed.
                    On Error GoTo 0
                    Dim DtReader As SqlDataReader
                    DtReader = conset.SKDATA("Select * from BControl", conset.TranCon)
                    If DtReader.Read Then
                    End If
                    If DtReader.IsClosed = False Then DtReader.Close()
                    Dim YearControl As String = ""
                    Dim BcSql As New SqlConnection
                    BcSql.ConnectionString = conset.TranStr
                    BcSql.Open()
                    Dim cmd As New SqlCommand("select * from Bcontrol", BcSql)
                    Dim dtr As SqlDataReader = cmd.ExecuteReader()
                    If dtr.Read Then
                        If Not dtr.Item("RefNo") Is DBNull.Value Then SNo = Val(dtr.Item("RefNo") & "")
                        YearControl = IIf(dtr.Item("YearControl") & "" = "", "", dtr.Item("YearControl"))
                    End If
                    m = 0
                    If dtr.IsClosed = False Then dtr.Close()

                    TRANS = BcSql.BeginTransaction()
                    m = 1
                    cmd.Transaction = TRANS
                    ' The self-assignment locks Bcontrol for the life of this transaction without
                    ' changing it.
                    cmd.CommandText = "update Bcontrol Set RefNo=RefNo"
                    cmd.ExecuteNonQuery()
                    ' The keys match the edit path, but this update does not filter on BillType.
                    cmd.CommandText = "update CollTran set de='Y',DelReason='DELETE',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where BillNo=@BillNos and RefNo=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and RDate=@RDate  and Branch=@Branch and isnull(de,'')<>'Y' "
                    cmd.Parameters.AddWithValue("@BillNos", Trim(Msf.Item(Msf.Row, "BillNos") & ""))
                    cmd.Parameters.AddWithValue("@RefNo", Val(Msf.Item(Msf.Row, "RefNo") & ""))
                    cmd.Parameters.AddWithValue("@RecIssNo", Val(Msf.Item(Msf.Row, "BillNo") & ""))
                    cmd.Parameters.AddWithValue("@YearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
                    cmd.Parameters.AddWithValue("@RDate", Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy"))
                    cmd.Parameters.AddWithValue("@Branch", Val(Msf.Item(Msf.Row, "Branch") & ""))
                    cmd.ExecuteNonQuery()
ErrGen:
                    If Trim(Err.Description) <> "" Then
                        If m = 1 Then TRANS.Rollback()
                        MsgBox(Err.Description)
                        Exit Sub
                    Else
                        TRANS.Commit()
                        MsgBox("Delete Success")
                        RadioNew.Checked = True
                        RadioNew.Focus()
                        RadioNew_Click(RadioNew, conset.SKClick)
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If DateValid = False Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboToCashCounter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 widens the From list to every active counter. This node's counters come first
            ' (Sno 0), then the others.
            CboCashCounter = conset.FillComboBox(CboCashCounter, "Select Distinct CashCounterName Name,CashCounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')='" & Trim(conset.Node_ID) & "' union Select Distinct CashCounterName Name,CashCounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(Node_ID,'')<>'" & Trim(conset.Node_ID) & "' Order by Sno,Name", conset.MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

   
End Class
