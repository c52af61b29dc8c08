' Collects closed savings chits for a payment slip into LstChit and checks that their total
' matches the bill amount before FrameChit is hidden. Pressing Enter on a slip number looks up its
' savings number in SavMaster for the branch chosen in CboBranch and moves focus to TxtSavNo.
' Pressing Enter there checks the row again and appends it to the list. Coll rebuilds the count
' and total from the list after every add or delete, and the Escape handlers compare that total
' against TxtAmount.
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Recounting first makes the comparison use the list's current contents rather than a
            ' total left over from an earlier add or delete.
            Call Coll()
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
            FrameChit.Visible = False
            TxtCardDet.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Cleared up front so a failed lookup does not leave the previous slip's savings
            ' number behind.
            TxtSavNo.Text = ""
            Dim DrCheck As SqlDataReader
            ' The branch code is whatever follows the first backtick in CboBranch, e.g. "Town `12"
            ' gives 12. The row must be closed, not deleted, not paid in cash, and not yet
            ' referenced; only the first matching row supplies TxtSavNo.
            DrCheck = conset.SKDATA("Select (select top 1 schemename from " & conset.MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & conset.TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & "", conset.MainCon)
            If DrCheck.Read = True Then
                TxtSavNo.Text = Trim(DrCheck.Item("SavNo") & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
        End If
    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Coll()
        Dim I As Integer
        With LstChit
            ' Both boxes start blank, so an empty list leaves the count empty rather than zero.
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            For I = 0 To .Items.Count - 1
                ' After the loop this holds the last index plus one, which is the row count.
                TxtChitTotNos.Text = I + 1
                ' SubItems(2) is the total amount column filled from CTotAmount when a chit is
                ' added, since SubItems(0) is the serial and SubItems(1) the savings number.
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(I).SubItems(2).Text)
            Next
        End With
        ' A zero total blanks TxtChitCard; otherwise it is shown to two places, e.g. 150.5 becomes
        ' "150.50".
        If Val(TxtChitTotAmt.Text) <> 0 Then TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00") Else TxtChitCard.Text = ""
    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Selecting the whole text lets a new savings number overwrite the one filled in from the
        ' slip lookup.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub

    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstChit
                If Val(Trim(TxtSlipNo.Text)) = 0 Then MsgBox("Invalid Slip No") : Exit Sub
                If Trim(TxtSavNo.Text) = "" Then MsgBox("Invalid Savings No") : Exit Sub
                Dim VClose As String = ""
                Dim VOdCLS As Double = 0
                ' Every added row carries this closing account code, so a missing or zero
                ' ParamLong stops the add entirely.
                VClose = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim DcClose As SqlDataReader = conset.SKDATA(VClose, conset.MainCon)
                If DcClose.Read = True Then
                    If DcClose("paramlong") Is System.DBNull.Value = False Then
                        VOdCLS = DcClose("ParamLong")
                    End If
                End If
                If Val(VOdCLS) = 0 Then
                    MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                    TxtSlipNo.Focus()
                    Exit Sub
                End If
                VClose = ""
                Dim I As Integer
                ' A savings number may appear only once in the list; the match ignores case and
                ' surrounding spaces.
                For I = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(I).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                        MsgBox("This Savings No Already Called")
                        Exit Sub
                    End If
                Next
                Dim ChitRead As SqlDataReader
                ' Same filter as the slip lookup, narrowed to this savings number with single
                ' quotes doubled.
                ChitRead = conset.SKDATA("Select (select top 1 schemename from " & conset.MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & conset.TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & "", conset.MainCon)
                If ChitRead.Read = True Then
                    ' Each value passed to SubItems.Add is replaced at once by the Text
                    ' assignment, so columns are fixed by order: serial, savings no, total, "I",
                    ' interest, amount, scheme name, scheme code, closing account, slip no, "CH",
                    ' DiffAmt.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(ChitRead.Item("CTotAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(ChitRead.Item("CInterestAmt") & ""), "0.00")  'InterestAmt
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(ChitRead.Item("CAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(ChitRead.Item("schemename") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(ChitRead.Item("schemecode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(VOdCLS)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH" 'Trans Type
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(ChitRead.Item("DiffAmt") & ""), "0.00")  'DiffAmt
                    Coll()
                    ' The slip box is cleared and refocused so the next chit starts with a fresh
                    ' slip lookup.
                    TxtSlipNo.Text = ""
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                    Exit Sub
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Call Coll()
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
            FrameChit.Visible = False
            TxtCardDet.Focus()
        End If
    End Sub

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        With LstChit
            If e.KeyCode = Keys.Escape Then
                TxtSlipNo.Focus()
                Exit Sub
            End If

            ' Only the first selected row is removed, even if several are selected.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                Dim I As Integer
                .SelectedItems(0).Remove()
                ' Serials are rewritten as 1 to n so they stay contiguous, e.g. deleting row 2 of
                ' 3 turns the old row 3 into 2.
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                ' The total is recomputed so the Escape check compares against the reduced list.
                Call Coll()
            End If
        End With
    End Sub

End Class
