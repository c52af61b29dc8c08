' Totals the entry list, validates and converts the amount as it leaves its box, and sets field
' and button highlights. calc renumbers the list and sums its amounts. The entry and leave
' handlers call BackColorSk to turn a field aqua or white. The hover and focus handlers call
' SKimage to show or clear the cmdfocus picture on buttons. TxtAmount_Leave reads shared values
' such as compcode, FixedAmount, RestrictAmountTF, JoinDate and savCode. It runs its amount checks
' first, then the scheme lookup, which overwrites SchemeWC and SchemeMetal and may fill TxtWeight.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the totals from the list. Column 0 gets a 1-based serial and column 2 is summed
    ''' into TxtTotAmt. Val of the blank starting text is 0, so the first add works. For example,
    ''' rows of 100 and 250 are numbered 1 and 2, with total 350 and count 2. An empty list leaves
    ''' both totals blank.
    ''' </summary>
    Private Sub calc()
        Dim i As Integer = 0
        TxtTotAmt.Text = ""
        TxtTotNos.Text = ""
        With LstView
            For i = 0 To .Items.Count - 1
                .Items(i).SubItems(0).Text = i + 1
                TxtTotAmt.Text = Val(TxtTotAmt.Text) + Val(.Items(i).SubItems(2).Text)
                TxtTotNos.Text = .Items.Count
            Next
        End With
    End Sub
#Region "BackColor"
    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor works. Pattern 1 gives aqua, the Enter
    ''' handlers' highlight. Any other value gives white, which the Leave handlers use to restore
    ''' the field.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
#End Region

#Region "SKimage"

    ''' <summary>
    ''' Pattern 1 copies the picture shown on cmdfocus onto the button. Any other value removes the
    ''' button's image.
    ''' </summary>
    Public Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.Image = cmdfocus.Image
        Else
            Str.Image = Nothing
        End If
    End Sub
