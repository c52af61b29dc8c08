' Plain stand-in for the SKWEBCAMARA library (a webcam snapshot helper no registry serves; there
' is no camera here). The forms call SKWeb(hCap, 1049 = WM_CAP_FILE_SAVEDIB, 0, file) to save the
' capture window's frame as a picture and then load that file. With no camera the stand-in saves a
' blank frame, so the forms go on as after a snapshot.
Imports System.Drawing.Imaging

Namespace SKWEBCAMARA
    Public Class SKWEBCAM
        Private Const WM_CAP_FILE_SAVEDIB As Integer = 1049

        Public Sub SKWeb(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal FileName As String)
            If wMsg <> WM_CAP_FILE_SAVEDIB Then Return
            Using Frame As New Bitmap(320, 240)
                Using G As Graphics = Graphics.FromImage(Frame)
                    G.Clear(Color.White)
                End Using
                Using Output As New IO.FileStream(FileName, IO.FileMode.Create)
                    Frame.Save(Output, ImageFormat.Jpeg)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>The class name the COM import gives the same object; frmTagedPCUpDate uses it.</summary>
    Public Class SKWEBCAMClass
        Inherits SKWEBCAM
    End Class
End Namespace
