' Makes the form usable from the keyboard. Entering a listed field paints it aqua through
' BackColorSk, and leaving paints it white. Enter moves focus forward, and on the To date it runs
' CmdSpecial_Click. Changing the type calls FillPartys, so the party list follows the chosen
' category. Field_Changed is wired to several change events but does nothing.
Partial Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboMetal.Enter, CboTranType.Enter, CboType.Enter, ChkCategoryWise.Enter, ChkCategoryWiseOld.Enter, ChkGrsWt.Enter, ChkTransaction.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' ChkClosing and CmbLedger are reset to white here but are not highlighted by Field_Enter.
    ''' </summary>
    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboMetal.Leave, CboTranType.Leave, CboType.Leave, ChkCategoryWise.Leave, ChkCategoryWiseOld.Leave, ChkGrsWt.Leave, ChkTransaction.Leave, ChkClosing.Leave, CmbLedger.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves on to the next field.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, CboMetal.KeyDown, CboTranType.KeyDown, CboType.KeyDown, ChkCategoryWise.KeyDown, ChkCategoryWiseOld.KeyDown, ChkGrsWt.KeyDown, ChkTransaction.KeyDown
        ' With wrap set, Enter on the last field in tab order goes back to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>Enter on the To date views.</summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' The KeyEventArgs is passed as the click's EventArgs.
        If e.KeyCode = Keys.Enter Then CmdSpecial_Click(CmdSpecial, e)
    End Sub

    ''' <summary>The parties listed follow the type (their account heads' category).</summary>
    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged
        FillPartys()
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged, ChkCategoryWise.CheckedChanged, ChkCategoryWiseOld.CheckedChanged, ChkGrsWt.CheckedChanged, ChkTransaction.CheckedChanged, CmbLedger.SelectedIndexChanged, DtpFrDate.ValueChanged, Msf.Click
    End Sub
End Class
