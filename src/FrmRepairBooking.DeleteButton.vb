' Soft-deletes the repair booking on the grid's current row by flagging its rows in Collection,
' OutStanding, JewelOrder and JewelOrderStone with de='Y', the reason, the staff code and the
' time. A chain of checks runs first, and each one can exit: the session date lookup, a password
' prompt for some company codes, a delivered check, the SK20 access right, a backup-flag check, a
' confirmation and a reason of at least five characters. It then waits on the BControl Lok flag
' and repeats the backup check. All updates run in one transaction on TranCon, and any runtime
' error jumps to L1, which offers a retry after rolling back.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    Dim Rs As SqlDataReader, Rs1 As SqlDataReader
    Dim DateString As String
    Dim strDate As String
    Dim ErrorFlag As Integer
    Dim Retflag As Boolean
    Dim BRet As Integer
    Dim RsLok As SqlDataReader, LockString As String, CMD1 As SqlCommand, StrDelReason As String
    With MsfView
      DateString = ""
      ' The latest CurDate for projectcode 1 is the session date. It is formatted dd/MMM/yyyy so
      ' it can be compared as text with the row's RDate formatted the same way.
      Rs1 = conset.SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", conset.TranCon)
      If Rs1.Read Then
        If Trim(Rs1("Dates") & "") <> "" Then
          DateString = Format(Rs1("Dates"), "dd/MMM/yyyy")
        Else
          Rs1.Close()
          MsgBox("Date Session Failed")
          Exit Sub
        End If
      Else
        Rs1.Close()
        MsgBox("Date Session Failed")
        Exit Sub
      End If
      Rs1.Close()
      ' A row dated on the session date needs the delete password, and any other date needs the
      ' previous-date password. Company codes outside the listed set skip both prompts.
      If Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") = DateString Then
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
          MsgMessage = "Enter the Password for Delete"
          MsgTitle = "J.Doe"
          FrmMsgBox.TxtInput.PasswordChar = "*"
          FrmMsgBox.TxtInput.Text = ""
          MsgShow = "3"
          ' FrmMsgBox hands the typed text back through MsgReturn. The input is trimmed and both
          ' sides are upper-cased, so the match ignores case.
          FrmMsgBox.ShowDialog()
          ' FrmMsgBox is reused elsewhere, so the mask is cleared after the dialog closes.
          FrmMsgBox.TxtInput.PasswordChar = ""
          If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRDELETEPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
          End If
        End If
      Else
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
          MsgMessage = "Enter the Password for Previous Date Delete"
          MsgTitle = "J.Doe"
          FrmMsgBox.TxtInput.PasswordChar = "*"
          FrmMsgBox.TxtInput.Text = ""
          MsgShow = "3"
          FrmMsgBox.ShowDialog()
          FrmMsgBox.TxtInput.PasswordChar = ""
          If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("REPAIRBOOKINGPREVDATEPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
          End If
        End If
      End If
      strDate = ""
      ' A booking counts as delivered when DeliveryDate is non-empty or Delivered='Y'. Rows
      ' already flagged de='Y' are ignored, so deleted orders do not block.
      Rs1 = conset.SKDATA("Select * from JewelOrder where (isnull(DeliveryDate,'')<>'' or Delivered='Y') and OrderNo='" & QuoteText(Trim(.Item(.Row, "BillNos") & "")) & "' and isnull(de,'')<>'Y' and refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl='" & QuoteText(Trim(.Item(.Row, "YearControl") & "")) & "' and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(.Row, "Branch") & ""), conset.TranCon)
      If Rs1.Read Then
        If Trim(Rs1("DeliveryDate") & "") <> "" Then
          MsgBox("This Repair Already Delivered On " & Format((Rs1("DeliveryDate")), "dd/MMM/yyyy"))
        Else
          MsgBox("This Repair Already Delivered")
        End If
        Rs1.Close()
        Exit Sub
      End If
      Rs1.Close()
      If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
        MsgBox("You Are Not Authorised")
        Exit Sub
      End If
      ' Any matching collection row with bckup='Y' forbids the delete.
      strDate = "select * from collection C where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl='" & QuoteText(Trim(.Item(.Row, "YearControl") & "")) & "' and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
      Rs1 = conset.SKDATA(strDate, conset.TranCon)
      If Rs1.Read Then
        MsgBox("Not Allow Delete")
        Rs1.Close()
        Exit Sub
      End If
      Rs1.Close()
      If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
        Retflag = False
        StrDelReason = InputBox("Enter the Reason")
        ' An empty reason, which is what a cancelled InputBox returns, fails this length check as
        ' well.
        If Len(Trim(StrDelReason)) < 5 Then
          MsgBox("Invalid Reason")
          Exit Sub
        End If
        CurViewRow = .Row
        ' From here, runtime errors go to L1, where Err.Description decides between retry,
        ' rollback and commit.
        On Error GoTo L1
        CMD1 = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
LP1:
        ' ErrorFlag stays 0 until the transaction exists, so L1 never rolls back a transaction
        ' that was not begun.
        ErrorFlag = 0
        MainForm.RSS = conset.SKDATA("Select * from BControl", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
        ' TranCon is closed and reopened on every pass, so a retry from LP1 starts on a fresh
        ' connection with no leftover transaction.
        If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        MainForm.StrSqlT.ExecuteNonQuery()
        BRet = 0
LP3:
        ' The loop spins until some BControl row has Lok other than 'Y'. BRet is never reset, so
        ' once it reaches 1000 every further failed read asks the user again: on the 1000th
        ' failure a Yes loops back, and the 1001st failure prompts once more.
        RsLok = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If RsLok.Read = False Then
          If RsLok.IsClosed = False Then RsLok.Close()
          BRet = BRet + 1
          If BRet >= 1000 Then
            LockString = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.DOE")
            If LockString = vbYes Then
              GoTo LP3
            Else
              MsgBox("Sorry this Record Not Delete")
              Exit Sub
            End If
          End If
          GoTo LP3
        End If
        If RsLok.IsClosed = False Then RsLok.Close()
        If CMD1.Connection.State <> ConnectionState.Closed Then CMD1.Connection.Close()
        ' The backup check is repeated against TRANDB over MainCon after the lock wait, with
        ' YearControl passed as a parameter.
        CMD1 = New SqlCommand("select * from " & TRANDB & ".Dbo.collection C where refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'", MainCon)
        CMD1.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
        CMD1.Connection.Open()
        CMD1.ExecuteNonQuery()
        MainForm.RSS = CMD1.ExecuteReader
        If MainForm.RSS.Read Then
          MainForm.RSS.Close()
          CMD1.Connection.Close()
          MsgBox("Delete Not Allow")
          Exit Sub
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        ' Setting ErrorFlag to 1 right after BeginTransaction makes L1 roll back from this point
        ' on.
        TRANS = TranCon.BeginTransaction
        ErrorFlag = 1
        ' The "where 1=2" text is never executed, because CommandText is replaced before each
        ' call. The two parameters stay attached to every update below.
        MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(StrDelReason))
        MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, "YearControl") & ""))
        ' Lok='Y' makes other deletes wait at LP3. It is set back to 'N' at the end of the same
        ' transaction, so a commit leaves it 'N' and a rollback undoes both.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y'"
        MainForm.StrSqlT.ExecuteNonQuery()
        ' The rows stay in place and are only flagged. DeTime is built from unpadded parts, so
        ' 9:05:07 is written as "9:5:7".
        MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(.Row, "Branch") & "")
        MainForm.StrSqlT.ExecuteNonQuery()
        MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(.Row, "Branch") & "")
        MainForm.StrSqlT.ExecuteNonQuery()
        MainForm.StrSqlT.CommandText = "Update JewelOrder set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(.Row, "Branch") & "")
        MainForm.StrSqlT.ExecuteNonQuery()
        MainForm.StrSqlT.CommandText = "Update JewelOrderStone set Transfered='',DelReason=@DelReason,de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(Val(.Item(.Row, "RefNo") & "")) & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format((.Item(.Row, "RDate")), "dd/MMM/yyyy") & "' and Branch=" & Val(.Item(.Row, "Branch") & "")
        MainForm.StrSqlT.ExecuteNonQuery()
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
        MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both by an error and by falling through after the last update. An empty
' Err.Description marks the success path.
L1:
        If Trim(Err.Description) <> "" Then
          If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Err.Description = ""
            If ErrorFlag = 1 Then TRANS.Rollback()
            Err.Description = ""
            ' The retry restarts at LP1 after the rollback, so the connection reset, the lock wait
            ' and the backup check all run again.
            Resume LP1
          Else
            Err.Description = ""
            ' Declining ends the handler with no message. If the error came before the transaction
            ' began, there is nothing to roll back.
            If ErrorFlag = 1 Then TRANS.Rollback()
          End If
        Else
          TRANS.Commit()
          MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
          ' The grid is reloaded by calling the RadioShow click handler directly.
          RadioShow_Click(RadioShow, SKClick)
        End If
      Else
        MsgBox("Failed")
      End If
    End With
  End Sub

  ''' <summary>
  ''' Doubles each apostrophe so the value can sit inside a quoted SQL literal; for example, a'b
  ''' becomes a''b.
  ''' </summary>
  Private Shared Function QuoteText(ByVal Value As String) As String
    Return Replace(Value, "'", "''")
  End Function

End Class
