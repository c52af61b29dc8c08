' Plain stand-in for the AForge.Video.DirectShow library (a webcam library no registry serves;
' there is no camera here). frmSavNewSavings shows VideoCaptureDeviceForm to pick a camera and,
' on OK, starts the chosen VideoCaptureDevice. The stand-in dialog finds no camera and can only be
' cancelled, so no device is ever started.
Imports AForge.Video

Namespace AForge.Video.DirectShow
    Public Class VideoCaptureDevice
        Public Event NewFrame As NewFrameEventHandler

        Public Sub Start()
        End Sub

        Public Sub [Stop]()
        End Sub
    End Class

    ''' <summary>The camera picker: it lists no camera, so it closes with Cancel.</summary>
    Public Class VideoCaptureDeviceForm
        Inherits Form

        Public ReadOnly Property VideoDevice As VideoCaptureDevice

        Public Sub New()
            Text = "Open local video capture device"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(300, 90)
            Dim Message As New Label With {.Text = "No video capture device is connected.", .Location = New Point(12, 15), .AutoSize = True}
            Dim Cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(213, 55)}
            Controls.Add(Message)
            Controls.Add(Cancel)
            CancelButton = Cancel
        End Sub
    End Class
End Namespace
