' Plain stand-in for the DOS printer (PRN), and Shell as Mono needs it; compiled into OBVITO. To
' print, the screens write the text for the printer (SKBill.txt, SupSalPrint.txt, ...) and a
' batch file beside it (SKBill.Bat, EstimatePrint.Bat, ...) whose "type <file>>Prn" copies that
' text to the printer device, and run the batch with Shell. There is no printer here, and Mono's
' Shell cannot run a batch file (it throws FileNotFoundException). This Shell stands in the
' namespace OBVITO, so the program's calls find it before Microsoft.VisualBasic's: a batch file
' is not run, and the text stays in its file (the backup's skde.bat, which deletes last week's
' backup before the backup overwrites it, is not run either). Anything else, an .exe, goes to
' Interaction.Shell and starts, with "/" for "\": Mono takes a backslash in the program's path
' as part of its name, and a program started as SKCurDir & "\OBVITO.EXE" would take the folder
' above its own for its base and not find its libraries.
Public Module PrinterStandIn
    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        If LCase(Trim(Replace(PathName, """", ""))).EndsWith(".bat") Then Return 0
        Return Interaction.Shell(Replace(PathName, "\", "/"), Style, Wait, Timeout)
    End Function
End Module
