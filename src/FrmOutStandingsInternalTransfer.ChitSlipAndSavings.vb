' Handles the chit-settlement panel, where closed savings accounts are added as rows to LstChit by
' issue slip number. Pressing Enter in TxtSlipNo looks up the slip and proposes a savings number;
' Enter in TxtSavNo checks that number and appends a row. Coll recomputes the count and total
' after every add or delete. Escape closes FrameChit only when the chit total matches TxtAmount.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

#Region "CHIT"

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Escape runs the same tally check as TxtSavNo's Escape, so the panel cannot be left while the
    ''' amounts differ.
    ''' </summary>
    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        Dim DR_SAVE As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Escape Then
            Call Coll()
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
            FrameChit.Visible = False
            TxtRemarks.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            TxtSavNo.Text = ""
            ' Only savings rows that are closed, not flagged de or CashPaid, and have no OnRefNo
            ' qualify. The branch is the number after the backtick in CboBranch, e.g. "Main`12"
            ' gives 12; with no backtick, Val reads the whole text.
            DR_SAVE = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and TRANIssNo=" & Val(TxtSlipNo.Text), MainCon)
            If DR_SAVE.Read Then
                ' Only the first matching row is proposed; the user confirms it with Enter in
                ' TxtSavNo.
                TxtSavNo.Text = Trim(DR_SAVE!SavNo & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Rebuilds the totals from LstChit on each call rather than adjusting them, so adds and
    ''' deletes stay consistent. SubItems(2) holds CTotAmount, e.g. rows of 500 and 250 give 2 and
    ''' "750.00". An empty list leaves all three boxes blank.
    ''' </summary>
    Private Sub Coll()
        Dim LVITM As ListView = LstChit
        Dim I As Integer
        TxtChitTotNos.Text = ""
        TxtChitTotAmt.Text = ""
        For I = 0 To LVITM.Items.Count - 1
            TxtChitTotNos.Text = I + 1
            TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(LVITM.Items(I).SubItems(2).Text)
        Next
        LVITM = Nothing
        If Val(TxtChitTotAmt.Text) <> 0 Then
            TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
        Else
            TxtChitCard.Text = ""
        End If
    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub
    Private Sub TxtSavNo_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        Dim DR_SAVE As SqlClient.SqlDataReader
        Dim K As Integer
        If e.KeyCode = Keys.Enter Then
            Dim LVITM As ListView = LstChit
            If Val(Trim(TxtSlipNo.Text)) = 0 Then
                MsgBox("Invalid Slip No")
                Exit Sub
            End If
            If Trim(TxtSavNo.Text) = "" Then
                MsgBox("Invalid Savings No")
                Exit Sub
            End If
            Dim STR As String = ""
            Dim SAVINGSCLOSEACC As Double = 0
            ' A missing row, a null ParamLong or a zero value all leave SAVINGSCLOSEACC at 0,
            ' which blocks the add below.
            STR = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
            DR_SAVE = SKDATA(STR, MainCon)
            If DR_SAVE.Read Then
                If DR_SAVE!paramlong IsNot DBNull.Value Then SAVINGSCLOSEACC = DR_SAVE!ParamLong
            End If
            If Val(SAVINGSCLOSEACC) = 0 Then
                MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                TxtSlipNo.Focus()
                Exit Sub
            End If
            STR = ""
            ' SubItems(1) holds the savings number, so the same account cannot be added twice;
            ' case and spaces are ignored.
            For K = 0 To LVITM.Items.Count - 1
                If UCase(Trim(LVITM.Items(K).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                    MsgBox("This Savings No Already Called")
                    Exit Sub
                End If
            Next
            ' The same filters as the slip lookup, narrowed to the typed savings number, so the
            ' number must belong to that slip and branch.
            DR_SAVE = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and TRANIssNo=" & Val(TxtSlipNo.Text), MainCon)
            If DR_SAVE.Read Then
                ' The item text is the row's serial number. Each SubItems.Add value is overwritten
                ' by .Text, so the columns are 1 SavNo, 2 total, 3 "I", 4 interest, 5 amount, 6
                ' scheme name, 7 scheme code, 8 closing account, 9 slip, 10 "CH", 11 DiffAmt.
                LVITM.Items.add(LVITM.Items.Count + 1)
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(0).Text = Trim(TxtSavNo.Text)
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(1).Text = Format(Val(DR_SAVE!CTotAmount & ""), "0.00")
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(2).Text = "I"
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(3).Text = Format(Val(DR_SAVE!CInterestAmt & ""), "0.00")
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(4).Text = Format(Val(DR_SAVE!CAmount & ""), "0.00")
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(5).Text = Trim(DR_SAVE!schemename & "")
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(6).Text = Val(DR_SAVE!schemecode & "")
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(7).Text = Val(SAVINGSCLOSEACC)
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(8).Text = Val(Trim(TxtSlipNo.Text))
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(9).Text = "CH"
                LVITM.Items(LVITM.Items.Count - 1).SubItems.add(10).Text = Format(Val(DR_SAVE!DiffAmt & ""), "0.00")
                Call Coll()
                ' Clearing the slip number returns the user to the slip-entry step for the next
                ' account.
                TxtSlipNo.Text = "" : TxtSlipNo.Focus()
            Else
                MsgBox("Invalid Savings")
            End If
            LVITM = Nothing
        ElseIf e.KeyCode = Keys.Escape Then
            Call Coll()
            ' Val compares numbers, so "750.00" matches "750".
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
            FrameChit.Visible = False
            TxtRemarks.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstChit_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        Dim I, K As Integer
        Dim LVITM As ListView = LstChit
        If e.KeyCode = Keys.Escape Then
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Delete And LVITM.SelectedItems.Count > 0 Then
            ' After a removal, the serials are renumbered 1..n so they stay consecutive, and then
            ' the totals are recomputed.
            LVITM.SelectedItems(0).Remove()
            For K = 1 To LVITM.Items.Count
                LVITM.Items(K - 1).Text = K
            Next
            Call Coll()
        End If
        LVITM = Nothing
    End Sub
#End Region
End Class
