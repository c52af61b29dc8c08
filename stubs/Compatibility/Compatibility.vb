' Working replacement for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library),
' which is not in Mono. OBVITO uses only Support.PixelsToTwipsX/Y, to size the webcam capture
' window; the namespace is imported in many files and called as VB6.PixelsToTwipsX, as
' PixelsToTwipsX and in full.

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        ''' <summary>A twip is 1/1440 inch; at the 96 dots per inch of the screen a pixel is 15 twips.</summary>
        Private Const TwipsPerPixel As Double = 1440.0 / 96.0

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixel
        End Function
    End Module
End Namespace
