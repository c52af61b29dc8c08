' Event handlers for a savings-closing form. Pressing Enter on the estimate number looks up that
' day's estimate rows, fills in the savings account, amount, weight, rate and bonus, and then
' derives the totals. Ctrl+P on the close-details list writes a text slip and sends it to the
' printer through a batch file. Enter on the change-savings number checks it against closed
' accounts to set NewSavings. A timer ends the program when the main form's date range is
' inverted, and many fields call BackColorSk with 1 on enter and 0 on leave.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every typed character is swallowed unless RateAccess is True, so without rate access the
    ''' silver rate can only change through code, such as the estimate lookup.
    ''' </summary>
    Private Sub TxtSRate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSRate.KeyPress
        If RateAccess = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSRate_Leave(sender As Object, e As System.EventArgs) Handles TxtSRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSRate_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtSRate.TextChanged

    End Sub

    Private Sub LstCloseDetails_Enter(sender As System.Object, e As System.EventArgs) Handles LstCloseDetails.Enter

    End Sub

    ''' <summary>
    ''' Ctrl+P is the only key handled here. Any other key, or P with another modifier combination,
    ''' does nothing.
    ''' </summary>
    Private Sub LstCloseDetails_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LstCloseDetails.KeyDown
        Dim i As Integer = 0
        Dim Str(3) As String
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            With LstCloseDetails

                ' The slip goes to file number 1 and is closed before the batch file reuses that
                ' number. Each print recreates the text file with OpenMode.Output, so only the
                ' latest slip is kept.
                FileOpen(1, SKCurDir & "\sksavClose.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, Chr(27) & "W" & Chr(1) & "SAVINGS CLOSED" & Chr(27) & "W" & Chr(0))
                PrintLine(1, "")
                ' Two company codes get fixed heading text. Every other code prints its
                ' upper-cased code followed by " SAVINGS".
                If UCase(Trim(compcode)) = "SOLRERA" Then
                    PrintLine(1, "     SOLRERA SAVINGS" & Chr(27) & "W" & Chr(0))
                Else
                    If UCase(Trim(compcode)) = "KGL12" Then
                        PrintLine(1, "   CALLARIA SAVINGS" & Chr(27) & "W" & Chr(0))
                    Else
                        PrintLine(1, "     " & UCase(Trim(compcode)) & " SAVINGS" & Chr(27) & "W" & Chr(0))
                    End If
                End If

                PrintLine(1, add1)
                PrintLine(1, add2)
                PrintLine(1, area & " " & city)
                PrintLine(1, Chr(27) & "G" & " Date: " & Format(DtpRecDate.Value, "dd/MMM/yyyy") & Chr(27) & "H")
                PrintLine(1, "Savings No : " & Chr(27) & "W" & Chr(1) & Trim(CboSavNo.Text) & Chr(27) & "W" & Chr(0))
                PrintLine(1, "")
                PrintLine(1, "Name       : " & Trim(LstAdd.Columns(0).Text))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------")
                PrintLine(1, "RecDate         Amt/Wt     Days    Bonus")
                PrintLine(1, "----------------------------------------")

                ' RSet right-aligns each column and cuts off longer text from the right. For
                ' example, "500" in width 11 becomes eight spaces plus "500". The widths 11+10+8+8
                ' plus three separating spaces give 40 characters, matching the dashed rule.
                For i = 0 To .Items.Count - 1
                    Str(0) = RSet(Trim(.Items(i).SubItems(0).Text), 11)
                    Str(1) = RSet(Trim(.Items(i).SubItems(1).Text), 10)
                    Str(2) = RSet(Trim(.Items(i).SubItems(2).Text), 8)
                    Str(3) = RSet(Trim(.Items(i).SubItems(3).Text), 8)
                    PrintLine(1, Str(0) & Space(1) & Str(1) & Space(1) & Str(2) & Space(1) & Str(3))
                Next
                ' Weight figures are printed when the total weight is non-zero, otherwise the
                ' amount figures. Only Str(0) to Str(2) are refilled here, each padded to 14
                ' characters.
                If Val(TxtTotalWt.Text) <> 0 Then
                    Str(0) = RSet(Trim(TxtWeight.Text), 14)
                    Str(1) = RSet(Trim(TxtBonusWt.Text), 14)
                    Str(2) = RSet(Trim(TxtTotalWt.Text), 14)
                Else
                    Str(0) = RSet(Trim(TxtAmount.Text), 14)
                    Str(1) = RSet(Trim(TxtBonusAmt.Text), 14)
                    Str(2) = RSet(Trim(TxtTotalAmt.Text), 14)
                End If
                PrintLine(1, "----------------------------------------")
                PrintLine(1, "Amount/Wt  : " & Chr(27) & "W" & Chr(1) & Str(0) & Chr(27) & "W" & Chr(0))
                PrintLine(1, "Bonus      : " & Chr(27) & "W" & Chr(1) & Str(1) & Chr(27) & "W" & Chr(0))
                PrintLine(1, "             ---------------------------")
                PrintLine(1, "Total      : " & Chr(27) & "W" & Chr(1) & Str(2) & Chr(27) & "W" & Chr(0))
                PrintLine(1, "             ---------------------------")
                PrintLine(1, "")
                ' Seventeen blank lines pad the end of the slip before the closing control
                ' character.
                For i = 1 To 17
                    PrintLine(1, "")
                Next
                PrintLine(1, Chr(15)) '#CPI17~
                FileClose(1)
                ' The batch file is written only when it does not exist yet, so later prints reuse
                ' it. Its name differs only in case from the text file, which the Windows file
                ' system treats as the same path.
                If Dir(SKCurDir & "\SKSavClose.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, SKCurDir & "\SKSavClose.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\SKSAVClose.txt"">Prn")

                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Wait is False, so the form returns right away while the minimized batch copies
                ' the slip to the printer device.
                Shell("""" & SKCurDir & "\SKSavClose.Bat""", AppWinStyle.MinimizedFocus, False)
            End With
        End If
    End Sub

    Private Sub LinklblAdd_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Link labels forward to the matching button handlers, so both paths run the same logic.
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub linklblChangeScheme_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub LinklblExit_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub LinklblPwdClear_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinklblPwdClear.LinkClicked
        cmdPwdClear_Click(cmdPwdClear, e)
    End Sub

    Private Sub LinklblSave_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub LinklblView_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdView_Click(CmdView, e)
    End Sub


    ''' <summary>
    ''' Entering a field passes 1 to BackColorSk, and leaving it passes 0.
    ''' </summary>
    Private Sub TxtEstNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEstNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEstNo.KeyDown
        Dim StrSql As String = ""

        ' The estimate lookup needs both parameter codes. If either reads as zero, a message is
        ' shown and nothing below runs, so the fields keep their earlier values.
        If e.KeyCode = Keys.Enter Then
            StrSql = ""
            StrSql = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")

            If Val(StrSql) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                Exit Sub
            Else
                savCode = Val(StrSql)
            End If

            StrSql = ""
            StrSql = SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")

            If Val(StrSql) = 0 Then
                MsgBox("Please Set SAVINGSBONUSCODE in ParamControl")
                Exit Sub
            Else
                SavbonusCode = Val(StrSql)
            End If
            EstSchemecode = 0
            EstSavNo = ""
            Dim RdrEst As SqlDataReader = Nothing
            ' The cash counter's Enter handling runs first, with the same key event, before any
            ' estimate rows are read.
            CboCashCounter_KeyDown(CboCashCounter, e)
            ' The first query ignores AdjtFlag and is used only to find the savings number and
            ' scheme code. Rows already adjusted (a non-zero AdjtRefNo) or flagged 'Y' in de are
            ' excluded.
            RdrEst = SKDATA("Select * from EstSavtran where isnull(de,'')<>'Y' and isnull(AdjtRefNo,0)= 0 and RecIssNo=" & Val(TxtEstNo.Text) & " and RecDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & "", TranCon)
            If RdrEst.Read Then
                SchemeMetal = ""
                EstSavNo = RdrEst("savno") & ""
                EstSchemecode = Val(RdrEst("schemecode") & "")
                ' The scheme combo is refilled with just the estimate's scheme. The scheme and
                ' savings-number KeyDown handlers are then called with the same Enter event, so
                ' they load exactly as if the user had keyed them in.
                CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where schemecode=" & Val(EstSchemecode), MainCon, "")
                CboScheme.Text = CboScheme.Items(0)
                CboScheme_KeyDown(CboScheme, e)

                CboSavNo.Text = EstSavNo
                CboSavNo_KeyDown(CboSavNo, e)
            End If
            TxtAmount.Text = ""
            TxtWeight.Text = ""
            ' The second query also excludes AdjtFlag 'T' and gives the paid amount, weight and
            ' rate. The one rate is copied into both the gold and silver rate boxes.
            RdrEst = SKDATA("Select * from EstSavtran where isnull(de,'')<>'Y'  and isnull(AdjtFlag,'') not in('T') and  isnull(AdjtRefNo,0)= 0 and  RecIssNo=" & Val(TxtEstNo.Text) & " and RecDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & "", TranCon)
            If RdrEst.Read Then

                TxtAmount.Text = RdrEst("amount") & ""

                TxtWeight.Text = RdrEst("weight") & ""
                TxtGRate.Text = RdrEst("rate") & ""
                TxtSRate.Text = RdrEst("rate") & ""
            End If
            TxtDiff.Text = ""

            TxtBonusAmt.Text = ""
            TxtBonusWt.Text = ""
            BonusWt = 0
            BonusAmt = 0
            ' The third query reads the bonus row, which is filed under the bonus customer code
            ' instead of the savings code. When there is no such row, the bonus and difference
            ' stay blank and BonusAmt and BonusWt stay zero.
            RdrEst = SKDATA("Select * from EstSavtran where isnull(de,'')<>'Y'  and isnull(AdjtFlag,'') not in('T') and  isnull(AdjtRefNo,0)= 0 and  RecIssNo=" & Val(TxtEstNo.Text) & " and RecDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavbonusCode & "", TranCon)
            If RdrEst.Read Then
                PrintRem = Trim(RdrEst("PrnRemarks") & "")
                TxtBonusAmt.Text = RdrEst("amount") & ""

                BonusAmt = Val(TxtBonusAmt.Text)
                TxtBonusWt.Text = RdrEst("bonuswt") & ""

                BonusWt = Val(TxtBonusWt.Text)
                ' The difference is computed only when DiffAmtSave is on and the metal is G or S.
                ' It is weight × rate − amount, rounded to a whole number. For example, 2.5 × 6000
                ' − 14200 gives "800".
                If UCase(Trim(cSchemeMetal)) = "G" Then
                    If DiffAmtSave = True Then
                        TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                    End If

                ElseIf UCase(Trim(cSchemeMetal)) = "S" Then
                    If DiffAmtSave = True Then
                        TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                    End If
                End If
            End If
            ' The totals are always recomputed, even when no rows were found. For example, amount
            ' 14200 plus bonus 500 gives "14700.00", and weight 2.5 plus bonus 0.1 gives "2.600".
            ' TxtTotalWtSAllow always starts equal to the total weight.
            TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")

            BonusAmt = Val(TxtBonusAmt.Text)
            TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
            TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            ' Six company codes send focus to the staff combo, and the rest go straight to
            ' remarks.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub


    Private Sub TxtEstNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEstNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtEstNo.TextChanged

    End Sub

    Private Sub CmbCSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbCSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCSavNo.KeyDown
        Dim ORdrSav As SqlDataReader = Nothing
        If e.KeyCode = Keys.Enter Then
            ' The home combo is refilled with YES and NO on every Enter, before any check is made.
            With cbohome
                .Items.Clear()
                .Items.Add("YES")
                .Items.Add("NO")
            End With

            If Trim(CmbCSavNo.Text) <> "" Then
                R = 0
                ' The scheme code is the text after the first backtick in the change-scheme combo.
                ' For example, "Gold`12" gives InStr 5, Mid from 6 is "12", and Val gives 12. With
                ' no backtick, InStr is 0 and Val reads the leading digits of the whole text.
                ORdrSav = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CmbCSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
                ' A number that is already closed under that scheme is removed from the list and
                ' focus stays here. An unknown number sets NewSavings to False and moves on, while
                ' an empty number sets it to True.
                If ORdrSav.Read Then
                    If CmbCSavNo.SelectedIndex >= 0 Then CmbCSavNo.Items.RemoveAt(CmbCSavNo.SelectedIndex)
                    CmbCSavNo.Focus()
                    NewSavings = True

                Else

                    NewSavings = False
                    cbohome.Focus()
                End If
            Else

                NewSavings = True
                cbohome.Focus()
            End If
        End If

    End Sub

    Private Sub TxtCRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCRemarks_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCRemarks.TextChanged

    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message, so further ticks cannot stack more boxes. End
        ' then stops the whole process without running normal form closing.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub LstCloseDetails_Leave(sender As System.Object, e As System.EventArgs) Handles LstCloseDetails.Leave

    End Sub

    Private Sub LstCloseDetails_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LstCloseDetails.SelectedIndexChanged

    End Sub

    Private Sub TxtAdjtAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdjtAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdjtAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdjtAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The adjustment may equal the total amount but not exceed it. For example, 15000
            ' against a total of 14700.00 is refused and focus stays in the field. The comparison
            ' uses Val, so non-numeric text counts as 0.
            If Val(TxtAdjtAmt.Text) > Val(TxtTotalAmt.Text) Then
                MsgBox("Not Allow Excess Amount")
                Exit Sub
            End If
            ' The focus routing after a valid adjustment amount matches the estimate lookup: the
            ' same six company codes go to staff, and the rest go to remarks.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                CboStaff.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub TxtAdjtAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdjtAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdjtAmt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtAdjtAmt.TextChanged

    End Sub

    Private Sub LstView_Enter(sender As System.Object, e As System.EventArgs) Handles LstView.Enter

    End Sub

    Private Sub TxtcAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtcAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtcIntAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtcIntAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtcInterestPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtcInterestPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtcMonths_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtcMonths.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txtmonths_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtmonths.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRecNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cbohome_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbohome.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbCSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstAdd_Leave(sender As System.Object, e As System.EventArgs) Handles LstAdd.Leave

    End Sub

    Private Sub LstView_Leave(sender As System.Object, e As System.EventArgs) Handles LstView.Leave

    End Sub

    Private Sub TxtAmount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        ' Every typed character is discarded, so the amount comes from code such as the estimate
        ' lookup rather than from keyboard typing.
        e.Handled = True
    End Sub

End Class
