' Handles keys pressed on the Msf grid. Escape hides the grid and moves focus to CmdAdd. Ctrl+P
' prints the grid under a branch and date-range heading. F4 saves the grid to an .xls file and
' opens it in Excel. Delete marks the selected gift issue as deleted: it checks permission,
' refuses rows flagged bckup='Y' in either database, waits for the BControl lock, then runs every
' update in one TranCon transaction. Any error sends control to L1, which rolls back and either
' retries from L0 or gives up.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(sender As Object, e As KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' EntMode is set before the grid is hidden, and the handler stops here so no other key
            ' branch runs.
            EntMode = 1
            CmdAdd.Focus()
            Msf.Visible = False
            Exit Sub
        End If
        ' Modifiers must equal Control alone, so Ctrl+Shift+P does not print. KeyPress is always
        ' 1, so the inner block always runs.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim KeyPress As Integer = 1
            If KeyPress = 1 Then
                Dim pd As Printing.PrintDocument
                Dim hdng As String
                ' Both dates are formatted dd/MMM/yyyy and the branch name is trimmed inside the
                ' brackets.
                hdng = "GIFT ISSUE REPORT[" & Trim(DefaultBranchName) & "]" & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' The margins are set on the grid's own PrintDocument so PrintGrid uses them;
                ' PrintDocument margins are in hundredths of an inch.
                pd = Msf.PrintParameters.PrintDocument
                With pd.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The two tabs push the footer text toward the right; {0} and {1} take the page
                ' number and page count.
                Msf.PrintGrid("GIFTISSUEREPORT", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), hdng, Chr(9) & Chr(9) & "Page {0} of {1}")
                Exit Sub
            End If
        End If
        If e.KeyCode = Keys.F4 Then
            Dim Sf As New SaveFileDialog
            Dim Savefile As String = ""
            Sf.Filter = "(*.xls)|*.xls"
            If Sf.ShowDialog = Windows.Forms.DialogResult.OK Then
                Savefile = Sf.FileName
            End If
            Sf.Dispose()
            ' A cancelled dialog leaves Savefile empty, so the handler stops before anything is
            ' written.
            If Trim(Savefile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written with fixed (header) cells before Excel is started. If StartExcel
            ' returns Nothing, the saved file stays on disk but is not opened.
            Msf.SaveExcel(Savefile, "GIFTISSUEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp4 As Object = StartExcel()
            If xlApp4 Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp4.Workbooks.Open(Savefile)
            xlApp4.Visible = True
            Exit Sub
        End If
        ' D is consumed with no action.
        If e.KeyCode = Keys.D Then
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            Dim xQry As String
            xQry = ""
            ' Val turns a non-numeric user code into 0, which is what SKAccess then receives.
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You Are Not Authorised")
                Exit Sub
            End If
            With Msf
                ' This is the first guard, run on TranCon against the current row's keys. Single
                ' quotes in YearControl are doubled so the literal stays closed.
                xQry = "select * from GiftTrans C where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and TranDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y' "
            End With
            ' A matching row means this issue carries bckup='Y', so the delete is refused.
            If SKDATA(xQry, TranCon).Read = True Then
                MsgBox("Not Allow Delete")
                Exit Sub
            End If
            If MsgBox("Confirm Delete", vbYesNo, "J.Doe") = MsgBoxResult.No Then
                MsgBox("Failed")
                Exit Sub
            End If
            Dim RetVal As Boolean = False
            Dim TransFlag As Integer
            Dim xMsg As String
            Dim MainSq As SqlCommand
            xMsg = InputBox("Enter the Reason")
            ' The reason is trimmed before its length is checked, so "ab   " counts as 2
            ' characters and is rejected.
            If Len(Trim(xMsg)) < 5 Then
                MsgBox("Invalid Reason")
                Exit Sub
            End If
            ' From here on, any runtime error jumps to L1, which decides between rollback, retry
            ' or exit.
            On Error GoTo L1
            MainSq = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' L0 is the retry point. Resetting TransFlag to 0 tells L1 there is no open transaction to roll
' back yet.
L0:
            TransFlag = 0
            MainForm.RSS = SKDATA("Select * from BControl", TranCon)
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            ' State is a ConnectionState, so any value other than Closed (0) counts as True. The
            ' connection is reopened so TranCon is open before BeginTransaction.
            If MainForm.StrSqlT.Connection.State Then
                MainForm.StrSqlT.Connection.Close()
            End If
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            Dim F As Integer = 0
            Dim xAns As String = "Y"
            Dim LokRs As SqlDataReader
' lk2 polls until some BControl row has Lok other than 'Y'. Each failed poll adds 1 to F. F is
' never reset, so after it reaches 1000 every further failed poll asks the user again.
lk2:
            LokRs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If LokRs.Read = True Then
                If LokRs.IsClosed = False Then
                    LokRs.Close()
                End If
                GoTo lk3
            End If
            If LokRs.IsClosed = False Then
                LokRs.Close()
            End If
            F = F + 1
            If F >= 1000 Then
                ' The MsgBoxResult is stored as a string, and the comparison with vbYes converts
                ' it back.
                xAns = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "J.DOE")
                If xAns = vbYes Then
                    GoTo lk2
                Else
                    MsgBox("Sorry this Record Not Delete")
                    Exit Sub
                End If
            End If
            GoTo lk2
lk3:
            ' MainSq is closed so it can be rebuilt and reopened for the second guard.
            If MainSq.Connection.State Then
                MainSq.Connection.Close()
            End If
            With Msf
                ' This is the same bckup guard repeated in the TRANDB database over MainCon. Here
                ' YearControl is passed as a parameter instead of an escaped literal.
                xQry = "select * from " & TRANDB & ".Dbo.GiftTrans C where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and TranDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y' "
            End With
            MainSq = New SqlCommand(xQry, MainCon)
            MainSq.Parameters.AddWithValue("@YearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
            MainSq.Connection.Open()
            MainSq.ExecuteNonQuery()
            ' Only the reader's first Read decides the refusal.
            MainForm.RSS = MainSq.ExecuteReader
            If MainForm.RSS.Read = True Then
                MsgBox("Delete Not Allow")
                Exit Sub
            End If
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            ' The lock set, the updates and the lock release all run inside this one transaction,
            ' so a rollback also undoes Lok='Y'. TransFlag=1 makes L1 roll back.
            TRANS = TranCon.BeginTransaction
            TransFlag = 1
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Both parameters are added once and reused by every CommandText below.
            MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(xMsg))
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
            With Msf
                ' GiftTrans, NonTaged and NonTagStone rows are soft-deleted, not removed. Each
                ' gets de='Y', the reason, the date, the staff code and an unpadded time such as
                ' 9:5:7. The two NonTag tables match RDate instead of TranDate, and all three also
                ' filter on Branch.
                MainForm.StrSqlT.CommandText = "Update GiftTrans set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and TranDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "'and Branch=" & Val(.Item(.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update NonTaged set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and RDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "'and Branch=" & Val(.Item(.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update NonTagStone set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and YearControl=@YearControl and RDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "'and Branch=" & Val(.Item(.Row, "Branch") & "")
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Taged and TagStone rows issued under this reference get IDate cleared. They
                ' match on Irefno and IYearControl, with no Branch filter.
                MainForm.StrSqlT.CommandText = "Update TagStone set Transfered='',IDate=Null where Irefno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IYearControl=@YearControl and IDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update Taged set Transfered='',IDate=Null where Irefno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and IYearControl=@YearControl and IDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Gift-issue links are cleared from SavMaster in the current database and then in
                ' BACKDB. Rows already marked de='Y' are left as they are.
                MainForm.StrSqlT.CommandText = "UpDate SavMaster Set Transfered='',GiftIssueDate=Null,GRefNo=Null,GRecIssNo=Null,GiftIssueEmp=Null,GYearControl=Null,GiftProcode=Null,GiftSubCode=Null,GiftValue=Null where isnull(de,'')<>'Y' and Grefno=" & Val(.Item(.Row, "RefNo") & "") & " and GRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and GYearControl=@YearControl and GiftIssueDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "UpDate " & BACKDB & ".Dbo.SavMaster Set Transfered='',GiftIssueDate=Null,GRefNo=Null,GRecIssNo=Null,GiftIssueEmp=Null,GYearControl=Null,GiftProcode=Null,GiftSubCode=Null,GiftValue=Null where isnull(de,'')<>'Y' and Grefno=" & Val(.Item(.Row, "RefNo") & "") & " and GRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and GYearControl=@YearControl and GiftIssueDate='" & Format(.Item(.Row, "TranDate"), "dd/MMM/yyyy") & "' "
                MainForm.StrSqlT.ExecuteNonQuery()
            End With
            ' The lock is released inside the transaction, so it takes effect only on commit.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both after the last update falls through and after an error. An empty
' Err.Description marks the success path.
L1:
            If (Trim(Err.Description) <> "") Then
                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    Err.Description = ""
                    If TransFlag = 1 Then
                        TRANS.Rollback()
                    End If
                    Err.Description = ""
                    ' After a rollback, Resume L0 reruns everything from the lock wait, including
                    ' the second bckup guard.
                    Resume L0
                Else
                    Err.Description = ""
                    If TransFlag = 1 Then
                        TRANS.Rollback()
                    End If
                    Exit Sub
                End If
            Else
                ' After the commit, later errors are ignored, and CmdView_Click reloads the grid
                ' without the deleted issue.
                TRANS.Commit()
                On Error Resume Next
                MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                CmdView_Click(CmdView, SKClick)
                Exit Sub
            End If
        End If
    End Sub

End Class
