' FrmGiftMaster: the fixed gifts of a scheme (GIFTFIXMASTER in MAIN), opened by MnuGiftFixMaster.
' Each row gives the gift value of the scheme's accounts whose instalment amount lies between
' From and To Amount, as the gift issue reads it. Enter on the scheme lists its slabs; Save adds a
' slab (or changes the value of the same range); Delete marks the grid's row deleted.
Partial Public Class FrmGiftMaster
    Inherits System.Windows.Forms.Form

    Private Sub FrmGiftMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
    End Sub

    Private Function SchemeCode() As Integer
        Return Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
    End Function

    ''' <summary>The slabs of the scheme.</summary>
    Private Sub ShowSlabs()
        Msf.DataSource = SKTable("select Fr_Amount,To_Amount,GiftValue from GiftFixMaster where isnull(de,'')<>'Y' and schemecode=@Scheme order by Fr_Amount", MainStr, "@Scheme", SchemeCode())
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown, TxtFrAmount.KeyDown, TxtToAmount.KeyDown, TxtGiftValue.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboScheme Then ShowSlabs()
        If sender Is TxtGiftValue Then CmdSave.PerformClick() Else SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If SchemeCode() = 0 Then MsgBox("Please Fill Scheme") : Exit Sub
        If Val(TxtToAmount.Text) < Val(TxtFrAmount.Text) Or Val(TxtGiftValue.Text) <= 0 Then MsgBox("Invalid Amount Range") : TxtFrAmount.Focus() : Exit Sub
        Dim Values() As Object = {"@Scheme", SchemeCode(), "@Fr", Val(TxtFrAmount.Text), "@To", Val(TxtToAmount.Text), "@Value", Val(TxtGiftValue.Text)}
        If SKTable("select schemecode from GiftFixMaster where isnull(de,'')<>'Y' and schemecode=@Scheme and Fr_Amount=@Fr and To_Amount=@To", MainStr, Values).Rows.Count > 0 Then
            SKExecute("update GiftFixMaster set GiftValue=@Value where isnull(de,'')<>'Y' and schemecode=@Scheme and Fr_Amount=@Fr and To_Amount=@To", MainStr, Values)
        Else
            SKExecute("insert into GiftFixMaster (schemecode,Fr_Amount,To_Amount,GiftValue,de) values (@Scheme,@Fr,@To,@Value,'N')", MainStr, Values)
        End If
        TxtFrAmount.Text = "" : TxtToAmount.Text = "" : TxtGiftValue.Text = ""
        ShowSlabs()
        TxtFrAmount.Focus()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Msf.Row < 1 Then MsgBox("Select the Slab") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        SKExecute("update GiftFixMaster set de='Y' where isnull(de,'')<>'Y' and schemecode=@Scheme and Fr_Amount=@Fr and To_Amount=@To", MainStr,
                  "@Scheme", SchemeCode(), "@Fr", Val(Msf.Item(Msf.Row, "Fr_Amount") & ""), "@To", Val(Msf.Item(Msf.Row, "To_Amount") & ""))
        ShowSlabs()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
