' Copies loan rows not yet marked Transfered='Y' from a source database to a destination database,
' and handles focus and keys for the metal combo box. Each download method copies the pending
' source rows into a CentralizedData table on the source. It pulls that table through a linked
' server into a table of the same name on the destination. Then, inside one transaction per
' connection, it replaces the matching destination rows and flags the source rows. Both methods
' share the form-level connection, command, transaction and Cond fields, so they must not run at
' the same time.
Imports OBVITO.CLS
Imports OBVITO.GlobalDec
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

#Region "DOWNLOAD"
    ''' <summary>
    ''' Rows are matched on branch, yearcontrol, LOANNO and refno, with nulls turned into 0 or '' so
    ''' that null keys still compare equal.
    ''' </summary>
    Private Sub LOANMASTERDOWNLOAD()
        ' Cond stays 0 until both transactions exist, so a failure during setup or staging skips
        ' the rollback.
        Cond = 0
        Dim Strfno As String
        Strfno = "Transfered"
        Dim LRdTrans As SqlDataReader
        ' Probes the source for one pending row; if none is found the method does nothing.
        LRdTrans = SKDATA("Select Top 1 Rno From LOANMASTER  with (nolock) Where isnull(" & Trim(Strfno) & ",'')<>'Y' ", TmpTranCon)
        If LRdTrans.Read Then
            LRdTrans.Close()
            ' The column list comes from the destination through TranCon and feeds the Insert
            ' below; an empty list ends the method before any connection is opened.
            FetchName = FetchCol("LOANMASTER", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try
                ' MainConN reaches the source, because it reuses TmpTranCon's connection string;
                ' TranConN reaches the destination.
                MainConN = New SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()
                ' These queries only create commands bound to each connection; the readers are
                ' closed at once because an open reader blocks further commands on the same
                ' connection.
                StrsqlN = New SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then RSSN.Close()
                StrsqlTN = New SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then RSSNT.Close()
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)
                ' Drops any leftover CentralizedData, whether it is a view or a table, because
                ' SELECT INTO fails if the name already exists.
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()
                ' The snapshot is taken outside any transaction, so a later rollback leaves it in
                ' place until the next run drops it.
                StrsqlN.CommandText = "Select * into CentralizedData from LOANMASTER with (nolock) Where isnull(" & Trim(Strfno) & ",'')<>'Y' "
                StrsqlN.ExecuteNonQuery()

                ' Reads the source snapshot through the linked server TmpServerName and the source
                ' database name, so it must run after the source copy above.
                StrsqlTN.CommandText = "Select * into CentralizedData from [" & TmpServerName & "]." & TmpTranCon.Database & ".Dbo.CentralizedData B  with (nolock) "
                StrsqlTN.ExecuteNonQuery()

                MAINS = MainConN.BeginTransaction
                TRANS = TranConN.BeginTransaction
                StrsqlN.Transaction = MAINS
                StrsqlTN.Transaction = TRANS
                ' Commands from here run inside the transactions, so the catch block must roll
                ' back both.
                Cond = 1
                ' This no-op update writes BControl inside each transaction, so its rows stay
                ' locked until commit or rollback.
                StrsqlN.CommandText = "Update BControl set Lok=Lok"
                StrsqlN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Update BControl set Lok=Lok"
                StrsqlTN.ExecuteNonQuery()

                ' Marks destination rows that the incoming snapshot will replace.
                StrsqlTN.CommandText = "Update A set A.de='X' from LOANMASTER A with (nolock),CentralizedData B  with (nolock) where isnull(B." & Trim(Strfno) & ",'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlTN.ExecuteNonQuery()

                ' The snapshot was already filtered to pending rows at the source, so this copies
                ' every staged row.
                StrsqlTN.CommandText = "Insert into LOANMASTER (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(" & Trim(Strfno) & ",'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()

                ' Old rows are deleted only after the new ones are inserted, so both steps happen
                ' inside the same destination transaction.
                StrsqlTN.CommandText = "Delete from LOANMASTER where de='X' "
                StrsqlTN.ExecuteNonQuery()

                ' Val strips the branch code to a number, so a BranchCode of "05" updates column
                ' BR5.
                StrsqlTN.CommandText = "Update LOANMASTER set BR" & Val(BranchCode) & "='Y' from LOANMASTER A,CentralizedData B  with (NoLock) Where isnull(B." & Trim(Strfno) & ",'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlTN.ExecuteNonQuery()

                ' Only source rows whose keys appear in the staged snapshot are flagged, so rows
                ' added after staging stay pending for the next run.
                StrsqlN.CommandText = "Update LOANMASTER set " & Trim(Strfno) & "='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANMASTER A,CentralizedData B  with (NoLock) Where isnull(B." & Trim(Strfno) & ",'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlN.ExecuteNonQuery()

                ' The destination is committed before the source, so the source rows are flagged
                ' only after their copies are stored.
                TRANS.Commit()
                MAINS.Commit()
            Catch EX As Exception
                Try
                    If Cond > 0 Then RollbackBoth(TRANS, MAINS)
                    ' The error text is cut to 400 characters and then at its first apostrophe by
                    ' SKERRMSG, so it fits inside the quoted SQL literal; the row is written
                    ' through MainCon, not the download connections.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANMASTERDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now(), "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                Catch EX1 As Exception
                    ' If the rollback or the first log insert throws, the same log insert is tried
                    ' once more.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANMASTERDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now(), "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                End Try
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as LOANMASTERDOWNLOAD for LOANSELFCLOSEDETAILS, with the same key
    ''' columns.
    ''' </summary>
    Private Sub LOANSELFCLOSEDOWNLOAD()
        Cond = 0
        Dim Strfno As String
        Strfno = "Transfered"
        Dim LRdTrans As SqlDataReader
        LRdTrans = SKDATA("Select Top 1 Rno From LOANSELFCLOSEDETAILS  with (nolock) Where isnull(" & Trim(Strfno) & ",'')<>'Y' ", TmpTranCon)
        If LRdTrans.Read Then
            LRdTrans.Close()
            FetchName = FetchCol("LOANSELFCLOSEDETAILS", "", TranCon, 1)
            If Trim(FetchName) = "" Then Exit Sub
            Try
                MainConN = New SqlConnection(TmpTranCon.ConnectionString)
                TranConN = New SqlConnection(TranStr)
                MainConN.Open()
                TranConN.Open()
                StrsqlN = New SqlCommand("Select * from sysobjects where name='Customer'", MainConN)
                RSSN = StrsqlN.ExecuteReader
                If RSSN.IsClosed = False Then RSSN.Close()
                StrsqlTN = New SqlCommand("select * from sysobjects where name='BControl'", TranConN)
                RSSNT = StrsqlTN.ExecuteReader
                If RSSNT.IsClosed = False Then RSSNT.Close()
                StrsqlN.CommandTimeout = Val(SqlTimeOut)
                StrsqlTN.CommandTimeout = Val(SqlTimeOut)
                StrsqlN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlN.ExecuteNonQuery()
                StrsqlTN.CommandText = "if exists (select * from sysobjects where type='v' and name='CentralizedData') drop view CentralizedData else if exists (select * from sysobjects where type='u' and name='CentralizedData') drop table CentralizedData"
                StrsqlTN.ExecuteNonQuery()
                StrsqlN.CommandText = "Select * into CentralizedData from LOANSELFCLOSEDETAILS with (nolock) Where isnull(" & Trim(Strfno) & ",'')<>'Y' "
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

                ' Unlike the LOANMASTER version, these statements spell out the Transfered column
                ' instead of using Strfno.
                StrsqlTN.CommandText = "Update LOANSELFCLOSEDETAILS set de='X' from LOANSELFCLOSEDETAILS A,CentralizedData B Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Insert into LOANSELFCLOSEDETAILS (" & FetchName & ") Select " & FetchName & " From CentralizedData with (NoLock) Where isnull(Transfered,'')<>'Y' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Delete from LOANSELFCLOSEDETAILS where de='X' "
                StrsqlTN.ExecuteNonQuery()

                StrsqlTN.CommandText = "Update LOANSELFCLOSEDETAILS set BR" & Val(BranchCode) & "='Y' from LOANSELFCLOSEDETAILS A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlTN.ExecuteNonQuery()

                ' Flags the source rows whose keys are in the snapshot and stamps them with the
                ' current date and time.
                StrsqlN.CommandText = "Update LOANSELFCLOSEDETAILS set Transfered='Y',TransferedDate='" & Format(Now, "dd/MMM/yyyy") & "',TransferedTime='" & Format(Now, "HH:mm:ss") & "' from LOANSELFCLOSEDETAILS A,CentralizedData B  with (NoLock) Where isnull(B.Transfered,'')<>'Y' and isnull(a.branch,0)=isnull(b.branch,0) and isnull(a.yearcontrol,'')=isnull(b.yearcontrol,'') and isnull(a.LOANNO,'')=isnull(b.LOANNO,'') and isnull(a.refno,0)=isnull(b.refno,0) "
                StrsqlN.ExecuteNonQuery()

                TRANS.Commit()
                MAINS.Commit()
            Catch EX As Exception
                Try
                    If Cond > 0 Then RollbackBoth(TRANS, MAINS)
                    ' Logs under the module name LOANSELFCLOSEDETAILSDOWNLOAD.
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANSELFCLOSEDETAILSDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now(), "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                Catch EX1 As Exception
                    SKCREATE1("INSERT INTO ERRTABLE (Module,MESSAGE,UPDATED,UPTIME) VALUES('LOANSELFCLOSEDETAILSDOWNLOAD','" & BranchCode & "-" & SKERRMSG(Trim(Mid(Err.Description, 1, 400))) & "','" & Format(Now(), "dd/MMM/yyyy") & "','" & System.DateTime.Now.ToLongTimeString & "')", MainCon)
                End Try
            End Try
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns the text before the first apostrophe, so "Invalid object name 'X'." becomes "Invalid
    ''' object name "; text with no apostrophe, including an empty string, is returned unchanged.
    ''' </summary>
    Private Function SKERRMSG(ByVal STRSTR As String) As String
        If InStr(STRSTR, "'") > 0 Then
            SKERRMSG = Mid(STRSTR, 1, InStr(STRSTR, "'") - 1)
        Else
            SKERRMSG = STRSTR
        End If
    End Function
#Region "Variable Decleration"
#End Region

    Private Sub TxtTotSalesG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotSalesG.TextChanged

    End Sub

    ''' <summary>
    ''' Paired with cboMetal_Leave, which calls BackColorSk with 0 instead of 1.
    ''' </summary>
    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter moves focus to CmdView instead of choosing an item.
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with metal names and codes from the Metal table through MainCon
            ' and replaces cboMetal with the control that FillComboBox returns.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub
End Class
