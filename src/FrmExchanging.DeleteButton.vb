' Deletes an edited exchange entry, after a login check and a Yes/No prompt. It first reads the
' current exchange number, reference number and year control from BControl. Then, in one SQL
' transaction, it soft-deletes the Testing, Melting, MeltingTrans, Collection and DPurchase rows
' tied to the row selected in MsfShow, and unlinks the Melting entries settled against that
' exchange. It then settles the Melting row selected in MsfMeltNo against a new bill number. Any
' runtime error jumps to ErrDelete, which rolls back once the transaction has begun; otherwise it
' commits and resets the form through the RadioNew click handler.
Imports System.Data.SqlClient
Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The click does nothing unless the form is in modify mode.
        If RadioModify.Checked = False Then Exit Sub
        Dim I As Integer
        Dim J As Integer
        J = 0
        ' Val of the login label gives 0 when it is empty or not numeric, so no user code means no
        ' delete. The same code is stamped into DeStaff and EdiStaff below.
        If Val(MainForm.lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu")
            Exit Sub
        End If
        Dim RefNo As Double
        Dim DupPan As SqlDataReader
        Dim SetRd As SqlDataReader
        Dim ComBack As SqlCommand
        Dim YrCont As String
        YrCont = ""
        ' Answering No shows a notice and leaves before any database work.
        If MsgBox("Do You Want Delete", vbYesNo, "P.Raman") = vbNo Then MsgBox("No Record Delete", vbInformation + vbMsgBoxSetForeground, "P.Raman") : Exit Sub
        ' From here any runtime error jumps to ErrDelete. That label also runs when the code falls
        ' through normally, and then it commits.
        On Error GoTo ErrDelete
        DupPan = SKDATA("Select * from BControl", TranCon)
        ' These defaults of 0 and RefNo 1 stay in place when BControl has no row or the columns
        ' are null.
        TxtRecIssNo.Text = 0
        RefNo = 1
        If DupPan.Read Then
            If Not IsDBNull(DupPan.Item("ExchangingNo")) Then
                TxtRecIssNo.Text = Val(DupPan.Item("ExchangingNo"))
            End If
        End If
        If DupPan.IsClosed = False Then DupPan.Close()
        Dim Tran As SqlTransaction
        Dim ConnectionStr As String = TranStr
        Dim Connect As SqlConnection = New SqlConnection(ConnectionStr)
        Connect.Open()
        ComBack = New SqlCommand("select * from Bcontrol", Connect)
        ' This second read, on the transaction's own connection, replaces the first read's number.
        ' It also supplies RefNo and YrCont, which build the new settlement on Melting.
        SetRd = ComBack.ExecuteReader

        If SetRd.Read Then
            If Not IsDBNull(SetRd.Item("ExchangingNo")) Then
                TxtRecIssNo.Text = Val(SetRd.Item("ExchangingNo"))
            End If

            If Not IsDBNull(SetRd.Item("RefNo")) Then
                RefNo = Val(SetRd.Item("RefNo"))
            End If
            ' A null or empty YearControl leaves YrCont as an empty string.
            YrCont = IIf(SetRd.Item("YearControl") & "" = "", "", SetRd.Item("YearControl"))
        End If
        I = 0
        ' The reader is closed before the transaction starts, because by default an open reader
        ' blocks other commands on the same connection.
        If SetRd.IsClosed = False Then SetRd.Close()
        Tran = Connect.BeginTransaction
        ' I=1 marks that Tran exists, so ErrDelete rolls back only when there is a transaction to
        ' roll back.
        I = 1
        ComBack.Transaction = Tran
        ' Rows are flagged de='Y' with reason EDIT and a staff and time stamp rather than removed,
        ' and isnull(de,'')<>'Y' leaves rows already deleted untouched. The time is not
        ' zero-padded, so 9:05:07 is stored as 9:5:7. Each key comes from the current MsfShow row,
        ' with single quotes doubled in the text keys.
        ComBack.CommandText = "update Testing set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Exchanging'"
        ComBack.ExecuteNonQuery()
        ComBack.CommandText = "update Melting set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Exchanging'"
        ComBack.ExecuteNonQuery()
        ' Melting entries settled to this exchange are matched on SettDate rather than RDate.
        ' Their settlement fields are cleared, not flagged deleted, so they can be settled again.
        ComBack.CommandText = "update Melting set SettRefNo=0,SettRecIssNo=0,SettDate=Null,SettBillNo=Null,SettYearControl='',SettBranch=Null,Transfered='',EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',EdiStaff=" & Val(MainForm.lblUserCode.Text) & " where SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and SettDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Melting' "
        ComBack.ExecuteNonQuery()

        ComBack.CommandText = "update MeltingTrans set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where SettBillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SettRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SettYearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and SettBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Exchanging'"
        ComBack.ExecuteNonQuery()
        ' Collection and DPurchase are matched on their own BillNo, RefNo, RecIssNo, YearControl
        ' and Branch columns, not on the Sett-prefixed ones.
        ComBack.CommandText = "update Collection set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Exchanging'"
        ComBack.ExecuteNonQuery()
        ComBack.CommandText = "update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(MainForm.lblUserCode.Text) & " where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Exchanging'"
        ComBack.ExecuteNonQuery()
        ' SettBillNo is "EX", then the counter text after the backtick, the exchange number, "-",
        ' YrCont and the branch number. For example, counter "Main`A", number 12, YrCont "Y1" and
        ' branch "North`3" give "EXA12-Y13". With no backtick, InStr gives 0 and the whole text is
        ' used.
        ComBack.CommandText = "update Melting set SettRefNo=" & RefNo & ",SettRecIssNo=" & Val(TxtRecIssNo.Text) & ",SettDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',SettBillNo='EX" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(TxtRecIssNo.Text) & "-" & Replace(YrCont, "'", "''") & (Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))) & "',SettYearControl='" & Replace(YrCont, "'", "''") & "',SettBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",Transfered='' where BillNo='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "MeltingNo") & "") & " and YearControl='" & Replace(Trim(MsfMeltNo.Item(MsfMeltNo.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfMeltNo.Item(MsfMeltNo.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfMeltNo.Item(MsfMeltNo.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and EntryPoint='Melting' "
        ComBack.ExecuteNonQuery()
' An empty Err.Description means every update ran, so the transaction is committed.
ErrDelete: If Trim(Err.Description) <> "" Then
            If I = 1 Then Tran.Rollback()
            MsgBox(Err.Description)
        Else
            Tran.Commit()
            MsgBox("Delete Success")
            RadioNew.Focus()
            RadioNew_Click(RadioNew, SKClick)
        End If
        ' This runs on both paths. Connect and ComBack are still Nothing when the error came
        ' before they were created.
        If ComBack IsNot Nothing Then ComBack.Dispose()
        If Connect IsNot Nothing Then Connect.Close()
    End Sub

End Class
