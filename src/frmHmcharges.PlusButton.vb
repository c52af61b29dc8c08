' Applies a bulk increase or decrease to the wastage (Was*), MC* and HM* columns for every ticked
' combination of party, sub-product, size, branch and tag type within a weight range. After a
' password check and selection checks, it builds a fragment that blanks the per-branch copy
' columns, opens a transaction on conset.TranCon, and runs five nested loops. The innermost loop
' issues UPDATE statements against the HMMCWastage master table, the Taged and NonTaged stock
' tables, or both. Every UPDATE reuses the single command StrSqlT, so the transaction and the
' @Edistaff parameter attached to it once apply to all of them. Any runtime error after the
' confirmation jumps to a handler that rolls back and can restart the whole run from Retry; a
' clean run falls into the same handler, which then commits and clears the form.
Imports System.Data.SqlClient
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    Private Sub CmdPlus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPlus.Click
        ' The prompt is set through shared conset fields before the dialog opens; after ShowDialog
        ' returns, the typed text is read back from conset.MsgReturn by the password check below.
        conset.MsgMessage = "Enter Password"
        conset.MsgTitle = gUsername
        ' FrmMsgBox is used as a default instance, so TxtInput keeps its settings between
        ' showings; the box is emptied before showing, and the masking set here is reset as soon
        ' as the dialog closes.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        conset.MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The password is compared trimmed and upper-cased, so case and surrounding spaces are
        ' ignored. Which password setting is asked for depends on the company code.
        If UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            ' The Then branch is empty, so a match simply continues to the selection checks; a
            ' mismatch leaves before any database work, so nothing is opened or written.
            If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
        Else
            ' Every other company code is checked against the RATEPLUSPASSWORD setting instead,
            ' with the same exit on mismatch.
            If UCase(Trim(conset.MsgReturn)) = UCase(conset.SKPARAMCONTROL("RATEPLUSPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
        End If
        ' At least one target must be chosen: ChkMaster drives the HMMCWastage updates and
        ' ChkStock the Taged and NonTaged updates further down.
        If ChkMaster.Checked = False And ChkStock.Checked = False Then
            MsgBox("Invalid Selection Master and Stock")
            Exit Sub
        End If
        ' For the party list, and likewise for the sub-product, size and branch lists, this check
        ' counts item 0 as well. The loops below treat item 0 as select-all, so ticking only that
        ' item passes here.
        If LstParty.CheckedItems.Count <= 0 Then
            MsgBox("Invalid Party")
            LstParty.Focus()
            Exit Sub
        End If
        If LstProduct.CheckedItems.Count <= 0 Then
            MsgBox("Invalid Product")
            LstProduct.Focus()
            Exit Sub
        End If
        Dim ProVal As Integer = 0
        Dim BrVal As Integer = 0
        ' The sub-product list is read as ListView items and their Checked flags; only "any
        ' ticked" matters, so the loop sets ProVal to 1 at the first ticked item and stops.
        For I = 0 To LstSubProduct.Items.Count - 1
            If LstSubProduct.Items.Item(I).Checked = True Then
                ProVal = 1
                Exit For
            End If
        Next
        If ProVal <= 0 Then
            MsgBox("Invalid SubProduct")
            LstSubProduct.Focus()
            Exit Sub
        End If
        If LstSize.CheckedItems.Count <= 0 Then
            MsgBox("Invalid Size")
            LstSize.Focus()
            Exit Sub
        End If
        ' The same any-ticked test is applied to the branch ListView and recorded in BrVal.
        For I = 0 To LstBranch.Items.Count - 1
            If LstBranch.Items.Item(I).Checked = True Then
                BrVal = 1
                Exit For
            End If
        Next
        If BrVal <= 0 Then
            MsgBox("Invalid Branch")
            LstBranch.Focus()
            Exit Sub
        End If
        ' Tag types have no select-all entry in the loops, so at least one real tag type must be
        ' ticked.
        If LstTagType.CheckedItems.Count <= 0 Then
            MsgBox("Invalid TagType")
            LstTagType.Focus()
            Exit Sub
        End If
        Dim DaBranch As New SqlDataAdapter
        Dim DtBranch As New DataTable

        Dim cmdBr As New SqlCommandBuilder

        Dim conBr As New SqlConnection
        ' The branch list comes from the database named by conset.HeadMainStr, not from the
        ' transaction connection; Fill opens and closes conBr itself.
        conBr.ConnectionString = conset.HeadMainStr
        Dim CopyBranch As String

        ' CopyBranch becomes a SET fragment that blanks BCKUP and one BRn column per branch. For
        ' example, branch codes 1, 2 and 5 give BCKUP='',BR1='',BR2='',BR5='',. The trailing comma
        ' is needed because the adjustment column is appended directly after it.
        CopyBranch = "BCKUP='',"
        DtBranch = New DataTable
        DaBranch = New SqlDataAdapter("Select * from branch with (nolock) Order by BranchCode", conBr)
        cmdBr = New SqlCommandBuilder(DaBranch)
        DaBranch.Fill(DtBranch)
        Dim BrVal1 As Integer = 0
        Do While BrVal1 < DtBranch.Rows.Count
            ' Rows whose BranchCode is 0, or not numeric so that Val returns 0, add no column.
            If Not Val("" & DtBranch.Rows(BrVal1).Item("BranchCode") & "") = 0 Then
                CopyBranch = CopyBranch & "BR" & Val("" & DtBranch.Rows(BrVal1).Item("BranchCode") & "") & "='',"
            End If
            BrVal1 = BrVal1 + 1
        Loop
        Dim TagAdd As Boolean = True
        Dim TmpCommand As Integer = 0, UpdateStock As Boolean = False
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels without touching
        ' the database.
        If MsgBox("Do You Want Save", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, gUsername) = MsgBoxResult.No Then Exit Sub
        If ChkStockUpDate.Checked = True Then
            UpdateStock = True
        End If
        Dim StartTrans As Integer
        ' From here on, every runtime error, including those inside the loops, jumps to L1;
        ' failures in the checks above are not routed there.
        On Error GoTo L1
Retry:
        ' StartTrans tells the L1 handler whether TRANS has been started and can be rolled back;
        ' it is reset to 0 on each retry before the new transaction begins.
        StartTrans = 0
        ' The reader is closed straight away, since an open reader on conset.TranCon would stop
        ' the later commands on that connection from running.
        rss = SKDATA("select * from bcontrol", conset.TranCon)
        If rss.IsClosed = False Then rss.Close()
        StrSql = New SqlCommand("select * from sysobjects", conset.TranCon)
        ' State is Closed (0) only when the connection is shut, so any other state closes it
        ' first. Open on an already open SqlConnection throws, and this sequence makes the
        ' transaction below always start on a freshly opened connection.
        If StrSql.Connection.State Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()
        ' StrSqlT uses the same conset.TranCon connection as StrSql, so this closes and reopens
        ' that connection a second time.
        StrSqlT = New SqlCommand("select * from sysobjects", conset.TranCon)
        If StrSqlT.Connection.State Then StrSqlT.Connection.Close()
        StrSqlT.Connection.Open()
        StrSqlT.ExecuteNonQuery()

        ' From now on, commands on TranCon must carry this transaction. ADO.NET rejects a command
        ' whose Transaction is unset on a connection with a pending local transaction.
        TRANS = conset.TranCon.BeginTransaction
        StartTrans = 1
        ' BControl is read through MainCon, a separate connection, with the table qualified by
        ' TRANDB, so this read runs outside TRANS.
        StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If StrSql.Connection.State Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()
        rss = StrSql.ExecuteReader
        Dim NewRefVal As Double = 0
        Dim YearCode As String = ""
        If rss.Read Then
            If rss("RefNo") Is DBNull.Value = False Then NewRefVal = CDbl(rss("RefNo"))
            YearCode = IIf(rss("YearControl") & "" = "", "", rss("YearControl"))
        End If
        If rss.IsClosed = False Then rss.Close()
        ' StrSqlT is recreated here and kept for every statement to the end of the run; its
        ' sysobjects text is replaced on the next lines.
        StrSqlT = New SqlCommand("select * from sysobjects", conset.TranCon)
        StrSqlT.Transaction = TRANS
        ' Writes back the RefNo value just read as the first statement inside TRANS; a null RefNo
        ' was turned into 0 above and is written as 0.
        StrSqlT.CommandText = "Update Bcontrol set RefNo=" & NewRefVal & ""
        StrSqlT.ExecuteNonQuery()
        ' The @Edistaff parameter is added once and stays on StrSqlT, so every later UPDATE can
        ' use it just by changing CommandText. Adding it again inside the loops would give the
        ' command a duplicate parameter name.
        StrSqlT.Parameters.AddWithValue("@Edistaff", Trim(frmSKSUNMAIN.lblusercode.Text))

        ' Parties, sub-products, sizes, branches and tag types are looped nested in that order,
        ' and the innermost body runs once per ticked combination. For the first four lists, item
        ' 0 is a select-all marker: each loop starts at 1, and ticking item 0 makes every later
        ' item count as ticked. Item 0 itself is never used as a key.
        For cnt = 1 To LstParty.Items.Count - 1
            If LstParty.GetItemChecked(cnt) = True Or LstParty.GetItemChecked(0) = True Then
                'Party Loop
                For psize = 1 To LstSubProduct.Items.Count - 1
                    If LstSubProduct.Items(psize).Checked = True Or LstSubProduct.Items(0).Checked = True Then
                        'Product Loop
                        For vsize = 1 To LstSize.Items.Count - 1
                            If LstSize.GetItemChecked(vsize) = True Or LstSize.GetItemChecked(0) = True Then
                                'Size Loop
                                For OrdNo = 1 To LstBranch.Items.Count - 1
                                    If LstBranch.Items(OrdNo).Checked = True Or LstBranch.Items(0).Checked = True Then
                                        'Branch loop
                                        For ovsize = 0 To LstTagType.Items.Count - 1
                                            If LstTagType.GetItemChecked(ovsize) = True Then
                                                'Overall size Loop
                                                Dim UpdateStrDa, AppStr As String
                                                ' In VB, a Dim without an initializer inside a loop
                                                ' keeps its value from the previous pass, so both
                                                ' strings are cleared explicitly for each
                                                ' combination.
                                                UpdateStrDa = ""
                                                AppStr = ""
                                                'Variable Total_N,s Care
                                                If Not Val(TxtWasPlus.Text) = 0 Then
                                                    ' Only a nonzero wastage increment reaches here, and
                                                    ' it may be negative. The unit in CboWasPlus picks
                                                    ' the column: % adds to WasPer, GM to WasGM, PCS to
                                                    ' WasPcs and FIX to WasFix. Any other unit leaves
                                                    ' UpdateStrDa empty, and no wastage statement runs.
                                                    If UCase((Trim(CboWasPlus.Text))) = "%" Then
                                                        UpdateStrDa = "WasPer=isnull(WasPer,0)+" & Val(TxtWasPlus.Text) & ""
                                                        ' AppStr limits the change to rows that already hold
                                                        ' a positive value and would not fall below zero.
                                                        ' With WasPer 5, an increment of -3 gives 2 and the
                                                        ' row is updated, while -6 would give -1 and the row
                                                        ' is left alone. A row with WasPer 0 or null is
                                                        ' never changed, even by a positive increment.
                                                        AppStr = " and isnull(WasPer,0)>0 and isnull(isnull(WasPer,0)+" & Val(TxtWasPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboWasPlus.Text))) = "GM" Then
                                                        UpdateStrDa = "WasGM=isnull(WasGM,0)+" & Val(TxtWasPlus.Text) & ""
                                                        AppStr = " and isnull(WasGM,0)>0 and isnull(isnull(WasGM,0)+" & Val(TxtWasPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboWasPlus.Text))) = "PCS" Then
                                                        UpdateStrDa = "WasPcs=isnull(WasPcs,0)+" & Val(TxtWasPlus.Text) & ""
                                                        AppStr = " and isnull(WasPcs,0)>0 and isnull(isnull(WasPcs,0)+" & Val(TxtWasPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboWasPlus.Text))) = "FIX" Then
                                                        UpdateStrDa = "WasFix=isnull(WasFix,0)+" & Val(TxtWasPlus.Text) & ""
                                                        AppStr = " and isnull(WasFix,0)>0 and isnull(isnull(WasFix,0)+" & Val(TxtWasPlus.Text) & ",0)>=0"
                                                    End If
                                                    'Variable Total_N,s End
                                                    If Not Trim(UpdateStrDa) = "" Then
                                                        ' The master update goes to HMMCWastage in MAINDB on
                                                        ' the same transactional command; it blanks
                                                        ' Transfered along with the CopyBranch columns on
                                                        ' every row it changes.
                                                        If ChkMaster.Checked = True Then
                                                            'RSS Table Update
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastage set Transfered='',"
                                                            StrSqlT.CommandText = StrSqlT.CommandText & CopyBranch & ""
                                                            ' Each key is the number after the first backtick in
                                                            ' the item text, read with Val: for "Abc`12", InStr
                                                            ' gives 4, Mid from 5 yields "12", and the key is
                                                            ' 12. Rows match on branch, size, sub-product, party
                                                            ' and tag type, with FromWeight anywhere from
                                                            ' TxtFrWt to TxtToWt. Editime is written as unpadded
                                                            ' hour:minute:second, so 9:05:07 becomes 9:5:7.
                                                            StrSqlT.CommandText = StrSqlT.CommandText & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(cnt), InStr(Trim(LstParty.Items(cnt)), "`") + 1))) & " and FromWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & "" & AppStr & ""
                                                            StrSqlT.ExecuteNonQuery()
                                                        End If
                                                        If ChkStock.Checked = True Then
                                                            ' With ChkSize ticked, the stock statements drop the
                                                            ' size filter and hit every size of the sub-product
                                                            ' in the weight range; otherwise they also match
                                                            ' sizecode.
                                                            If ChkSize.Checked = True Then
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                ' Taged rows change only when IDate is null or
                                                                ' empty, and they also get Edi='Y'. Weight is tested
                                                                ' on NetWeight between the two bounds, inclusive.
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                ' NonTaged rows change only where RecIss is 'R';
                                                                ' unlike the Taged update, this statement sets no
                                                                ' Edi flag.
                                                                StrSqlT.ExecuteNonQuery()
                                                            Else
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                ' This is the same Taged update as the ChkSize
                                                                ' branch, plus the sizecode filter for the current
                                                                ' size item.
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                ' This is the same NonTaged update, restricted to
                                                                ' the current size.
                                                                StrSqlT.ExecuteNonQuery()
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                'Total HM,s Care
                                                If Not Val(TxtMCPlus.Text) = 0 Then
                                                    ' Clearing both strings again keeps the wastage
                                                    ' fragment from being reused when the MC unit is not
                                                    ' recognised.
                                                    UpdateStrDa = ""
                                                    AppStr = ""
                                                    ' MC uses the same unit-to-column mapping: % to
                                                    ' MCPer, GM to MCGM, PCS to MCPcs and FIX to MCFix.
                                                    ' Each is guarded by an AppStr that needs a positive
                                                    ' current value and a non-negative result.
                                                    If UCase((Trim(CboMCPlus.Text))) = "%" Then
                                                        UpdateStrDa = "MCPer=isnull(MCPer,0)+" & Val(TxtMCPlus.Text) & ""
                                                        AppStr = " and isnull(MCPer,0)>0 and isnull(isnull(MCPer,0)+" & Val(TxtMCPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboMCPlus.Text))) = "GM" Then
                                                        UpdateStrDa = "MCGM=isnull(MCGM,0)+" & Val(TxtMCPlus.Text) & ""
                                                        AppStr = " and isnull(MCGM,0)>0 and isnull(isnull(MCGM,0)+" & Val(TxtMCPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboMCPlus.Text))) = "PCS" Then
                                                        UpdateStrDa = "MCPcs=isnull(MCPcs,0)+" & Val(TxtMCPlus.Text) & ""
                                                        AppStr = " and isnull(MCPcs,0)>0 and isnull(isnull(MCPcs,0)+" & Val(TxtMCPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboMCPlus.Text))) = "FIX" Then
                                                        UpdateStrDa = "MCFix=isnull(MCFix,0)+" & Val(TxtMCPlus.Text) & ""
                                                        AppStr = " and isnull(MCFix,0)>0 and isnull(isnull(MCFix,0)+" & Val(TxtMCPlus.Text) & ",0)>=0"
                                                    End If
                                                    'HM,s Care End
                                                    If Not Trim(UpdateStrDa) = "" Then
                                                        If ChkMaster.Checked = True Then
                                                            'RSS Table Update
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastage set Transfered='',"
                                                            StrSqlT.CommandText = StrSqlT.CommandText & CopyBranch & ""
                                                            ' Unlike the wastage master update, this filter
                                                            ' needs FromWeight and ToWeight to equal the entered
                                                            ' bounds exactly. With bounds 0 and 10, a row stored
                                                            ' as 0 to 10 is updated but one stored as 2 to 5 is
                                                            ' not, whereas the wastage update would take both.
                                                            StrSqlT.CommandText = StrSqlT.CommandText & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(cnt), InStr(Trim(LstParty.Items(cnt)), "`") + 1))) & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & "" & AppStr & ""
                                                            StrSqlT.ExecuteNonQuery()
                                                        End If
                                                        If ChkStock.Checked = True Then
                                                            ' MC stock rows use the same NetWeight range, the
                                                            ' same Taged and NonTaged conditions, and the same
                                                            ' ChkSize split as the wastage stock updates.
                                                            If ChkSize.Checked = True Then
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                            Else
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                ' These are the size-specific versions of the two MC
                                                                ' stock updates.
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                'Total Hmmcwastage Care
                                                If Not Val(TxtHMPlus.Text) = 0 Then
                                                    ' The HM increment is handled the same way as MC,
                                                    ' starting this block with fresh strings.
                                                    UpdateStrDa = ""
                                                    AppStr = ""
                                                    ' Units map to HMPer, HMGM, HMPcs and HMFix, each
                                                    ' with the same positive-current,
                                                    ' non-negative-result guard.
                                                    If UCase((Trim(CboHMPlus.Text))) = "%" Then
                                                        UpdateStrDa = "HMPer=isnull(HMPer,0)+" & Val(TxtHMPlus.Text) & ""
                                                        AppStr = " and isnull(HMPer,0)>0 and isnull(isnull(HMPer,0)+" & Val(TxtHMPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboHMPlus.Text))) = "GM" Then
                                                        UpdateStrDa = "HMGM=isnull(HMGM,0)+" & Val(TxtHMPlus.Text) & ""
                                                        AppStr = " and isnull(HMGM,0)>0 and isnull(isnull(HMGM,0)+" & Val(TxtHMPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboHMPlus.Text))) = "PCS" Then
                                                        UpdateStrDa = "HMPcs=isnull(HMPcs,0)+" & Val(TxtHMPlus.Text) & ""
                                                        AppStr = " and isnull(HMPcs,0)>0 and isnull(isnull(HMPcs,0)+" & Val(TxtHMPlus.Text) & ",0)>=0"
                                                    ElseIf UCase((Trim(CboHMPlus.Text))) = "FIX" Then
                                                        UpdateStrDa = "HMFix=isnull(HMFix,0)+" & Val(TxtHMPlus.Text) & ""
                                                        AppStr = " and isnull(HMFix,0)>0 and isnull(isnull(HMFix,0)+" & Val(TxtHMPlus.Text) & ",0)>=0"
                                                    End If
                                                    'HMMCWastage End
                                                    If Not Trim(UpdateStrDa) = "" Then
                                                        If ChkMaster.Checked = True Then
                                                            'RSS Table Update
                                                            StrSqlT.CommandText = "update " & MAINDB & ".dbo.HMMCWastage set Transfered='',"
                                                            StrSqlT.CommandText = StrSqlT.CommandText & CopyBranch & ""
                                                            ' As in the MC master update, HM master rows must
                                                            ' match FromWeight and ToWeight exactly.
                                                            StrSqlT.CommandText = StrSqlT.CommandText & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(cnt), InStr(Trim(LstParty.Items(cnt)), "`") + 1))) & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & "" & AppStr & ""
                                                            StrSqlT.ExecuteNonQuery()
                                                        End If
                                                        If ChkStock.Checked = True Then
                                                            ' HM stock updates follow the same ChkSize split
                                                            ' between all sizes and the current size.
                                                            If ChkSize.Checked = True Then
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                            Else
                                                                'RSS Table Update Tag
                                                                StrSqlT.CommandText = "update Taged set " & UpdateStrDa & ",Edi='Y',Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(IDate,'')='' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                                'RSS Table Update NonTaged
                                                                StrSqlT.CommandText = "update NonTaged set " & UpdateStrDa & ",Edistaff=@Edistaff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items.Item(OrdNo).SubItems(0).Text, InStr(Trim(LstBranch.Items.Item(OrdNo).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(vsize), InStr(Trim(LstSize.Items(vsize)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items.Item(psize).SubItems(0).Text, InStr(Trim(LstSubProduct.Items.Item(psize).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(ovsize), InStr(Trim(LstTagType.Items(ovsize)), "`") + 1))) & " and isnull(RecIss,'')='R' " & AppStr & ""
                                                                StrSqlT.ExecuteNonQuery()
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
' A clean run also reaches this label after the last loop, because no Exit Sub comes before it; an
' empty Err.Description is what marks success.
L1:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back whatever already ran and restarts from Retry, which reopens the
            ' connection and reruns every update from scratch. Increments that were rolled back
            ' are therefore applied only once by the rerun.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If StartTrans = 1 Then TRANS.Rollback()
                ' The description is cleared because the test above decides between rollback and
                ' commit by looking at it.
                Err.Description = ""
                Resume Retry
            Else
                ' No rolls back and leaves the form as it is, keeping the entered values for
                ' another attempt.
                If StartTrans = 1 Then TRANS.Rollback()
                Err.Description = ""
            End If
        Else
            ' Commit makes the BControl write and all wastage, MC and HM changes permanent
            ' together.
            TRANS.Commit()
            MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, gUsername)
            ' Only the fixed-value boxes and TxtRate are cleared; the increment boxes and unit
            ' combos keep their values.
            TxtMCfix.Text = ""
            TxtMCgm.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
            TxtHMfix.Text = ""
            TxtHMgm.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
            TxtWasFix.Text = ""
            TxtWasgm.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
            TxtRate.Text = ""
            ' The sub-product list's KeyDown handler is called directly, so whatever it does on a
            ' key press also runs after each save.
            LstSubProduct_KeyDown(LstSubProduct, E1)
            ' Focus returns to the from-weight box so the next range can be entered.
            TxtFrWt.Focus()
        End If
    End Sub
End Class
