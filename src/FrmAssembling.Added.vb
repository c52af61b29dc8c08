Imports System.Data.SqlClient
' The member of FrmAssembling that the first commit lacks: the save that cmdSave_Click calls once
' its checks pass. Old items kept at separating are issued to the smith with part-sold tags (and,
' without barcodes, transfers back to old stock and untagged pieces) to be assembled. It writes
' what the screen's own show, modify and old-item list read: MeltingTrans issue lines (Flag
' 'ASSE', BType 'SEP', RecIss 'I') against the separating bill they came from, so that the old
' stock falls by what was issued; transfers back as MeltingTrans receipts (Flag 'AOLD', BType
' 'SEP'); tags and untagged pieces as LotTrans lines (BType 'PTA', 'PNT'), the tag's sale marked
' taken; all under AssemblyNo.
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        If RadioNew.Checked = False Then MsgBox("Not Allow Edit") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "A.Ramesh") = MsgBoxResult.No Then MsgBox("No Record Save") : Exit Sub
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        Dim AssNo As Long = 1, RefNo As Double = 1, YrCont As String = ""
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim IssBranch As Integer = Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
        Dim I As Integer = 0
        Dim Connect As SqlConnection = Nothing
        On Error GoTo ErrSave
        Dim Rd As SqlDataReader = SKDATA("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If Rd.Read Then
            If Not IsDBNull(Rd.Item("AssemblyNo")) Then AssNo = Val(Rd.Item("AssemblyNo")) + 1
            If Not IsDBNull(Rd.Item("RefNo")) Then RefNo = Val(Rd.Item("RefNo")) + 1
            YrCont = Rd.Item("YearControl") & ""
        End If
        Rd.Close()
        Connect = New SqlConnection(TranStr)
        Connect.Open()
        TRANS = Connect.BeginTransaction
        I = 1
        Dim Cmd As New SqlCommand("Update Bcontrol set AssemblyNo=" & AssNo & ",RefNo=" & RefNo, Connect, TRANS)
        Cmd.ExecuteNonQuery()
        With Cmd.Parameters
            .AddWithValue("@SettBillNo", "AS" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & AssNo & "-" & YrCont & Branch)
            .AddWithValue("@YearControl", YrCont)
            .AddWithValue("@RDate", Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            .AddWithValue("@Metal", MetalCode)
        End With
        Dim Sett As String = "de,Entrypoint,RDate,Branch,IssBranch,CusCode,SettBillNo,SettRecIssNo,SettRefNo,SettYearControl,SettBranch"
        Dim SettValues As String = "'N','ASSEMBLING',@RDate," & Branch & "," & IssBranch & "," & Smith & ",@SettBillNo," & AssNo & "," & RefNo & ",@YearControl," & Branch
        ' The old items issued, each against the separating bill it was kept under.
        With MsfOldItem
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 5) & "") > 0 Then
                    Cmd.CommandText = "insert into MeltingTrans(" & Sett & ",Flag,BType,RecIss,BillNo,RecIssNo,RefNo,YearControl,BillDate,Metal,Procode,Purity,SubCode,CategoryCode,MetalType,Weight,Pieces,CurWeight,CurPieces,IntLineSet) values (" & SettValues & ",'ASSE','SEP','I','" & _
                        Replace(Trim(.Item(R, 7) & ""), "'", "''") & "'," & Val(.Item(R, 6) & "") & "," & Val(.Item(R, 10) & "") & ",'" & Replace(Trim(.Item(R, 9) & ""), "'", "''") & "'," & IIf(IsDate(.Item(R, 8)), "'" & Format(.Item(R, 8), "dd/MMM/yyyy") & "'", "Null") & ",'" & _
                        Replace(Trim(.Item(R, 1) & ""), "'", "''") & "'," & Val(.Item(R, 3) & "") & "," & Format(Val(.Item(R, 11) & ""), "0.00") & "," & Val(.Item(R, 14) & "") & ",'" & Replace(Trim(.Item(R, 15) & ""), "'", "''") & "','" & Replace(Trim(.Item(R, 16) & ""), "'", "''") & "'," & _
                        Format(Val(.Item(R, 5) & ""), "0.000") & "," & Val(.Item(R, 13) & "") & "," & Format(Val(.Item(R, 4) & ""), "0.000") & "," & Val(.Item(R, 12) & "") & "," & R & ")"
                    Cmd.ExecuteNonQuery()
                End If
            Next
        End With
        ' Transfers back to old stock, kept under this bill.
        With MsfTransfer
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 2) & "") > 0 Then
                    Cmd.CommandText = "insert into MeltingTrans(" & Sett & ",Flag,BType,RecIss,BillNo,RecIssNo,RefNo,YearControl,BillDate,Metal,Procode,Purity,SubCode,CategoryCode,MetalType,Weight,Pieces,IntLineSet) values (" & SettValues & ",'AOLD','SEP','R',@SettBillNo," & AssNo & "," & RefNo & ",@YearControl,@RDate,@Metal," & _
                        Val(.Item(R, 4) & "") & "," & Format(Val(.Item(R, 5) & ""), "0.00") & "," & Val(.Item(R, 6) & "") & ",'" & Replace(Trim(.Item(R, 7) & ""), "'", "''") & "','" & Replace(Trim(.Item(R, 8) & ""), "'", "''") & "'," & Format(Val(.Item(R, 2) & ""), "0.000") & "," & Val(.Item(R, 3) & "") & "," & R & ")"
                    Cmd.ExecuteNonQuery()
                End If
            Next
        End With
        Dim Lot As String = "de,IDate,BillNo,RecIssNo,RefNo,YearControl,Branch,IssBranch,Metalcode,Maker"
        Dim LotValues As String = "'N',@RDate,@SettBillNo," & AssNo & "," & RefNo & ",@YearControl," & Branch & "," & IssBranch & ",@Metal," & Smith
        ' The part-sold tags chosen, and their sales marked taken.
        With MsfTaged
            For R As Integer = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(R, 1) & "")) = "Y" Then
                    Cmd.CommandText = "insert into LotTrans(" & Lot & ",BType,TagId,SubCode,Piece,GrsWeight,StoneWeight,NetWeight,PRefNo,PYearControl,PBillNo,PBranch,PRecIssNo,PRdate,IntLineSet) values (" & LotValues & ",'PTA','" & _
                        Replace(Trim(.Item(R, "TagId") & ""), "'", "''") & "'," & Val(.Item(R, "SubCode") & "") & "," & Val(.Item(R, "Qty") & "") & "," & Format(Val(.Item(R, "GrossWt") & ""), "0.000") & "," & Format(Val(.Item(R, "StoneWt") & ""), "0.000") & "," & Format(Val(.Item(R, "NetWt") & ""), "0.000") & "," & _
                        Val(.Item(R, "RefNo") & "") & ",'" & Replace(Trim(.Item(R, "YearControl") & ""), "'", "''") & "','" & Replace(Trim(.Item(R, "BillNo") & ""), "'", "''") & "'," & Val(.Item(R, "Branch") & "") & "," & Val(.Item(R, "BillNos") & "") & ",'" & Format(.Item(R, "RDate"), "dd/MMM/yyyy") & "'," & R & ")"
                    Cmd.ExecuteNonQuery()
                    Cmd.CommandText = "UpDate sales Set MelNo=@SettBillNo,MelRefNo=" & RefNo & " where TagId='" & Replace(Trim(.Item(R, "TagId") & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(R, "BillNo") & ""), "'", "''") & "' and RefNo=" & Val(.Item(R, "RefNo") & "") & " and isnull(de,'')<>'Y' and isnull(MelRefNo,0)=0"
                    Cmd.ExecuteNonQuery()
                End If
            Next
        End With
        ' The untagged pieces.
        With MsfNonTaged
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 4) & "") > 0 Then
                    Cmd.CommandText = "insert into LotTrans(" & Lot & ",BType,TagId,SubCode,Piece,GrsWeight,StoneWeight,NetWeight,IntLineSet) values (" & LotValues & ",'PNT','" & Replace(Trim(.Item(R, 1) & ""), "'", "''") & "'," & _
                        Val(.Item(R, 7) & "") & "," & Val(.Item(R, 3) & "") & "," & Format(Val(.Item(R, 4) & ""), "0.000") & "," & Format(Val(.Item(R, 5) & ""), "0.000") & "," & Format(Val(.Item(R, 6) & ""), "0.000") & "," & R & ")"
                    Cmd.ExecuteNonQuery()
                End If
            Next
        End With
