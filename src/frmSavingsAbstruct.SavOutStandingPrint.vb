' Prints the report grid as a fixed-width text report by writing it to SKSavName.txt in
' conset.SKCurDir and then running a batch file that types that file to the Prn device. Row 0 of
' the grid supplies the column headings, which are repeated after CompanyHeadSum on every page.
' LineCount, PagNo and the amount and weight totals are class fields shared with CompanyHeadSum
' and other members, so this routine resets some of them before printing. File number 1 must be
' open before CompanyHeadSum is called.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form
    
    Private Sub SavOutStandingPrint()
        Dim intCount As Integer
        intCount = 0
        Dim PrnLine As String
        Dim Tots(20) As String
        Dim FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid
        PagNo = 0
        FlxGrd = MsfReport
        camt = 0 : CWt = 0 : CTotAmt = 0 : CTotWt = 0
        DAmt = 0 : DWt = 0 : DTotAmt = 0 : DTotWt = 0
        FileOpen(1, conset.SKCurDir & "\SKSavName.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHeadSum()
        PrnLine = ""
        ' Widths are 11, 14, 10, 10, 10, 10, 14 and 10 with one separating space, except that
        ' column 7 abuts column 6. LSet pads or cuts on the right, and RSet right-aligns, so "123"
        ' in a width of 10 becomes seven spaces followed by "123".
        PrnLine = PrnLine & VB.LSet(FlxGrd(0, 0), 11)
        PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(0, 1), 14)
        PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(0, 2), 10)
        PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 3), 10)
        PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 4), 10)
        PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 5), 10)
        PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 6), 14)
        PrnLine = PrnLine & VB.RSet(FlxGrd(0, 7), 10)
        PrintLine(1, "-----------------------------------------------------------------------------------------------")
        PrintLine(1, Chr(17) & PrnLine)
        PrintLine(1, "-----------------------------------------------------------------------------------------------")
        LineCount = LineCount + 3
        ' The loop starts at row 1 because row 0 is the heading row. If the grid holds only
        ' headings, the loop is skipped and only the header block and the closing rule are
        ' printed.
        For intCount = 1 To FlxGrd.Rows.Count - 1
            ' A row whose first cell reads "TOTAL", in any case and with surrounding spaces
            ' trimmed, is boxed by rules above and below it.
            If UCase(Trim(FlxGrd(intCount, 0))) = "TOTAL" Then
                PrintLine(1, "-----------------------------------------------------------------------------------------------")
                LineCount = LineCount + 1
            End If
            PrnLine = ""
            PrnLine = PrnLine & VB.LSet(FlxGrd(intCount, 0), 11)
            PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(intCount, 1), 14)
            PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(intCount, 2), 10)
            PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(intCount, 3), 10)
            PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(intCount, 4), 10)
            PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(intCount, 5), 10)
            PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(intCount, 6), 14)
            PrnLine = PrnLine & VB.RSet(FlxGrd(intCount, 7), 10)
            PrintLine(1, Chr(17) & PrnLine)
            LineCount = LineCount + 1
            ' The page break is checked after each row is counted. When a TOTAL row pushes
            ' LineCount past 60, its closing rule falls after the new page header.
            If LineCount > 60 Then
                PrintLine(1, "-----------------------------------------------------------------------------------------------")
                ' Chr(12) is a form feed, which ends the page before the next header.
                PrintLine(1, Chr(12))
                CompanyHeadSum()
                PrnLine = ""
                PrnLine = PrnLine & VB.LSet(FlxGrd(0, 0), 11)
                PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(0, 1), 14)
                PrnLine = PrnLine & Space(1) & VB.LSet(FlxGrd(0, 2), 10)
                PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 3), 10)
                PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 4), 10)
                PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 5), 10)
                PrnLine = PrnLine & Space(1) & VB.RSet(FlxGrd(0, 6), 14)
                PrnLine = PrnLine & VB.RSet(FlxGrd(0, 7), 10)
                PrintLine(1, "-----------------------------------------------------------------------------------------------")
                PrintLine(1, Chr(17) & PrnLine)
                PrintLine(1, "-----------------------------------------------------------------------------------------------")
                LineCount = LineCount + 3
            End If
            If UCase(Trim(FlxGrd(intCount, 0))) = "TOTAL" Then
                PrintLine(1, "-----------------------------------------------------------------------------------------------")
                LineCount = LineCount + 1
            End If
        Next

        PrintLine(1, "-----------------------------------------------------------------------------------------------")
        PrintLine(1, Chr(12))
        PrnLine = ""
        CTotAmt = 0 : CTotWt = 0 : DTotAmt = 0 : DTotWt = 0
        ' The text file is closed before the batch runs, so all of its lines are written by then.
        FileClose(1)
        ' The batch file is created only when it is missing, so an existing SKSavName.Bat is
        ' reused unchanged.
        If Dir(conset.SKCurDir & "\SKSavName.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKSavName.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SKSavName.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' With Wait set to False, the batch runs without blocking this routine.
        Shell("""" & conset.SKCurDir & "\SKSavName.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        FlxGrd = Nothing
    End Sub
End Class
