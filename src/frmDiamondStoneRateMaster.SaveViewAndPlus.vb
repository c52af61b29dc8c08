' Adds charge rates, and raises existing ones, for every combination of items checked in five
' lists: party, sub-product, size, branch and tag type. Each list item holds a name and a code
' joined by a backtick; ShowChosen copies the names into a list view, and ItemCode reads the
' codes. SAVE and CmdPlus_Click each open their own connection and transaction and run nested
' loops over the checked items. They reuse a single SqlCommand for every statement, so the whole
' batch either commits or rolls back, and FillDatas reloads the grid only after a commit. SAVE
' also reads the RefNo counter in BControl and writes it back inside that same transaction.
Imports System.Data.SqlClient
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>1 = adding rates (set by Add).</summary>
    Dim Entmode As Integer

    ''' <summary>
    ''' Enter shows the chosen parties (or ALL) in ListParty and moves on to the products. The Add
    ''' button calls it with conset.E1, which stands for Enter.
    ''' </summary>
    Private Sub LstParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstParty.KeyDown
        ' A Nothing argument lets code call this handler directly, and the call then behaves as if
        ' Enter had been pressed.
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            ShowChosen(LstParty, ListParty, "Party")
            LstProduct.Focus()
        End If
    End Sub

    ''' <summary>Enter shows the chosen sizes in ListSize and moves on to the branches.</summary>
    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            ShowChosen(LstSize, ListSize, "Size")
            LstBranch.Focus()
        End If
    End Sub

    ''' <summary>Enter shows the chosen branches in ListBranch and moves on to the tag types.</summary>
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ShowChosen(LstBranch, ListBranch, "Branch")
            LstTagType.Focus()
        End If
    End Sub

    ''' <summary>Enter moves from the wastage to the making charge, as from the making charge to the hallmark.</summary>
    Private Sub TxtWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown, TxtWasgm.KeyDown, TxtWasPcs.KeyDown, TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Focus moves only when SkCheck leaves SkChk True. The flag is reset before the move,
            ' so the next check starts from False. Any of the four wastage boxes jumps straight to
            ' CboMC.
            SkCheck(sender, 6)
            If SkChk = True Then SkChk = False : CboMC.Focus()
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SAVE()
    End Sub

    ''' <summary>Every saved rate in the grid.</summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Appending "" turns a Nothing filter into an empty string.
        FillDatas(ProductfilterD & "")
    End Sub

    ''' <summary>Lists the names (text before the backtick) of the checked items, or ALL.</summary>
    Private Sub ShowChosen(ByVal Lst As CheckedListBox, ByVal Shown As ListView, ByVal Head As String)
        With Shown
            ' Clear removes the columns as well as the items, so each call rebuilds exactly one
            ' column headed by Head.
            .Clear()
            .Items.Clear()
            .Columns.Add(Head, 500)
            ' The Count test keeps GetItemChecked(0) from running on an empty list. When item 0 is
            ' checked, the individual checks below are ignored and only ALL is shown.
            If Lst.Items.Count > 0 AndAlso Lst.GetItemChecked(0) = True Then
                .Items.Add("ALL")
            Else
                ' The loop starts at 1 because item 0 is the "all" entry. An item "Ring`12" is
                ' shown as "Ring".
                For I As Integer = 1 To Lst.Items.Count - 1
                    If Lst.GetItemChecked(I) = True Then .Items.Add(Mid(Trim(Lst.Items(I)), 1, InStr(Trim(Lst.Items(I)), "`") - 1))
                Next
            End If
        End With
    End Sub

    ''' <summary>Code after the backtick of a list item ("Ring`12" gives 12).</summary>
    Private Function ItemCode(ByVal Lst As CheckedListBox, ByVal I As Integer) As Integer
        ' For "Ring`12", InStr gives 5, so Mid starts at 6 and returns "12". Val then stops at the
        ' first character that is not numeric, and text with no number gives 0.
        Return CInt(Val(Trim(Mid(Lst.Items(I), InStr(Trim(Lst.Items(I)), "`") + 1))))
    End Function

    ''' <summary>
    ''' Saves the wastage / making / hallmark charges for every chosen party, sub-product, size,
    ''' branch and tag type (item 0 of a list checked means all of it) into HMMCWastage, as
    ''' frmHmcharges does: open rates of the same range, or overlapping the new from/to weight,
    ''' are marked deleted, the new rate gets the next RefNo from BControl, and with
    ''' ChkStockUpDate the unsold stock in the range takes the new charges.
    ''' </summary>
    Private Sub SAVE()
        ' The lists are checked in a fixed order, and the first empty list takes the focus. Blank
        ' weight boxes read as 0, so 0 to 0 passes the range check, and equal from and to weights
        ' are allowed.
        If LstParty.CheckedItems.Count = 0 Then MsgBox("Invalid Party") : LstParty.Focus() : Exit Sub
        If LstSubProduct.CheckedItems.Count = 0 Then MsgBox("Invalid SubProduct") : LstSubProduct.Focus() : Exit Sub
        If LstSize.CheckedItems.Count = 0 Then MsgBox("Invalid Size") : LstSize.Focus() : Exit Sub
        If LstBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch") : LstBranch.Focus() : Exit Sub
        If LstTagType.CheckedItems.Count = 0 Then MsgBox("Invalid TagType") : LstTagType.Focus() : Exit Sub
        If Val(TxtToWt.Text) < Val(TxtFrWt.Text) Then MsgBox("Invalid Weight Range") : TxtFrWt.Focus() : Exit Sub
        ' Answering No ends the save before any connection is opened.
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.Mohan") = MsgBoxResult.No Then Exit Sub

        Dim Con As New SqlConnection(conset.TranStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            ' The command is bound to Tr, so when it is reused for every later statement, each one
            ' runs inside the same transaction.
            Dim Cmd As New SqlCommand("select RefNo,YearControl from BControl", Con, Tr)
            Dim mRefNo As Double = 0, YearControl As String = ""
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' Only the first BControl row is read. With no row, numbering starts from 0 and
            ' YearControl stays empty. The reader is closed first, because the connection runs the
            ' later commands and SqlConnection allows one open reader at a time unless MARS is
            ' enabled.
            If Rd.Read Then mRefNo = Val(Rd("RefNo") & "") : YearControl = Trim(Rd("YearControl") & "")
            Rd.Close()
            ' The stamp is taken once, so every row written by this save carries the same time.
            Dim Stamp As String = Now.Hour & ":" & Now.Minute & ":" & Now.Second
            ' For party, sub-product, size and branch, item 0 is the "all" switch. An item is
            ' processed when either it or item 0 is checked. With item 0 and none of three other
            ' parties checked, all three are processed.
            For m As Integer = 1 To LstParty.Items.Count - 1
                If Not (LstParty.GetItemChecked(m) Or LstParty.GetItemChecked(0)) Then Continue For
                For n As Integer = 1 To LstSubProduct.Items.Count - 1
                    If Not (LstSubProduct.GetItemChecked(n) Or LstSubProduct.GetItemChecked(0)) Then Continue For
                    For sz As Integer = 1 To LstSize.Items.Count - 1
                        If Not (LstSize.GetItemChecked(sz) Or LstSize.GetItemChecked(0)) Then Continue For
                        For K As Integer = 1 To LstBranch.Items.Count - 1
                            If Not (LstBranch.GetItemChecked(K) Or LstBranch.GetItemChecked(0)) Then Continue For
                            ' Tag types start at 0 and have no "all" entry, so each one must be
                            ' checked itself.
                            For X As Integer = 0 To LstTagType.Items.Count - 1
                                If Not LstTagType.GetItemChecked(X) Then Continue For
                                ' The parameters are cleared because the same command is reused
                                ' for each combination, and without this it would collect a second
                                ' copy of each name.
                                Cmd.Parameters.Clear()
                                Cmd.Parameters.AddWithValue("@CusCode", ItemCode(LstParty, m))
                                Cmd.Parameters.AddWithValue("@SubCode", ItemCode(LstSubProduct, n))
                                Cmd.Parameters.AddWithValue("@SizeCode", ItemCode(LstSize, sz))
                                Cmd.Parameters.AddWithValue("@Branch", ItemCode(LstBranch, K))
                                Cmd.Parameters.AddWithValue("@TagType", ItemCode(LstTagType, X))
                                ' Weights are rounded to 3 decimals here, and the rate is rounded
                                ' to 2 below.
                                Cmd.Parameters.AddWithValue("@FrWt", Math.Round(Val(TxtFrWt.Text), 3))
                                Cmd.Parameters.AddWithValue("@ToWt", Math.Round(Val(TxtToWt.Text), 3))
                                Cmd.Parameters.AddWithValue("@Staff", Trim(frmSKSUNMAIN.lblusercode.Text))
                                Cmd.Parameters.AddWithValue("@Today", Now.Date)
                                Cmd.Parameters.AddWithValue("@Time", Stamp)
                                ' Only open rows (de not 'Y') with the same keys are matched. A
                                ' null size, party or tag type compares as 0.
                                Dim Same As String = " where isnull(de,'')<>'Y' and Branch=@Branch and isnull(SizeCode,0)=@SizeCode and SubCode=@SubCode and isnull(CusCode,0)=@CusCode and isnull(TagType,0)=@TagType"
                                ' A row is retired when its range equals the new one, or when the
                                ' new from or to weight falls inside it. With an existing 10–20, a
                                ' new 15–30 retires it, since 15 lies between 10 and 20. A new
                                ' 5–25 leaves it, since neither end lies inside and the ranges
                                ' differ.
                                Cmd.CommandText = "update " & conset.MAINDB & ".dbo.HMMCWastage set Transfered='',de='Y',destaff=@Staff,dedated=@Today,detime=@Time" & Same &
                                    " and ((FromWeight=@FrWt and ToWeight=@ToWt) or (@FrWt between FromWeight and ToWeight) or (@ToWt between FromWeight and ToWeight))"
                                ' Retiring runs before the insert, so the new row is never matched
                                ' by this update.
                                Cmd.ExecuteNonQuery()
                                ' Each inserted row takes the next number in turn. The counter is
                                ' written back only after all the loops finish.
                                mRefNo += 1
                                ' SubProductProCode runs on this command's connection and
                                ' transaction, so it sees the uncommitted work of this save.
                                Cmd.Parameters.AddWithValue("@ProCode", SubProductProCode(Cmd, ItemCode(LstSubProduct, n)))
                                Cmd.Parameters.AddWithValue("@Rate", Math.Round(Val(TxtRate.Text), 2))
                                ' Each parameter name is the textbox name without its first three
                                ' characters, so TxtMCfix becomes @MCfix, matching the names used
                                ' in the insert and in the stock updates.
                                For Each c As TextBox In New TextBox() {TxtMCfix, TxtMCgm, TxtMCpcs, TxtMCper, TxtHMfix, TxtHMgm, TxtHMpcs, TxtHMper, TxtWasFix, TxtWasgm, TxtWasPcs, TxtWasPer}
                                    Cmd.Parameters.AddWithValue("@" & c.Name.Substring(3), Val(c.Text))
                                Next
                                Cmd.Parameters.AddWithValue("@RefNo", mRefNo)
                                Cmd.Parameters.AddWithValue("@YearControl", YearControl)
                                ' A new row is written with edi and de set to 'N', and today's
                                ' date and the batch stamp go in updated and uptime.
                                Cmd.CommandText = "insert into " & conset.MAINDB & ".dbo.HMMCWastage(CusCode,FromWeight,ToWeight,Rate,ProCode,SubCode,MCfix,MCgm,MCpcs,MCper,HMfix,HMgm,HMpcs,HMper,Wasfix,Wasgm,Waspcs,Wasper,RefNo,YearControl,Branch,SizeCode,TagType,updated,uptime,edi,de)" &
                                    " values (@CusCode,@FrWt,@ToWt,@Rate,@ProCode,@SubCode,@MCfix,@MCgm,@MCpcs,@MCper,@HMfix,@HMgm,@HMpcs,@HMper,@WasFix,@Wasgm,@WasPcs,@WasPer,@RefNo,@YearControl,@Branch,@SizeCode,@TagType,@Today,@Time,'N','N')"
                                Cmd.ExecuteNonQuery()
                                ' The stock rows are updated only when ChkStockUpDate is checked.
                                ' They reuse the parameters already set for this combination.
                                If ChkStockUpDate.Checked Then
                                    Dim Charges As String = "WasPer=@WasPer,WasFix=@WasFix,WasPcs=@WasPcs,WasGm=@Wasgm,MCPer=@MCper,MCFix=@MCfix,MCPcs=@MCpcs,MCGm=@MCgm,HMPer=@HMper,HMFix=@HMfix,HMPcs=@HMpcs,HMGm=@HMgm,Edi='Y',Edistaff=@Staff,Edidated=@Today,Editime=@Time"
                                    Dim InRange As String = " where Branch=@Branch and isnull(SizeCode,0)=@SizeCode and SubCode=@SubCode and NetWeight between @FrWt and @ToWt and isnull(TagType,0)=@TagType"
                                    ' Tagged stock counts as unsold when its IDate is blank or
                                    ' null. It takes the new rate as RateID as well as the
                                    ' charges, and the NetWeight range includes both ends.
                                    Cmd.CommandText = "update Taged set Transfered='',RateID=@Rate," & Charges & InRange & " and isnull(IDate,'')=''"
                                    Cmd.ExecuteNonQuery()
                                    ' Untagged stock is matched by RecIss 'R' in place of IDate,
                                    ' and it does not take a RateID.
                                    Cmd.CommandText = "update NonTaged set " & Charges & InRange & " and isnull(RecIss,'')='R'"
                                    Cmd.ExecuteNonQuery()
                                End If
                            Next
                        Next
                    Next
                Next
            Next
            ' The counter is set to the last number used. When nothing was inserted, the value
            ' written back is the one that was read.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@RefNo", mRefNo)
            Cmd.CommandText = "update BControl set RefNo=@RefNo"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
            MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground)
            ' The grid is reloaded only after the commit has succeeded.
            FillDatas(ProductfilterD)
        Catch ex As Exception
            ' Tr is still Nothing when Open or BeginTransaction fails. Otherwise the rollback
            ' undoes the retired rows, the inserts, the stock updates and the counter together.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
        Finally
            ' The connection is closed on both success and failure.
            Con.Close()
        End Try
    End Sub

    ''' <summary>ProCode of a sub-product, read inside the save's transaction.</summary>
    Private Function SubProductProCode(ByVal Cmd As SqlCommand, ByVal SubCode As Integer) As Integer
        ' With several SubProduct rows for one code, top 1 returns just one of them.
        Dim Look As New SqlCommand("select top 1 ProCode from " & conset.MAINDB & ".dbo.SubProduct where SubCode=@S", Cmd.Connection, Cmd.Transaction)
        Look.Parameters.AddWithValue("@S", SubCode)
        ' A missing row (Nothing) or a null ProCode (DBNull) becomes "" through & "", and Val
        ' turns that into 0.
        Return CInt(Val(Look.ExecuteScalar() & ""))
    End Function

    ''' <summary>
    ''' Raises the wastage, making and hallmark charges by the amounts in the three Plus boxes, in
    ''' the unit each one's box names, as frmHmcharges' CmdPlus does, behind its password: in the
    ''' rates (ChkMaster) and/or the unsold stock in the weight range (ChkStock) of every chosen
    ''' party, sub-product, size, branch and tag type, in one transaction. Only a charge above 0
    ''' is raised, and none below 0. A wastage rate is matched by its from weight within the range,
    ''' a making or hallmark rate by the range itself.
    ''' </summary>
    Private Sub CmdPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPlus.Click
        ' The prompt and its result pass through the shared conset fields. FrmMsgBox returns the
        ' typed text in conset.MsgReturn.
        conset.MsgMessage = "Enter Password"
        conset.MsgTitle = gUsername
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        conset.MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' The mask is removed so that later prompts from the same form show plain text.
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The five listed company codes check against the supervisor password, and all others
        ' check against the rate-plus password. Both sides are upper-cased, so the check ignores
        ' case, but only the typed input is trimmed.
        If UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
            If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
        ElseIf UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("RATEPLUSPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password") : Exit Sub
        End If
        ' At least one target, the rates or the stock, must be chosen.
        If ChkMaster.Checked = False And ChkStock.Checked = False Then MsgBox("Invalid Selection Master and Stock") : Exit Sub
        If LstParty.CheckedItems.Count = 0 Then MsgBox("Invalid Party") : LstParty.Focus() : Exit Sub
        If LstSubProduct.CheckedItems.Count = 0 Then MsgBox("Invalid SubProduct") : LstSubProduct.Focus() : Exit Sub
        If LstSize.CheckedItems.Count = 0 Then MsgBox("Invalid Size") : LstSize.Focus() : Exit Sub
        If LstBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch") : LstBranch.Focus() : Exit Sub
        If LstTagType.CheckedItems.Count = 0 Then MsgBox("Invalid TagType") : LstTagType.Focus() : Exit Sub
        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox("Do You Want Save", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, gUsername) = MsgBoxResult.No Then Exit Sub

        ' These three arrays run in parallel by ch: 0 is wastage, 1 is making charge and 2 is
        ' hallmark.
        Dim Heads() As String = {"Was", "MC", "HM"}
        Dim Units() As ComboBox = {CboWasPlus, CboMCPlus, CboHMPlus}
        Dim Amounts() As TextBox = {TxtWasPlus, TxtMCPlus, TxtHMPlus}
        Dim Con As New SqlConnection(conset.TranStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlCommand("", Con, Tr)
            Dim Stamp As String = Now.Hour & ":" & Now.Minute & ":" & Now.Second
            For m As Integer = 1 To LstParty.Items.Count - 1
                If Not (LstParty.GetItemChecked(m) Or LstParty.GetItemChecked(0)) Then Continue For
                For n As Integer = 1 To LstSubProduct.Items.Count - 1
                    If Not (LstSubProduct.GetItemChecked(n) Or LstSubProduct.GetItemChecked(0)) Then Continue For
                    For sz As Integer = 1 To LstSize.Items.Count - 1
                        If Not (LstSize.GetItemChecked(sz) Or LstSize.GetItemChecked(0)) Then Continue For
                        For K As Integer = 1 To LstBranch.Items.Count - 1
                            If Not (LstBranch.GetItemChecked(K) Or LstBranch.GetItemChecked(0)) Then Continue For
                            For X As Integer = 0 To LstTagType.Items.Count - 1
                                If Not LstTagType.GetItemChecked(X) Then Continue For
                                For ch As Integer = 0 To 2
                                    Dim Col As String = ""
                                    ' The unit picks the column, so a making unit of "gm" gives
                                    ' MCGM. Any other unit leaves Col empty.
                                    Select Case UCase(Trim(Units(ch).Text))
                                        Case "%" : Col = Heads(ch) & "Per"
                                        Case "GM" : Col = Heads(ch) & "GM"
                                        Case "PCS" : Col = Heads(ch) & "Pcs"
                                        Case "FIX" : Col = Heads(ch) & "Fix"
                                    End Select
                                    ' A blank or zero amount, or an unknown unit, skips that
                                    ' charge. A negative amount is not skipped, so charges can
                                    ' also be lowered.
                                    If Val(Amounts(ch).Text) = 0 Or Col = "" Then Continue For
                                    Cmd.Parameters.Clear()
                                    Cmd.Parameters.AddWithValue("@CusCode", ItemCode(LstParty, m))
                                    Cmd.Parameters.AddWithValue("@SubCode", ItemCode(LstSubProduct, n))
                                    Cmd.Parameters.AddWithValue("@SizeCode", ItemCode(LstSize, sz))
                                    Cmd.Parameters.AddWithValue("@Branch", ItemCode(LstBranch, K))
                                    Cmd.Parameters.AddWithValue("@TagType", ItemCode(LstTagType, X))
                                    Cmd.Parameters.AddWithValue("@FrWt", Math.Round(Val(TxtFrWt.Text), 3))
                                    Cmd.Parameters.AddWithValue("@ToWt", Math.Round(Val(TxtToWt.Text), 3))
                                    Cmd.Parameters.AddWithValue("@Plus", Val(Amounts(ch).Text))
                                    Cmd.Parameters.AddWithValue("@Staff", Trim(frmSKSUNMAIN.lblusercode.Text))
                                    Cmd.Parameters.AddWithValue("@Today", Now.Date)
                                    Cmd.Parameters.AddWithValue("@Time", Stamp)
                                    ' A null charge counts as 0 before the amount is added. A
                                    ' making charge per gram of 50 with a plus of 5 becomes 55.
                                    Dim Raise As String = Col & "=isnull(" & Col & ",0)+@Plus,Edistaff=@Staff,Edidated=@Today,Editime=@Time"
                                    ' With WasPer at 2 and a plus of -3, the result would be -1,
                                    ' so the row is left unchanged. A charge that is 0 or null is
                                    ' never touched.
                                    Dim Guard As String = " and isnull(" & Col & ",0)>0 and isnull(" & Col & ",0)+@Plus>=0"
                                    Dim Item As String = " where Branch=@Branch and isnull(SizeCode,0)=@SizeCode and SubCode=@SubCode and isnull(TagType,0)=@TagType"
                                    If ChkMaster.Checked Then
                                        ' For a range of 10–20, a wastage rate from 15 to 30 is
                                        ' raised, while a making or hallmark rate must run exactly
                                        ' from 10 to 20. Transfered and BCKUP are both cleared.
                                        Cmd.CommandText = "update " & conset.MAINDB & ".dbo.HMMCWastage set Transfered='',BCKUP=''," & Raise & Item & " and isnull(CusCode,0)=@CusCode" &
                                            IIf(ch = 0, " and FromWeight between @FrWt and @ToWt", " and FromWeight=@FrWt and ToWeight=@ToWt") & Guard
                                        Cmd.ExecuteNonQuery()
                                    End If
                                    If ChkStock.Checked Then
                                        ' Only tagged stock is flagged Edi 'Y'. The untagged
                                        ' update below changes the charge and the staff, date and
                                        ' time fields only.
                                        Cmd.CommandText = "update Taged set Edi='Y'," & Raise & Item & " and NetWeight between @FrWt and @ToWt and isnull(IDate,'')=''" & Guard
                                        Cmd.ExecuteNonQuery()
                                        Cmd.CommandText = "update NonTaged set " & Raise & Item & " and NetWeight between @FrWt and @ToWt and isnull(RecIss,'')='R'" & Guard
                                        Cmd.ExecuteNonQuery()
                                    End If
                                Next
                            Next
                        Next
                    Next
                Next
            Next
            ' The changes of all combinations and all three charges commit together.
            Tr.Commit()
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            ' Leaving here skips the success message and the reload, but the Finally block still
            ' closes the connection.
            Exit Sub
        Finally
            Con.Close()
        End Try
        ' These steps run only after a commit, once the connection has been closed.
        MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, gUsername)
        FillDatas(ProductfilterD)
        ' The focus returns to the from weight, ready for the next range.
        TxtFrWt.Focus()
    End Sub

    ''' <summary>Escape hides the product grid, as the sibling screens' product grids do.</summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then DataProduct.Visible = False
    End Sub
End Class
