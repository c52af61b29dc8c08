' Handles keyboard navigation for choosing a branch and scheme on a savings-closing form, and
' fills the savings-number list with accounts not marked closed or deleted. The SchemeSelect flag
' decides the path. When it is set, Enter on the branch moves to the scheme box, and Enter there
' loads that scheme's settings and lists only its accounts. Otherwise Enter on the branch lists
' every open account. Both lists are rebuilt from scratch, and an empty result shows a message and
' returns focus to the scheme box. A clearing routine blanks the weight and amount fields and
' resets the bonus totals.
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) <> "" Then
                ' With scheme selection on, the savings list waits until a scheme is chosen, so it
                ' can be filtered by scheme code.
                If SchemeSelect = True Then
                    CboScheme.Focus()
                Else
                    Dim objBankRs As SqlClient.SqlDataReader
                    ' Rows with a null SavNo are skipped below and are not counted, so a result
                    ' holding only nulls still counts as "No Savings Found".
                    objBankRs = SKDATA("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  order by SavNo", TranCon)
                    R = 0
                    CboSavNo.Items.Clear()
                    Do While objBankRs.Read
                        If objBankRs.Item("SavNo") IsNot DBNull.Value Then
                            CboSavNo.Items.Add(objBankRs!SavNo)
                            R = R + 1
                        End If
                    Loop
                    If R = 0 Then
                        MsgBox("No Savings Found")
                        CboScheme.Focus()
                    Else
                        CboSavNo.Focus()
                    End If
                End If
            Else
                MsgBox("Please Fill BranchName")
                CboBranch.Focus()
            End If
        End If
    End Sub
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboScheme_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.GotFocus
        ' Sending F4 drops down the combo box's list as soon as it takes focus.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboScheme.Text) <> "" Then
                Dim objBankRs As SqlClient.SqlDataReader
                ' The scheme code is read as the text after the first backtick. For example,
                ' "Gold`12" gives 12. Text with no backtick, such as "Gold", gives Val("Gold") =
                ' 0.
                objBankRs = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", MainCon)
                ' These fields are blanked before the read, so a missing scheme row or a null
                ' column leaves them empty rather than holding the previous scheme's values.
                Txtmonths.Text = ""
                TxtAmount.Text = ""
                txtinterest.Text = ""
                SchemeYear = ""
                SchemeWC = ""
                If objBankRs.Read Then
                    If objBankRs.Item("No_Ins") IsNot DBNull.Value Then Txtmonths.Text = objBankRs.Item("No_Ins")
                    If objBankRs.Item("Ins_Amount") IsNot DBNull.Value Then TxtAmount.Text = objBankRs.Item("Ins_Amount")
                    If objBankRs.Item("interest") IsNot DBNull.Value Then txtinterest.Text = objBankRs.Item("Interest")
                    If objBankRs.Item("YearControl") IsNot DBNull.Value Then SchemeYear = objBankRs.Item("YearControl")
                    If objBankRs.Item("WeightCash") IsNot DBNull.Value Then SchemeWC = objBankRs.Item("WeightCash")
                End If
                ' The reader is reassigned here, so the scheme row above must already be consumed.
                If SchemeSelect = True Then
                    objBankRs = SKDATA("select * from SavMaster where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  order by SavNo", TranCon)
                Else
                    objBankRs = SKDATA("select * from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  order by SavNo", TranCon)
                End If
                R = 0
                CboSavNo.Items.Clear()
                Do While objBankRs.Read
                    If objBankRs.Item("SavNo") IsNot DBNull.Value Then
                        CboSavNo.Items.Add(objBankRs!SavNo)
                        R = R + 1
                    End If
                Loop
                If R = 0 Then
                    MsgBox("No Savings Found")
                    CboScheme.Focus()
                Else
                    ' The receipt date is visited first only when it is both enabled and visible.
                    ' Otherwise focus goes straight to the savings number.
                    If DtpRecDate.Enabled = True And DtpRecDate.Visible = True Then
                        DtpRecDate.Focus()
                    Else
                        CboSavNo.Focus()
                    End If
                End If
            Else
                MsgBox("Please Fill Scheme")
                CboScheme.Focus()
            End If
        End If
    End Sub
    Private Sub cls()
        TxtWeight.Text = ""
        TxtBonusWt.Text = ""
        ' Val of the just-cleared text is 0, so the bonus weight total resets together with its
        ' text box.
        BonusWt = Val(TxtBonusWt.Text)
        TxtTotalWt.Text = ""
        TxtTotalWtSAllow.Text = ""
        TxtAmount.Text = ""
        TxtBonusAmt.Text = ""
        BonusAmt = Val(TxtBonusAmt.Text)
        TxtTotalAmt.Text = ""
        TxtAdjtAmt.Text = ""
        TxtNo_Ins.Text = ""
    End Sub

End Class
