' Validates and normalises the charge-entry text boxes on this form each time the user presses
' Enter in one, then moves focus along a fixed chain. SkCheck reformats a control's text according
' to a numeric pattern code and reports acceptance through the shared SkChk flag. Each KeyDown
' handler reads that flag straight after the call and resets it to False before moving on. The
' to-weight box passes focus to TxtRate, the MC boxes pass it to CboHm, and the HM boxes end the
' chain by calling SAVE. Every box's Enter handler calls BackColorSk with 1.
Imports BL
Imports System.Data.SqlClient

Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a Text property works here. Val reads only the
    ''' leading numeric part, so "abc" counts as 0 and "12kg" as 12. SkChk starts False, and a
    ''' Pattern outside 0 to 7 leaves it False with the text untouched. For example, with pattern 6
    ''' the text "12.5" becomes "12.50" and is accepted.
    ''' </summary>
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            ' Pattern 0 rejects blank or whitespace-only text. Otherwise it stores the trimmed,
            ' upper-cased text.
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' A zero is rewritten as 0.00 before the prompt appears. No is the default button, so
            ' pressing Enter at the prompt rejects the zero.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Anand") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            ' A zero is refused without reformatting, so the box keeps whatever the user typed.
            If Val(Str.Text) = 0 Then
                MsgBox("Fill Value")
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Patterns 3 to 7 never reject input and only reformat it. Empty text becomes 0 with
            ' the pattern's number of decimals, for example "0.000" under pattern 7.
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pattern 2 refuses zero or non-numeric weights, so focus stays in this box after the
            ' message.
            SkCheck(sender, 2)
            If SkChk = True Then
                SkChk = False : TxtRate.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pattern 6 always accepts, so focus always moves on to CboHm once the text has two
            ' decimals.
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False : CboHm.Focus()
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
            ' Pattern 6 always sets the flag, so it is always cleared here. SAVE runs on every
            ' Enter whatever the check returned.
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
                SkChk = False : CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            ' Same order as the other HM boxes: the value is formatted to two decimals before SAVE
            ' is called.
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Like the other MC boxes, this one passes focus to CboHm instead of saving.
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False : CboHm.Focus()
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
            SAVE() '''' to call saving procedure
        End If
    End Sub

    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False : CboHm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Last HM box: Enter formats the value and then saves, with no further focus move in
            ' this handler.
            SkCheck(sender, 6)
            If SkChk = True Then SkChk = False
            SAVE()
        End If
    End Sub

End Class
