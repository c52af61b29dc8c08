' Filters keystrokes and switches focus colours for the text boxes of the tag update form. The
' numeric boxes drop any key other than a digit, backspace or dot. Net weight and stone amount
' drop every key. Less weight and rate id also drop every key in entry mode 2 when SKAccess
' refuses "SK24" for the user code shown in lblUserCode. Enter handlers pass 1 to BackColorSk and
' leave handlers pass 0, so a box's colour follows focus.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

#Region "KEY PRESS END"
    Private Sub TxtLessWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLessWt.KeyPress
        ' Setting Handled stops the character before it reaches the box. Char code 8 is backspace,
        ' kept so the user can still delete. A dot passes on every press, so this test alone does
        ' not stop input such as "1.2.3".
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
        ' This runs after the character test and can only add a block. With EntMode 2 and no SK24
        ' access, every key is dropped, backspace included. Val reads the leading number of the
        ' label text, so "12x" gives user code 12 and a non-numeric label gives 0.
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same two checks as TxtLessWt, so rate id is locked or unlocked under the same SK24
    ''' access and entry-mode rule.
    ''' </summary>
    Private Sub TxtRateId_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRateId.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Every key is swallowed, so typing never changes net weight, though the box can still take
    ''' focus.
    ''' </summary>
    Private Sub TxtNetWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNetWt.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Stone amount is read-only to the keyboard in the same way as net weight.
    ''' </summary>
    Private Sub TxtStAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The stone boxes use only the character filter. No SK24 or EntMode check applies, so they
    ''' stay editable in every mode.
    ''' </summary>
    Private Sub TxtStPcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStPcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
    Private Sub TxtStRate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStRate.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtStWt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The making-charge boxes (fix, per, gm, pcs) share the plain digit, backspace and dot filter.
    ''' </summary>
    Private Sub TxtMCfix_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCfix.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
    Private Sub TxtMCper_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
    Private Sub TxtMCgm_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCgm.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
    Private Sub TxtMCpcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMCpcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The HM boxes use the same filter, with no access check.
    ''' </summary>
    Private Sub TxtHMpcs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMpcs.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub

    Private Sub TxtHMper_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMper.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then e.Handled = True
    End Sub
#End Region

#Region "ENTER LEAVE"

    ''' <summary>
    ''' 1 asks BackColorSk for the focused colour, and 0 is used below to restore the normal colour.
    ''' </summary>
    Private Sub TxtTagNo_Enter(sender As Object, e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLotPcs_Enter(sender As Object, e As System.EventArgs) Handles TxtLotPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Layout fires when the control's layout is recalculated, such as on a resize, not when focus
    ''' leaves. The colour set by the Enter handler above is reset to 0 at those layout passes
    ''' instead.
    ''' </summary>
    Private Sub TxtLotPcs_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles TxtLotPcs.Layout
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotWt_Enter(sender As Object, e As System.EventArgs) Handles TxtLotWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Pairs with TxtLotWt_Enter, so this box's colour is set on entry and restored on exit.
    ''' </summary>
    Private Sub TxtLotWt_Leave(sender As Object, e As System.EventArgs) Handles TxtLotWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLessWt_Leave(sender As Object, e As System.EventArgs) Handles TxtLessWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Net weight takes no keys but can still receive focus, so its colour is still restored on
    ''' leave.
    ''' </summary>
    Private Sub TxtNetWt_Leave(sender As Object, e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtOrdRepNo_Leave(sender As Object, e As System.EventArgs) Handles TxtOrdRepNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPlusPcs_Enter(sender As Object, e As System.EventArgs) Handles TxtPlusPcs.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPlusPcs_Leave(sender As Object, e As System.EventArgs) Handles TxtPlusPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPlusWt_Enter(sender As Object, e As System.EventArgs) Handles TxtPlusWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPlusWt_Leave(sender As Object, e As System.EventArgs) Handles TxtPlusWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Restores the colour whether or not the access rule blocked typing in rate id.
    ''' </summary>
    Private Sub TxtRateId_Leave(sender As Object, e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStPcs_Leave(sender As Object, e As System.EventArgs) Handles TxtStPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_Leave(sender As Object, e As System.EventArgs) Handles TxtStRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStWt_Leave(sender As Object, e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Each making-charge and HM box resets its colour with 0 as focus moves on.
    ''' </summary>
    Private Sub TxtMCfix_Leave(sender As Object, e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_Leave(sender As Object, e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_Leave(sender As Object, e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_Leave(sender As Object, e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMpcs_Leave(sender As Object, e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMper_Leave(sender As Object, e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

End Class
