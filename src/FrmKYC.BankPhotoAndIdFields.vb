' Handles the customer photo on the KYC form, and moves Enter-key focus through the bank, GST and
' Aadhaar fields. A webcam preview is opened inside PhotoPicture1, and the capture window's handle
' is kept in hCap. A snap saves a frame to the node's CustImg.jpg, shows it in PhotoPicture and
' then closes the camera. Choosing a file copies it to that same path instead. hCap is the state
' these handlers share, and the text fields call BackColorSk with 1 on Enter and 0 on Leave.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handle of the capture window. It is 0 when no window is open, and this is what every camera
    ''' handler checks or resets.
    ''' </summary>
    Dim hCap As Integer
    Private Sub TxtIFSCCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIFSCCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIFSCCode.KeyDown
        ' Pressing Enter walks focus through a chain: bank account, IFSC, GST, Aadhaar, then door
        ' number.
        If e.KeyCode = Keys.Enter Then TxtGstNo.Focus()
    End Sub

    Private Sub TxtIFSCCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIFSCCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.TextChanged

    End Sub
    Private Sub TxtBankAcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBankAcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankAcNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtIFSCCode.Focus()
    End Sub

    Private Sub TxtBankAcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cmdCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        ' Closing any open window first keeps a second capture window from being created over one
        ' that is still connected. It also shows PhotoPicture, which the next line hides again.
        If hCap <> 0 Then cmdCloseCamara_Click(cmdCloseCamara, e)
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True

        ' The preview box is fixed at 625 by 500 at its top-left corner. It is sized before the
        ' capture window is created, because that window copies these dimensions.
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0

        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()

        ' The window is a visible child of PhotoPicture1 at 0,0, so it fills the box. A return of
        ' 0 means creation failed, and then no driver is connected.
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_VISIBLE Or WS_CHILD, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)

        If hCap <> 0 Then
            ' The driver is connected before the later messages, which act on that connected
            ' driver.
            SendMessage(hCap, WM_CAP_DRIVER_CONNECT, 0, 0)
            SendMessage(hCap, 1076, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        End If

    End Sub
    Private Sub cmdCloseCamara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim Ret As Integer

        Ret = SendMessage(hCap, WM_CAP_DRIVER_DISCONNECT, 0, 0)
        ' WM_CLOSE destroys the capture window so the next open creates a fresh one.
        SendMessage(hCap, &H10, 0, 0)
        ' Zeroing the handle here is what lets the next cmdCamara_Click know there is nothing left
        ' to close.
        hCap = 0
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False

        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()

    End Sub
    Private Sub cmdSnap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSnap.Click

        Dim SKWebCam As New SKWEBCAMARA.SKWEBCAM
        ' A snap that saves nothing (no capture window) leaves the file as it was, or missing; the
        ' file's time tells a new shot from an older photo.
        Dim Shot As Date = Nothing
        If Dir(SKCurDir & "\" & Node_ID & "CustImg.jpg") <> "" Then Shot = FileDateTime(SKCurDir & "\" & Node_ID & "CustImg.jpg")
        ' The save sits between two preview-mode messages, and the second one puts PREVIEWMODE
        ' back afterwards.
        SendMessage(hCap, WM_CAP_SET_PREVIEW, CAPTUREMODE, 0)
        SKWebCam.SKWeb(hCap, WM_CAP_SAVEDIB, 0, SKCurDir & "\" & Node_ID & "CustImg.jpg")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, PREVIEWMODE, 0)
        ' This loads the file just saved, so it must run after the save; both name it ".jpg", as
        ' names differ by case outside Windows.
        If Dir(SKCurDir & "\" & Node_ID & "CustImg.jpg") <> "" AndAlso FileDateTime(SKCurDir & "\" & Node_ID & "CustImg.jpg") <> Shot Then PhotoPicture.Load(SKCurDir & "/" & Node_ID & "CustImg.jpg")
        ' Every snap ends by closing the camera, so each new shot needs cmdCamara again.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtName.Focus()
    End Sub
    Private Sub cmdphotoclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' This shows only the default picture; the node's saved CustImg.jpg is left on disk.
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")

    End Sub
    Private Sub cmdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' Cancelling the dialog leaves the current photo and both pictures' visibility as they
        ' were.
        If SKOpenFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' An empty name or a path Dir cannot find falls back to the default picture.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\lantalor.jpg")

        Else
            ' The copy replaces the same file a snap writes, so whichever of the two ran last
            ' decides the saved photo.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & "CustImg.jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & "CustImg.jpg")
        End If
        ' Both branches end with PhotoPicture shown and the preview box hidden.
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False

        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        TxtName.Focus()

    End Sub
    Private Sub TxtAadharNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAadharNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAadharNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAadharNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDoorNo.Focus()
    End Sub

    Private Sub TxtAadharNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAadharNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAadharNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAadharNo.TextChanged

    End Sub
    Private Sub TxtGstNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtGstNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGstNo.KeyDown
        ' GST hands focus to Aadhaar, one step of the Enter chain that begins at the bank account
        ' number.
        If e.KeyCode = Keys.Enter Then TxtAadharNo.Focus()
    End Sub

    Private Sub TxtGstNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGstNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.TextChanged

    End Sub
    Private Sub TxtBankAcNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.TextChanged

    End Sub
End Class
