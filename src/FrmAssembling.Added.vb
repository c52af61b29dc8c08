' Save takes AssemblyNo and RefNo from this year's BControl, each one past the stored value, and
' writes both back as the first step of one transaction on TranStr. It then inserts every grid's
' lines through the same command, each line copied from one of two base dictionaries that hold the
' bill number, date, branches and smith. Any error jumps to ErrSave. Button3 undoes a saved
' assembling in one transaction, matching on its settlement reference, number and year control.
' Both routines end by putting the screen back in New.
Imports System.Data.SqlClient
' The save of FrmAssembling that cmdSave_Click calls once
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
        ' The party text ends with the code after a backtick: for "KUMAR`12", InStr finds the
        ' backtick at 6 and Val("12") gives 12. Without a backtick, InStr returns 0, Mid starts at
        ' 1 and Val reads the whole name, which gives 0 for a name that begins with a letter.
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        Dim AssNo As Long = 1, RefNo As Double = 1, YrCont As String = ""
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim IssBranch As Integer = Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
        Dim I As Integer = 0
        Dim Connect As SqlConnection = Nothing
        On Error GoTo ErrSave
        ' The values read are the last numbers used, so AssemblyNo 14 makes this assembling 15.
        ' AssNo and RefNo stay 1 when there is no row or the column is null.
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
        ' The counters are written before any line, inside the transaction, so a rollback also
        ' takes back the numbers.
        Dim Cmd As New SqlCommand("Update Bcontrol set AssemblyNo=@AssNo,RefNo=@RefNo", Connect, TRANS)
        Cmd.Parameters.AddWithValue("@AssNo", AssNo)
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        Cmd.ExecuteNonQuery()
        ' Counter code 01, number 15, year control 2627 and branch 2 give AS0115-26272.
        Dim SettBillNo As String = "AS" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & AssNo & "-" & YrCont & Branch
        Dim RDate As String = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        ' Button3 later finds these lines by the Sett* columns and Entrypoint ASSEMBLING.
        Dim Sett As New Dictionary(Of String, Object) From {{"de", "N"}, {"Entrypoint", "ASSEMBLING"}, {"RDate", RDate}, {"Branch", Branch}, {"IssBranch", IssBranch}, {"CusCode", Smith},
            {"SettBillNo", SettBillNo}, {"SettRecIssNo", AssNo}, {"SettRefNo", RefNo}, {"SettYearControl", YrCont}, {"SettBranch", Branch}}
        Dim V As Dictionary(Of String, Object)
        ' The old items issued, each against the separating bill it was kept under.
        With MsfOldItem
            ' Row 0 is the header. Only rows whose issued weight in column 5 is above zero are
            ' written.
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 5) & "") > 0 Then
                    ' Each line copies Sett, so Sett is unchanged for the next row. Because the
                    ' initializer calls Add, a row key that Sett already holds would throw and go
                    ' to ErrSave. The bill, reference, year control and date come from the row's
                    ' separating bill, and a non-date becomes null. Purity is rounded to two
                    ' places, so 91.666 is stored as 91.67.
                    V = New Dictionary(Of String, Object)(Sett) From {{"Flag", "ASSE"}, {"BType", "SEP"}, {"RecIss", "I"}, {"BillNo", Trim(.Item(R, 7) & "")}, {"RecIssNo", Val(.Item(R, 6) & "")},
                        {"RefNo", Val(.Item(R, 10) & "")}, {"YearControl", Trim(.Item(R, 9) & "")}, {"BillDate", IIf(IsDate(.Item(R, 8)), Format(.Item(R, 8), "dd/MMM/yyyy"), DBNull.Value)},
                        {"Metal", Trim(.Item(R, 1) & "")}, {"Procode", Val(.Item(R, 3) & "")}, {"Purity", Val(Format(Val(.Item(R, 11) & ""), "0.00"))}, {"SubCode", Val(.Item(R, 14) & "")},
                        {"CategoryCode", Trim(.Item(R, 15) & "")}, {"MetalType", Trim(.Item(R, 16) & "")}, {"Weight", Val(Format(Val(.Item(R, 5) & ""), "0.000"))}, {"Pieces", Val(.Item(R, 13) & "")},
                        {"CurWeight", Val(Format(Val(.Item(R, 4) & ""), "0.000"))}, {"CurPieces", Val(.Item(R, 12) & "")}, {"IntLineSet", R}}
                    SKInsertRow(Cmd, "MeltingTrans", V)
                End If
            Next
        End With
        ' Transfers back to old stock, kept under this bill.
        With MsfTransfer
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 2) & "") > 0 Then
                    ' A transfer is a receipt under this assembling's own bill, number, reference
                    ' and date, using the screen's MetalCode.
                    V = New Dictionary(Of String, Object)(Sett) From {{"Flag", "AOLD"}, {"BType", "SEP"}, {"RecIss", "R"}, {"BillNo", SettBillNo}, {"RecIssNo", AssNo}, {"RefNo", RefNo},
                        {"YearControl", YrCont}, {"BillDate", RDate}, {"Metal", MetalCode}, {"Procode", Val(.Item(R, 4) & "")}, {"Purity", Val(Format(Val(.Item(R, 5) & ""), "0.00"))},
                        {"SubCode", Val(.Item(R, 6) & "")}, {"CategoryCode", Trim(.Item(R, 7) & "")}, {"MetalType", Trim(.Item(R, 8) & "")}, {"Weight", Val(Format(Val(.Item(R, 2) & ""), "0.000"))},
                        {"Pieces", Val(.Item(R, 3) & "")}, {"IntLineSet", R}}
                    SKInsertRow(Cmd, "MeltingTrans", V)
                End If
            Next
        End With
        Dim Lot As New Dictionary(Of String, Object) From {{"de", "N"}, {"IDate", RDate}, {"BillNo", SettBillNo}, {"RecIssNo", AssNo}, {"RefNo", RefNo}, {"YearControl", YrCont},
            {"Branch", Branch}, {"IssBranch", IssBranch}, {"Metalcode", MetalCode}, {"Maker", Smith}}
        ' The part-sold tags chosen, and their sales marked taken.
        With MsfTaged
            For R As Integer = 1 To .Rows.Count - 1
                If UCase(Trim(.Item(R, 1) & "")) = "Y" Then
                    V = New Dictionary(Of String, Object)(Lot) From {{"BType", "PTA"}, {"TagId", Trim(.Item(R, "TagId") & "")}, {"SubCode", Val(.Item(R, "SubCode") & "")}, {"Piece", Val(.Item(R, "Qty") & "")},
                        {"GrsWeight", Val(Format(Val(.Item(R, "GrossWt") & ""), "0.000"))}, {"StoneWeight", Val(Format(Val(.Item(R, "StoneWt") & ""), "0.000"))}, {"NetWeight", Val(Format(Val(.Item(R, "NetWt") & ""), "0.000"))},
                        {"PRefNo", Val(.Item(R, "RefNo") & "")}, {"PYearControl", Trim(.Item(R, "YearControl") & "")}, {"PBillNo", Trim(.Item(R, "BillNo") & "")}, {"PBranch", Val(.Item(R, "Branch") & "")},
                        {"PRecIssNo", Val(.Item(R, "BillNos") & "")}, {"PRdate", Format(.Item(R, "RDate"), "dd/MMM/yyyy")}, {"IntLineSet", R}}
                    SKInsertRow(Cmd, "LotTrans", V)
                    ' The same command is reused, so the update runs in the transaction. A sale
                    ' whose MelRefNo is already set is left unchanged, so no sale is taken twice.
                    Cmd.CommandText = "UpDate sales Set MelNo=@SettBillNo,MelRefNo=@RefNo where TagId=@TagId and BillNo=@BillNo and RefNo=@PRefNo and isnull(de,'')<>'Y' and isnull(MelRefNo,0)=0"
                    Cmd.Parameters.AddWithValue("@SettBillNo", SettBillNo) : Cmd.Parameters.AddWithValue("@RefNo", RefNo) : Cmd.Parameters.AddWithValue("@TagId", V("TagId"))
                    Cmd.Parameters.AddWithValue("@BillNo", V("PBillNo")) : Cmd.Parameters.AddWithValue("@PRefNo", V("PRefNo"))
                    Cmd.ExecuteNonQuery()
                    ' Each tag's update then starts with only its own parameters.
                    Cmd.Parameters.Clear()
                End If
            Next
        End With
        ' The untagged pieces.
        With MsfNonTaged
            For R As Integer = 1 To .Rows.Count - 1
                If Val(.Item(R, 4) & "") > 0 Then
                    V = New Dictionary(Of String, Object)(Lot) From {{"BType", "PNT"}, {"TagId", Trim(.Item(R, 1) & "")}, {"SubCode", Val(.Item(R, 7) & "")}, {"Piece", Val(.Item(R, 3) & "")},
                        {"GrsWeight", Val(Format(Val(.Item(R, 4) & ""), "0.000"))}, {"StoneWeight", Val(Format(Val(.Item(R, 5) & ""), "0.000"))}, {"NetWeight", Val(Format(Val(.Item(R, 6) & ""), "0.000"))}, {"IntLineSet", R}}
                    SKInsertRow(Cmd, "LotTrans", V)
                End If
            Next
        End With
