' Leave and KeyPress handlers for the savings-closing form's entry boxes, plus a routine that
' opens a connection to a branch's transaction database. Most Leave handlers only pass the sender
' and 0 to BackColorSk. The bonus-amount and bonus-weight handlers compare the entry with the
' shared BonusAmt or BonusWt and recompute the matching total boxes on every path. A bonus amount
' increase stands only after a password or a staff-plus-OTP check, depending on compcode.
' BranchConChk reads the branch row for BranchID, derives the branch database names, rewrites
' BranchTranStr and opens BranchTranCon, setting BranchCon only once Open succeeds.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub TxtAmount_Leave(sender As Object, e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The handler has no body, so keys typed into the bonus box reach it unchanged.
    ''' </summary>
    Private Sub TxtBonusAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBonusAmt.KeyPress

    End Sub
    ''' <summary>
    ''' Runs when the bonus amount box loses focus. It approves or reverts an increase over BonusAmt
    ''' and always leaves TxtTotalAmt equal to amount plus bonus.
    ''' </summary>
    Private Sub TxtBonusAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtBonusAmt.Leave
        Dim SqlRs As SqlDataReader

        Call BackColorSk(sender, 0)
        ' Both of the first two code groups have empty branches. For these codes any bonus value
        ' is accepted, and only the total at the end is recomputed.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Then
        ElseIf UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
        Else
            ' Val reads leading digits only, so "abc" gives 0 and "12abc" gives 12. Text that is
            ' not a number therefore never counts as an increase, and lowering the bonus needs no
            ' approval.
            If Val(TxtBonusAmt.Text) > Val(BonusAmt) Then
                ' No is the default button, so pressing Enter puts the bonus back to BonusAmt.
                If MsgBox("Bonus Amount Not Allow Increase Are You Allow", vbYesNo + vbDefaultButton2, "S.Solsatro") = vbYes Then
                    ' FrmMsgBox reads these shared Msg fields when it is shown, and the typed text
                    ' comes back in MsgReturn.
                    MsgReturn = ""
                    MsgMessage = "Enter Password"
                    MsgTitle = "S.Solsatro"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    ' The mask is cleared after the dialog closes so later uses of the shared
                    ' FrmMsgBox show plain text.
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    ' For these codes the typed password is never compared. Approval instead needs
                    ' a named, active staff member and a passed OTP.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                        If Trim(CboStaff.Text) = "" Then
                            MsgBox("Invalid Staff")
                            TxtBonusAmt.Focus()
                            Exit Sub
                        End If
                        SqlRs = Nothing
                        ' The staff name must match an Operator row whose Retd and de are not 'Y'.
                        ' Single quotes are doubled so the name stays inside the SQL literal.
                        SqlRs = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                        If SqlRs.Read() = False Then
                            MsgBox("Invalid Staff")
                            TxtBonusAmt.Focus()
                            Exit Sub
                        End If

                        ' Builds the shared Messages text before OTP runs. With amount 10000,
                        ' BonusAmt 500 and entry 700 it reads "Amount 10000 Bonus 500 Modified 700
                        ' Diff 200", followed by the savings number, name, cell, remarks and
                        ' staff.
                        Messages = "[SAVINGS BONUS INCREASE] Amount " & Val(TxtAmount.Text) & " Bonus " & Format(Val(BonusAmt), "0") & " Modified " & Val(TxtBonusAmt.Text) & " Diff " & Format(Val(TxtBonusAmt.Text) - Val(BonusAmt), "0")
                        Messages = Messages & " SAVINGS NO : " & Trim(CboSavNo.Text)
                        Messages = Messages & " Name : " & Trim(StrCusName)
                        Messages = Messages & " Cell : " & Trim(StrCell)
                        If Trim(TxtRemarks.Text) <> "" Then
                            Messages = Messages & " Remarks : " & Trim(TxtRemarks.Text)
                        End If
                        Messages = Messages & " by " & Trim(CboStaff.Text)
                        ' OTPPass is reset first, so the increase stands only if OTP sets it to
                        ' True.
                        OTPPass = False
                        TemplateID = "YOUR_SMS_TEMPLATE_ID"
                        Call OTP(StrCell, "BONUS", Trim(CboSavNo.Text), TemplateID)
                        If OTPPass = False Then
                            MsgBox("OTP Failure")
                            TxtBonusAmt.Focus()
                            Exit Sub
                        End If

                        ' The increase is accepted. Exit Sub skips the restore block below.
                        TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                        Exit Sub
                    ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SAVBONUSPASSWORD", "PARAMTEXT")) Then
                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                                If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) <> 5 Then
                                    MsgBox("Bonus Change Locked. Kindly Contact Your Administrator")
                                    GoTo SKIPBONUSCHK
                                End If
                            End If
                            TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                            Exit Sub
                        Else
                            ' A wrong password falls through to SKIPBONUSCHK, which restores the
                            ' original bonus.
                            MsgBox("Invalid Password")
                        End If
                    Else
                        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SAVBONUSPASSWORD2", "PARAMTEXT")) Then
                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                                ' Takes the number after the first backtick in the scheme text.
                                ' "Plan`5" gives 5 and is allowed. Without a backtick InStr
                                ' returns 0, so Mid reads the whole text, and "Plan" gives 0 and
                                ' is locked.
                                If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) <> 5 Then
                                    MsgBox("Bonus Change Locked. Kindly Contact Your Administrator")
                                    ' A locked scheme jumps to the restore block even though the
                                    ' password matched.
                                    GoTo SKIPBONUSCHK
                                End If
                            End If
                            TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                            Exit Sub
                        Else
                            MsgBox("Invalid Password")
                        End If
                    End If
                End If
' Reached when the user answers No, the password fails or the scheme is locked. The bonus is reset
' to BonusAmt, the total is recomputed and focus stays on the bonus box.
SKIPBONUSCHK:
                TxtBonusAmt.Text = BonusAmt
                TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                TxtBonusAmt.Focus()
                Exit Sub

            End If

        End If
        ' Reached for the exempt code groups and whenever the entry does not exceed BonusAmt. For
        ' example, amount 10000 and bonus 300 give "10300.00".
        TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
    End Sub
    Private Sub TxtBonusWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBonusWt.KeyPress

    End Sub
    ''' <summary>
    ''' Unlike the amount, a weight increase has no override. Any entry above BonusWt is reset, and
    ''' both total-weight boxes are kept equal to weight plus bonus weight.
    ''' </summary>
    Private Sub TxtBonusWt_Leave(sender As Object, e As System.EventArgs) Handles TxtBonusWt.Leave
        Call BackColorSk(sender, 0)
        If Val(TxtBonusWt.Text) > Val(BonusWt) Then
            MsgBox("Bonus Weight Not Allow Increase")
            TxtBonusWt.Text = BonusWt
            ' With weight 20 and BonusWt 1.5, an entry of 2 is reset to 1.5 and both totals show
            ' "21.500", formatted to three decimals.
            TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            TxtBonusWt.Focus()
        Else
            TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
            TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
        End If
    End Sub


    Private Sub TxtcAmount_Leave(sender As Object, e As System.EventArgs) Handles TxtcAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtcIntAmount_Leave(sender As Object, e As System.EventArgs) Handles TxtcIntAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtcInterestPer_Leave(sender As Object, e As System.EventArgs) Handles TxtcInterestPer.Leave

        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtcMonths_Leave(sender As Object, e As System.EventArgs) Handles TxtcMonths.Leave

        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiff_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDiff.KeyDown
        ' Both key events are marked handled so the difference box does not take typed input.
        e.Handled = True
    End Sub

    Private Sub TxtDiff_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiff.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtDiff_Leave(sender As Object, e As System.EventArgs) Handles TxtDiff.Leave

        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtGRate_Leave(sender As Object, e As System.EventArgs) Handles TxtGRate.Leave

        Call BackColorSk(sender, 0)
    End Sub

    Private Sub txtinterest_Leave(sender As Object, e As System.EventArgs) Handles txtinterest.Leave

        Call BackColorSk(sender, 0)
    End Sub


    Private Sub Txtmonths_Leave(sender As Object, e As System.EventArgs) Handles Txtmonths.Leave

        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNo_Ins_Leave(sender As Object, e As System.EventArgs) Handles TxtNo_Ins.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotalAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalAmt.KeyPress
        ' Typed characters are discarded. This box is filled by the bonus Leave handler as amount
        ' plus bonus.
        e.Handled = True
    End Sub

    Private Sub TxtRecNo_Leave(sender As Object, e As System.EventArgs) Handles TxtRecNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotalAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtTotalAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotalWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalWt.KeyPress
        ' Typed characters are discarded. The total weight is written by the bonus weight Leave
        ' handler.
        e.Handled = True
    End Sub

    Private Sub TxtTotalWt_Leave(sender As Object, e As System.EventArgs) Handles TxtTotalWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWeight_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWeight.KeyPress
        ' Typed characters are discarded, so the weight used in the total-weight sums cannot be
        ' typed over.
        e.Handled = True
    End Sub

    Private Sub TxtWeight_Leave(sender As Object, e As System.EventArgs) Handles TxtWeight.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Looks up the branch for BranchID and points BranchTranCon at that branch's server and
    ''' transaction database. Callers can test BranchCon afterwards.
    ''' </summary>
    Private Sub BranchConChk()
        Dim SqlRs As SqlDataReader
        Dim constring As String = ""
        ' Any failure in the query, the name building or Open shows the error text. BranchCon then
        ' stays False, since it is set only after Open.
        On Error GoTo ERRHAND
        ' The branch fields are cleared first, so a failed lookup leaves no values from an earlier
        ' branch.
        BranchCon = False
        BranchServer = ""
        BranchCompCode = ""
        BranchTranDB = ""
        BranchBackDB = ""
        ' Branch rows with an empty compcode are skipped. Appending "" turns a DBNull column into
        ' an empty string.
        SqlRs = SKDATA("Select * from .dbo.Branch with (nolock) where Branchcode=" & Val(BranchID) & " and isnull(compcode,'')<>'' ", MainCon)
        If SqlRs.Read Then
            BranchServer = SqlRs.Item("ServerName") & ""
            BranchCompCode = SqlRs.Item("CompCode") & ""
        Else
            MsgBox("Branch Office Not Exist")
            Exit Sub
        End If
        ' The branch names keep the last four characters of tranDB. "ABC2324" with branch code
        ' "XYZ" gives "XYZ2324" and backup "XYZBK2324". A tranDB shorter than four characters
        ' gives Mid a start below 1, which raises an error handled at ERRHAND.
        BranchTranDB = Trim(BranchCompCode) & Mid(Trim(tranDB), Len(Trim(tranDB)) - 3)
        BranchBackDB = Trim(BranchCompCode) & "BK" & Mid(Trim(tranDB), Len(Trim(tranDB)) - 3)
        constring = BranchTranStr
        ' The main server, as it appears after "=!=" in BranchTranStr, is swapped for the branch
        ' server. Every occurrence of the main database name is swapped for the branch one.
        constring = Replace(constring, "=!=" & Trim(server), BranchServer)
        constring = Replace(constring, Trim(tranDB), Trim(BranchTranDB))
        ' An open connection is closed first because ADO.NET does not allow ConnectionString to
        ' change while the connection is open.
        If BranchTranCon.State Then BranchTranCon.Close()
        BranchTranCon.ConnectionString = constring
        BranchTranCon.Open()
        BranchCon = True
        Exit Sub
ERRHAND:
        MsgBox(Err.Description)
    End Sub
End Class
