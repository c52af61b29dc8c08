' FrmDrawDenomination: the draw denominations of the draw schemes (DrawFixMaster in MAIN), opened
' by MnuDrawDenomination. A row gives, for a scheme and draw date, the instalment amount, the
' number of instalments and the draw amount that the savings closing pays on a draw scheme (the
' open row dated on or before the closing). Enter on the scheme lists its rows; Save adds a row (or
' changes the one of the same date); Delete marks the grid's row deleted.
Partial Public Class FrmDrawDenomination
    Inherits System.Windows.Forms.Form

    Private Sub FrmDrawDenomination_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
    End Sub

    Private Function SchemeCode() As Integer
        Return Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
    End Function

    Private Sub ShowDraws()
        Msf.DataSource = SKTable("select DrawDate,Ins_Amount,No_Ins,Draw_Amount,Closed from DrawFixMaster where isnull(de,'')<>'Y' and schemecode=@Scheme order by DrawDate", MainStr, "@Scheme", SchemeCode())
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown, DtpDrawDate.KeyDown, TxtInsAmount.KeyDown, TxtNoIns.KeyDown, TxtDrawAmount.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboScheme Then ShowDraws()
        If sender Is TxtDrawAmount Then CmdSave.PerformClick() Else SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If SchemeCode() = 0 Then MsgBox("Please Fill Scheme") : Exit Sub
        If Val(TxtInsAmount.Text) <= 0 Or Val(TxtNoIns.Text) <= 0 Or Val(TxtDrawAmount.Text) <= 0 Then MsgBox("Invalid Denomination") : TxtInsAmount.Focus() : Exit Sub
        Dim Values() As Object = {"@Scheme", SchemeCode(), "@Date", DtpDrawDate.Value.Date, "@InsAmount", Val(TxtInsAmount.Text), "@NoIns", CInt(Val(TxtNoIns.Text)),
                                  "@DrawAmount", Val(TxtDrawAmount.Text), "@Closed", IIf(ChkClosed.Checked, "Y", "N")}
        If SKTable("select schemecode from DrawFixMaster where isnull(de,'')<>'Y' and schemecode=@Scheme and DrawDate=@Date", MainStr, Values).Rows.Count > 0 Then
            SKExecute("update DrawFixMaster set Ins_Amount=@InsAmount,No_Ins=@NoIns,Draw_Amount=@DrawAmount,Closed=@Closed where isnull(de,'')<>'Y' and schemecode=@Scheme and DrawDate=@Date", MainStr, Values)
        Else
            SKExecute("insert into DrawFixMaster (schemecode,DrawDate,Ins_Amount,No_Ins,Draw_Amount,Closed,de) values (@Scheme,@Date,@InsAmount,@NoIns,@DrawAmount,@Closed,'N')", MainStr, Values)
        End If
        TxtInsAmount.Text = "" : TxtNoIns.Text = "" : TxtDrawAmount.Text = "" : ChkClosed.Checked = False
        ShowDraws()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Msf.Row < 1 Then MsgBox("Select the Draw") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        SKExecute("update DrawFixMaster set de='Y' where isnull(de,'')<>'Y' and schemecode=@Scheme and DrawDate=@Date", MainStr, "@Scheme", SchemeCode(), "@Date", CDate(Msf.Item(Msf.Row, "DrawDate")).Date)
        ShowDraws()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
