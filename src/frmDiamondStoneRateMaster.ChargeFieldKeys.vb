' Validates and formats the form's text boxes and moves focus when Enter is pressed in them. Each
' KeyDown handler calls SkCheck with a pattern number. SkCheck rewrites the box's text and sets
' the shared SkChk flag, and the handler reads that flag to decide whether to move on. Charge
' boxes (MC) move focus to CboHm, the matching HM boxes call SAVE, and the weight box moves to
' TxtRate. Enter handlers call BackColorSk to mark the box that has focus.
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of the most recent SkCheck call. Callers read it right after the call and reset it to
    ''' False.
    ''' </summary>
    Dim SkChk As Boolean
    ''' <summary>
    ''' Str is late-bound, so any control with a Text property works. A Pattern outside 0 to 6
    ''' leaves the text unchanged and SkChk False. Val reads only the leading number, so "12abc"
    ''' gives 12 and "abc" gives 0.
    ''' </summary>
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            ' Pattern 0 rejects blank or all-space text. The message shows and SkChk stays False,
            ' so the caller keeps focus.
            If Trim(Str.Text) = "" Then MsgBox("Don't Allow Empty") : Exit Sub
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 1 Then
            ' Pattern 1 rewrites a zero or non-numeric entry as "0.00" before asking the user. No
            ' is the default button, and only Yes accepts the zero.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "R.Anderson") = MsgBoxResult.Yes Then
                    SkChk = True
                End If
                Exit Sub
            End If
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 2 Then
            ' Pattern 2 requires a nonzero value with three decimals, so "1.5" becomes "1.500"
            ' while "0" or "x" is refused.
            If Val(Str.Text) = 0 Then MsgBox("Fill Value") : Exit Sub
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        ElseIf Pattern = 3 Then
            ' Pattern 3 rounds to a whole number, so "2.6" becomes "3".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            ' Pattern 6 formats like pattern 1 but accepts zero without asking, so it always
            ' passes.
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        End If
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Because this uses pattern 2, a zero weight keeps focus here instead of moving to
            ' TxtRate.
            SkCheck(sender, 2)
            If SkChk = True Then
                SkChk = False
                TxtRate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves several boxes, so colouring changes made here affect all of them.
    ''' </summary>
    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter, TxtWasPer.Enter, TxtWasgm.Enter, TxtWasPcs.Enter, TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pattern 6 always sets SkChk, so Enter always moves focus to CboHm after formatting
            ' the value to two decimals.
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.GotFocus

    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            ' The If only clears the flag. SAVE runs on every Enter whatever the check result.
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            ' As in the other HM boxes, formatting happens before SAVE, so SAVE reads the
            ' two-decimal text.
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub
    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub
    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub
End Class
