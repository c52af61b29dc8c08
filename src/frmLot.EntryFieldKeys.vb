' Drives keyboard entry on the lot form: Enter moves focus along a fixed field order, F1 reloads a
' combo's list from the database, and Escape either skips a section or, in the designer combo,
' saves the rows in LstAdd. Each Enter/Leave pair calls BackColorSk with 1 or 0 to mark the active
' field. emp readies the form by loading the latest session date, filling the product, branch and
' counter lists and clearing the entry boxes. Combo text carries a code after a backtick, and the
' product chosen there narrows the sub-product and counter lists and is checked against the
' counter. SkTimer closes the form when the date session failed or the license dates are out of
' order.
Imports System.Data.SqlClient
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Public Class frmLot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Run before entry starts; when no session date is found it closes the form, and SkTimer also
    ''' closes it whenever DateValid is False.
    ''' </summary>
    Private Sub emp()
        Dim Rs As SqlDataReader
        ' Max over no matching rows still yields one row holding NULL, so Read succeeds and the
        ' empty-value test below is what catches a missing session.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read Then
            ' Appending "" turns a DBNull into an empty string, so a NULL date falls to the
            ' failure branch instead of raising an error.
            If Trim(Rs!Dates & "") <> "" Then
                DtpLotDate.Value = Format(Rs!Dates, "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        If Not Rs.IsClosed Then Rs.Close()
        ' Only products not marked inactive are listed, and the Productfilter fragment is added
        ' before the ORDER BY to narrow them further.
        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(Active,'')<>'N' " & Productfilter & " Order by Name", MainCon, "", 1)
        ' When DEFAULTBRANCHCODE is 0, branches are listed by name; otherwise the union tags that
        ' branch with Rno 1 and the rest with 2, so for a setting of 3 branch 3 comes first.
        CboBranch1 = FillComboBox(CboBranch1, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        ' Every quantity, weight, amount and rate box is blanked so the next lot starts from empty
        ' fields.
        TxtDiaAmount.Text = "" : TxtDiaPcs.Text = "" : TxtDiaWt.Text = "" : TxtGrossWt.Text = "" : TxtLotNo.Text = "" : TxtNetWt.Text = "" : TxtPieces.Text = "" : TxtRateId.Text = "" : TxtStAmt.Text = "" : TxtStPcs.Text = "" : TxtStWt.Text = ""
        TxtDiaCt.Text = "" : TxtStCt.Text = "" : TxtPc.Text = "" : TxtTotPC.Text = ""
        TxtWasLot.Text = "" : TxtMCLot.Text = "" : TxtHMLot.Text = "" : TxtPurityLot.Text = "" : TxtRateLot.Text = ""
        CboCategory.Focus()
    End Sub

    Private Sub CboDesiner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDesiner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.GotFocus
    End Sub

    Private Sub CboDesiner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick: for "GOLD SMITH`125" InStr gives 11, Mid
            ' starts at 12 and Val yields 125; with no backtick InStr is 0 and Val reads the whole
            ' text. Only customers in the SMITH, DEALER or VENDOR categories that are not flagged
            ' de='y' pass.
            If GetRecord("select * from customer with (nolock) where (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%DEALER%' or isnull(Category,'') like '%VENDOR%') and (de<>'y' or de is null) and cuscode=" & Val(Trim(Mid(CboDesiner.Text, InStr(Trim(CboDesiner.Text), "`") + 1))), MainCon) = False Then MsgBox("Desiner does not Exist") : CboDesiner.Focus() : Exit Sub
            ' For the listed company codes entry goes to the product group next instead of the
            ' product name.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then CboProductGroup.Focus() : Exit Sub
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape saves only when at least one row has been added; an empty list does nothing.
            If LstAdd.Items.Count > 0 Then
                If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    Dim PATH As String
                    Dim MMMM As String
                    Dim Desti As String
                    Dim Otpno As String
                    Dim Part As String
                    Desti = "9999999999"
                    PATH = "" : MMMM = "" : Part = Nothing
                    ' A destination shorter than 10 characters stops the save before any OTP is
                    ' made.
                    If Len(Trim(Desti)) < 10 Then MsgBox("Invalid Cell No") : Exit Sub

                    Part = NewOtpNumber()

                    Otpno = Part
                    ' An empty OTP stops the save and asks the user to retry.
                    If Trim(Otpno) = "" Then MsgBox("Kindly ReTry.") : Exit Sub

                    Dim key As String
                    key = "YOUR_SMS_TEMPLATE_ID"
                    PATH = "Raised OTP is "
                    ' The message carries the pieces from sub-item 25 and the weight from sub-item
                    ' 26 of the last row, with the weight formatted to three decimals (7.5 becomes
                    ' 7.500), and the user name cut to 30 characters.
                    MMMM = ".LOT CREATION from " & Trim(Mid(UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text)), 1, 30)) & " for P " & Val(LstAdd.Items(LstAdd.Items.Count - 1).SubItems(25).Text) & " Wt " & Format(Val(LstAdd.Items(LstAdd.Items.Count - 1).SubItems(26).Text), "0.000") & " - NORTHWIND GOLD CO."

                    ' OTPPass is reset first so that only a success reported by OTP during this
                    ' call lets the save go ahead.
                    OTPPass = False
                    ' The time parts are not padded, so 9:05:07 is sent as "9:5:7".
                    OTP("[LOT CREATION]", PATH, MMMM, (Trim(Otpno)), Desti, key, Trim(Node_ID) & "LOTGEN", Format(DtpLotDate.Value, "dd/MMM/yyyy"), Now.Hour & ":" & Now.Minute & ":" & Now.Second)

                    If OTPPass = False Then MsgBox("OTP Failure") : Exit Sub
                End If

                save()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the designer list from AcHeadMaster joined to the customer table in
            ' MAINDB, skipping rows flagged DE='Y' on either side; when a category is chosen only
            ' that category is kept, with any single quote in it doubled so the SQL text stays
            ' valid.
            CboDesiner = FillComboBox1(CboDesiner, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    Private Sub CboDesiner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Returns a six-digit code from a cryptographic random source, zero-padded so that 5 becomes
    ''' "000005".
    ''' </summary>
    Private Function NewOtpNumber() As String
        Dim Bytes(3) As Byte
        Dim Rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
        Dim Num As UInteger
        Do
            Rng.GetBytes(Bytes)
            Num = BitConverter.ToUInt32(Bytes, 0)
        Loop While Num >= 4294000000UI
        Return (Num Mod 1000000UI).ToString("000000")
    End Function

    Private Sub CboDesiner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesiner.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        ' Sending F4 drops the list open as soon as the combo gets focus; the sub-product and
        ' counter combos do the same.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For these company codes the lot type is entered next, skipping the handler called
            ' below.
            If UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then CboTypeLot.Focus() : Exit Sub
            If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then CboTypeLot.Focus() : Exit Sub
            ' Other company codes go straight on through TxtPc's key handler, called directly with
            ' E1.
            TxtPc_KeyDown(TxtPc, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            ' After a reload the first item is selected, which is the default branch whenever
            ' DEFAULTBRANCHCODE is set, because of the Rno ordering.
            If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When a product is chosen, the counter list is cut down to the counter stored on that
            ' product's row.
            If Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) > 0 Then CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' and CounterCode=(select Top 1 PCounter from Product with (nolock) where procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & ") order by Counter", MainCon, "", 1)
            ' If the list still holds more than one counter the user picks one; otherwise the
            ' counter check runs at once as if Enter had been pressed there.
            If CboPCounter.Items.Count > 1 Then CboPCounter.Focus() : Exit Sub
            CboPCounter_KeyDown(CboPCounter, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only the active sub-products of the chosen product; with no product code
            ' the list is left as it was.
            If Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) > 0 Then CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(active,'')<>'N' and procode=" & Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)) & "  Order by Name", MainCon, "", 1)

        End If
    End Sub

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        Dim Rs As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                ' The check looks for an active product with this code on this counter; no match
                ' means the product is not kept on that counter.
                Rs = SKDATA("select * from Product with (nolock) where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & "", MainCon)
                ' The prompt defaults to No; answering No closes the reader and returns to the
                ' counter, while Yes accepts the mismatch and moves on.
                If Rs.Read = False Then If MsgBox("Product and Counter MisMatch Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.No Then Rs.Close() : CboPCounter.Focus() : Exit Sub
                If Not Rs.IsClosed Then Rs.Close()
            End If
            ' Focus reaches the rate id when no counter code is selected, or after the check has
            ' passed or been accepted.
            TxtRateId.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged
    End Sub

    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        ' The order of entry is rate id, pieces, gross weight, net weight, then diamond pieces.
        If e.KeyCode = Keys.Enter Then TxtGrossWt.Focus()
    End Sub

    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.TextChanged
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPieces.Focus()
    End Sub

    Private Sub TxtGrossWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrossWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGrossWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrossWt.KeyDown
        ' Net weight starts as a copy of the gross weight, so it only needs editing when the two
        ' differ.
        If e.KeyCode = Keys.Enter Then TxtNetWt.Text = TxtGrossWt.Text : TxtNetWt.Focus()
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDiaPcs.Focus()
    End Sub

    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNetWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.TextChanged
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim cnt As Integer
        cnt = 0
        With LstAdd
            ' Delete needs a selection; only the first selected row is removed.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Rows are renumbered from 1 so serials stay in step after a removal: deleting row
                ' 2 of 3 leaves rows numbered 1 and 2.
                For cnt = 1 To .Items.Count
                    .Items(cnt - 1).Text = cnt
                Next
                cnt = 0
                For cnt = 0 To .Items.Count - 1
                    ' Rows whose sub-item 23 reads "TOTAL" are taken out before TotalShow is
                    ' called.
                    If .Items(cnt).SubItems(23).Text = "TOTAL" Then .Items.RemoveAt(cnt)
                Next
                Call TotalShow()
            End If
        End With
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When MainForm's from date is later than its to date, the timer stops, the message is
        ' shown and End terminates the whole application, not just this form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
        If DateValid = False Then Me.Close()
    End Sub

    Private Sub TxtDiaPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiaPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiaPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDiaCt.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtStPcs.Focus()
        End If
    End Sub

    Private Sub TxtDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiaWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiaWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDiaAmount.Focus()
    End Sub

    Private Sub TxtDiaAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiaAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiaAmount.KeyDown
        ' The diamond amount is the last diamond field, so Enter moves on to the stone fields.
        If e.KeyCode = Keys.Enter Then TxtStPcs.Focus()
    End Sub

    Private Sub TxtStPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtStCt.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' With only one branch listed, the branch step is passed through automatically by
            ' calling its handler; otherwise the user picks a branch.
            If CboBranch.Items.Count = 1 Then CboBranch_KeyDown(CboBranch, E1) Else CboBranch.Focus()
        End If
    End Sub

    Private Sub TxtStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
