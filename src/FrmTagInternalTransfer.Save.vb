' Transfers the tags listed in MsfTransfer as one internal issue: it reserves the next reference
' and issue numbers in BControl, marks each live tag in Taged and TagStone as issued, and inserts
' a fresh copy of each as a received row under its new product and sub-product. Both database
' connections run their own transaction, and both are committed only if every step succeeds.
' Per-node work tables in the report database carry the tag list and the copied rows between
' steps. After a save, labels can be reprinted tag by tag, and the form is then reset.
Imports System.Data.SqlClient
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub save()
        Dim tran1 As System.Data.SqlClient.SqlTransaction
        Dim tran2 As System.Data.SqlClient.SqlTransaction
        Dim Err1 As Integer
        Dim cn1 As SqlConnection, cn2 As SqlConnection
        Dim cmdMainDB As SqlCommand, cmdTranDB As SqlCommand
        Dim YearControl As String = ""
        Dim sqlread As SqlDataReader, Sqlread1 As SqlDataReader
        Dim I As Double
        Dim Invno As Long
        Dim Row As Integer
        Dim J As Integer
        Dim K As Integer
        Dim strstate As String = ""
        Dim W As Integer = 0
        Dim strModify As String = ""

        ' Answering No leaves the method without touching either database.
        SkCon = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.ANAND")
        If SkCon = MsgBoxResult.Yes Then
            Err1 = 0
            ' Any runtime error from here jumps to ErrHand, which shows the message and goes on to
            ' the rollback and close block.
            On Error GoTo ErrHand
            cn1 = New SqlConnection(conset.MainStr)
            cn2 = New SqlConnection(conset.TranStr)
            cn1.Open()
            cn2.Open()
            cmdMainDB = New SqlCommand("Select * from sysobjects", cn1)
            sqlread = cmdMainDB.ExecuteReader
            If Not sqlread.IsClosed Then sqlread.Close()
            tran2 = cn2.BeginTransaction
            ' The update lock is held by tran2 until it commits or rolls back, so the numbers read
            ' here stay reserved for this save.
            cmdTranDB = New SqlCommand("select * from Bcontrol with (updlock)", cn2, tran2)
            Sqlread1 = cmdTranDB.ExecuteReader
            ' Both numbers default to 1 when BControl has no row or the column is NULL. Otherwise
            ' each is the stored value plus one, so a RefNo of 41 gives I = 42.
            I = 1
            Invno = 1

            If Sqlread1.Read Then
                YearControl = IIf((Sqlread1("YearControl") & "") = "", "", Sqlread1("YearControl"))
                If Not Sqlread1("RefNo") Is System.DBNull.Value Then I = Sqlread1("RefNo") + 1
                If Not Sqlread1("InternalStkIssNo") Is System.DBNull.Value Then Invno = Sqlread1("InternalStkIssNo") + 1
            End If
            If Not Sqlread1.IsClosed Then Sqlread1.Close()
            tran1 = cn1.BeginTransaction
            ' Err1 = 1 means both transactions now exist, so from here any failure or GoTo Last
            ' rolls both back.
            Err1 = 1
            cmdMainDB.Transaction = tran1
            cmdTranDB.CommandText = "update BControl set RefNo=" & Val(I) & ",InternalStkIssNo=" & Invno
            cmdTranDB.ExecuteNonQuery()
            cmdTranDB.CommandTimeout = 720
            cmdMainDB.CommandTimeout = 720
            ' The work tables carry the node id in their names, so each workstation keeps its own
            ' set.
            conset.SKCLEAR("SKTagTransfer" & Trim(conset.Node_ID), conset.RepTranCon)
            conset.SKCLEAR("SKTagTransferTaged" & Trim(conset.Node_ID), conset.RepTranCon)
            conset.SKCLEAR("SKTagTransferTagStone" & Trim(conset.Node_ID), conset.RepTranCon)
            If Not conset.SKCREATE("Create Table SKTagTransfer" & Trim(conset.Node_ID) & "(TagID Varchar(100),Branch int,ProCode int,SubCode int)", conset.RepTranCon) Then
                MsgBox("Create Error")
                GoTo Last
            End If
            strModify = ""
            ' Column 1 is the tag id, 13 the branch, 11 the new product code and 12 the new
            ' sub-product code. Rows with a blank tag are skipped.
            With MsfTransfer ' -----SITEM
                For Row = 1 To .Rows.Count - 1
                    If Trim(.Item(Row, 1) & "") <> "" Then
                        If Trim(strModify) <> "" Then strModify = strModify & " union "
                        ' Each row becomes one literal Select joined by union, and quotes in the
                        ' tag are doubled, so A'1 becomes 'A''1'. Empty numeric cells go in as 0
                        ' through Val.
                        strModify = strModify & " Select '" & Replace(Trim(.Item(Row, 1) & ""), "'", "''") & "' TagID," & Val(Trim(.Item(Row, 13) & "")) & " Branch," & Val(Trim(.Item(Row, 11) & "")) & " ProCode," & Val(Trim(.Item(Row, 12) & "")) & " SubCode "
                        ' Batches are sent once the text passes 10000 characters, and the
                        ' remainder is sent after the loop.
                        If Len(strModify) > 10000 Then
                            If Not conset.SKCREATE("insert into SKTagTransfer" & Trim(conset.Node_ID) & " " & strModify & " ", conset.RepTranCon) Then
                                MsgBox("Create Error")
                                GoTo Last
                            End If
                            strModify = ""
                        End If
                    End If
                Next
                If Trim(strModify) <> "" Then
                    If Not conset.SKCREATE("insert into SKTagTransfer" & Trim(conset.Node_ID) & " " & strModify & " ", conset.RepTranCon) Then
                        MsgBox("Create Error")
                        GoTo Last
                    End If
                    strModify = ""
                End If
            End With
            ' Select into creates the copy table, so it must not already exist. Only rows that are
            ' not deleted and not yet issued (IDate empty) are copied.
            StrColumn = "Select A.* into " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " from Taged A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            StrColumn = "Select A.* into " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " from TagStone A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            ' The copies take the product and sub-product chosen in the grid, matched on tag id
            ' and branch.
            StrColumn = "UpDate " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " Set ProCode=B.ProCode,SubCode=B.SubCode from " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            StrColumn = "UpDate " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " Set ProCode=B.ProCode,SubCode=B.SubCode from " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            ' Wastage, making and hallmark rates are looked up from HMMCWastage by size,
            ' sub-product, tag type, and a weight range that includes both ends. Copies with an
            ' order or repair number keep their own rates.
            cmdTranDB.CommandText = "update " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " set WasPer=B.WasPer,WasFix=B.WasFix,WasPcs=B.WasPcs,WasGm=B.WasGm,MCPer=B.MCPer,MCFix=B.MCFix,MCPcs=B.MCPcs,MCGm=B.MCGm,HMPer=B.HMPer,HMFix=B.HMFix,HMPcs=B.HMPcs,HMGm=B.HMGm from " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " A, " & conset.MAINDB & ".Dbo.HMMCWastage B where isnull(A.sizecode,0)=isnull(B.sizecode,0)  and A.SubCode=B.SubCode and A.NetWeight between B.FromWeight and B.ToWeight  and isnull(A.TagType,0)=isnull(B.TagType,0) and ISNULL(B.de,'')<>'Y' and isnull(A.OrderRepairNo,'')='' "
            cmdTranDB.ExecuteNonQuery()

            ' The copies are turned into received rows. Issue and dispatch fields are cleared, the
            ' flag is set to ISR and RDate is set to the form date. The time is not zero-padded,
            ' so 9:05:07 is written as 9:5:7.
            StrColumn = "UpDate " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " Set TmpRno=0,Btype='',LrNo=Null,No_Bags=Null,FormType=Null,FormNo=Null,LRDate=Null,TransPort=Null,SendRefNo=Null,Transfered='',TrayNo=0,TrayUpStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",TrayUpDate='" & Now.ToString("dd/MMM/yyyy") & "',TrayUpTime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "',RDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',flag='ISR',IBranch=Null,IRefNo=Null,IYearControl=Null,SalesMan=Null,RecIssno=Null,IStaff=Null,IType=Null,IDate=Null,TransBranch=Null,TransCompCode=Null "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            StrColumn = "UpDate " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " Set TmpRno=0,Btype='',LrNo=Null,No_Bags=Null,FormType=Null,FormNo=Null,LRDate=Null,TransPort=Null,SendRefNo=Null,Transfered='',TrayNo=0,TrayUpStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",TrayUpDate='" & Now.ToString("dd/MMM/yyyy") & "',TrayUpTime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "',RDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',flag='ISR',IBranch=Null,IRefNo=Null,IYearControl=Null,SalesMan=Null,RecIssno=Null,IStaff=Null,IType=Null,IDate=Null,TransBranch=Null,TransCompCode=Null"
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()

            ' The originals are marked as issued with type ISI, the new issue number and reference
            ' number, and today's stamp. Because IDate is now set, they no longer pass the
            ' unissued filters.
            cmdTranDB.CommandText = "UpDate Taged Set Transfered='',IBranch=A.Branch,TCuscode=0,IDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',Itype='ISI',RecIssNo=" & Invno & ",IYearControl='" & Replace(YearControl, "'", "''") & "',IRefNo=" & I & ",INode_Id='" & Trim(conset.Node_ID) & "',IUpDated='" & Now.ToString("dd/MMM/yyyy") & "',IUpTime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "',IStaff=" & Val(Me.lblUserCode.Text) & ",SalesMan=0 from Taged A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.ExecuteNonQuery()
            cmdTranDB.CommandText = "UpDate TagStone Set Transfered='',IBranch=A.Branch,TCusCode=0,IDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',Itype='ISI',RecIssNo=" & Invno & ",IYearControl='" & Replace(YearControl, "'", "''") & "',IRefNo=" & I & ",INode_Id='" & Trim(conset.Node_ID) & "',IUpDated='" & Now.ToString("dd/MMM/yyyy") & "',IUpTime='" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) & "',IStaff=" & Val(Me.lblUserCode.Text) & ",SalesMan=0 from TagStone A inner Join " & conset.RepTranDB & ".Dbo.SKTagTransfer" & Trim(conset.Node_ID) & " B on isnull(A.TagID,'')=isnull(B.TagID,'') and isnull(A.Branch,0)=isnull(B.Branch,0) where isnull(A.De,'')<>'Y' and isnull(A.IDate,'')='' "
            cmdTranDB.ExecuteNonQuery()
            ' The later inserts use Select *, so Rno is removed from both copies before their
            ' columns are matched against Taged and TagStone.
            StrColumn = "Alter Table " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " Drop Column Rno "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()

            StrColumn = "Alter Table " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " Drop Column Rno "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            ' The copies still have IDate NULL after the reset, so they pass this filter and are
            ' added as new rows alongside the issued originals.
            StrColumn = "Insert into Taged Select * from " & conset.RepTranDB & ".Dbo.SKTagTransferTaged" & Trim(conset.Node_ID) & " where isnull(De,'')<>'Y' and isnull(IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
            StrColumn = "Insert into TagStone Select * from " & conset.RepTranDB & ".Dbo.SKTagTransferTagStone" & Trim(conset.Node_ID) & " where isnull(De,'')<>'Y' and isnull(IDate,'')='' "
            cmdTranDB.CommandText = StrColumn
            cmdTranDB.ExecuteNonQuery()
