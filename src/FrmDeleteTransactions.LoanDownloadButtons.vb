' Purges collection rows (CollTran) for one branch up to a chosen date from two databases, and
' copies pending loan rows (LOANCAL, LOANTRAN) from one database into another. The purge handler
' looks up the branch's database and server, builds a connection string from them, and deletes
' inside two transactions that commit together. The loan handler runs a fixed sequence of copy
' routines. Each shown routine snapshots pending rows into a CentralizedData staging table, pulls
' that table across by server name, replaces earlier copies at the destination, and marks the
' source rows transferred. Cond, MainConN, TranConN, StrsqlN, StrsqlTN, MAINS, TRANS and FetchName
' are not declared locally, so these routines share them and must run one after another.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CB As Boolean
        ' The prompt defaults to No, so pressing Enter cancels, and nothing runs unless Yes is
        ' chosen.
        CB = MsgBox("Enter the Password For CashCounterDetails Remove as on " & Format(DtpToDate.Value, "dd/MMM/yyyy"), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Ganesan") = vbYes
        If CB = True Then
            Dim RES As Integer = 0
            Dim TRANDB, AccDB As String
            Dim RSS As SqlDataReader
            Dim StrCon As SqlConnection
            Dim strsql As SqlCommand
            Dim TmpStrCon As SqlConnection
            Dim HeadTrans As SqlTransaction = Nothing
            Dim mTrans As SqlTransaction = Nothing
            Dim Acccode As String
            TRANDB = ""
            AccDB = ""
            StrCon = New SqlConnection
            TmpStrCon = New SqlConnection
            Acccode = ""
            Try
                ' The branch code is whatever follows the backtick in the combo text: for
                ' "Main`12", InStr gives 5, Mid starts at 6 and Val yields 12. Without a backtick,
                ' InStr is 0 and the whole text goes to Val.
                RSS = SKDATA("Select * from .dbo.Branch with (nolock) where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), MainCon)
                CB = RSS.Read
                If CB = True Then
                    ' CompCode becomes the base of the transaction database name, and ServerName
                    ' becomes the server substituted into the connection string below.
                    TRANDB = Trim(RSS!CompCode & "")
                    Acccode = Trim(RSS!ServerName & "")
                End If
                ' An unknown branch or an empty CompCode both leave TRANDB blank and stop here,
                ' before any connection is opened.
                CB = Trim(TRANDB) = ""
                If CB = True Then
                    MsgBox("Transaction DataBase Not Found")
                    Exit Sub
                End If
                AccDB = TRANDB & "MAIN"
                ' Appends characters 6 to 9 of the configured transaction database name to
                ' CompCode to form the target database name.
                TRANDB = TRANDB & Mid(Trim(conset.TRANDB), 6, 4)
                Dim TmpStr As String = ""
                TmpStr = TmpStrConnectionString
                ' Rewrites the template connection string: the "=!=" server marker is replaced by
                ' the branch's server and the main database name by TRANDB.
                TmpStr = Replace(TmpStr, "=!=" & Trim(SERVER), Acccode)
                TmpStr = Replace(TmpStr, Trim(MAINDB), Trim(TRANDB))
                StrCon = New SqlConnection(TmpStr)
                TmpStrCon = New SqlConnection(HeadTranStr)
                TmpStrCon.Open()
                StrCon.Open()
                ' The reader is closed immediately because a connection cannot run further
                ' commands while a reader is open on it. Its result is never inspected, and the
                ' command object is reused for the statements below.
                strsql = New SqlCommand("Select * from sysobjects where name='BControl'", TmpStrCon)
                RSS = strsql.ExecuteReader
                CB = RSS.IsClosed
                If CB = False Then
                    RSS.Close()
                End If
                Dim StrsqlT As SqlCommand
                Dim RSST As SqlDataReader
                StrsqlT = New SqlCommand("select * from sysobjects where name='BControl'", StrCon)
                RSST = StrsqlT.ExecuteReader
                CB = RSST.IsClosed
                If CB = False Then
                    RSST.Close()
                End If
                strsql.CommandTimeout = Val(SqlTimeOut)
                StrsqlT.CommandTimeout = Val(SqlTimeOut)
                ' RES is set only after both transactions exist, so the Catch block rolls back
                ' only when there is something to roll back.
                HeadTrans = TmpStrCon.BeginTransaction
                mTrans = StrCon.BeginTransaction
                strsql.Transaction = HeadTrans
                StrsqlT.Transaction = mTrans
                RES = 1
                ' This no-op update takes a write lock on BControl in each database, held until
                ' commit, so other runs doing the same wait their turn.
                strsql.CommandText = "Update BControl set Lok=Lok"
                strsql.ExecuteNonQuery()
                StrsqlT.CommandText = "Update BControl set Lok=Lok"
                StrsqlT.ExecuteNonQuery()
                ' On the head database, only rows flagged as backed up (BckUp='Y') with RDate on
                ' or before the picked date are removed.
                strsql.CommandText = "Delete From CollTran where Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(BckUp,'')='Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                strsql.ExecuteNonQuery()
                ' On the branch database, the filter is Transfered='Y' instead of BckUp.
                StrsqlT.CommandText = "Delete From CollTran where Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(Transfered,'')='Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                StrsqlT.ExecuteNonQuery()

                ' The branch database commits first, then the head database.
                mTrans.Commit()
                HeadTrans.Commit()

            Catch ex As Exception
                Try
                    If RES > 0 Then
                        mTrans.Rollback()
                        HeadTrans.Rollback()
                    End If
                    ' Shows the failure after any rollback. If the rollback itself fails, the
                    ' inner Catch shows that later error instead.
                    MsgBox(Err.Description)
                Catch ex1 As Exception
                    MsgBox(Err.Description)
                End Try
            Finally
                ' Both connections were created before the Try, so Close is reached even when the
                ' branch lookup fails.
                StrCon.Close()
                TmpStrCon.Close()
            End Try
        End If
    End Sub
    Private Sub CmdLoan_Click(sender As System.Object, e As System.EventArgs) Handles CmdLoan.Click
        If UCase(Trim(compcode)) = "SRR88" Then
            Dim TmpBranchCode As Integer
            ' The body runs only when cnt is 0, so the routines execute once, in this order.
            For cnt As Integer = 0 To 1
                If cnt = 0 Then
                    TmpBranchCode = 11
                    LOANCALDOWNLOAD()
                    LOANTRANSDOWNLOAD()
                    LOANTRANSLDOWNLOAD()
                    LOANDETAILSDOWNLOAD()
                    LOANDETAILSLDOWNLOAD()
                    LOANMASTERDOWNLOAD()
                    LOANSELFCLOSEDOWNLOAD()
                End If
            Next
        End If
    End Sub
    Private Sub LOANCALDOWNLOAD()
        ' Resets the shared rollback flag so an earlier routine's state cannot trigger a rollback
        ' here.
        Cond = 0
        Dim MainRno As String = "Transfered"
        Dim RSS As SqlDataReader
        ' Nothing happens unless the source holds at least one LOANCAL row not yet marked
        ' Transfered='Y'.
        RSS = SKDATA("Select Top 1 Rno From LOANCAL  with (nolock) Where isnull(" & Trim(MainRno) & ",'')<>'Y' ", TmpTranCon)
        If RSS.Read = True Then
            RSS.Close()
            ' FetchName is used below as both the insert and the select column list, so a blank
            ' result means there is nothing to copy.
            FetchName = FetchCol("LOANCAL", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try

                ' MainConN is the source, a copy of TmpTranCon, and TranConN is the destination.
                MainConN = New SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()

                StrsqlN = New SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then
                    RSSN.Close()
                End If
                StrsqlTN = New SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then
                    RSSNT.Close()
                End If

                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)

                ' SELECT INTO fails if the target already exists, so any leftover CentralizedData
                ' view or table is dropped on both sides first.
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()

                ' Gives each pending row a TmpRno equal to its Rno if it has none. TmpRno is part
                ' of the key that matches source rows to destination copies.
                StrsqlN.CommandText = "Update LOANCAL set TmpRno=Rno Where isnull(Transfered,'')<>'Y' and isnull(TmpRno,0)=0 "
                StrsqlN.ExecuteNonQuery()
                ' These steps run before the transactions begin, so a later rollback leaves the
                ' staging tables and TmpRno stamps in place.
                StrsqlN.CommandText = "Select * into CentralizedData from LOANCAL with (nolock) Where isnull(" & Trim(MainRno) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()
                ' Pulls the source snapshot into the destination database through the four-part
                ' server name, so both sides work from the same rows.
                StrsqlTN.CommandText = "Select * into CentralizedData from [" & TmpServerName & "]." & TmpTranCon.Database & ".Dbo.CentralizedData B  with (nolock) "
                StrsqlTN.ExecuteNonQuery()

                MAINS = MainConN.BeginTransaction
                TRANS = TranConN.BeginTransaction
                StrsqlN.Transaction = MAINS
                StrsqlTN.Transaction = TRANS
                Cond = 1
                StrsqlN.CommandText = "Update BControl set Lok=Lok"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Update BControl set Lok=Lok"
                StrsqlTN.ExecuteNonQuery()

                ' Existing destination rows matching a snapshot row on recissno, branch,
                ' yearcontrol, LOANNO, refno and a nonzero TmpRno are marked de='X' before the
                ' insert. This way only the old copies are marked. For example, a row resent with
                ' TmpRno 57 has its earlier copy marked, a fresh copy inserted, and the old one
                ' deleted, leaving one row.
                StrsqlTN.CommandText = "Update LOANCAL set de='X' from LOANCAL A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()
                ' Unlike the marking step, this insert also takes snapshot rows whose TmpRno is 0.
                ' Such rows never replace an earlier copy.
                StrsqlTN.CommandText = "Insert into LOANCAL (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Delete from LOANCAL where de='X' "
                StrsqlTN.ExecuteNonQuery()
                ' Flags matched destination rows in a per-branch column. BranchCode "07" passes
                ' through Val to give column BR7.
                StrsqlTN.CommandText = "Update LOANCAL set BR" & Val(BranchCode) & "='Y' from LOANCAL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlTN.ExecuteNonQuery()
                ' The source rows are matched against the snapshot, not against live pending rows.
                ' Rows added after the snapshot therefore stay pending for the next run.
                StrsqlN.CommandText = "Update LOANCAL set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANCAL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlN.ExecuteNonQuery()

                ' The destination commits before the source, so rows are marked transferred only
                ' after their copies are saved.
                TRANS.Commit()
                MAINS.Commit()
            Catch ex As Exception

                Try
                    ' Cond is 1 only after both transactions were begun, so a failure in the
                    ' staging steps skips the rollback.
                    If Cond > 0 Then
                        TRANS.Rollback()
                        MAINS.Rollback()
                    End If
                    ' Logs the failure to ERRTABLE on MainCon, prefixed with the branch code and
                    ' cut to 400 characters.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANCALDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description(), 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & Now.ToLongTimeString & "')", MainCon)
                Catch ex2 As Exception
                    ' Reached if the rollback or the first log write fails. Err.Description then
                    ' holds that newer error.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANCALDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description(), 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & Now.ToLongTimeString & "')", MainCon)
                End Try
            Finally
                ' Closing a connection also rolls back any transaction still pending on it.
                If MainConN IsNot Nothing Then MainConN.Close()
                If TranConN IsNot Nothing Then TranConN.Close()
            End Try
        End If
    End Sub
    Private Sub LOANTRANSDOWNLOAD()
        Cond = 0
        Dim MainRno As String = "Transfered"
        Dim RSS As SqlDataReader
        ' Same flow as LOANCALDOWNLOAD, applied to LOANTRAN.
        RSS = SKDATA("Select Top 1 Rno From LOANTRAN  with (nolock) Where isnull(" & Trim(MainRno) & ",'')<>'Y' ", TmpTranCon)
        If RSS.Read = True Then
            RSS.Close()
            FetchName = FetchCol("LOANTRAN", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try

                MainConN = New SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()

                StrsqlN = New SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then
                    RSSN.Close()
                End If
                StrsqlTN = New SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then
                    RSSNT.Close()
                End If
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)

                ' Here TmpRno is stamped before the staging table is dropped. The snapshot is
                ' taken afterwards, so it still includes the stamps.
                StrsqlN.CommandText = "Update LOANTRAN set TmpRno=Rno Where isnull(Transfered,'')<>'Y' and isnull(TmpRno,0)=0 "
                StrsqlN.ExecuteNonQuery()
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()
                StrsqlN.CommandText = "Select * into CentralizedData from LOANTRAN with (nolock) Where isnull(" & Trim(MainRno) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Select * into CentralizedData from [" & TmpServerName & "]." & TmpTranCon.Database & ".Dbo.CentralizedData B  with (nolock) "
                StrsqlTN.ExecuteNonQuery()

                MAINS = MainConN.BeginTransaction
                TRANS = TranConN.BeginTransaction
                StrsqlN.Transaction = MAINS
                StrsqlTN.Transaction = TRANS
                Cond = 1
                StrsqlN.CommandText = "Update BControl set Lok=Lok"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Update BControl set Lok=Lok"
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Update LOANTRAN set de='X' from LOANTRAN A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()
                ' Unlike LOANCAL, rows with TmpRno 0 are excluded. Only rows that can be matched
                ' later are copied.
                StrsqlTN.CommandText = "Insert into LOANTRAN (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y'  and isnull(TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Delete from LOANTRAN where de='X' "
                StrsqlTN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Update LOANTRAN set BR" & Val(BranchCode) & "='Y' from LOANTRAN A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)   and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()
                ' Also requires the source row not already be transferred, so an existing
                ' TransferedDate and TransferedTime are not overwritten.
                StrsqlN.CommandText = "Update LoanTRAN set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANTRAN A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRNo,0)  and isnull(B.TmpRno,0)<>0 and isnull(A.Transfered,'')<>'Y' "
                StrsqlN.ExecuteNonQuery()

                TRANS.Commit()
                MAINS.Commit()

            Catch ex As Exception
                Try
                    If Cond > 0 Then
                        TRANS.Rollback()
                        MAINS.Rollback()
                    End If
                    ' The module name logged is 'LOANTRANDOWNLOAD', which differs from this
                    ' routine's name.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANTRANDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description(), 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & Now.ToLongTimeString & "')", MainCon)
                Catch ex2 As Exception
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANTRANDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description(), 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & Now.ToLongTimeString & "')", MainCon)
                End Try
            Finally
                If MainConN IsNot Nothing Then MainConN.Close()
                If TranConN IsNot Nothing Then TranConN.Close()
            End Try
        End If
    End Sub

End Class