#End Region

    Public Sub SKLinkLable(ByVal Str As Control)

    End Sub
    ''' <summary>
    ''' When FixedAmount is Y, ignoring case and spaces, every typed character is discarded, so the
    ''' amount cannot be keyed in.
    ''' </summary>
    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        If UCase(Trim(FixedAmount)) = "Y" Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub
    ''' <summary>
    ''' Runs the checks in order: company-specific rules, then fixed or free amount rules, then the
    ''' optional restriction limit. Any failed check exits early with a message. Otherwise the
    ''' scheme lookup runs and may derive a weight.
    ''' </summary>
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Dim ChitCal As Double
        Dim RestrictionDays As Long
        Dim RestrictionDate As String = ""
        Dim RestrictionStartDate As Date

        BackColorSk(sender, 0)
        ' The scheme code is the number after the first backtick in the combo text. For "GOLD`3",
        ' InStr gives 5, so Mid starts at 6 and Val gives 3.
        If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 3 Then
            ' Only whole hundreds pass. 250 Mod 100 is 50, so it is refused, while 300 and -200
            ' pass.
            If Val(TxtAmount.Text) Mod 100 <> 0 Then
                MsgBox("This Amount Not Valid Kindly Fill Hundreds Equvation")
                TxtAmount.Focus()
                Exit Sub
            End If
        End If
        ' For these companies a positive amount is refused once months entered fall below
        ' installments paid. The amount is then reset to 0 and focus moves to the savings number.
        ' A zero or negative amount is treated as a reversal.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            If Val(TxtAmount.Text) > 0 Then
                If Val(Txtmonths.Text) < Val(TxtNo_Ins.Text) Then
                    MsgBox("Not Allow Exceed Installment")
                    TxtAmount.Text = 0
                    CboSavNo.Focus()
                    Exit Sub
                End If
            Else
                ' A reversal cannot exceed the paid total. For example, -600 against a total of
                ' 500 gives 600 > 500, so it is refused.
                If Val(TxtAmount.Text) * -1 > Val(TxtTotAmount.Text) Then
                    MsgBox("Amount Exceed " & TxtTotAmount.Text)
                    Exit Sub
                End If
                ' No is the default button, so pressing Enter returns to the amount box instead of
                ' accepting the reversal.
                If MsgBox("Do You Want Reverse Entry", vbDefaultButton2 + vbYesNo, "S.Solsatro") = vbNo Then
                    TxtAmount.Focus()
                    Exit Sub
                End If
            End If
        Else
            If UCase(Trim(FixedAmount)) = "Y" Then 'Fix Amount
                If Val(TxtAmount.Text) > 0 Then
                    If Val(Txtmonths.Text) < Val(TxtNo_Ins.Text) Then
                        ' SRR89 may exceed the installment limit with the override password.
                        ' MsgShow "3" makes the shared FrmMsgBox prompt for input, and the answer
                        ' comes back in MsgReturn. Both sides are upper-cased, so case is ignored.
                        If UCase(Trim(compcode)) = "SRRB8" Then
                            MsgMessage = "Enter Password for Exceed Installment"
                            MsgTitle = "S.Solsatro"
                            FrmMsgBox.TxtInput.PasswordChar = "*"
                            FrmMsgBox.TxtInput.Text = ""
                            MsgShow = "3"
                            FrmMsgBox.ShowDialog()
                            ' The password mask is cleared again so later uses of the shared
                            ' dialog show plain text.
                            FrmMsgBox.TxtInput.PasswordChar = ""
                            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("OVERRIDEPASSWORD", "PARAMTEXT")) Then
                                MsgBox("Invalid Password")
                                TxtAmount.Text = 0
                                CboSavNo.Focus()
                                Exit Sub
                            End If
                        Else
                            MsgBox("Not Allow Exceed Installment")
                            TxtAmount.Text = 0
                            CboSavNo.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    If Val(TxtAmount.Text) * -1 > Val(TxtTotAmount.Text) Then
                        MsgBox("Amount Exceed " & TxtTotAmount.Text)
                        Exit Sub
                    End If
                    If MsgBox("Do You Want Reverse Entry", vbDefaultButton2 + vbYesNo, "S.Solsatro") = vbNo Then
                        TxtAmount.Focus()
                        Exit Sub
                    End If
                End If
            Else 'Not Fix Amount
                ' For SRR52 the installment limit is checked before the amount's sign, so zero and
                ' negative amounts are blocked too.
                If UCase(Trim(compcode)) = "SRR52" Then
                    If Val(Txtmonths.Text) < Val(TxtNo_Ins.Text) Then
                        MsgBox("Not Allow Exceed Installment")
                        TxtAmount.Text = 0
                        CboSavNo.Focus()
                        Exit Sub
                    End If
                End If
                ' A zero amount skips the reversal prompt and the restriction limit, and goes
                ' straight to the scheme lookup.
                If Val(TxtAmount.Text) <> 0 Then
                    If Val(TxtAmount.Text) < 0 Then
                        If Val(TxtAmount.Text) * -1 > Val(TxtTotAmount.Text) Then
                            MsgBox("Amount Exceed " & TxtTotAmount.Text)
                            Exit Sub
                        End If
                        If MsgBox("Do You Want Reverse Entry", vbDefaultButton2 + vbYesNo, "S.Solsatro") = vbNo Then
                            TxtAmount.Focus()
                            Exit Sub
                        End If
                    End If
                    ' The limit applies only when its value parameter is above 0, RestrictAmountTF
                    ' is True and the day count is above 0. The day count serves only as this
                    ' gate.
                    ChitCal = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")
                    If Val(ChitCal) > 0 And RestrictAmountTF = True Then
                        RestrictionDays = SKPARAMCONTROL("SAVINGSAMTRESTRICTDAYS", "ParamLong")
                        If Val(RestrictionDays) > 0 Then
                            RestrictionDate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                            ' Without a restriction date, the start becomes JoinDate itself, so
                            ' the JoinDate test below never skips. With a date, accounts joined
                            ' earlier bypass the limit.
                            If Trim(RestrictionDate) <> "" Then
                                RestrictionStartDate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                            Else
                                RestrictionStartDate = JoinDate
                            End If
                            If JoinDate < RestrictionStartDate Then GoTo ExitProcess
                            ' For these companies the limit is cumulative: value × (months from
                            ' JoinDate to the receipt date + 1). All earlier rows up to the
                            ' receipt date are summed. For example, with value 1000, joining in
                            ' January and a receipt in March, DateDiff gives 2, so the limit is
                            ' 3000. A prior 2500 plus 600 shows "Amount Exceed 3100 Allow Only
                            ' 500".
                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                                Dim Readsaving As SqlDataReader = Nothing
                                Readsaving = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Recdate <='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
                                If Readsaving.Read Then
                                    ChitCal = ChitCal * Val((Val(DateDiff(DateInterval.Month, JoinDate, DtpRecDate.Value))) + 1)
                                    If Val(Readsaving("Amount") & "") + Val(TxtAmount.Text) > Val(ChitCal) Then
                                        MsgBox("Amount Exceed " & Val(Readsaving("Amount") & "") + Val(TxtAmount.Text) & " Allow Only " & Val(ChitCal) - Val(Readsaving("Amount") & ""))
                                        ' The reader is closed before leaving so TranCon is not
                                        ' left holding an open reader for the next query.
                                        Readsaving.Close()
                                        TxtAmount.Focus()
                                        Exit Sub
                                    End If
                                End If
                                Readsaving.Close()
                            Else
                                ' Other companies get a per-month limit. Only rows from the first
                                ' to the last day of the receipt's month are summed. For a 20 Feb
                                ' 2024 receipt, the end is 01 Mar minus one day, which is 29 Feb
                                ' 2024.
                                Dim MonthStartDate As Date = "01/" & Format(DtpRecDate.Value, "MMM") & "/" & Format(DtpRecDate.Value, "yyyy")
                                Dim RestrinctionEndDate As Date
                                RestrinctionEndDate = DateAdd(DateInterval.Month, 1, MonthStartDate)
                                RestrinctionEndDate = DateAdd(DateInterval.Day, -1, RestrinctionEndDate)
                                Dim Readsaving As SqlDataReader = Nothing
                                Readsaving = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Recdate between '" & Format(MonthStartDate, "dd/MMM/yyyy") & "' and '" & Format(RestrinctionEndDate, "dd/MMM/yyyy") & "' ", TranCon)
                                If Readsaving.Read Then
                                    If Val(Readsaving("Amount") & "") + Val(TxtAmount.Text) > Val(ChitCal) Then
                                        MsgBox("Amount Exceed " & Val(Readsaving("Amount") & "") + Val(TxtAmount.Text) & " Allow Only " & Val(ChitCal) - Val(Readsaving("Amount") & ""))
                                        Readsaving.Close()
                                        TxtAmount.Focus()
                                        Exit Sub
                                    End If
                                End If
                                Readsaving.Close()
                            End If
                        End If
                    End If
' Accounts joined before the restriction start jump here. This skips only the limit check, and the
' scheme lookup still runs.
ExitProcess:
                End If
            End If
        End If
        ' SchemeWC and SchemeMetal are cleared before reading. A missing scheme row or null
        ' columns leave them blank, and then no weight is derived.
        Dim ReadScheme As SqlDataReader = Nothing
        ReadScheme = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
        SchemeWC = ""
        SchemeMetal = ""
        If ReadScheme.Read Then
            If ReadScheme("WeightCash") Is DBNull.Value = False Then
                SchemeWC = ReadScheme("WeightCash")
            End If
            If ReadScheme("Metal") Is DBNull.Value = False Then
                SchemeMetal = ReadScheme("Metal")
            End If
        End If
        ReadScheme.Close()
        ' For a weight scheme, the rate of the scheme's metal must be positive before dividing.
        ' Weight is amount ÷ rate to three decimals. For example, 5000 at a rate of 6250 gives
        ' 0.800. A reversal gives a negative weight.
        If UCase(Trim(SchemeWC)) = "W" Then
            If UCase(Trim(SchemeMetal)) = "G" And Val(TxtGRate.Text) <= 0 Then
                MsgBox("Please GoldRate Fix")
                Exit Sub
            End If
            If UCase(Trim(SchemeMetal)) = "S" And Val(TxtSRate.Text) <= 0 Then
                MsgBox("Please SilverRate Fix")
                Exit Sub
            End If

            If UCase(Trim(SchemeMetal)) = "S" Then
                TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtSRate.Text)), "0.000")
            End If
            If UCase(Trim(SchemeMetal)) = "G" Then
                TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
            End If
        End If
    End Sub
    Private Sub CboBranch_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboBranch.Layout
    End Sub
    ''' <summary>
    ''' Each Leave handler returns its field to white, undoing the aqua set on entry.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub RadioCash_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCash.Leave

    End Sub
    Private Sub RadioCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCheque.Leave

    End Sub
    Private Sub RadioCredit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCredit.Leave

    End Sub
    Private Sub RadioDD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDD.Leave

    End Sub
    Private Sub RadioMO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioMO.Leave

    End Sub
    Private Sub RadioOnline_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioOnline.Leave

    End Sub
    Private Sub TxtChDDNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChDDNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGRate.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Entering the field highlights it in aqua.
    ''' </summary>
    Private Sub Txtmonths_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtmonths.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub Txtmonths_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtmonths.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Every typed character is discarded, so the installment count cannot be changed from the
    ''' keyboard.
    ''' </summary>
    Private Sub TxtNo_Ins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNo_Ins.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtNo_Ins_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRecNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRecNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRecNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNo_Ins_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.TextChanged

    End Sub
    ''' <summary>
    ''' When CmdAdd loses focus it keeps the focus picture, and the images on nine other buttons are
    ''' cleared.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        SKimage(CmdAdd, 1)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(CmdHandExport, 0)
        SKimage(CmdHandImPort, 0)
        SKimage(cmdPwdClear, 0)
        SKimage(cmdtxtfileimport, 0)
    End Sub
    ''' <summary>
    ''' Hovering shows the focus picture on this button. MouseLeave below clears it.
    ''' </summary>
    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        SKimage(sender, 1)
    End Sub
    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
    End Sub
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub
    ''' <summary>
    ''' Hovering shows the focus picture on the hovered button.
    ''' </summary>
    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        SKimage(sender, 1)
    End Sub
    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        SKimage(sender, 1)
    End Sub
    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        SKimage(sender, 1)
    End Sub
    Private Sub CmdHandExport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHandExport.MouseHover
        SKimage(sender, 1)
    End Sub
End Class
