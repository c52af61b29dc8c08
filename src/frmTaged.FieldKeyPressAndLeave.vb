' Keystroke filters and focus-color handlers for the numeric text boxes of this form. KeyPress
' handlers either allow only digits, backspace and the period, or block typing entirely for fields
' that are display-only. Enter handlers call BackColorSk with 1 and Leave handlers call it with 0,
' so each box gets one call as focus arrives and another as it goes. Two boxes also check a user
' permission through SKAccess and the form's EntMode before accepting keys.
Imports System.Data.SqlClient
Imports System.IO.StringWriter
Imports VB = Microsoft.VisualBasic

Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

#Region "BINDING CONTROLS"
#Region "BINDING CONTROLS"
    Private Sub TxtHMpcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMpcs.KeyPress
        ' Setting e.Handled to True stops the character from reaching the box. For "a", IsNumeric
        ' is False, Asc is 97 (not backspace's 8) and it is not ".", so it is dropped; for "5",
        ' IsNumeric is True and the key passes. Other control characters, such as Ctrl+V (22) or a
        ' minus sign, are dropped as well. Because And does not short-circuit, all three tests run
        ' on every key.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Called with 0 when focus leaves the box, the counterpart of the 1 passed by the Enter
    ''' handlers.
    ''' </summary>
    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtHMper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The same digit filter as the other numeric boxes, plus a permission check that can block
    ''' input entirely.
    ''' </summary>
    Private Sub TxtLessWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLessWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
        ' This runs after the digit filter and can only add a block, never undo one. If SKAccess
        ' for "SK24" with the numeric user code returns False while EntMode is 2, every key is
        ' swallowed, so the value cannot be typed over. In other modes the permission result is
        ' ignored. Val turns a blank or non-numeric lblUserCode into 0. SKAccess is still called
        ' on every key press, even when EntMode is not 2.
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True
    End Sub

    Private Sub TxtLessWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Hooked to Layout rather than Leave, so this call with 0 runs whenever the box lays out its
    ''' contents, not when it loses focus.
    ''' </summary>
    Private Sub TxtLotPcs_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtLotPcs.Layout
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLotWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCfix.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCpcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNetWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNetWt.KeyPress
        ' Every key is discarded, so the value can only be set by code, not typed.
        e.Handled = True
    End Sub

    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOrdRepNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRateId_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRateId.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
        ' The same "SK24" and EntMode 2 rule as TxtLessWt, applied to this box.
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True
    End Sub

    Private Sub TxtRateId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        ' Like TxtNetWt, this box takes no typed characters; its value has to be supplied by code.
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtStPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStRate.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtStRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress
        ' The period check lets more than one "." through, so input such as "1.2.3" can still
        ' reach the box.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Only an Enter handler is hooked for this box here, so within this code nothing calls
    ''' BackColorSk with 0 when it loses focus.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

#End Region

#End Region

End Class
