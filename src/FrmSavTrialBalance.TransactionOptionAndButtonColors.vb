' Handles focus and key events of ChkTransaction and paints gradient backgrounds on the form's
' buttons. Entering and leaving the check box call BackColorSk with 1 and 2, and pressing Enter
' moves focus to DtpFrDate. DrawcolorButton draws a vertical gradient into a bitmap sized to the
' button and sets it as the background. ButtonColors applies pattern 0 to four buttons.
Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    Private Sub ChkTransaction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTransaction.CheckedChanged

    End Sub

    Private Sub chkbetweendateonly_CheckedChanged(sender As Object, e As EventArgs) Handles chkbetweendateonly.CheckedChanged

    End Sub

    Private Sub ChkTransaction_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Only the Enter key is handled; any other key is left to the check box's default behaviour.
    ''' </summary>
    Private Sub ChkTransaction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTransaction.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If

    End Sub

    Private Sub ChkTransaction_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            ' The bitmap matches the button's size, and a zero width or height would make the
            ' Bitmap constructor throw.
            Dim BitmapImage As Image = New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(BitmapImage)
            Dim DrawBrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing
            Dim ButtonBorderColor As Color = Color.FromArgb(0, 155, 255)
            Dim FoColor As Color = Color.FromArgb(0, 155, 255)

            ' Both patterns start white at the top; pattern 1 ends in deep blue with white text,
            ' and any other value ends in lighter blue with blue text.
            If Pattern = 1 Then
                ButtonBorderColor = Color.FromArgb(255, 255, 255)
                FoColor = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                ButtonBorderColor = Color.FromArgb(255, 255, 255)
                FoColor = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            DrawBrush = New System.Drawing.Drawing2D.LinearGradientBrush(.DisplayRectangle, ButtonBorderColor, FoColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(DrawBrush, .DisplayRectangle)
            ' The brush and Graphics are disposed, but the bitmap stays alive as the button's
            ' background.
            DrawBrush.Dispose()
            g.Dispose()
            .BackgroundImage = BitmapImage
            .Image = Nothing

        End With
    End Sub

    Private Sub ButtonColors()
        DrawcolorButton(CmdOk, 0)
        DrawcolorButton(CmdExit, 0)
        DrawcolorButton(Button3, 0)
        DrawcolorButton(Button4, 0)
    End Sub


End Class
