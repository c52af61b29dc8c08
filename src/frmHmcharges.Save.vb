' Saves one weight band of MC, HM and Was charges for every checked combination of party,
' sub-product, size, branch and tag type, writing rows into HMMCWastage inside one transaction on
' conset.TranCon. It first requires at least one checked entry in each selection list and a
' confirmation, then reads the last reference number from BControl and numbers each inserted row
' from it. Existing rows whose range matches or overlaps the new band are marked deleted before
' the insert. When stock update is ticked, the same charges are pushed onto Taged and NonTaged
' rows, and for one company code also onto the branch's own database. On error the user may
' restart from the transaction or give up; on success RefNo is stored, the transaction committed
' and the form set for the next band.
Imports System.Data.SqlClient
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrSql, StrSqlT, rss, TRANS, StrColumn and StrInsert are not declared here, so they keep
    ''' their values after this Sub returns, and every pass through the loops overwrites them.
    ''' </summary>
    Private Sub SAVE()
        Dim a As Integer
        Dim j, t As Integer
        Dim da As SqlDataAdapter
        Dim cb As New SqlCommandBuilder
        da = New SqlDataAdapter
        Dim BCH As SqlConnection
        Dim BrName As DataTable
        Dim BR As SqlConnection
        Dim BStr As SqlConnection
        Dim BchDate As Boolean
        Dim BwareSave As Integer
        Dim StrSql2 As SqlCommand
        Dim mBckup As String
        Dim mBrNames As Boolean
        ' The branch list comes from the head-office connection; Fill opens and closes BR itself,
        ' so no explicit Open is needed.
        BrName = New DataTable
        BR = New SqlConnection
        BR.ConnectionString = conset.HeadMainStr
        ' Builds the extra SET fragment that blanks BCKUP and one BR<code> column per branch: with
        ' branch codes 0, 1 and 3 it becomes "BCKUP='',BR1='',BR3='',", and the trailing comma
        ' lets it sit between Transfered and de in the update text.
        mBckup = "BCKUP='',"
        BrName = New DataTable()
        da = New SqlDataAdapter("Select * from branch with (nolock) Order by BranchCode", BR)
        cb = New SqlCommandBuilder(da)
        da.Fill(BrName)
        For a = 0 To BrName.Rows.Count - 1
            ' A null or non-numeric BranchCode gives Val 0 and is skipped, so no BR0 column is
            ' ever named.
            If Val(BrName.Rows(a).Item("BranchCode") & "") <> 0 Then
                mBckup = mBckup & "BR" & Val(BrName.Rows(a).Item("BranchCode") & "") & "='',"
            End If
        Next
        'For Check Party Is Checked
        BchDate = True
        ' Each selection list is checked in turn; the first empty one shows a message, takes focus
        ' and ends the save before any write.
        If LstParty.CheckedItems.Count > 0 Then
        Else
            MsgBox("Invalid Party")
            LstParty.Focus()
            Exit Sub
        End If
        'End
        'For Check Product Is Checked
        If LstProduct.CheckedItems.Count > 0 Then
        Else
            MsgBox("Invalid Product")
            LstProduct.Focus()
            Exit Sub
        End If
        'End
        'For Check SubProduct Is Checked
        Dim p As Integer = 0
        ' p and j act as found flags; the ListView controls are scanned for the first checked row
        ' instead of using a count.
        j = 0
        t = 0
        With LstSubProduct
            For t = 0 To .Items.Count - 1
                If .Items(t).Checked = True Then
                    p = 1
                    Exit For
                End If
            Next
        End With
        If p > 0 Then
        Else
            MsgBox("Invalid SubProduct")
            LstSubProduct.Focus()
            Exit Sub
        End If
        'End
        'For Check Size Is Checked
        If LstSize.CheckedItems.Count > 0 Then
        Else
            MsgBox("Invalid Size")
            LstSize.Focus()
            Exit Sub
        End If
        'End
        'For Check Branch Is Checked
        With LstBranch
            For t = 0 To .Items.Count - 1
                If .Items(t).Checked = True Then
                    j = 1
                    Exit For
                End If
            Next
        End With
        If j > 0 Then
        Else
            MsgBox("Invalid Branch")
            LstBranch.Focus()
            Exit Sub
        End If
        'End
        If LstTagType.CheckedItems.Count > 0 Then
        Else
            ' LstProduct is only validated; the loops below never read it, and the product code
            ' comes from the sub-product row's second column.
            MsgBox("Invalid TagType")
            LstTagType.Focus()
            Exit Sub
        End If
        'End
        a = 0
        mBrNames = False

        ' Declining here ends the save after only the branch list has been read.
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.Mohan") = MsgBoxResult.No Then Exit Sub
        ' mBrNames decides further down whether Taged and NonTaged stock rows also receive the new
        ' charges.
        If ChkStockUpDate.Checked = True Then mBrNames = True
        ' Opens the report connection and runs a query that returns no rows, then closes it; an
        ' error here is raised before On Error is armed, so it does not reach L1.
        BCH = New SqlConnection(conset.RepTranStr)
        BCH.Open()
        StrSql2 = New SqlCommand("select * from SysObjects where 1=2", BCH)
        StrSql2.CommandTimeout = 720
        rss = StrSql2.ExecuteReader
        If Not rss.IsClosed Then rss.Close()
        BCH.Close()
        ' From here any runtime error jumps to L1, which is also where normal flow lands after the
        ' loops; a non-empty Err.Description is what tells the two apart.
        On Error GoTo L1
