' Loads a selected party's running amount and pure-weight balance and lets the user enter a
' current receipt or issue against it. Pressing Enter on the party combo takes the numeric code
' after the backtick and reads the party's purity from AcHeadMaster. It then adds the opening
' balance and the DPurchase and Collection totals up to the bill date into the opening boxes. calc
' turns opening and current values into balances. The conversion type decides which conversion box
' accepts typing. The handlers reuse MainForm.StrSql and MainForm.RSS for every query, closing and
' reopening conset.TranCon before each one.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Drawing.Design

Partial Public Class FrmSmithJournal
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party code is the text after the backtick: for "Ravi`25" InStr gives 5, so Mid
            ' starts at 6 and Val yields 25. Without a backtick InStr is 0 and Mid returns the
            ' whole text, which gives 0 for a name and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            ' Purity divisor defaults to 1, so issued weights are not scaled when the party has no
            ' purity recorded.
            Dim pu As Double = 1
            ' Clears every figure first, so a rejected party or null sums never leave the previous
            ' party's numbers on screen.
            TxtOpAmt.Text = ""
            TxtOpWeight.Text = ""
            TxtBalamount.Text = ""
            TxtBalWeight.Text = ""
            TxtCalcAmt.Text = ""
            TxtCurAmount.Text = ""
            TxtCurRate.Text = ""
            TxtCurWeight.Text = ""
            TxtTotCAmount.Text = ""
            TxtOPWt.Text = ""
            MainForm.StrSql = New SqlClient.SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", conset.TranCon)
            ' A nonzero State converts to True, so an open connection, possibly still held by an
            ' earlier reader, is closed before reopening.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' No AcHeadMaster row for the code means the party is rejected even though the code
            ' parsed as nonzero.
            If MainForm.RSS.Read = False Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            ' Purity is stored as a percentage; 91.6 becomes a divisor of 0.916.
            If MainForm.RSS("purity") IsNot DBNull.Value Then pu = MainForm.RSS("purity") / 100
            ' Opening balance is signed by direction: 'R' rows add and all others subtract. Only
            ' projectcode 4 rows not marked de='Y' count.
            MainForm.StrSql = New SqlClient.SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", conset.TranCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' SUM over no matching rows still returns one row of NULLs, so the DBNull checks leave
            ' the boxes blank rather than showing zero.
            If MainForm.RSS.Read = True Then
                If MainForm.RSS("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format(MainForm.RSS("Weight"), "0.000")
                If MainForm.RSS("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format(MainForm.RSS("Amount"), "0.00")
            End If
            Dim SSQL As String
            ' Amount counts only blank, WC and WR rows, with WR reversing the sign so issues add.
            ' Weight counts only WC, WR and CW rows: receipts add pure weight, issues subtract it
            ' divided by purity, rounded to 3 places. With pu 0.916, an issue of 9.16 subtracts
            ' 10.000. Rows are limited to dates up to the bill date.
            SSQL = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(pu) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(pu) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(pu) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            ' The same sums over Collection; UNION ALL returns two rows, one per table, which are
            ' not merged in SQL.
            SSQL = SSQL & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(pu) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(pu) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(pu) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
            MainForm.StrSql = New SqlClient.SqlCommand(SSQL, conset.TranCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Each returned row is added onto the opening boxes. Values are rounded to 3 and 2
            ' decimals before adding, so totals accumulate at display precision.
            While MainForm.RSS.Read
                If MainForm.RSS("Weight") IsNot DBNull.Value Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS("Weight"), "0.000")), "0.000")
                If MainForm.RSS("Amount") IsNot DBNull.Value Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS("Amount"), "0.00")), "0.00")
            End While
            ' Opening figures are ready, so entry continues with the current weight.
            TxtCurWeight.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list filtered by the first letter of the metal and, if given,
            ' the category, with quotes doubled. F4 is then sent to drop the list open.
            Me.CmbParty = conset.FillComboBox1(Me.CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "' ") & " Order By B.CusName", conset.TranCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the metal box refreshes the party list for the chosen metal and category
            ' before moving to it.
            Me.CmbParty = conset.FillComboBox1(Me.CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "' ") & " Order By B.CusName", conset.TranCon, "", 1)
            CmbParty.Focus()
        End If
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Changing the metal refreshes the party list at once, so it never shows parties of
        ' another metal.
        Me.CmbParty = conset.FillComboBox1(Me.CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "' ") & " Order By B.CusName", conset.TranCon, "", 1)
    End Sub
    ''' <summary>
    ''' Late-bound BackColor assignment, so it works for any control passed as sender. Pattern 1 is
    ''' the focused colour, 2 an alternate highlight, and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and any form whose Name matches
    ''' this one.
    ''' </summary>
    Private Sub VisibleSep()
        Dim ff As Form
        For Each ff In Application.OpenForms
            If Trim(ff.Tag) = "mainform" Then
            ElseIf Trim(ff.Name) = Me.Name Then
            Else
                ff.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub
    Private Sub CboConvertType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConvertType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboConvertType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboConvertType.KeyDown
        ' Enter advances from conversion type to metal, the first step of choosing a party.
        If e.KeyCode = Keys.Enter Then CboMetal.Focus()
    End Sub
    Private Sub CboConvertType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConvertType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboConvertType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboConvertType.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Opening weight is filled only by code; swallowing keys in both KeyDown and KeyPress keeps it
    ''' read-only.
    ''' </summary>
    Private Sub TxtOpWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOpWeight.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtOpWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOpWeight.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtOpWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOpWeight.TextChanged
    End Sub
    Private Sub TxtCurWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter recomputes balances, then goes to the amount box only when there is an opening amount;
    ''' otherwise it skips to the transfer party.
    ''' </summary>
    Private Sub TxtCurWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            calc()
            If Val(TxtOpAmt.Text) <> 0 Then
                TxtCurAmount.Focus()
            Else
                CmbTransferParty.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCurWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCurWeight.KeyPress
    End Sub
    Private Sub TxtCurWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCurWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCurWeight.TextChanged
    End Sub
    Private Sub TxtBalWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalWeight.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBalWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalWeight.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtBalWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalWeight.TextChanged
    End Sub
    Private Sub TxtOpAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOpAmt.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtOpAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOpAmt.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtOpAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOpAmt.TextChanged
    End Sub
    ''' <summary>
    ''' A conversion type of "RECEIPT" adds current to opening and anything else subtracts. With
    ''' opening weight 10.000 and current 2.5, the balance is 12.500 for a receipt and 7.500
    ''' otherwise. Blank boxes count as 0 through Val.
    ''' </summary>
    Private Sub calc()
        If UCase(Trim(CboConvertType.Text)) = "RECEIPT" Then
            TxtBalamount.Text = Format(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text), "0.00")
            TxtBalWeight.Text = Format(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text), "0.000")
        Else
            TxtBalamount.Text = Format(Val(TxtOpAmt.Text) - Val(TxtCurAmount.Text), "0.00")
            TxtBalWeight.Text = Format(Val(TxtOpWeight.Text) - Val(TxtCurWeight.Text), "0.000")
        End If
    End Sub
    ''' <summary>
    ''' The calculated amount box is editable only for "CASH TO WEIGHT"; the KeyPress handler below
    ''' blocks typed characters, which KeyDown alone does not stop.
    ''' </summary>
    Private Sub TxtCalcAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCalcAmt.KeyDown
        If UCase(Trim(CboConvertType.Text)) <> "CASH TO WEIGHT" Then
            e.Handled = True : Exit Sub
        End If
        ' Enter recomputes balances after the calculated amount is entered.
        If e.KeyCode = Keys.Enter Then calc()
    End Sub
    Private Sub TxtCalcAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCalcAmt.KeyPress
        If UCase(Trim(CboConvertType.Text)) <> "CASH TO WEIGHT" Then e.Handled = True
    End Sub
    Private Sub TxtCalcAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCalcAmt.TextChanged
    End Sub
    ''' <summary>
    ''' The converted weight box is editable only for "WEIGHT TO CASH", with the same KeyDown and
    ''' KeyPress pairing.
    ''' </summary>
    Private Sub TxtConvertWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConvertWt.KeyDown
        If UCase(Trim(CboConvertType.Text)) <> "WEIGHT TO CASH" Then
            e.Handled = True : Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then calc()
    End Sub
    Private Sub TxtConvertWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConvertWt.KeyPress
        If UCase(Trim(CboConvertType.Text)) <> "WEIGHT TO CASH" Then e.Handled = True
    End Sub
    Private Sub TxtConvertWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConvertWt.TextChanged
    End Sub
    Private Sub TxtCurAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCurAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurAmount.KeyDown
        ' Recomputes balances with the new amount, then moves to the transfer party.
        If e.KeyCode = Keys.Enter Then calc() : CmbTransferParty.Focus()
    End Sub
    Private Sub TxtCurAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCurAmount.KeyPress
    End Sub
    Private Sub TxtCurAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCurAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCurAmount.TextChanged
    End Sub
    ''' <summary>
    ''' Balance amount is filled only by calc; its keys are suppressed here.
    ''' </summary>
    Private Sub TxtBalamount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalamount.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBalamount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalamount.TextChanged
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub
    Private Sub TxtCurRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCurRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurRate.KeyDown
        ' Enter on the rate leads to whichever conversion box the current conversion type allows
        ' editing.
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then
                TxtCalcAmt.Focus()
            Else
                TxtConvertWt.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCurRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Balances are recomputed before checking, so Save sees figures matching the current
        ' entries even if Enter was never pressed.
        calc()
        ' An entry with neither amount nor weight, blanks counting as 0, is rejected before
        ' saving.
        If Val(TxtCurAmount.Text) = 0 And Val(TxtCurWeight.Text) = 0 Then
            MsgBox("Invalid Entry") : Exit Sub
        End If
        Save()
    End Sub
End Class
