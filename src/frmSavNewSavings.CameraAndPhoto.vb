' Handles the photo part of the savings form: taking a webcam shot, loading a picture from a file,
' clearing it, and copying the chosen photo and signature into the customer picture folder. The
' company code picks one of two capture paths. One is an AForge DirectShow device whose frames go
' to the handler captured. The other is a capture window made by capCreateCaptureWindow and driven
' by SendMessage. Both share the hCap and Camera fields, and a snapshot lands in SKCurDir as
' Node_ID.jpg, which cmdPictSet_Click later reads back through PhotoPicture.ImageLocation.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the stored-photo box and shows the live preview box PhotoPicture1, fixed at 625 by 500
    ''' in the top-left corner, before any capture starts, so the preview always has the same
    ''' surface.
    ''' </summary>
    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False
        PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()

        ' Only these six codes, compared after trimming and upper-casing, use the AForge device;
        ' every other code falls to the capture-window path.
        If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRR83" Then
            Dim frmSource As New AForge.Video.DirectShow.VideoCaptureDeviceForm()
            If frmSource.ShowDialog() = DialogResult.OK Then
                ' Any earlier device is unhooked and stopped before being replaced, so two devices
                ' never feed captured at once; if the dialog is cancelled, nothing starts and
                ' Camera keeps its old value.
                If Camera IsNot Nothing Then
                    RemoveHandler Camera.NewFrame, AddressOf captured
                    Camera.Stop()
                End If
                Camera = frmSource.VideoDevice
                AddHandler Camera.NewFrame, AddressOf captured
                Camera.Start()
            End If
        Else
            ' The capture window is made a child of PhotoPicture1 at the same size; a zero handle
            ' means creation failed, and then no messages are sent.
            hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)

            If Not hCap = 0 Then

                SendMessage(hCap, 1034, 0, 0)

                SendMessage(hCap, 1076, 66, 0)
                SendMessage(hCap, 1074, -1, 0)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Tears down both capture paths whichever one was opened, sending the closing messages to hCap
    ''' even when it is zero. It then clears hCap and Camera so the next open starts fresh, and
    ''' swaps the stored-photo box back into view.
    ''' </summary>
    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim Result As Integer
        Result = SendMessage(hCap, 1035, 0, 0)
        SendMessage(hCap, &H10, 0, 0)
        hCap = 0
        If Camera IsNot Nothing Then
            RemoveHandler Camera.NewFrame, AddressOf captured
            Camera.Stop()
            Camera = Nothing
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub


    ''' <summary>
    ''' On the AForge path the device is stopped first, so the image PhotoPicture1 holds at that
    ''' moment is what gets saved; with no device open the click does nothing.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRR83" Then
            If Camera Is Nothing Then Exit Sub
            Camera.Stop()
            PhotoPicture1.Image.Save(SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
            PhotoPicture.Visible = True
            PhotoPicture1.Visible = False
            PhotoPicture.Refresh()
            PhotoPicture1.Refresh()
            CboScheme.Focus()
        Else
            Dim SkWebcam As New SKWEBCAMARA.SKWEBCAM
            ' The third argument goes to 0 around the SKWeb call that writes the snapshot file,
            ' then back to -1, the same value used when the window was opened.
            SendMessage(hCap, 1074, 0, 0)
            SkWebcam.SKWeb(hCap, 1049, 0, SKCurDir & "\" & Node_ID & ".jpg")
            SendMessage(hCap, 1074, -1, 0)
            ' The file was written as .jpg, the name loaded here.
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
            ' Calls the close handler directly, so this path shuts the capture window without a
            ' second click.
            cmdCloseCamara_Click(cmdCloseCamara, e)
            CboScheme.Focus()
        End If
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' sksun.jpg in SKCurDir is the placeholder for no picture; cmdPictSet_Click compares
        ' ImageLocation against this path to decide whether there is anything to store.
        PhotoPicture.Load(SKCurDir & "\" & "sksun.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.ShowDialog()
        ' A cancelled dialog leaves FileName blank, and Dir returns an empty string for a missing
        ' path; both fall back to the placeholder. Otherwise the file is copied to Node_ID.jpg, so
        ' it is handled like a camera shot.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\" & "sksun.jpg")
        Else
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_ID & ".jpg")
            PhotoPicture.Load(SKCurDir & "/" & Node_ID & ".jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        CboScheme.Focus()
    End Sub

    ''' <summary>
    ''' Looks up the account typed in cboDubSavNo, doubling quotes for the SQL literal, to get its
    ''' cuscode. It then stores the photo and the signature independently, each skipped with a
    ''' message while it still shows the placeholder.
    ''' </summary>
    Private Sub cmdPictSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPictSet.Click
        Dim rs1 As SqlDataReader
        Dim rs2 As SqlDataReader
        rs1 = SKDATA("Select * from SavMaster where SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' ", TranCon)
        If rs1.Read = True Then
            If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\" & "sksun.jpg")) Then
                PICTPATH = TxtPictPath.Text
                PictSavname = ""
                If Not Dir(PhotoPicture.ImageLocation) = "" Then
                    ' Stored names use Val of cuscode, so a cuscode of "00123" gives 123.jpg for
                    ' the photo and Sign123.jpg for the signature.
                    If Not Dir(PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & ".jpg") = "" Then
                        If MsgBox("Already Picture Set Are You Replace", vbYesNo, "Jordan Lee") = vbYes Then
                            ' Before replacing, the old file is kept as a copy stamped with the
                            ' day, hour, minute, second and millisecond, so repeated replacements
                            ' get distinct names.
                            PictSavname = PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                            FileCopy(PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & ".jpg", PictSavname)
                            ' The new image passes through a tmp file named by Node_ID before the
                            ' old file is deleted, so the source survives even when it is the
                            ' target file itself.
                            FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                            Kill(PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & ".jpg")
                            FileCopy(PICTPATH & "\" & "tmp" & Node_ID & ".jpg", PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & ".jpg")
                            Kill(PICTPATH & "\" & "tmp" & Node_ID & ".jpg")
                            ' Clears transfered and records the stored file name for the customer,
                            ' using MainCon while the lookup used TranCon.
                            rs2 = SKDATA("update Customer set transfered='',pictpath='" & Val(rs1.Item("cuscode") & "") & ".jpg' where cuscode=" & Val(rs1.Item("cuscode") & ""), MainCon)
                            MsgBox("Picture UpDate")
                        End If
                    Else
                        FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(rs1.Item("cuscode") & "") & ".jpg")
                        rs2 = SKDATA("update Customer set transfered='',pictpath='" & Val(rs1.Item("cuscode") & "") & ".jpg' where cuscode=" & Val(rs1.Item("cuscode") & ""), MainCon)
                        MsgBox("Picture UpDate")
                    End If
                Else
                    ' ImageLocation names a file that no longer exists, so the box is reset to the
                    ' placeholder and nothing is stored.
                    PhotoPicture.Load(SKCurDir & "\" & "sksun.jpg")
                End If
            Else
                MsgBox("No Picture Available")
            End If

            ' The signature follows the same steps as the photo, with Sign before the number in
            ' its stored name and Sign after Node_ID in its tmp file.
            If UCase(Trim(PhotoSignature.ImageLocation)) <> UCase(Trim(SKCurDir & "\" & "sksun.jpg")) Then
                PICTPATH = TxtPictPath.Text
                PictSavname = ""
                If Not Dir(PhotoSignature.ImageLocation) = "" Then
                    If Not Dir(PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & ".jpg") = "" Then
                        If MsgBox("Already Signature Picture Set Are You Replace", vbYesNo, "Jordan Lee") = vbYes Then
                            PictSavname = PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & "copy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                            FileCopy(PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & ".jpg", PictSavname)
                            FileCopy(PhotoSignature.ImageLocation, PICTPATH & "\" & "tmp" & Node_ID & "Sign.jpg")
                            Kill(PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & ".jpg")
                            FileCopy(PICTPATH & "\" & "tmp" & Node_ID & "Sign.jpg", PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & ".jpg")
                            Kill(PICTPATH & "\" & "tmp" & Node_ID & "Sign.jpg")
                            rs2 = SKDATA("update Customer set transfered='',pictpath='" & Val(rs1.Item("cuscode") & "") & ".jpg' where cuscode=" & Val(rs1.Item("cuscode") & ""), MainCon)
                            MsgBox("Signature Picture UpDate")
                        End If
                    Else
                        FileCopy(PhotoSignature.ImageLocation, PICTPATH & "\Sign" & Val(rs1.Item("cuscode") & "") & ".jpg")
                        rs2 = SKDATA("update Customer set transfered='',pictpath='" & Val(rs1.Item("cuscode") & "") & ".jpg' where cuscode=" & Val(rs1.Item("cuscode") & ""), MainCon)
                        MsgBox("Signature Picture UpDate")
                    End If
                Else
                    PhotoSignature.Load(SKCurDir & "\" & "sksun.jpg")
                End If
            Else
                MsgBox("No Signature Picture Available")
            End If
        Else
            MsgBox("No Record Exist")
        End If
    End Sub

    ''' <summary>
    ''' Passes the combo box and 1 to BackColorSk each time it gains focus.
    ''' </summary>
    Private Sub cboDubSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDubSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