' Normal flow also falls into this label. An empty error description sends it on to the commit.
ErrHand:
            If Trim(Err.Description) = "" Then GoTo NoErrHand
            MsgBox(Err.Description)
Last:
            ' Until Err1 is set, no rollback runs, and the connections are simply closed.
            If Err1 = 1 Then
                tran2.Rollback()
                tran1.Rollback()
            End If
            If cn1 IsNot Nothing Then cn1.Close()
            If cn2 IsNot Nothing Then cn2.Close()
            Exit Sub
NoErrHand:
            ' tran1 is committed before tran2, and the BControl lock is released when tran2
            ' commits.
            tran1.Commit()
            tran2.Commit()
            Err1 = 0
            cn1.Close()
            cn2.Close()
            ' Each listed tag is fed through the bar-code key handler in grid order, as if it had
            ' been typed and Enter pressed.
            If MsgBox("Internal Transfer Success, Are You BarCode Print", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground, "K.Anand") = MsgBoxResult.Yes Then
                For J = 1 To MsfTransfer.Rows.Count - 1
                    If Trim(MsfTransfer.Item(J, 1) & "") <> "" Then
                        Me.TxtTagNo.Text = Trim(MsfTransfer.Item(J, 1) & "")
                        Me.TxtBarTagNo.Text = Trim(Me.TxtTagNo.Text) : TxtBarTagNo_KeyDown(TxtBarTagNo, conset.E1)
                        ' These empty loops run 500 × 1,000,000 iterations after each tag before
                        ' the next one is sent.
                        For K = 1 To 500
                            For W = 1 To 1000000

                            Next
                        Next
                    End If
                Next
            End If
            ' The form is reset through the Add button handler whether or not labels were printed.
            Call CmdAdd_Click(Me.CmdAdd, conset.SKClick)
        End If

    End Sub

End Class