' Resume L0 in the handler restarts here, so everything below must be repeatable from scratch.
L0:
        ' BwareSave 0 means no transaction exists yet, so the handler will not try to roll one
        ' back.
        BwareSave = 0
        ' The reader from SKDATA is closed at once so it does not hold TranCon busy when the
        ' connection is reset below.
        rss = conset.SKDATA("select * from bcontrol", conset.TranCon)
        If Not rss.IsClosed Then rss.Close()
        ' State 0 is Closed; closing any open state and reopening gives TranCon a fresh open
        ' connection, which BeginTransaction requires.
        StrSql = New SqlCommand("select * from sysobjects", conset.TranCon)
        If StrSql.Connection.State <> 0 Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()
        StrSqlT = New SqlCommand("select * from sysobjects", conset.TranCon)
        If StrSqlT.Connection.State <> 0 Then StrSqlT.Connection.Close()
        StrSqlT.Connection.Open()
        StrSqlT.ExecuteNonQuery()
        ' Every HMMCWastage, Taged and NonTaged write on TranCon goes through this transaction;
        ' BwareSave 1 tells the handler it must be rolled back.
        TRANS = conset.TranCon.BeginTransaction
        BwareSave = 1
        ' BControl is read through MainCon, outside the transaction; ExecuteNonQuery runs the
        ' select once and ExecuteReader runs it again, and only the reader's row is used.
        StrSql = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
        If StrSql.Connection.State <> 0 Then StrSql.Connection.Close()
        StrSql.Connection.Open()
        StrSql.ExecuteNonQuery()
        rss = StrSql.ExecuteReader
        ' mRefNo starts at the stored value and grows by one per inserted row; with no row or a
        ' null RefNo it stays 0, so the first insert gets 1.
        Dim mRefNo As Double = 0
        Dim YearControl As String = ""
        If rss.Read Then
            If rss.Item("RefNo") Is System.DBNull.Value Then
            Else
                mRefNo = rss.Item("RefNo")
            End If
            ' A null YearControl concatenated with "" is "", so YearControl is never null when
            ' passed as a parameter.
            YearControl = IIf(rss.Item("YearControl") & "" = "", "", rss.Item("YearControl"))
        End If
        If Not rss.IsClosed Then rss.Close()
        ' StrSqlT is reused for every statement on the transaction; only CommandText changes, so
        ' @staff and @yearcontrol stay attached and any later statement can refer to them.
        StrSqlT = New SqlCommand("select * from sysobjects", conset.TranCon)
        StrSqlT.Transaction = TRANS
        ' @staff holds the trimmed user code shown on the main form and is stamped into destaff
        ' and Edistaff.
        StrSqlT.Parameters.AddWithValue("@staff", Trim(frmSKSUNMAIN.lblusercode.Text))
        StrSqlT.Parameters.AddWithValue("@yearcontrol", YearControl)
        ' Writes the stored RefNo back unchanged inside the transaction; the final value is
        ' written again just before commit.
        StrSqlT.CommandText = "Update Bcontrol set RefNo=" & mRefNo
        StrSqlT.ExecuteNonQuery()
        Dim Code As String
        Code = ""
        '-----------For Party-----
        For m = 1 To LstParty.Items.Count - 1
            ' Item 0 acts as select-all: if it is checked every later item is processed, and
            ' because the loop starts at 1, item 0 is never saved itself. With items 0 to 3 and
            ' only 0 checked, m runs 1, 2 and 3.
            If LstParty.GetItemChecked(m) = True Or LstParty.GetItemChecked(0) = True Then
                '-----------For SubProduct------
                For n = 1 To LstSubProduct.Items.Count - 1
                    ' Same select-all rule for the sub-product ListView, whose code is read from
                    ' the first column of each row.
                    If LstSubProduct.Items(n).Checked = True Or LstSubProduct.Items(0).Checked = True Then
                        '-----------For Size----
                        For sz = 1 To LstSize.Items.Count - 1
                            ' Same select-all rule for sizes.
                            If LstSize.GetItemChecked(sz) = True Or LstSize.GetItemChecked(0) = True Then
                                '---------For Branch--
                                For K = 1 To LstBranch.Items.Count - 1
                                    ' Same select-all rule for branches.
                                    If LstBranch.Items(K).Checked = True Or LstBranch.Items(0).Checked = True Then
                                        ' Tag types start at 0 and have no select-all entry; only
                                        ' items that are checked themselves are used.
                                        For X = 0 To LstTagType.Items.Count - 1
                                            If LstTagType.GetItemChecked(X) = True Then
                                                ' Each code is the text after the first backtick,
                                                ' passed through Val: for "Gold`12" InStr gives 5,
                                                ' Mid from 6 gives "12" and Val gives 12. Text
                                                ' without a backtick gives InStr 0, so Mid starts at
                                                ' 1 and Val reads any leading digits. This first
                                                ' update marks deleted the rows whose range equals
                                                ' the new band exactly.
                                                StrSqlT.CommandText = "update " & conset.MAINDB & ".dbo.HMMCWastage set Transfered=''," & mBckup & "de='Y',destaff=@staff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(m), InStr(Trim(LstParty.Items(m)), "`") + 1))) & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1)))
                                                StrSqlT.ExecuteNonQuery()
                                                ' Second pass marks deleted the stored ranges that
                                                ' contain the new lower weight: a stored 10 to 20 is
                                                ' hit by a new band 15 to 25 because 15 lies between
                                                ' 10 and 20.
                                                StrSqlT.CommandText = "update " & conset.MAINDB & ".dbo.HMMCWastage set Transfered=''," & mBckup & "de='Y',destaff=@staff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(m), InStr(Trim(LstParty.Items(m)), "`") + 1))) & " and " & Val(TxtFrWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1)))
                                                StrSqlT.ExecuteNonQuery()
                                                ' Third pass marks deleted the stored ranges that
                                                ' contain the new upper weight: a stored 20 to 30 is
                                                ' hit by a new band 15 to 25. A stored range lying
                                                ' wholly inside the new band, such as 17 to 19, is
                                                ' matched by none of the three passes.
                                                StrSqlT.CommandText = "update " & conset.MAINDB & ".dbo.HMMCWastage set Transfered=''," & mBckup & "de='Y',destaff=@staff,dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & "  and isnull(CusCode,0)=" & Val(Trim(Mid(LstParty.Items(m), InStr(Trim(LstParty.Items(m)), "`") + 1))) & " and " & Val(TxtToWt.Text) & " between FromWeight and ToWeight and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1)))
                                                StrSqlT.ExecuteNonQuery()
                                                ' StrColumn and StrInsert are built in step, so
                                                ' every column added must get exactly one value in
                                                ' the same position, or the insert fails on a count
                                                ' or type mismatch.
                                                StrColumn = "CusCode,"
                                                StrInsert = Val(Trim(Mid(LstParty.Items(m), InStr(Trim(LstParty.Items(m)), "`") + 1))) & ","
                                                StrColumn = StrColumn & "FromWeight,"
                                                ' Weights and Was values are written with three
                                                ' decimals, rate, MC and HM values with two; an
                                                ' empty box gives Val 0 and is stored as 0.000 or
                                                ' 0.00.
                                                StrInsert = StrInsert & Format(Val(TxtFrWt.Text), "0.000") & ","
                                                StrColumn = StrColumn & "ToWeight,"
                                                StrInsert = StrInsert & Format(Val(TxtToWt.Text), "0.000") & ","
                                                StrColumn = StrColumn & "Rate,"
                                                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                                                StrColumn = StrColumn & "ProCode,"
                                                ' ProCode takes the whole second column of the
                                                ' sub-product row through Val, with no backtick
                                                ' split.
                                                StrInsert = StrInsert & Val(Trim(LstSubProduct.Items(n).SubItems(1).Text & "")) & ","
                                                StrColumn = StrColumn & "SubCode,"
                                                StrInsert = StrInsert & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & ","

                                                StrColumn = StrColumn & "MCfix,"
                                                StrInsert = StrInsert & Format(Val(TxtMCfix.Text), "0.00") & ","
                                                StrColumn = StrColumn & "MCgm,"
                                                StrInsert = StrInsert & Format(Val(TxtMCgm.Text), "0.00") & ","
                                                StrColumn = StrColumn & "MCpcs,"
                                                StrInsert = StrInsert & Format(Val(TxtMCpcs.Text), "0.00") & ","
                                                StrColumn = StrColumn & "MCper,"
                                                StrInsert = StrInsert & Format(Val(TxtMCper.Text), "0.00") & ","
                                                StrColumn = StrColumn & "HMfix,"
                                                StrInsert = StrInsert & Format(Val(TxtHMfix.Text), "0.00") & ","
                                                StrColumn = StrColumn & "HMgm,"
                                                StrInsert = StrInsert & Format(Val(TxtHMgm.Text), "0.00") & ","
                                                StrColumn = StrColumn & "HMpcs,"
                                                StrInsert = StrInsert & Format(Val(TxtHMpcs.Text), "0.00") & ","
                                                StrColumn = StrColumn & "HMper,"
                                                StrInsert = StrInsert & Format(Val(TxtHMper.Text), "0.00") & ","
                                                StrColumn = StrColumn & "Wasfix,"
                                                StrInsert = StrInsert & Format(Val(TxtWasFix.Text), "0.000") & ","
                                                StrColumn = StrColumn & "Wasgm,"
                                                StrInsert = StrInsert & Format(Val(TxtWasgm.Text), "0.000") & ","
                                                StrColumn = StrColumn & "Waspcs,"
                                                StrInsert = StrInsert & Format(Val(TxtWasPcs.Text), "0.000") & ","
                                                StrColumn = StrColumn & "Wasper,"
                                                StrInsert = StrInsert & Format(Val(TxtWasPer.Text), "0.000") & ","
                                                ' Numbering example: a stored RefNo of 40 with two
                                                ' parties and two branches checked and one
                                                ' sub-product, size and tag type gives four inserts
                                                ' numbered 41 to 44, and 44 is written to Bcontrol
                                                ' at commit.
                                                mRefNo = mRefNo + 1
                                                StrColumn = StrColumn & "RefNo,"
                                                StrInsert = StrInsert & mRefNo & ","
                                                StrColumn = StrColumn & "YearControl,"
                                                ' YearControl goes in as the @yearcontrol parameter
                                                ' rather than as literal text.
                                                StrInsert = StrInsert & "@yearcontrol,"
                                                StrColumn = StrColumn & "Branch,"
                                                StrInsert = StrInsert & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & ","
                                                StrColumn = StrColumn & "SizeCode,"
                                                StrInsert = StrInsert & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & ","
                                                StrColumn = StrColumn & "TagType,"
                                                StrInsert = StrInsert & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & ","
                                                StrColumn = StrColumn & "updated,"
                                                ' The date is text in dd/MMM/yyyy form, with the
                                                ' month abbreviation taken from the current culture.
                                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                                StrColumn = StrColumn & "uptime,"
                                                ' Time parts are joined without padding, so 9:05:03
                                                ' is stored as "9:5:3".
                                                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                                StrColumn = StrColumn & "edi,"
                                                StrInsert = StrInsert & "'N',"
                                                StrColumn = StrColumn & "de"
                                                StrInsert = StrInsert & "'N'"
                                                ' The new row is saved with edi and de both 'N', so
                                                ' the deletion updates above leave it untouched
                                                ' unless the save is repeated.
                                                StrSqlT.CommandText = "insert into " & conset.MAINDB & ".dbo.HMMCWastage(" & StrColumn & ") values (" & StrInsert & ")"
                                                StrSqlT.ExecuteNonQuery()


                                                ' Stock rows are updated only when ChkStockUpDate
                                                ' was ticked at save time.
                                                If mBrNames = True Then
                                                    ' With ChkSize ticked the size condition is dropped
                                                    ' and every size for the branch and sub-product is
                                                    ' updated; unticked, only rows with the current size
                                                    ' code change.
                                                    If ChkSize.Checked = True Then

                                                        ' Taged is not qualified with a database name, so it
                                                        ' is the one TranCon is connected to; only rows with
                                                        ' no IDate and a NetWeight inside the band,
                                                        ' inclusive at both ends, are updated. There is no
                                                        ' party condition, so the same update runs again for
                                                        ' each checked party.
                                                        StrSqlT.CommandText = "update Taged set Transfered='',RateID=" & Val(TxtRate.Text) & ",WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(IDate,'')='' "
                                                        StrSqlT.ExecuteNonQuery()
                                                        ' NonTaged gets the same charges but no RateID or
                                                        ' Transfered change, and only rows whose RecIss is
                                                        ' 'R'.
                                                        StrSqlT.CommandText = "update NonTaged set WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(RecIss,'')='R' "
                                                        StrSqlT.ExecuteNonQuery()
                                                    Else
                                                        StrSqlT.CommandText = "update Taged set Transfered='',RateID=" & Val(TxtRate.Text) & ",WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(IDate,'')='' "
                                                        StrSqlT.ExecuteNonQuery()
                                                        StrSqlT.CommandText = "update NonTaged set WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(RecIss,'')='R' "
                                                        StrSqlT.ExecuteNonQuery()
                                                    End If


                                                    'branch charges save
                                                    If UCase(Trim(conset.compcode)) = "SRRH0" Then
                                                        ' Branch-side updates need a value in the branch
                                                        ' row's second column.
                                                        If Trim(LstBranch.Items(K).SubItems(1).Text & "") <> "" Then
                                                            ' Compares the last five characters of that value
                                                            ' with this company's code: for "XY`ABCDE" the
                                                            ' length is 8, Mid starts at 4 and yields "ABCDE". A
                                                            ' value shorter than five characters gives a start
                                                            ' below 1, which raises an error and goes to L1.
                                                            If UCase(Trim(Mid(Trim(LstBranch.Items(K).SubItems(1).Text & ""), Len(Trim(LstBranch.Items(K).SubItems(1).Text & "")) - 4))) <> UCase(Trim(conset.compcode)) Then
                                                                Dim CompName As String = ""
                                                                Dim DMyServer As String = ""
                                                                Dim DMarkCode As String = ""
                                                                Dim DMainTable As String = ""
                                                                Dim DBackupTable As String = ""
                                                                Dim ssd As SqlDataReader
                                                                ' The branch must exist in Branch with a non-empty
                                                                ' compcode; its ServerName and CompCode locate its
                                                                ' database.
                                                                ssd = conset.SKDATA("Select * from Branch with (nolock) where Branchcode=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(compcode,'')<>'' ", conset.MainCon)
                                                                If ssd.Read Then
                                                                    DMyServer = ssd.Item("ServerName") & ""
                                                                    DMarkCode = ssd.Item("CompCode") & ""
                                                                Else
                                                                    ' The transaction is rolled back, but
                                                                    ' branch-database updates made earlier in this loop
                                                                    ' ran on their own connections and stay in place.
                                                                    TRANS.Rollback()
                                                                    MsgBox("Branch Office Not Exist")
                                                                    Exit Sub
                                                                End If
                                                                ' The branch database name is its CompCode plus the
                                                                ' last four characters of TRANDB: CompCode "BR01"
                                                                ' with TRANDB "TRNX9876" gives "BR019876".
                                                                DMainTable = Trim(DMarkCode) + Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3)
                                                                DBackupTable = Trim(DMarkCode) + "BK" + Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3)
                                                                ' The branch connection string is derived from
                                                                ' BranchTranStr by swapping in the branch's server
                                                                ' and database names.
                                                                CompName = conset.BranchTranStr
                                                                CompName = Replace(CompName, "=!=" & Trim(conset.server), DMyServer)
                                                                CompName = Replace(CompName, Trim(conset.TRANDB), Trim(DMainTable))
                                                                ' A new connection is opened and closed for every
                                                                ' combination that reaches here; its statements are
                                                                ' not part of TRANS, so each one stands as soon as
                                                                ' it runs.
                                                                BStr = New SqlConnection(CompName)
                                                                BStr.Open()
                                                                ' The no-row query with a 720-second timeout runs
                                                                ' before the updates, and the reader is closed so
                                                                ' the connection can take the next command.
                                                                StrSql2 = New SqlCommand("select * from SysObjects where 1=2", BStr)
                                                                StrSql2.CommandTimeout = 720
                                                                rss = StrSql2.ExecuteReader
                                                                If Not rss.IsClosed Then rss.Close()
                                                                ' StrSql2 is a fresh command each time, so @staff
                                                                ' must be added again here for Edistaff.
                                                                StrSql2.Parameters.AddWithValue("@staff", Trim(frmSKSUNMAIN.lblusercode.Text))
                                                                ' Same ChkSize rule and the same two statements as
                                                                ' the local stock update, run against the branch
                                                                ' database.
                                                                If ChkSize.Checked = True Then
                                                                    StrSql2.CommandText = "update Taged set Transfered='',RateID=" & Val(TxtRate.Text) & ",WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(IDate,'')='' "
                                                                    StrSql2.ExecuteNonQuery()
                                                                    StrSql2.CommandText = "update NonTaged set WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(RecIss,'')='R' "
                                                                    StrSql2.ExecuteNonQuery()
                                                                Else
                                                                    StrSql2.CommandText = "update Taged set Transfered='',RateID=" & Val(TxtRate.Text) & ",WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(IDate,'')='' "
                                                                    StrSql2.ExecuteNonQuery()
                                                                    StrSql2.CommandText = "update NonTaged set WasPer=" & Val(TxtWasPer.Text) & ",WasFix=" & Val(TxtWasFix.Text) & ",WasPcs=" & Val(TxtWasPcs.Text) & ",WasGm=" & Val(TxtWasgm.Text) & ",MCPer=" & Val(TxtMCper.Text) & ",MCFix=" & Val(TxtMCfix.Text) & ",MCPcs=" & Val(TxtMCpcs.Text) & ",MCGm=" & Val(TxtMCgm.Text) & ",HMPer=" & Val(TxtHMper.Text) & ",HMFix=" & Val(TxtHMfix.Text) & ",HMPcs=" & Val(TxtHMpcs.Text) & ",HMGm=" & Val(TxtHMgm.Text) & ",Edi='Y',Edistaff=@staff,Edidated='" & Now.ToString("dd/MMM/yyyy") & "',Editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where branch=" & Val(Trim(Mid(LstBranch.Items(K).SubItems(0).Text, InStr(Trim(LstBranch.Items(K).SubItems(0).Text), "`") + 1))) & " and isnull(sizecode,0)=" & Val(Trim(Mid(LstSize.Items(sz), InStr(Trim(LstSize.Items(sz)), "`") + 1))) & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(n).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(n).SubItems(0).Text), "`") + 1))) & " and NetWeight between " & Val(TxtFrWt.Text) & " and " & Val(TxtToWt.Text) & " and isnull(TagType,0)=" & Val(Trim(Mid(LstTagType.Items(X), InStr(Trim(LstTagType.Items(X)), "`") + 1))) & " and isnull(RecIss,'')='R' "
                                                                    StrSql2.ExecuteNonQuery()
                                                                End If
                                                                BStr.Close()

                                                            End If
                                                        End If
                                                    End If
                                                    'branch charges save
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
' Reached both after an error and after the loops finish normally.
L1:
        If Trim(Err.Description) <> "" Then
            ' The error text is shown directly joined to the question; answering Yes retries the
            ' whole save.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If BwareSave = 1 Then
                    TRANS.Rollback()
                End If
                Err.Description = ""
                ' Restarts at L0: the connection is reset, a new transaction begun, RefNo re-read
                ' and every combination written again; branch-database updates from the failed try
                ' stay in place and run again.
                Resume L0
            End If
            ' Answering No rolls back whatever the transaction holds; clearing the description
            ' leaves Err blank for the next save.
            If BwareSave = 1 Then TRANS.Rollback()
            Err.Description = ""
        Else
            'End Transaction
            StrSqlT.CommandText = "Update Bcontrol set RefNo=" & mRefNo
            ' Stores the last number used, so the next save continues from it.
            StrSqlT.ExecuteNonQuery()
            ' Commit makes the deletions, inserts and local stock updates permanent together.
            TRANS.Commit()
            MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "K.Mohan")
            ' Only the charge and rate boxes are cleared; every list selection is kept for the
            ' next band.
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
            ' Calls the sub-product key handler with conset.E1 as its key arguments.
            LstSubProduct_KeyDown(LstSubProduct, conset.E1)
            ' The next band starts just above the saved one: a saved upper weight of 10.5 gives a
            ' new lower weight of 10.501, and the upper box is left empty for entry.
            TxtFrWt.Text = Val(TxtToWt.Text) + 0.001
            TxtToWt.Text = ""
            TxtFrWt.Focus()
        End If
    End Sub

End Class
