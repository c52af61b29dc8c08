' MainForm menu handlers that stamp the current release after a password prompt, open or restore
' three child forms, and keep an image centred on resize. The release path relies on FrmMsgBox,
' shown modally with MsgShow "3", leaving the typed text in conset.MsgReturn. Each form opener
' hides Picture1 and calls VISIBLES first. Resizing does nothing until FormLoaded is True.
Partial Public Class MainForm


    Private Sub MnuRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRelease.Click

        If MsgBox("Are You UpDate Release", vbCritical + vbYesNo + vbDefaultButton2, "K.Raman") = vbYes Then

            conset.MsgMessage = "Enter the Password for UpDate the Current Release"
            conset.MsgTitle = "K.Raman"
            ' Masking is set only for this prompt and cleared after the dialog closes, because the
            ' same FrmMsgBox instance is reused by later prompts.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            conset.MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""

            ' The six listed company codes check against the RELEASEPASSWORD2 parameter and all
            ' others against RELEASEPASSWORD; both sides are upper-cased, but only the typed text
            ' is trimmed.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then


                If (UCase(Trim(conset.MsgReturn))) <> UCase(conset.SKPARAMCONTROL("RELEASEPASSWORD2", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else


                If (UCase(Trim(conset.MsgReturn))) <> UCase(conset.SKPARAMCONTROL("RELEASEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If

            End If



            ' Single quotes are doubled so TimeCaption cannot end the SQL literal early (10'30
            ' becomes 10''30); with no WHERE clause, every row of Code gets the new Re1.
            If conset.SKCREATE("UpDate Code Set Re1='" & Replace(Trim(conset.TimeCaption), "'", "''") & "'", conset.MainCon) = True Then

                MsgBox("UpDate Success")
            Else

                MsgBox("UpDate Failed. Kindly ReTry")
            End If
        End If
    End Sub

    Private Sub MnuGiftIssueNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGiftIssueNew.Click

        Picture1.Visible = False
        VISIBLES()

        ' A form that is already open is restored from minimized and raised instead of being shown
        ' a second time.
        If FrmGiftIssueT.Visible = False Then
            FrmGiftIssueT.Show()
        Else
            FrmGiftIssueT.WindowState = FormWindowState.Normal
            FrmGiftIssueT.BringToFront()
        End If
    End Sub

    Private Sub MnuGiftCouponReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGiftCouponReport.Click

        Picture1.Visible = False
        VISIBLES()

        If FrmGiftCouponReport.Visible = False Then
            FrmGiftCouponReport.Show()
        Else
            FrmGiftCouponReport.WindowState = FormWindowState.Normal
            FrmGiftCouponReport.BringToFront()
        End If
    End Sub

    Private Sub MnuWornOutInWard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuWornOutInWard.Click

        Picture1.Visible = False
        VISIBLES()

        If FrmWornOutInWard.Visible = False Then
            FrmWornOutInWard.Show()
        Else
            With FrmWornOutInWard
                .WindowState = FormWindowState.Normal
                .BringToFront()
            End With

        End If
    End Sub



    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If FormLoaded = False Then

        Else
            imgFish.Width = 100
            imgFish.Height = 100

            ' Image size follows Picture1: 800x500 gives 80x100, then centring gives location
            ' (360, 200).
            imgFish.Width = Picture1.Width * 0.1
            imgFish.Height = Picture1.Height * 0.2

            Dim lef As Integer = (Picture1.Width - imgFish.Width) / 2
            Dim top As Integer = (Picture1.Height - imgFish.Height) / 2
            imgFish.Location = New Point(lef, top)

        End If
    End Sub
End Class
