' Handles focus, Enter-key and F1 behaviour for the screen's lot, product, size and charge entry
' controls. Each Enter handler here calls BackColorSk(sender, 1) and each Leave handler calls it
' with 0. Enter walks the MC and HM charge groups in the order grams, percent, fixed, pieces, and
' the wastage fixed and pieces boxes lead into MC the same way. A zero or blank value empties the
' box and moves to the next field of its group. A non-zero value is formatted and jumps to the
' first field of the next group, and the HM group ends by enabling CmdView and focusing it.
' StrPass is read only by the lot combo's key-press handler.
Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by CboLot_KeyPress. As a Boolean field it starts False, so until something sets it the
    ''' lot combo keeps every keystroke.
    ''' </summary>
    Dim StrPass As Boolean

    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        ' While StrPass is False the keystroke is left for the combo box to handle as usual.
        If StrPass = False Then e.Handled() = False
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged

    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' SelectNextControl moves forward, counts only tab stops, searches nested controls and
        ' wraps, so Enter on the last tab stop goes back to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        ' Sending F4 opens the drop-down as soon as the combo gets focus.
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' One handler serves four controls. Unlike the charge boxes it follows tab order instead of a
    ''' fixed next field, so changing tab indexes changes where Enter leads.
    ''' </summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown, CboSubProName.KeyDown, TxtBarTagNo.KeyDown, TxtWasgm.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' It handles CboProName.Leave only, although Field_KeyDown covers four controls.
    ''' </summary>
    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Keys other than Enter and F1 are left to the combo, since e.Handled is not set here.
    ''' FillComboBox's return value replaces CboSize, and the query reads through MainCon.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If Not (e.KeyCode = Keys.Enter) Then
            ' Only F1 loads the size list, and only sizes whose active flag is not 'N'; a null
            ' flag counts as active. Enter moves on to pieces without checking that a size was
            ' chosen.
            If e.KeyCode = Keys.F1 Then CboSize = FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, "")
        Else
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Behaves like CboProName_Enter, so the list drops open on arrival. Its Enter key is handled
    ''' by Field_KeyDown.
    ''' </summary>
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TxtBalPcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalPcs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Every typed character is swallowed, so balance pieces cannot be edited from the
        ' keyboard.
        e.Handled = True
    End Sub

    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads only a leading number, so blank, "0" and "abc" all count as zero and empty
            ' the box, while "12abc" reads as 12. Zero falls back to HM pieces. A non-zero value
            ' such as "2.5" is shown as "2.50" and ends the HM group at View.
            If Val(TxtHMfix.Text) = 0 Then
                TxtHMfix.Text = ""
                TxtHMpcs.Focus()
            Else
                TxtHMfix.Text = Format(Val(TxtHMfix.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same fallback order for HM. A non-zero value enables View and moves focus to it.
            If Val(TxtHMgm.Text) = 0 Then
                TxtHMgm.Text = ""
                TxtHMper.Focus()
            Else
                TxtHMgm.Text = Format(Val(TxtHMgm.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last field of the HM group: View is enabled whether or not a value was entered.
    ''' </summary>
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The box is still normalised before View is enabled, e.g. "4" becomes "4.00".
            If Val(TxtHMpcs.Text) = 0 Then
                TxtHMpcs.Text = ""
            Else
                TxtHMpcs.Text = Format(Val(TxtHMpcs.Text), "0.00")
            End If
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero percent hands over to HM fixed. A non-zero percent such as "1.5" becomes
            ' "1.50" and skips fixed and pieces.
            If Val(TxtHMper.Text) = 0 Then
                TxtHMper.Text = ""
                TxtHMfix.Focus()
            Else
                TxtHMper.Text = Format(Val(TxtHMper.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero moves on to MC pieces. A non-zero fixed charge is shown with two places, e.g.
            ' "150" as "150.00", and jumps to HM grams, skipping MC pieces.
            If Val(TxtMCfix.Text) = 0 Then
                TxtMCfix.Text = ""
                TxtMCpcs.Focus()
            Else
                TxtMCfix.Text = Format(Val(TxtMCfix.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same fallback order for MC: grams, percent, fixed, pieces. A non-zero value skips to
            ' HM grams.
            If Val(TxtMCgm.Text) = 0 Then
                TxtMCgm.Text = ""
                TxtMCper.Focus()
            Else
                TxtMCgm.Text = Format(Val(TxtMCgm.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last field of the MC group: focus always moves on to HM grams, even when the field is blank.
    ''' </summary>
    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero or blank becomes empty text rather than "0.00", so an unused charge box reads
            ' as blank on screen.
            If Val(TxtMCpcs.Text) = 0 Then
                TxtMCpcs.Text = ""
            Else
                TxtMCpcs.Text = Format(Val(TxtMCpcs.Text), "0.00")
            End If
            TxtHMgm.Focus()

        End If
    End Sub

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero tries MC fixed next. Any non-zero percent ends the MC group and moves to HM
            ' grams.
            If Val(TxtMCper.Text) = 0 Then
                TxtMCper.Text = ""
                TxtMCfix.Focus()
            Else
                TxtMCper.Text = Format(Val(TxtMCper.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtWasFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero falls back to wastage pieces. A non-zero fixed value skips pieces and jumps to
            ' MC grams, like the fixed fields of the other groups.
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                ' Same two-step rounding as wastage grams, for example 2.005 shows with three
                ' places and a trailing 0.
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last field of the wastage group: focus always moves on to MC grams. A non-zero value gets
    ''' the same two-step rounding as wastage grams.
    ''' </summary>
    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Unlike the MC and HM boxes, wastage values end with three places, e.g. "1.2" becomes
            ' "1.20" and then "1.200".
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If

            TxtMCgm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Its KeyDown handler, TxtWasPer_KeyDown, does nothing on Enter and reloads the tag type list
    ''' on F1, so Enter on the wastage percent box does not move focus.
    ''' </summary>
    Private Sub TxtWasPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtWasgm's Enter key goes through Field_KeyDown, so wastage grams moves on by tab order
    ''' rather than to a named field.
    ''' </summary>
    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
