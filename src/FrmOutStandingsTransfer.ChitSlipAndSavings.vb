' Collects closed savings accounts, matched by slip number and branch, into the LstChit list so
' their amounts can be settled against the form's amount. The user types a slip number and presses
' Enter, which looks up a savings number. Enter on the savings box validates it and appends a row.
' Coll then recomputes the count and the chit total. Escape from either box closes FrameChit only
' when that total equals TxtAmount, and Delete in the list removes a row, renumbers the rest and
' re-totals.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        ' Enter passes 1 to BackColorSk and the matching Leave handler passes 0, so the two must
        ' stay paired.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        Dim Rs As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            Coll()
            ' Both sides go through Val, so a blank TxtChitCard counts as 0 and an empty list can
            ' still close the panel when TxtAmount is also blank or zero.
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            Else
                FrameChit.Visible = False
                TxtRemarks.Focus()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Clears the old savings number first, so a failed lookup leaves the box empty.
            TxtSavNo.Text = ""
            ' The branch code is the number after the first backtick in CboBranch, for example
            ' "Main`3" gives 3. With no backtick, InStr returns 0 and Val reads the leading number
            ' of the whole text. Only the first matching row is used.
            Rs = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y' " & _
                        " and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 " & _
                        " and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
                        " and TRANIssNo=" & Val(TxtSlipNo.Text) & "", MainCon)
            If Rs.Read = True Then
                TxtSavNo.Text = Trim(Rs("SavNo") & "")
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
    ''' <summary>
    ''' Recomputes the row count and the sum of SubItems(2), the total-amount column. For example,
    ''' rows of 1500.00 and 250.50 give "2" and 1750.5, so TxtChitCard shows "1750.50". An empty
    ''' list or a zero sum leaves all three boxes blank.
    ''' </summary>
    Private Sub Coll()
        With LstChit
            Dim I As Integer
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""

            For I = 0 To .Items.Count - 1
                TxtChitTotNos.Text = I + 1
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(I).SubItems(2).Text)
            Next
            If Val(TxtChitTotAmt.Text) <> 0 Then
                TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
            Else
                TxtChitCard.Text = ""
            End If
        End With
    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Selects the whole savings number so the next typed value replaces it.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub

    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        Dim Rs As SqlDataReader, SqlStr As String
        If e.KeyCode = Keys.Enter Then
            With LstChit
                If Val(Trim(TxtSlipNo.Text)) = 0 Then
                    MsgBox("Invalid Slip No")
                    Exit Sub
                End If
                If Trim(TxtSavNo.Text) = "" Then
                    MsgBox("Invalid Savings No")
                    Exit Sub
                End If
                SqlStr = ""
                Dim objVal As Double = 0
                ' The savings closing account code is read from paramcontrol and stored in each
                ' row. A missing, null or zero value blocks adding rows.
                SqlStr = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Rs = SKDATA(SqlStr, MainCon)
                If Rs.Read Then
                    If Not Rs("paramlong") Is DBNull.Value Then
                        objVal = Rs("ParamLong")
                    End If
                End If
                If (Val(objVal) = 0) Then
                    MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code")
                    TxtSlipNo.Focus()
                    Exit Sub
                End If
                SqlStr = ""
                ' Compares with SubItems(1), the savings-number column and not case sensitive, so
                ' the same account cannot be added twice.
                For r As Integer = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(r).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then
                        MsgBox("This Savings No Already Called")
                        Exit Sub
                    End If
                Next
                ' Uses the same filters as the slip lookup plus the exact savings number, so a
                ' number typed by hand must still belong to the entered slip and branch.
                Rs = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y' " & _
                                        " and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0" & _
                                        " and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
                                        " and TRANIssNo=" & Val(TxtSlipNo.Text) & "", MainCon)
                If Rs.Read = True Then
                    ' Each SubItems.Add argument is one less than the index it lands at. The
                    ' columns are: item text is the serial number, 1 savings number, 2 total
                    ' amount, 3 "I", 4 interest, 5 amount, 6 scheme name, 7 scheme code, 8 closing
                    ' account, 9 slip number, 10 "CH", 11 difference amount.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Rs("CTotAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(Rs("CInterestAmt") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(Rs("CAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(Rs("schemename") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(Rs("schemecode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(objVal)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(Rs("DiffAmt") & ""), "0.00")
                    Coll()
                    ' Clears the slip number and returns focus to it, ready for the next entry.
                    TxtSlipNo.Text = ""
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Coll()
            If Val(TxtChitCard.Text) <> Val(TxtAmount.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            Else
                FrameChit.Visible = False
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        Dim I As Integer
        With LstChit
            If e.KeyCode = Keys.Escape Then
                TxtSlipNo.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the serials from 1 so they match the Count+1 numbering used when rows
                ' are added.
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Coll()
            End If
        End With
    End Sub

End Class
