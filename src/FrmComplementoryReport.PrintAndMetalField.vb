' Writes the Msf grid to a fixed-width text file and sends it to the printer. It also handles
' focus colouring and key navigation for the report's filter controls. P80col opens file number 1
' and keeps it open while it calls CompanyHead at the start and after each page break. Both
' routines write to that same open file with matching column widths. Printing runs through a batch
' file that copies the text file to the printer device, launched with Shell. The metal combo's
' Enter and Leave handlers share BackColorSk to highlight the active control.
Partial Public Class FrmComplementoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 of Msf holds the headings, so body rows start at 1. LngpageLen counts only body and
    ''' rule lines, not heading lines; once it passes 56, a form feed and a fresh heading start a
    ''' new page.
    ''' </summary>
    Private Sub P80col()
        Dim strSalImpFiledata As String = ""
        Dim strOutputdata As String = ""
        Dim Prt(20) As String
        Dim Lngpageno As Double = 0
        Dim PrnHead As Double = 0
        Dim LngTot As Double = 0
        Dim LngCnt As Integer = 0
        Dim LngpageLen As Integer = 0
        Dim FilNam As String = ""
        ' Output mode empties any earlier StkReport.txt, so each print starts from a blank file.
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHead()
        Lngpageno = 0 : PrnHead = 0 : LngTot = 0
        With Msf
            For LngCnt = 1 To .Rows.Count - 1
                ' The check runs before a row is written, so a page can pass 56 lines by the rule
                ' lines printed around its last row.
                If LngpageLen > 56 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    LngpageLen = 0
                End If
                ' Both branches print the same rule, so in effect a rule comes before every row
                ' whose Sno is 1, whatever its Rno.
                If Val(.Item(LngCnt, "Rno")) = 1 And Val(.Item(LngCnt, "Sno")) = 1 Then
                    strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, strOutputdata)
                    LngpageLen = LngpageLen + 1
                ElseIf Val(.Item(LngCnt, "Sno")) = 1 Then
                    strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, strOutputdata)
                    LngpageLen = LngpageLen + 1
                End If
                ' Columns 3 to 14 repeat in groups of three, formatted 0.0, 0.000 and 0.00 in
                ' widths 7, 10 and 10, with the last widened to 11. Zero or non-numeric cells
                ' print as blanks: 12.5 in column 3 becomes "   12.5", while 0 becomes seven
                ' spaces.
                Prt(0) = LSet(.Item(LngCnt, 2) & "", 26)
                Prt(1) = RSet(IIf(Val(.Item(LngCnt, 3) & "") = 0, "", Format(Val(.Item(LngCnt, 3) & ""), "0.0")), 7)
                Prt(2) = RSet(IIf(Val(.Item(LngCnt, 4) & "") = 0, "", Format(Val(.Item(LngCnt, 4) & ""), "0.000")), 10)
                Prt(3) = RSet(IIf(Val(.Item(LngCnt, 5) & "") = 0, "", Format(Val(.Item(LngCnt, 5) & ""), "0.00")), 10)
                Prt(4) = RSet(IIf(Val(.Item(LngCnt, 6) & "") = 0, "", Format(Val(.Item(LngCnt, 6) & ""), "0.0")), 7)
                Prt(5) = RSet(IIf(Val(.Item(LngCnt, 7) & "") = 0, "", Format(Val(.Item(LngCnt, 7) & ""), "0.000")), 10)
                Prt(6) = RSet(IIf(Val(.Item(LngCnt, 8) & "") = 0, "", Format(Val(.Item(LngCnt, 8) & ""), "0.00")), 10)
                Prt(7) = RSet(IIf(Val(.Item(LngCnt, 9) & "") = 0, "", Format(Val(.Item(LngCnt, 9) & ""), "0.0")), 7)
                Prt(8) = RSet(IIf(Val(.Item(LngCnt, 10) & "") = 0, "", Format(Val(.Item(LngCnt, 10) & ""), "0.000")), 10)
                Prt(9) = RSet(IIf(Val(.Item(LngCnt, 11) & "") = 0, "", Format(Val(.Item(LngCnt, 11) & ""), "0.00")), 10)
                Prt(10) = RSet(IIf(Val(.Item(LngCnt, 12) & "") = 0, "", Format(Val(.Item(LngCnt, 12) & ""), "0.0")), 7)
                Prt(11) = RSet(IIf(Val(.Item(LngCnt, 13) & "") = 0, "", Format(Val(.Item(LngCnt, 13) & ""), "0.000")), 10)
                Prt(12) = RSet(IIf(Val(.Item(LngCnt, 14) & "") = 0, "", Format(Val(.Item(LngCnt, 14) & ""), "0.00")), 11)
                PrintLine(1, Prt(0) & Space(1) & Prt(1) & Prt(2) & Prt(3) & Prt(4) & Prt(5) & Prt(6) & Prt(7) & Prt(8) & Prt(9) & Prt(10) & Prt(11) & Prt(12))
                LngpageLen = LngpageLen + 1
                ' A rule follows a row when Rno and Sno are both 0, both 1, or Sno is 2; other
                ' rows run straight into the next one.
                If Val(.Item(LngCnt, "Rno")) = 0 And Val(.Item(LngCnt, "Sno")) = 0 Then
                    strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, strOutputdata)
                    LngpageLen = LngpageLen + 1
                ElseIf Val(.Item(LngCnt, "Sno")) = 1 And Val(.Item(LngCnt, "Rno")) = 1 Then
                    strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, strOutputdata)
                    LngpageLen = LngpageLen + 1
                ElseIf Val(.Item(LngCnt, "Sno")) = 2 Then
                    strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, strOutputdata)
                    LngpageLen = LngpageLen + 1
                End If
            Next
        End With
        ' The closing rule and form feed finish the last page.
        strOutputdata = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, strOutputdata)
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is written only when it is missing, so an existing StkReport.Bat is
        ' reused as it stands.
        If Dir(SKCurDir & "\StkReport.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell returns without waiting for the batch to finish, so the message appears once
        ' printing is launched, not when it ends.
        Shell("""" & SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus)
        MsgBox("Print Over")
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press handled stops typed characters from reaching the grid, so it
        ' cannot be edited from the keyboard.
        e.Handled = True
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter moves on to the branch combo. F1 reloads the metal list from the database and
        ' replaces the combo with whatever FillComboBox returns.
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal where MEtalCode='Y'", MainCon, "")
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter steps from the from-date picker to the to-date picker.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>Pattern 1 marks the focused control aqua; any other value sets it white again.</summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Str is late bound, so any object with a backcolor property can be passed; an object
        ' without one fails only at run time.
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The page heading of the 80-column print: printer set-up codes, the report name and dates,
    ''' then the grid's header row in the same widths as the body lines of P80col.
    ''' </summary>
    Private Sub CompanyHead()
        ' Must be called while file 1 is open, since every line goes to that file number.
        Dim Head(20) As String
        Dim Line As String = "-----------------------------------------------------------------------------------------------------------------------------------------"
        ' These escape sequences go straight through to the printer as set-up commands, so the
        ' output file is meant for a printer rather than for reading.
        PrintLine(1, Chr(27) + "C" + Chr(71))
        PrintLine(1, Chr(27) + Chr(18))
        PrintLine(1, Chr(27) + Chr(106) + Chr(180))
        PrintLine(1, Chr(27) + Chr(106) + Chr(90))
        PrintLine(1, Chr(27) + Chr(14) + "COMPLEMENTORY REPORT FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
        PrintLine(1, Chr(27) + Chr(18) + "Date: " & Now.ToString)
        PrintLine(1, Chr(27) + Chr(15))
        With Msf
            Head(0) = LSet(.Item(0, 2) & "", 26)
            For I As Integer = 3 To 14
                Head(I - 2) = RSet(.Item(0, I) & "", IIf(I = 14, 11, IIf(I Mod 3 = 0, 7, 10)))
            Next
        End With
        ' The heading text sits between two rules, matching the rule lines that separate groups in
        ' the body.
        PrintLine(1, Line)
        PrintLine(1, Head(0) & Space(1) & Head(1) & Head(2) & Head(3) & Head(4) & Head(5) & Head(6) & Head(7) & Head(8) & Head(9) & Head(10) & Head(11) & Head(12))
        PrintLine(1, Line)
    End Sub
End Class
