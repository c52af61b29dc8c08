''' <summary>
''' A reusable dialog that asks one question and writes the answer to the shared MsgReturn. It reads
''' its settings from shared values set beforehand: MsgTitle, MsgMessage, MsgStyle, MsgFocus and
''' MsgShow. MsgShow picks the layout: "1" is OK only, "2" is Yes/No, "3" is free text, "4" is a
''' date, "5" is a date and time, and "6" is a combo box. Load places the form and clears MsgReturn.
''' Activated and Shown then apply the layout again. Each button or Enter key writes the answer and
''' closes the form. DateTimeReset lasts across activations of one showing and is cleared in
''' FormClosed.
''' </summary>
Public Class FrmMsgBox

    ''' <summary>
    ''' False until mode "5" has put the current time into the picker during this showing.
    ''' </summary>
    Private DateTimeReset As Boolean

    Private Sub CmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgReturn = "Yes"
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when the dialog is shown (Mono raises no Activated for a dialog) and on every
    ''' activation, so the layout for the current MsgShow is applied again each time the dialog
    ''' regains focus. Modes "4" and "5" are set up only here.
    ''' </summary>
    Private Sub FrmMsgBox_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.Shown

        ' The title and message are read again on every activation, not only at Load.
        Me.Text = MsgTitle
        Label1.Text = MsgMessage
        ' All three panels share one top position. Each mode makes only one of them visible, so
        ' the visible panel always sits in the same place below the message.
        PanelOK.Top = 104
        PanelInpuBox.Top = 104
        PanelYesNo.Top = 104

        ' MsgShow is compared as a string. A value outside "1" to "6" leaves the controls as they
        ' already are.
        If MsgShow = "1" Then
            PanelOK.Visible = True
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = False
            PanelInpuBox.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            cmdOk.Focus()
        ElseIf MsgShow = "2" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = True
            PanelInpuBox.Visible = False
            PanelInpuBox.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            ' A MsgFocus of 1 focuses Yes, and any other value, including 0, focuses No. The focus
            ' raises the button's Enter handler, which swaps the highlight images.
            If MsgFocus = 1 Then
                CmdYes.Focus()
            Else
                CmdNo.Focus()
            End If
        ElseIf MsgShow = "3" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = True
            PanelInpuBox.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            DtpFrDate.Visible = False
            TxtInput.Visible = True
            TxtInput.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            ' The whole preset text is selected, so typing replaces the default the caller left in
            ' TxtInput.
            TxtInput.SelectionLength = Len(TxtInput.Text)
            TxtInput.SelectionStart = 0
            TxtInput.Focus()
        ElseIf MsgShow = "4" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = True
            PanelInpuBox.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            TxtInput.Visible = False
            CboName.Visible = False
            CboName.Refresh()
            TxtInput.Refresh()
            DtpFrDate.Visible = True
            ' The date picker is not reset, so it keeps whatever value it held before.
            DtpFrDate.Focus()

        ElseIf MsgShow = "5" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = True
            PanelInpuBox.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            TxtInput.Visible = False
            TxtInput.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            DtpFrDate.Visible = False
            DtpFrDateTime.Visible = True
            ' The picker is reset to the current time on the first activation only, so a value
            ' picked earlier is kept if the dialog loses and regains focus.
            If Not DateTimeReset Then
                DtpFrDateTime.Value = Now.ToString("dd/MMM/yyyy hh : mm tt")
                DateTimeReset = True
            End If
            DtpFrDateTime.Focus()
        ElseIf MsgShow = "6" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = True
            PanelInpuBox.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            DtpFrDate.Visible = False
            TxtInput.Visible = False
            CboName.Visible = True
            TxtInput.Refresh()
            CboName.Refresh()
            ' As in mode "3", the combo's current text is fully selected so a new entry overwrites
            ' it.
            CboName.SelectionLength = Len(CboName.Text)
            CboName.SelectionStart = 0
            CboName.Focus()
        End If

    End Sub


    Private Sub FrmMsgBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Str As String, Num As Integer, TopPosition As Integer
        ' MsgStyle holds "top,left" or just "top". "120, 300" gives Top 120 and Left 300, the
        ' second number passing through TopPosition. "80" sets only Top. Val turns text that is
        ' not numeric into 0, and a blank MsgStyle leaves the position unchanged.
        If Trim(MsgStyle) <> "" Then
            Str = MsgStyle
            If InStr(Str, ",") > 0 Then
                Num = Val(Mid(Str, 1, InStr(Str, ",") - 1))
                Str = Trim(Mid(Str, InStr(Str, ",") + 1))
                TopPosition = Val(Str)
                Me.Top = Num
                Me.Left = TopPosition
            Else
                Me.Top = Val(Str)
            End If
        End If
        PanelOK.Top = 104
        PanelInpuBox.Top = 104
        PanelYesNo.Top = 104
        ' MsgReturn is cleared here, so closing without answering leaves it empty. This covers the
        ' OK button, the window's close box, or Escape in the combo.
        MsgReturn = ""

        ' Load sets up modes "1", "2", "3" and "6" only. For mode "6" it hides PanelInpuBox, but
        ' Activated shows it, and Activated runs after Load.
        If MsgShow = "1" Then
            PanelOK.Visible = True
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = False
            PanelInpuBox.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            cmdOk.Focus()
        ElseIf MsgShow = "2" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = True
            PanelInpuBox.Visible = False
            PanelInpuBox.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            If MsgFocus = 1 Then
                CmdYes.Focus()
            Else
                CmdNo.Focus()
            End If
        ElseIf MsgShow = "3" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = True
            PanelInpuBox.Refresh()
            CboName.Visible = False
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            TxtInput.Focus()
        ElseIf MsgShow = "6" Then
            PanelOK.Visible = False
            PanelYesNo.Visible = False
            PanelInpuBox.Visible = False
            PanelInpuBox.Refresh()
            CboName.Visible = True
            CboName.Refresh()
            PanelOK.Refresh()
            PanelYesNo.Refresh()
            CboName.Focus()
        End If
    End Sub

    ' The dialog is reused after it closes, so the next date-time question starts from the
    ' current time again.
    Private Sub FrmMsgBox_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DateTimeReset = False
    End Sub

    Private Sub TxtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter returns the trimmed text, so input of only spaces comes back as an empty
            ' string, the same as no answer.
            MsgReturn = Trim(TxtInput.Text)
            Me.Close()
        End If
    End Sub
    Private Sub cmdOk_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' OK sets no answer, so MsgReturn keeps the empty value from Load.
        Me.Close()
    End Sub
    Private Sub CmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNo.Click
        ' The No and Yes buttons return the literal strings "No" and "Yes", and callers compare
        ' against these.
        MsgReturn = "No"
        Me.Close()
    End Sub

    Private Sub CmdYes_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdYes.Click
        MsgReturn = "Yes"
        Me.Close()
    End Sub

    Private Sub CmdNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNo.Enter
        ' The focused-look and unfocused-look images are copied from the cmdfocus and cmdlostfocus
        ' controls on this form. The pair of Yes/No Enter handlers keeps exactly one of the two
        ' buttons highlighted.
        CmdNo.Image = cmdfocus.Image
        CmdYes.Image = cmdlostfocus.Image
        CmdYes.Refresh()
        CmdNo.Refresh()
    End Sub

    Private Sub CmdYes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdYes.Enter
        CmdNo.Image = cmdlostfocus.Image
        CmdYes.Image = cmdfocus.Image
        ' Only the Yes button gets its fore color forced to black on entry. No and OK keep theirs.
        CmdYes.ForeColor = System.Drawing.Color.Black
        CmdYes.Refresh()
        CmdNo.Refresh()
    End Sub
    Private Sub cmdOk_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Enter
        cmdOk.Image = cmdfocus.Image
        cmdOk.Refresh()
    End Sub

    Private Sub cmdOk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Leave
        ' Leaving OK restores the unfocused image that Enter replaced.
        cmdOk.Image = cmdlostfocus.Image
        cmdOk.Refresh()
    End Sub
    Private Sub CmdYes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdYes.Leave
        CmdYes.Image = cmdlostfocus.Image
        CmdYes.Refresh()
    End Sub
    Private Sub CmdNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNo.Leave
        CmdNo.Image = cmdlostfocus.Image
        CmdNo.Refresh()
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Label1.Focus()
            DtpFrDate.Focus()
            ' The date is returned as text: a two-digit day, the abbreviated month name from the
            ' current culture, and a four-digit year. It carries no time part.
            MsgReturn = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            Me.Close()
        End If
    End Sub
    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub
    Private Sub DtpFrDateTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDateTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            Label1.Focus()
            DtpFrDateTime.Focus()
            ' Uses a 12-hour clock with the AM/PM designator and no spaces around the colon. It
            ' does not use the spaced pattern that seeds the picker in Activated, and seconds are
            ' dropped.
            MsgReturn = Format(DtpFrDateTime.Value, "dd/MMM/yyyy hh:mm tt")
            Me.Close()
        End If
    End Sub
    Private Sub DtpFrDateTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDateTime.ValueChanged

    End Sub

    Private Sub cmdfocus_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdfocus.Enter
        ' cmdfocus is tinted aqua while it holds focus and white again on Leave, through
        ' BackColorSk.
        BackColorSk(sender, 1)
    End Sub
    Private Sub cmdfocus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdfocus.KeyDown

    End Sub
    ''' <summary>
    ''' The target is typed as Object, so backcolor is set through late binding and works on any
    ''' control with a BackColor property. Pattern 1 gives aqua, and every other value gives white.
    ''' </summary>
    Private Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub cmdfocus_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdfocus.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboName.KeyDown
        ' Enter returns the trimmed combo text, which can be typed text that is not one of the
        ' list items. Escape returns an empty string, the same result as closing without
        ' answering.
        If e.KeyCode = Keys.Enter Then
            MsgReturn = Trim(CboName.Text)
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            MsgReturn = ""
            Me.Close()
        End If
    End Sub
End Class
