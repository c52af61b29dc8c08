' Handles the gift issue screen's tag lookup, the weight-box keys and the grid's key commands.
' Entering a tag number first looks for an unissued tag in Taged. If none is found, it switches
' StrNonTag to "Y" and reads the net remaining balance of a non-tagged lot from NonTaged. It then
' fills the rate, pieces, weight and product combos and hands on to the sub-product handler. The
' grid's key handler prints or exports the listed issues, and on Delete soft-deletes the selected
' gift transaction inside a database transaction guarded by the BControl Lok flag.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' "N" while a tagged item is being read and "Y" once the lookup falls back to non-tagged
    ''' stock; while it is "Y", TxtWt keeps its current value instead of taking the gross weight.
    ''' </summary>
    Dim StrNonTag As String = ""
    Dim StockCategoryRep As Object = "N"
    Dim cuspurity As Double = 0.0
    ' Not made here: this screen never uses them, and Mono's OleDb cannot make a connection or
    ' a command builder (it throws, and so does the finalizer of the half-made object).
    Public Con As OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    Public Dt1 As New DataTable


    ''' <summary>
    ''' Enter loads the tag and Escape saves via SaveTran. n counts fallback attempts so the
    ''' NonTaged query runs at most once; a second empty result falls through to the error message.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim RS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtTagNo.Text) = "" Then
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "J.Smith")
                Exit Sub
            End If
            Dim n As Integer
            Dim Pcode As Integer
            Dim Subcode As Integer
            Dim StrTagNo As String
            n = 0
            StrNonTag = "N"
            ' Doubling single quotes keeps a quote typed into the tag number from ending the SQL
            ' string literal it is pasted into.
            StrTagNo = Replace(Trim(TxtTagNo.Text), "'", "''")

            TxtPieces.Text = ""
            TxtGrsWt.Text = ""
            ' isnull(IDate,'')='' keeps only tags that have not been issued yet.
            RS = SKDATA("select * from Taged where TAgId='" & StrTagNo & "' and isnull(IDate,'')='' ", TranCon)
ReadAgain:
            ' Only the first row is used, because the body closes the reader and jumps to Ok2, so
            ' the loop never repeats. The label above lets the NonTaged reader reuse the same
            ' body.
            Do While RS.Read
                ' Val turns a null column, which concatenates as "", into 0.
                TxtRate.Text = Val(RS("RateId") & "")
                Pcode = Val(RS("Procode") & "")
                Subcode = Val(RS("Subcode") & "")
                TxtPieces.Text = Val(RS("Pieces") & "")
                TxtGrsWt.Text = Val(RS("GrsWeight") & "")
                If UCase(Trim(StrNonTag)) <> "Y" Then
                    TxtWt.Text = Val(RS("GrsWeight") & "")
                End If
                CmbProduct = FillComboBox1(CmbProduct, "Select ProName Name, Procode Code from Product where Procode=" & Pcode, MainCon, "", 1)
                If CmbProduct.Items.Count > 0 Then
                    CmbProduct.Text = CmbProduct.Items(0)
                End If
                CmbSubProduct = FillComboBox1(CmbSubProduct, "Select SubProName Name, Subcode Code from SubProduct where Subcode=" & Subcode, MainCon, "", 1)
                If CmbSubProduct.Items.Count > 0 Then
                    CmbSubProduct.Text = CmbSubProduct.Items(0)
                End If

                ' Passes the same Enter key args on, so the sub-product handler runs its own Enter
                ' logic for the sub-product just selected.
                CmbSubProduct_KeyDown(CmbSubProduct, e)
                TxtPieces.Focus()
                RS.Close()
                GoTo Ok2
            Loop
            RS.Close()
            ' Reached only when the Taged query returned no row; n = 0 means the non-tagged
            ' fallback hasn't been tried yet.
            If n = 0 Then
                StrNonTag = "Y"
                n = n + 1
                ' Each sum adds receipts (RecIss='R') and subtracts other rows, skipping rows with
                ' De='Y'. For example, a receipt of 10 pieces and an issue of 3 give Pieces 7. The
                ' outer TagId filter returns rows only when net pieces are above 0, so a fully
                ' issued lot yields nothing. RateID comes from the first receipt row with a
                ' nonzero rate.
                RS = SKDATA("Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & StrTagNo & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,(Select Top 1 RateID from " & TRANDB & ".Dbo.NonTaged T where T.tagid='" & StrTagNo & "' and isnull(RateID,0)<>0 and RecIss='R' and isnull(T.De,'')<>'Y') RateID,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & StrTagNo & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & StrTagNo & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,S.SubProName,S.ProCode,T.SubCode from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & StrTagNo & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & StrTagNo & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)", TranCon)
                GoTo ReadAgain
            End If
            ' Reached when both the tagged and the non-tagged lookups found nothing.
            MsgBox("Invalid Gift Product")
        ElseIf e.KeyCode = Keys.Escape Then
            SaveTran()
        End If
Ok2:
    End Sub

    Private Sub TxtTagNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Uppercases each typed character so tag numbers are entered in capitals.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Enter
        ' BackColorSk is called with 1 on entry and 0 on leave (see TxtWt_Leave) to mark the
        ' focused box.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the weight box is passed on to the rate box's Enter handling.
            TxtRate_KeyDown(TxtRate, e)
        End If
    End Sub

    Private Sub TxtWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Makes the form an MDI child of MainForm and shows the parent.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Escape sets EntMode to 1, moves focus to the add button and hides the grid.
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            CmdAdd.Focus()
            Me.Msf.Visible = False
            Exit Sub
        End If
        Dim CTRL_KEY As Integer
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            CTRL_KEY = 1
        Else
            CTRL_KEY = 0
        End If
        If CTRL_KEY <> 0 Then ''For Printing
            ' The report heading carries the default branch name and the from/to range of the two
            ' date pickers.
            Dim StrReportHead As String = "GIFT ISSUE REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim PrnDoc As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
            With PrnDoc.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50 : .Margins.Top = 100
                .Margins.Bottom = 100 : .Margins.Right = 10
            End With
            ' The flags fit the grid to page width, show the preview and page setup dialogs, and
            ' stretch the last column; the footer places the page counter after two tabs.
            Msf.PrintGrid("GIFTISSUEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol, StrReportHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveToExcel As New SaveFileDialog
            Dim Str_Store As String = ""
            SaveToExcel.Filter = "(*.xls)|*.xls"
            If SaveToExcel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Str_Store = SaveToExcel.FileName
                ' On cancel Str_Store stays empty and is rejected below.
            End If
            SaveToExcel.Dispose()
            If Trim(Str_Store) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the header rows into the file too. The saved file is then
            ' opened in Excel through StartExcel, which returns Nothing when Excel can't be
            ' started.
            Msf.SaveExcel(Str_Store, "GIFTISSUEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objExcel

            objExcel = StartExcel()
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            objExcel.Workbooks.Open(Str_Store)
            objExcel.Visible = True
        ElseIf e.KeyCode = Keys.D Then

        ElseIf e.KeyCode = Keys.Delete Then
            Dim RS As SqlClient.SqlDataReader
            Dim StrSql As String = ""
            Dim OK As Boolean
            Dim LockCnt As Integer
            Dim TryCnt As Integer
            Dim StrReason As String
            ' The SK20 permission is checked against the logged-in user's code before anything
            ' else.
            OK = SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text)))
            If OK = False Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
            With Msf
                ' A row whose bckup flag is 'Y' can't be deleted. This first check builds its
                ' query as a string; it is repeated with parameters after the lock wait.
                StrSql = "select * from GiftTrans C where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and TranDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y' "
                RS = SKDATA(StrSql, TranCon)
                If RS.Read Then
                    MsgBox("Not Allow Delete")
                    RS.Close()
                    Exit Sub
                End If
                If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "J.Smith") = MsgBoxResult.Yes Then
                    Dim UnLockOK As Boolean = False

                    StrReason = InputBox("Enter the Reason", "")
                    ' The reason must have at least 5 characters after trimming.
                    If Len(Trim(StrReason)) < 5 Then
                        MsgBox("Invalid Reason")
                        Exit Sub
                    End If
                    ' From here, any runtime error jumps to UnLockPro, which either offers a retry
                    ' from Start or rolls back.
                    On Error GoTo UnLockPro
                    Dim CmdChk As New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon) : Dim RSSChek As SqlClient.SqlDataReader
' Retry point: LockCnt is reset to 0 so that UnLockPro rolls back only after a transaction has
' been started.
Start:
                    LockCnt = 0
                    MainForm.RSS = SKDATA("Select * from BControl", TranCon)
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TranCon)
                    ' The dummy "where 1=2" command closes and reopens TranCon's connection before
                    ' the lock wait.
                    If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
                    MainForm.StrSqlT.Connection.Open()
                    MainForm.StrSqlT.ExecuteNonQuery()
                    TryCnt = 0
AttemptAGainLock:
                    ' Polls until BControl has a row whose Lok isn't 'Y'. After 1000 failed polls
                    ' the user is asked whether to keep trying; TryCnt isn't reset on Yes, so
                    ' every later failed poll asks again.
                    RSSChek = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If RSSChek.Read = True Then
                        If RSSChek.IsClosed = False Then RSSChek.Close()

RunNow:
                    Else
                        If RSSChek.IsClosed = False Then RSSChek.Close()
                        TryCnt = TryCnt + 1
                        If TryCnt >= 1000 Then
                            Dim MyREsAns As String
                            MyREsAns = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.SMITH")
                            If MyREsAns = vbYes Then
                            Else
                                MsgBox("Sorry this Record Not Delete")
                                Exit Sub
                            End If
                        End If
                        GoTo AttemptAGainLock
                    End If
                    If CmdChk.Connection.State <> ConnectionState.Closed Then CmdChk.Connection.Close()
                    ' Re-checks the backup flag, this time with parameters, just before the delete
                    ' starts.
                    StrSql = "select * from " & TRANDB & ".Dbo.GiftTrans C where refno=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and TranDate=@TranDate and isnull(bckup,'')='Y' "
                    CmdChk = New SqlClient.SqlCommand(StrSql, MainCon)
                    CmdChk.Parameters.AddWithValue("@RefNo", Val(.Item(.Row, "RefNo") & ""))
                    CmdChk.Parameters.AddWithValue("@RecIssNo", Val(.Item(.Row, "RecIssNo") & ""))
                    CmdChk.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
                    CmdChk.Parameters.AddWithValue("@TranDate", Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy"))
                    CmdChk.Connection.Open()
                    CmdChk.ExecuteNonQuery()
                    MainForm.RSS = CmdChk.ExecuteReader
                    If MainForm.RSS.Read = True Then
                        MsgBox("Delete Not Allow")
                        Exit Sub
                    End If
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' LockCnt = 1 records that TRANS exists, so UnLockPro will roll it back on
                    ' error.
                    TRANS = TranCon.BeginTransaction
                    LockCnt = 1
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from DPurchase where 1=2", TranCon)
                    MainForm.StrSqlT.Transaction = TRANS
                    ' Lok is set to 'Y' and back to 'N' within the same transaction, so a commit
                    ' leaves it 'N' and a rollback undoes both changes.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Soft delete: the row stays, but gets de='Y', the reason, the date, the staff
                    ' code and the time, and Transfered is cleared. The time isn't zero-padded, so
                    ' 9:05:03 is stored as 9:5:3. Branch is matched here, unlike in the backup
                    ' checks.
                    MainForm.StrSqlT.CommandText = "Update GiftTrans set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=@RefNo and RecIssNo=@RecIssNo and YearControl=@YearControl and TranDate=@TranDate and Branch=@Branch"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(StrReason))
                    MainForm.StrSqlT.Parameters.AddWithValue("@RefNo", Val(.Item(.Row, "RefNo") & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@RecIssNo", Val(.Item(.Row, "RecIssNo") & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@TranDate", Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy"))
                    MainForm.StrSqlT.Parameters.AddWithValue("@Branch", Val(.Item(.Row, "Branch") & ""))
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The parameters are cleared so the following Lok update runs without them.
                    MainForm.StrSqlT.Parameters.Clear()
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                    MainForm.StrSqlT.ExecuteNonQuery()

UnLockPro:
                    ' Normal completion also falls into this label; an empty Err.Description means
                    ' no error occurred, so the transaction is committed.
                    If Trim(Err.Description) <> "" Then
                        If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                            Err.Description = ""
                            If LockCnt = 1 Then TRANS.Rollback()
                            Err.Description = ""
                            ' Yes rolls back any started transaction and reruns from Start,
                            ' including the lock wait.
                            Resume Start
                        Else
                            Err.Description = ""
TransLok:
                            If LockCnt = 1 Then TRANS.Rollback()
                        End If
                    Else
                        TRANS.Commit()
                        On Error Resume Next
                        MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Smith")
                        ' After the commit, errors are ignored and the grid is reloaded through
                        ' the view button's click handler.
                        CmdView_Click(CmdView, SKClick)
                    End If
                Else
                    ' Answering No to the delete confirmation ends here.
                    MsgBox("Failed")
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' Uses the same focus colouring as the weight box.
    ''' </summary>
    Private Sub TxtNoIns_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNoIns.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
