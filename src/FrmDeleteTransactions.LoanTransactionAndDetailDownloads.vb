' Downloads pending loan rows from a source database (TmpTranCon) into a target database
' (TranStr), with one routine each for LOANTRANL, LOANDETAILS and LOANDETAILSL that follow the
' same steps. Each routine finds source rows whose Transfered flag is not 'Y' and snapshots them
' into a CentralizedData table on the source. It then copies that table to the target through a
' linked-server name. Inside one transaction per connection, it replaces matching target rows,
' sets the branch's BR column on them, and marks the source rows transferred. The routines share
' form-level fields (Cond, FetchName, the N connections, commands and transactions) and the fixed
' CentralizedData name, so a routine started before another finishes would overwrite them.
' Failures roll both transactions back through RollbackBoth and are logged to ERRTABLE rather than
' rethrown.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves LOANTRANL rows from source to target. Rows are matched on recissno, branch,
    ''' yearcontrol, LOANNO, refno and TmpRno. When no source row is pending, the routine only
    ''' closes the probe reader and returns.
    ''' </summary>
    Private Sub LOANTRANSLDOWNLOAD()
        Dim RSS As SqlClient.SqlDataReader
        ' Cond stays 0 until both transactions exist, so a failure while connecting or staging
        ' skips the rollback. Without this, the catch could act on TRANS/MAINS left over from an
        ' earlier run.
        Cond = 0
        Dim TransCol As String
        TransCol = "Transfered"

        ' One pending row is enough to start a run; the reader is checked, not counted.
        RSS = SKDATA("Select Top 1 Rno From LOANTRANL  with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' ", TmpTranCon)
        If RSS.Read = True Then
            RSS.Close()
            ' The column list comes through TranCon and is used on both sides of the later
            ' Insert…Select. Every name in it must therefore exist in the target table and in the
            ' staged copy of the source table. An empty list ends the run before any connection is
            ' opened.
            FetchName = FetchCol("LOANTRANL", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try
                MainConN = New SqlClient.SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlClient.SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()
                ' These probe queries only bind each command to its connection. Their readers are
                ' closed at once because a SqlConnection cannot run another command while a reader
                ' is open on it.
                StrsqlN = New SqlClient.SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then RSSN.Close()
                StrsqlTN = New SqlClient.SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then RSSNT.Close()
                ' Val turns the setting into seconds, so "300" gives 300. Text with no leading
                ' digits gives 0, which SqlCommand treats as no time limit.
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)


                ' Stamps the row key used for matching on both sides. Only rows with TmpRno null
                ' or 0 are stamped, so a row left pending by an earlier run keeps its first stamp.
                StrsqlN.CommandText = "Update LOANTRANL set TmpRno=Rno Where isnull(Transfered,'')<>'Y' and isnull(TmpRno,0)=0 "
                StrsqlN.ExecuteNonQuery()
                ' CentralizedData may exist as a view or a table. Each kind needs its own DROP,
                ' and SELECT INTO below fails if either is still present.
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()

                ' Everything after this point works from this snapshot, not the live table. Rows
                ' added to LOANTRANL later stay pending and are picked up on the next run.
                StrsqlN.CommandText = "Select * into CentralizedData from LOANTRANL with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()
                ' Reads the source staging table through the four-part name
                ' [TmpServerName].<source database>.Dbo. The target server must therefore know the
                ' source under the name in TmpServerName. The stamping, dropping and copying steps
                ' run before BeginTransaction, so they commit on their own and are not undone by a
                ' rollback; the next run drops and rebuilds them.
                StrsqlTN.CommandText = "Select * into CentralizedData from [" & TmpServerName & "]." & TmpTranCon.Database & ".Dbo.CentralizedData B  with (nolock) "
                StrsqlTN.ExecuteNonQuery()

                MAINS = MainConN.BeginTransaction
                TRANS = TranConN.BeginTransaction
                StrsqlN.Transaction = MAINS
                StrsqlTN.Transaction = TRANS
                ' From here on, a failure means both transactions are open and must be rolled
                ' back.
                Cond = 1

                ' The update changes no data but holds write locks on the BControl rows until
                ' commit or rollback. Another session running the same statement waits here, so
                ' downloads do not interleave.
                StrsqlN.CommandText = "Update BControl set Lok=Lok"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Update BControl set Lok=Lok"
                StrsqlTN.ExecuteNonQuery()

                ' Marks target rows that already hold a copy of a staged row, before any new row
                ' is inserted. A staged row with TmpRno 0 is never matched, so it is inserted
                ' without replacing anything.
                StrsqlTN.CommandText = "Update LOANTRANL set de='X' from LOANTRANL A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()

                ' Inserts every staged row. A resent row therefore ends up as a fresh copy, and
                ' its earlier copy is removed by the delete below.
                StrsqlTN.CommandText = "Insert into LOANTRANL (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Delete from LOANTRANL where de='X' "
                StrsqlTN.ExecuteNonQuery()

                ' The column name is built from the numeric value of BranchCode: "07" gives BR7.
                ' The column must exist in the target table or the whole download rolls back.
                StrsqlTN.CommandText = "Update LOANTRANL set BR" & Val(BranchCode) & "='Y' from LOANTRANL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlTN.ExecuteNonQuery()

                ' Flags the source rows by joining the live table to the snapshot, so only rows
                ' that were actually copied are marked. The date is written as day/abbreviated
                ' month/four-digit year, and the time as 24-hour HH:mm:ss.
                StrsqlN.CommandText = "Update LOANTRANL set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANTRANL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.recissno,0)=isnull(b.recissno,0) and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlN.ExecuteNonQuery()

                ' The target commits first, so its rows are final before the source stops offering
                ' them.
                TRANS.Commit()
                MAINS.Commit()


            Catch ex As Exception
                Try
                    ' The catch runs RollbackBoth only when both transactions were started (Cond >
                    ' 0).
                    If Cond > 0 Then RollbackBoth(TRANS, MAINS)
                    ' The message is cut to its first 400 characters before passing through
                    ' SKERRMSG, and it is prefixed with the branch code. The log is written
                    ' through MainCon, not through the connections opened above.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANTRANLDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                Catch Ex1 As Exception
                    ' Reached when the rollback itself throws, so the failure is still logged.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANTRANLDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                End Try
            End Try
        Else
            ' Nothing is pending, and the only work done is closing the probe reader.
            RSS.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as LOANTRANSLDOWNLOAD, for LOANDETAILS. Matching omits recissno, and
    ''' CentralizedData is dropped before the TmpRno stamp, with the same result since the stamp
    ''' touches only LOANDETAILS.
    ''' </summary>
    Private Sub LOANDETAILSDOWNLOAD()
        Dim RSS As SqlClient.SqlDataReader
        Cond = 0
        Dim TransCol As String
        TransCol = "Transfered"

        RSS = SKDATA("Select Top 1 Rno From LOANDETAILS  with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' ", TmpTranCon)
        If RSS.Read = True Then
            RSS.Close()
            ' An empty column list ends the run here, with Cond still 0 and no connection opened.
            FetchName = FetchCol("LOANDETAILS", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try
                MainConN = New SqlClient.SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlClient.SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()
                StrsqlN = New SqlClient.SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then RSSN.Close()
                StrsqlTN = New SqlClient.SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then RSSNT.Close()
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)

                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()
                ' Unstamped pending rows get TmpRno=Rno; rows stamped by an earlier failed run
                ' keep their value.
                StrsqlN.CommandText = "Update LOANDETAILS set TmpRno=Rno Where isnull(Transfered,'')<>'Y' and isnull(TmpRno,0)=0 "
                StrsqlN.ExecuteNonQuery()

                StrsqlN.CommandText = "Select * into CentralizedData from LOANDETAILS with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()
                ' Copies the source snapshot into the target over the linked server, outside any
                ' transaction.
                StrsqlTN.CommandText = "Select * into CentralizedData from [" & TmpServerName & "]." & TmpTranCon.Database & ".Dbo.CentralizedData B  with (nolock) "
                StrsqlTN.ExecuteNonQuery()

                MAINS = MainConN.BeginTransaction
                TRANS = TranConN.BeginTransaction
                StrsqlN.Transaction = MAINS
                StrsqlTN.Transaction = TRANS
                Cond = 1

                ' The no-op updates hold BControl locks for the rest of the transaction on both
                ' servers.
                StrsqlN.CommandText = "Update BControl set Lok=Lok"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "Update BControl set Lok=Lok"
                StrsqlTN.ExecuteNonQuery()
                ' The key here is branch, yearcontrol, LOANNO, refno and TmpRno, without recissno.
                ' Two LOANDETAILS rows that agree on these five are treated as the same row.
                StrsqlTN.CommandText = "Update LOANDETAILS set de='X' from LOANDETAILS A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Insert into LOANDETAILS (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Delete from LOANDETAILS where de='X' "
                StrsqlTN.ExecuteNonQuery()

                ' Sets the branch column, for example BR3 for BranchCode "3", on the rows that now
                ' come from the snapshot.
                StrsqlTN.CommandText = "Update LOANDETAILS set BR" & Val(BranchCode) & "='Y' from LOANDETAILS A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlTN.ExecuteNonQuery()

                StrsqlN.CommandText = "Update LOANDETAILS set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANDETAILS A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlN.ExecuteNonQuery()

                ' Target first, then source, as in the other routines.
                TRANS.Commit()
                MAINS.Commit()

            Catch ex As Exception
                Try
                    ' Rollback runs only when both transactions exist. A rollback error falls to
                    ' the inner Catch, which still writes the log row.
                    If Cond > 0 Then RollbackBoth(TRANS, MAINS)
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANDETAILSDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                Catch Ex1 As Exception
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANDETAILSDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                End Try
            End Try
        Else
            RSS.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same flow again, for LOANDETAILSL, matching on the same five columns as LOANDETAILS.
    ''' </summary>
    Private Sub LOANDETAILSLDOWNLOAD()
        Dim RSS As SqlClient.SqlDataReader
        Cond = 0
        Dim TransCol As String
        TransCol = "Transfered"

        RSS = SKDATA("Select Top 1 Rno From LOANDETAILSL  with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' ", TmpTranCon)
        If RSS.Read = True Then
            RSS.Close()
            FetchName = FetchCol("LOANDETAILSL", "", TranCon, 1)
            ' An empty column list ends the run here.
            If Trim(FetchName) = "" Then Exit Sub
            Try
                MainConN = New SqlClient.SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlClient.SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()
                StrsqlN = New SqlClient.SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then RSSN.Close()
                StrsqlTN = New SqlClient.SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then RSSNT.Close()
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()

                ' Stamps the key that joins staged rows to existing target rows and back to the
                ' live source rows.
                StrsqlN.CommandText = "Update LOANDETAILSL set TmpRno=Rno Where isnull(Transfered,'')<>'Y' and isnull(TmpRno,0)=0 "
                StrsqlN.ExecuteNonQuery()

                StrsqlN.CommandText = "Select * into CentralizedData from LOANDETAILSL with (nolock) Where isnull(" & Trim(TransCol) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()
                ' This SELECT INTO runs without a transaction, so the target's staging copy
                ' outlives a failed download until the next run drops it.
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

                ' Marks old target copies before the insert, so the delete below removes them.
                StrsqlTN.CommandText = "Update LOANDETAILSL set de='X' from LOANDETAILSL A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  and isnull(B.TmpRno,0)<>0 "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Insert into LOANDETAILSL (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Delete from LOANDETAILSL where de='X' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Update LOANDETAILSL set BR" & Val(BranchCode) & "='Y' from LOANDETAILSL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlTN.ExecuteNonQuery()

                ' Only rows present in the snapshot are marked; newer pending rows wait for the
                ' next run.
                StrsqlN.CommandText = "Update LOANDETAILSL set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANDETAILSL A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) and  isnull(a.TmpRNo,0)=isnull(B.TmpRno,0)  "
                StrsqlN.ExecuteNonQuery()

                TRANS.Commit()
                MAINS.Commit()

            Catch ex As Exception
                Try
                    ' Rollback is skipped when the failure came before BeginTransaction (Cond =
                    ' 0).
                    If Cond > 0 Then RollbackBoth(TRANS, MAINS)
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANDETAILSLDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                Catch Ex1 As Exception
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANDETAILSLDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now, "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                End Try
            End Try
        Else
            ' No pending LOANDETAILSL rows were found.
            RSS.Close()
        End If
    End Sub
    ' The branch transaction is rolled back even when the central one throws (after its commit,
    ' say); the error still reaches the caller.
    Private Sub RollbackBoth(ByVal Central As SqlClient.SqlTransaction, ByVal Branch As SqlClient.SqlTransaction)
        ' Callers pass the TranConN transaction as Central and the MainConN one as Branch.
        Try
            Central.Rollback()
        Finally
            Branch.Rollback()
        End Try
    End Sub
End Class
