' Handles leaving and typing in the stone entry fields of the order estimate form, and fetches a
' maker code for a tag number through a query dialog. Every Leave handler passes its control to
' BackColorSk with 0. The numeric fields filter keystrokes, and the amount field refuses all
' typing. FillNonTagIDs copies the tag and branch into FrmQry, shows it modally, then reads
' MsgReturn into StrMakerCode.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStPcs.KeyPress
        ' Only digits, backspace (Asc 8) or "." get through; "5" is kept, "a" is cancelled by
        ' setting Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub TxtStPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStRate.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub TxtStRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStTaxs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStTaxs.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub

    Private Sub TxtStTaxs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStTaxs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        ' Every key, backspace included, is cancelled, so typing never changes this field.
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub FillNonTagIDs()
        ' Cleared first so a blank tag number leaves no maker code from an earlier lookup.
        StrMakerCode = ""
        If Trim(TxtTagNo.Text) = "" Then Exit Sub
        ' Reset so a value left by an earlier dialog isn't read back as this lookup's result.
        MsgReturn = ""
        FrmQry.TxtTagNo.Text = TxtTagNo.Text
        FrmQry.CboBranch.Text = CboBranch.Text
        ' Runs the dialog's tag key-down handler on the copied tag and branch before the dialog
        ' opens.
        FrmQry.TxtTagNo_KeyDown(FrmQry.TxtTagNo, E1)
        FrmQry.ShowDialog()
        ' ShowDialog blocks, so MsgReturn is read only after the dialog closes.
        StrMakerCode = MsgReturn
    End Sub
End Class