ErrSave:
        ' Normal flow also reaches ErrSave. An empty Err.Description means no error occurred, so
        ' the transaction is committed.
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
            ' A code of 0 or less is refused; a name with no backtick gives 0.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("invalid Smith") : Exit Sub
            MsfOldItem.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F4 then drops down the list of the combo that has the focus.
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
        ' This number is matched against SettRecIssNo and RecIssNo in all three updates.
        Dim AssNo As Double = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
        Dim Connect As New SqlConnection(TranStr)
        Connect.Open()
        Dim Tran As SqlTransaction = Connect.BeginTransaction
        Try
            Dim Cmd As New SqlCommand("", Connect, Tran)
            Cmd.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "SettYearControl") & ""))
            Cmd.Parameters.AddWithValue("@Dated", Now.ToString("dd/MMM/yyyy"))
            ' The parts are not padded, so 9 h 5 min 3 s is stored as 9:5:3.
            Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            Cmd.Parameters.AddWithValue("@Staff", Val(MainForm.lblUserCode.Text))
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.Parameters.AddWithValue("@AssNo", AssNo)
            ' Only this assembling's lines that are not already deleted are marked, with the date,
            ' time and staff of the delete.
            Cmd.CommandText = "update MeltingTrans set de='Y',DelReason='DELETE',Transfered='',DeDated=@Dated,DeTime=@Time,DeStaff=@Staff where Entrypoint='ASSEMBLING' and SettRefNo=@RefNo and SettRecIssNo=@AssNo and SettYearControl=@YearControl and isnull(de,'')<>'Y'"
            Cmd.ExecuteNonQuery()
            ' A sale is freed when its MelNo is a bill of this assembling's PTA lines.
            Cmd.CommandText = "update sales set MelNo='',MelRefNo=0 where MelRefNo=@RefNo and MelNo in(select BillNo from LotTrans where RefNo=@RefNo and RecIssNo=@AssNo and YearControl=@YearControl and BType='PTA')"
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "update LotTrans set de='Y' where RefNo=@RefNo and RecIssNo=@AssNo and YearControl=@YearControl and BType in('PTA','PNT') and isnull(de,'')<>'Y'"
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
