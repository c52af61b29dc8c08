' Plain stand-in for the AForge.Video library (a webcam library no registry serves; there is no
' camera here). OBVITO's frmSavNewSavings handles the NewFrame event with these types; no frame
' ever arrives from the stand-in device.

Namespace AForge.Video
    Public Delegate Sub NewFrameEventHandler(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)

    Public Class NewFrameEventArgs
        Inherits EventArgs

        Public ReadOnly Property Frame As Bitmap

        Public Sub New(ByVal Frame As Bitmap)
            Me.Frame = Frame
        End Sub
    End Class
End Namespace