ErrSave:
        If Trim(Err.Description) <> "" Then
            If I = 1 Then TRANS.Rollback()
            MsgBox(Err.Description)
            Err.Clear()
            Exit Sub
        End If
        TRANS.Commit()
        Connect.Close()
        MsgBox("Assembling No : " & AssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Ramesh")
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>Enter takes the smith and goes to the old items; F1 lists the smiths of the metal.</summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("invalid Smith") : Exit Sub
            MsfOldItem.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal_KeyDown(CboMetal, New KeyEventArgs(Keys.Enter))
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Delete (Button3), in Modify: the assembling chosen in the list is marked deleted, which
    ''' gives its old items back to the old stock, and its tags' sales are free again.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If RadioModify.Checked = False Or MsfShow.Row < 1 Then MsgBox("Not Allow Delete") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "A.Ramesh") = MsgBoxResult.No Then MsgBox("No Record Delete") : Exit Sub
        Dim RefNo As Double = Val(MsfShow.Item(MsfShow.Row, "SettRefNo") & "")
        Dim AssNo As Double = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
        Dim Connect As New SqlConnection(TranStr)
        Connect.Open()
        Dim Tran As SqlTransaction = Connect.BeginTransaction
        Try
            Dim Cmd As New SqlCommand("", Connect, Tran)
            Cmd.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""))
            Cmd.Parameters.AddWithValue("@Dated", Now.ToString("dd/MMM/yyyy"))
            Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.CommandText = "update MeltingTrans set de='Y',DelReason='DELETE',Transfered='',DeDated=@Dated,DeTime=@Time,DeStaff=" & Val(MainForm.lblUserCode.Text) & " where Entrypoint='ASSEMBLING' and SettRefNo=" & RefNo & " and SettRecIssNo=" & AssNo & " and SettYearControl=@YearControl and isnull(de,'')<>'Y'"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update sales set MelNo='',MelRefNo=0 where MelRefNo=" & RefNo & " and MelNo in(select BillNo from LotTrans where RefNo=" & RefNo & " and RecIssNo=" & AssNo & " and YearControl=@YearControl and BType='PTA')"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update LotTrans set de='Y' where RefNo=" & RefNo & " and RecIssNo=" & AssNo & " and YearControl=@YearControl and BType in('PTA','PNT') and isnull(de,'')<>'Y'"
            Cmd.ExecuteNonQuery()
            Tran.Commit()
        Catch ex As Exception
            Tran.Rollback()
            MsgBox(ex.Message)
            Exit Sub
        Finally
            Connect.Close()
        End Try
        MsgBox("Delete Success")
        RadioNew.Checked = True
        RadioNew_Click(RadioNew, SKClick)
    End Sub
End Class
