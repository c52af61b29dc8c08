' Converts a chosen party's running metal-weight balance into an amount balance or the reverse.
' Picking a metal fills the party list with parties whose Metals value matches the metal's first
' letter. Pressing Enter on a party loads its purity, then adds its opening balance and its
' DPurchase and Collection totals up to the bill date into the opening weight and amount boxes.
' The user then enters a rate and either a weight or an amount, depending on the convert type.
' calc derives the current and balance figures, and Button1 recalculates before passing control to
' WeightToCash or CashToWeight. Each query reuses MainForm's StrSql command and RSS reader.
Partial Public Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter checks the party and loads its balances, then moves focus to the rate box. F1 rebuilds
    ''' the party list for the current metal and opens its dropdown.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Defaults to 1 so weight divisors below leave weights unchanged when the party has no
        ' purity. A purity of 91.6 becomes 0.916.
        Dim Metalrate As Double
        If e.KeyCode = Keys.Enter Then
            ' The party code is read as the number after the first backtick in the combo text, so
            ' "Name`123" gives 123. Val reads only leading digits, so text with no backtick
            ' usually yields 0 and is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            Metalrate = 1
            ' The opening boxes must start empty because the transaction loop below adds onto
            ' them. Clearing the other boxes keeps figures from the previous party from showing.
            TxtOpAmt.Text = "" : TxtOpWeight.Text = "" : TxtBalamount.Text = "" : TxtBalWeight.Text = "" : TxtCalcAmt.Text = ""
            TxtCurAmount.Text = "" : TxtCurRate.Text = "" : TxtCurWeight.Text = "" : TxtTotCAmount.Text = ""
            TxtOPWt.Text = ""
            My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), TranCon)
            ' Each query closes the shared connection if it is open, then reopens it, so every
            ' reader starts on a fresh connection.
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            ' A code with no AcHeadMaster row is refused in the same way as an unreadable code.
            If My.Forms.MainForm.RSS.Read <> True Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            ' When purity is null, Metalrate stays at 1.
            If My.Forms.MainForm.RSS.Item("purity") Is System.DBNull.Value = False Then Metalrate = My.Forms.MainForm.RSS.Item("purity") / 100
            ' Receipts ('R') count as positive and anything else as negative. Only projectcode 4
            ' rows count, and rows with de = 'Y' are skipped. A receipt of 10.000 and an issue of
            ' 4.000 net to 6.000.
            My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            ' An aggregate without GROUP BY returns one row. When nothing matches, both sums are
            ' NULL, so the DBNull checks leave the boxes empty.
            If My.Forms.MainForm.RSS.Read = True Then
                If My.Forms.MainForm.RSS.Item("Weight") Is System.DBNull.Value = False Then TxtOpWeight.Text = Format(My.Forms.MainForm.RSS.Item("Weight"), "0.000")
                If My.Forms.MainForm.RSS.Item("Amount") Is System.DBNull.Value = False Then TxtOpAmt.Text = Format(My.Forms.MainForm.RSS.Item("Amount"), "0.00")
            End If

            ' The query returns two rows, one summing DPurchase and one summing Collection,
            ' limited to RDate on or before the bill date. For Amount, an empty ConvertString and
            ' 'WC' count receipts as positive, 'WR' counts issues as positive, and any other value
            ' adds 0. For Weight, only 'WC', 'WR' and 'CW' contribute. Their receipts are added as
            ' they are, and their non-receipts are divided by Metalrate, rounded to three places
            ' and subtracted. With Metalrate 0.916, an issue of 9.160 becomes -10.000.
            My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Metalrate) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Metalrate) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Metalrate) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
            " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Metalrate) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Metalrate) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Metalrate) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'", TranCon)
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            ' Each row is rounded to the box's precision and added to the running opening value.
            ' An opening weight of 6.000 with rows of 1.500 and -2.000 ends at 5.500.
            While My.Forms.MainForm.RSS.Read
                If My.Forms.MainForm.RSS.Item("Weight") Is System.DBNull.Value = False Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(My.Forms.MainForm.RSS.Item("Weight"), "0.000")), "0.000")
                If My.Forms.MainForm.RSS.Item("Amount") Is System.DBNull.Value = False Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(My.Forms.MainForm.RSS.Item("Amount"), "0.00")), "0.00")
            End While
            TxtCurRate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Parties missing from either table are left out, as are parties marked de = 'Y' in
            ' either table. Single quotes in the metal letter are doubled so the letter stays
            ' inside the SQL literal. The same query appears in the two CboMetal handlers, so a
            ' change to the filter has to be made in all three places.
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
            ' Sending F4 to the focused combo opens its dropdown list.
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Restores the white background when focus leaves the party box.
    ''' </summary>
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter refreshes the party list for the chosen metal and moves focus to the party box.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picking a metal with the mouse refreshes the party list, the same as pressing Enter.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
    End Sub

    ''' <summary>
    ''' The Object parameter is late-bound, so any control with a backcolor works. Pattern 1 gives
    ''' Aqua, used as the highlight on Enter. Pattern 2 gives a light orange. Any other value gives
    ''' white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Minimizes every open form except this one and any form whose Tag is "mainform", matching by
    ''' form Name.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In System.Windows.Forms.Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub CboConvertType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConvertType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboConvertType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboConvertType.KeyDown
        If e.KeyCode = Keys.Enter Then CboMetal.Focus()
    End Sub

    Private Sub CboConvertType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConvertType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboConvertType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboConvertType.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The opening weight box rejects keys in both KeyDown and KeyPress, so only code fills it.
    ''' </summary>
    Private Sub TxtOpWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOpWeight.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtOpWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOpWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtOpWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOpWeight.TextChanged

    End Sub

    ''' <summary>
    ''' The current weight is read-only to the user and is written only by calc.
    ''' </summary>
    Private Sub TxtCurWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurWeight.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCurWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCurWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCurWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurWeight.TextChanged

    End Sub

    ''' <summary>
    ''' The balance weight is shown only and is computed in calc.
    ''' </summary>
    Private Sub TxtBalWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalWeight.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtBalWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalWeight.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBalWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWeight.TextChanged

    End Sub

    ''' <summary>
    ''' The opening amount comes from the party load and cannot be typed over.
    ''' </summary>
    Private Sub TxtOpAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOpAmt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtOpAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOpAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtOpAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOpAmt.TextChanged

    End Sub

    ''' <summary>
    ''' For "WEIGHT TO CASH", weight times rate gives the amount, which increases the amount balance
    ''' and reduces the weight balance. For any other type, amount divided by rate gives the weight,
    ''' which reduces the amount balance and increases the weight balance. The round-off is added to
    ''' whichever value is derived.
    ''' </summary>
    Private Sub calc()
        If UCase(Trim(CboConvertType.Text)) = "WEIGHT TO CASH" Then
            TxtCurWeight.Text = Format(Val(TxtConvertWt.Text), "0.000")
            ' The "0" format rounds the product to a whole amount before the round-off is added. A
            ' weight of 2.500 at rate 5000 gives 12500, and a round-off of 0.40 then gives
            ' 12500.40.
            TxtCurAmount.Text = Format(Val(Format((Val(TxtConvertWt.Text) * Val(TxtCurRate.Text)), "0")), "0.00")
            TxtCurAmount.Text = Format(Val(TxtCurAmount.Text) + Val(TxtRoundOff.Text), "0.00")
            TxtBalamount.Text = Format(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text), "0.00")
            TxtBalWeight.Text = Format(Val(TxtOpWeight.Text) - Val(TxtCurWeight.Text), "0.000")
        Else
            TxtCurAmount.Text = Format(Val(TxtCalcAmt.Text), "0.00")
            ' For example, an amount of 10000 at rate 5000 gives 2.000. The round-off is then
            ' added to this weight, not to the amount.
            TxtCurWeight.Text = Format(Val(TxtCalcAmt.Text) / Val(TxtCurRate.Text), "0.000")
            TxtCurWeight.Text = Format(Val(TxtCurWeight.Text) + Val(TxtRoundOff.Text), "0.000")
            TxtBalamount.Text = Format(Val(TxtOpAmt.Text) - Val(TxtCurAmount.Text), "0.00")
            TxtBalWeight.Text = Format(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text), "0.000")
        End If
    End Sub

    ''' <summary>
    ''' The amount box accepts input only for "CASH TO WEIGHT", where Enter runs calc. For other
    ''' types, KeyDown and KeyPress both swallow keys.
    ''' </summary>
    Private Sub TxtCalcAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCalcAmt.KeyDown
        If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then
            If e.KeyCode = Keys.Enter Then calc()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The empty branch lets typed characters through when cash-to-weight is selected.
    ''' </summary>
    Private Sub TxtCalcAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCalcAmt.KeyPress
        If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCalcAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCalcAmt.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors the amount box: the weight box takes input only for "WEIGHT TO CASH", and Enter
    ''' there runs calc.
    ''' </summary>
    Private Sub TxtConvertWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConvertWt.KeyDown
        If UCase(Trim(CboConvertType.Text)) = "WEIGHT TO CASH" Then
            If e.KeyCode = Keys.Enter Then calc()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConvertWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConvertWt.KeyPress
        If UCase(Trim(CboConvertType.Text)) = "WEIGHT TO CASH" Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConvertWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConvertWt.TextChanged

    End Sub

    ''' <summary>
    ''' The current amount is filled only by calc.
    ''' </summary>
    Private Sub TxtCurAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCurAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCurAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCurAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurAmount.TextChanged

    End Sub

    ''' <summary>
    ''' Only KeyDown is handled here, unlike the other derived boxes.
    ''' </summary>
    Private Sub TxtBalamount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalamount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtBalamount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalamount.TextChanged

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub TxtCurRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCurRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter sends focus to whichever input the convert type calls for: amount for cash-to-weight,
    ''' weight otherwise.
    ''' </summary>
    Private Sub TxtCurRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCurRate.KeyDown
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

    ''' <summary>
    ''' Runs calc first so the saved figures match the current inputs even if Enter was never
    ''' pressed. A zero current amount or weight is refused. For example, an empty rate in
    ''' weight-to-cash with no round-off gives an amount of 0. Any type text other than "WEIGHT TO
    ''' CASH" goes to CashToWeight.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        calc()
        If Val(TxtCurAmount.Text) = 0 Or Val(TxtCurWeight.Text) = 0 Then
            MsgBox("Invalid Entry")
            Exit Sub
        End If
        If UCase(Trim(CboConvertType.Text)) = "WEIGHT TO CASH" Then
            WeightToCash()
        Else
            CashToWeight()
        End If
    End Sub

End Class
