' Prints a lot slip, prints or exports the lot grid, and handles focus for the wastage-type combo
' on frmLot. Pressing D on the grid writes the selected row's keys to SupSalPrint.txt and calls
' RecPrint. RecPrint reads those keys back, queries the Lot table for matching non-deleted rows,
' and writes a fixed-width text slip to EstPrint.txt. It then sends the slip to the PRN device
' through a batch file. Ctrl+P prints the grid with a header chosen by company code, and F4 saves
' the grid as .xls and opens it in Excel. RecPrint and the key handler share file number 1 and the
' form-level variables r and ap, so each file must be closed before the next one is opened.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class frmLot
    Inherits System.Windows.Forms.Form
    Friend WithEvents CboWasLot As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' RecPrint takes no parameters; its input is SupSalPrint.txt, which must hold five
    ''' "label:value" lines in the order Msf_KeyDown writes them.
    ''' </summary>
    Private Sub RecPrint()
        Dim TotGrsWeight As Double
        Dim TotStnWeight As Double, TotAmount As Double
        Dim TotPcs As Double
        Dim MyTable As String
        Dim Reader As SqlDataReader
        Dim CName As String = ""
        Dim i As Integer
        Dim YearControl As Double, LotNo As Double, BillType As String
        Dim RecAry(5) As String
        Dim CTotAmount As Double
        TotPcs = 0
        CTotAmount = 0
        TotStnWeight = 0
        TotGrsWeight = 0
        TotAmount = 0
        FileOpen(1, SkCurdir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        Dim ypcr As String = ""
        Dim BDate As Date
        ' Each line keeps only the text after its first colon, so the padding before the colon
        ' does not matter. The query uses the second line (lot number), fourth (year control) and
        ' fifth (date), and any lines after the fifth are read and ignored.
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                LotNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                ypcr = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                Dim NewD As Date = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                BDate = NewD.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' Each of the three scalar subqueries takes the first matching product, sub-product or
        ' maker name. When none matches, the column is NULL and later prints blank through the &
        ' "" concatenations. Rows with de = 'Y' are excluded, and a NULL de or YearControl is
        ' compared as an empty string.
        MyTable = "Select (Select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where Procode=D.Procode) ProName," & _
                 "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where subcode=D.subcode) SubProName," & _
                 "(Select top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where cuscode=D.maker) MakerName," & _
                 "* from Lot D where isnull(de,'')<>'Y' and LotNo=" & Val(LotNo) & " and isnull(YearControl,'')='" & Trim(ypcr) & "' and IDate='" & BDate.ToString("dd/MMM/yyyy") & "'"

        Reader = SKDATA(MyTable, TranCon)
        r = 0
        Do While Reader.Read()
            ' The output file and heading are written only on the first row, so when no rows
            ' match, EstPrint.txt is not touched and nothing is printed.
            If r = 0 Then
                FileOpen(1, SkCurdir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' The listed company codes print a fixed name on the slip; every other code prints
                ' COM.
                If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or _
                   UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or _
                   UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
                    CName = "BRIROVEL JEWELLERS"
                Else
                    CName = COM
                End If
                ' The leading spaces are (20 - name length) / 2, rounded. For example, a
                ' 10-character name gets 5 spaces. A name longer than 21 characters gives a
                ' negative count, which is taken as no spaces.
                PrintLine(1, Chr(27) + "!" + " " + Space(Math.Max(0, CInt(Format((20 - Len(Trim(CName))) / 2, "0")))) & Trim(CName) & Chr(27) + "!" + Chr(2))
                PrintLine(1, "----------------------------------------------")
                CName = " LOT DETAILS "
                ' The division binds before the subtraction. For "LOT DETAILS" (11 characters)
                ' this gives 17 - 5.5 = 11.5, which Format turns into a whole number of leading
                ' spaces.
                PrintLine(1, Space(CInt(Format(17 - Len(Trim(CName)) / 2, "0"))) + Chr(27) + "!" + " " & Trim(CName) & Chr(27) + "!" + Chr(2))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "NO     : " & Trim(Reader("LotNo") & ""))
                PrintLine(1, "DATE   : " & Format(Reader("IDate"), "dd/MMM/yyyy") & Space(7) & "TIME   : " & Format(Reader("UpTime"), "hh:mm tt"))
                PrintLine(1, "VENDOR : " & Trim(Reader("MakerName") & ""))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "DETAILS                QTY    WEIGHT    AMOUNT")
                PrintLine(1, "----------------------------------------------")
            End If
            ' The sub-product name is preferred; the product name is used only when the
            ' sub-product name is blank.
            If Trim(Reader("SubProName") & "") <> "" Then
                RecAry(1) = LSet(Trim(Reader("SubProName") & ""), 20)
            Else
                RecAry(1) = LSet(Trim(Reader("ProName") & ""), 20)
            End If
            ' The columns are 20, 6, 10 and 10 characters wide, 46 in all, which matches the
            ' heading and the dashed rules. LSet cuts a longer name to 20 characters, and RSet
            ' right-aligns each number.
            RecAry(2) = RSet(Val(Reader("Piece") & ""), 6)
            ' A zero or non-numeric weight or amount prints as a blank column rather than 0.000 or
            ' 0.00.
            RecAry(3) = RSet(IIf(Val(Reader("GrsWeight") & "") = 0, "", Format(Val(Reader("GrsWeight") & ""), "0.000")), 10)
            RecAry(4) = RSet(IIf(Val(Reader("Amount") & "") = 0, "", Format(Val(Reader("Amount") & ""), "0.00")), 10)
            PrintLine(1, RecAry(1) & RecAry(2) & RecAry(3) & RecAry(4))
            ' Val turns a blank or non-numeric value into 0, so such a row adds nothing to the
            ' totals.
            TotPcs = Val(TotPcs) + Val(Reader("Piece") & "")
            TotGrsWeight = Val(TotGrsWeight) + Val(Reader("GrsWeight") & "")
            TotAmount = Val(TotAmount) + Val(Reader("Amount") & "")
            r = r + 1
        Loop
        Reader.Close()
        If r > 0 Then
            PrintLine(1, "----------------------------------------------")
            RecAry(1) = LSet("TOTAL", 20)
            RecAry(2) = RSet(Val(TotPcs), 6)
            RecAry(3) = RSet(IIf(Val(TotGrsWeight) = 0, "", Format(Val(TotGrsWeight), "0.000")), 10)
            RecAry(4) = RSet(IIf(Val(TotAmount) = 0, "", Format(Val(TotAmount), "0.00")), 10)
            PrintLine(1, RecAry(1) & RecAry(2) & RecAry(3) & RecAry(4))
            PrintLine(1, "----------------------------------------------")
            ' Nine lines holding only print-mode codes and spaces pad the end of the slip.
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            PrintLine(1, Chr(27) + "!" + "  " + Chr(27) + "!" + Chr(2))
            FileClose(1)
            ' The batch file is written only when it does not already exist, so an existing
            ' EstimatePrint.Bat is reused as it stands. The file copies EstPrint.txt to the PRN
            ' device with type.
            If Dir(SkCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
                FileOpen(1, SkCurdir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SkCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch and returns without waiting for it to finish.
            Shell("""" & SkCurdir & "\EstimatePrint.Bat""")
        End If
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            Dim Item As String, ItemDet As String, SNo As Integer, Tit As String = "", BillName As String
            Dim Branch As String
            Dim Footer As String
            ' Escape hides the grid and sets EntMode to 1.
            If e.KeyCode = Keys.Escape Then
                EntMode = 1
                Msf.Visible = False
            ElseIf e.KeyCode = Keys.D Then
                ' D asks for confirmation, then hands the current row to RecPrint through
                ' SupSalPrint.txt.
                If MsgBox("Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Solsatro") = vbNo Then
                    Exit Sub
                End If
                With Msf
                    FileOpen(1, SkCurdir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' These five lines must stay in the order RecPrint reads them. BillType is
                    ' always written as I.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "LotNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "IDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                End With
                RecPrint()
            ElseIf ((e.KeyCode = Keys.P) And e.Modifiers = Keys.Control) Then
                Item = ""
                ItemDet = ""
                SNo = 0
                BillName = ""
                Branch = ""
                Tit = "LOT REPORT "
                Tit = Tit & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim Header As String = ""
                ' The header text is chosen by company code. Branch is still empty here, so each
                ' header shows "Branch : " with no value after it.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    Header = " " & vbTab & "BRISATRA MALIGAI" & vbNewLine & _
                              "12, Market Road," & vbNewLine & _
                              "TOWN ONE" & vbNewLine & _
                              "TAMIL NADU" & vbNewLine & _
                              "Branch : " & Branch & vbNewLine & Tit
                ElseIf UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    Header = " " & vbTab & "BRISATRA MALIGAI" & vbNewLine & _
                              "34/56, Market Road," & vbNewLine & _
                              "TOWN ONE" & vbNewLine & _
                              "TAMIL NADU" & vbNewLine & _
                              "Branch : " & Branch & vbNewLine & Tit
                ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                    Header = " " & vbTab & "BRISATRA MALIGAI" & vbNewLine & _
                              "7/89, Bypass Road," & vbNewLine & _
                              "TOWN TWO" & vbNewLine & _
                              "TAMIL NADU" & vbNewLine & _
                              "Branch : " & Branch & vbNewLine & Tit
                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    Header = " " & vbTab & "BRISATRA MALIGAI" & vbNewLine & _
                              "Opp Bank, Main Bypass," & vbNewLine & _
                              "TOWN THREE" & vbNewLine & _
                               "TAMIL NADU" & vbNewLine & _
                              "Branch : " & Branch & vbNewLine & Tit
                Else
                    Header = " " & vbTab & COM & vbNewLine & city & "" & vbNewLine & "Branch : " & Branch & vbNewLine & Tit
                End If
                BillName = ""
                If Trim(BillName) <> "" Then
                    BillName += ", "
                End If

                ' PrintGrid fills {0} with the page number and {1} with the page count.
                Footer = " " & vbTab & BillName & vbNewLine & "  Page {0} of {1}"
                Dim PrintFont As New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                .PrintParameters.FooterFont = PrintFont
                'printbody
                Dim PrintFontbody As New Font("Times New Roman (Western)", 10, FontStyle.Regular)
                .PrintParameters.HeaderFont = PrintFontbody
                ' The grid is scaled to the page width, and the preview, page setup and print
                ' dialogs are all requested.
                .PrintGrid("LOT REPORT", _
                              PrintGridFlags.FitToPageWidth _
                Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Header, Footer)
            ElseIf e.KeyCode = Keys.F4 Then
                'Excel Save Coding
                Dim FileName As String
                Dim SaveDia As New SaveFileDialog
                Dim excelApp As Object
                FileName = ""
                SaveDia.Filter = "(*.xls)|*.xls"
                ' Cancelling leaves FileName empty, which the next check reports as an invalid
                ' file.
                If SaveDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                    FileName = SaveDia.FileName
                End If
                SaveDia.Dispose()
                If Trim(FileName) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If

                ' The file is saved, fixed cells included, before Excel is looked for, so it stays
                ' on disk even when Excel cannot be started.
                Msf.SaveExcel(FileName, "LOTREPORT", FileFlags.IncludeFixedCells)
                Try
                    ' Excel is reached through late-bound COM, and any failure to create it is
                    ' treated as Excel not being installed.
                    excelApp = CreateObject("Excel.Application")
                Catch ex As Exception
                    excelApp = Nothing
                End Try
                If excelApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. " & _
                           "This operation requires MS Excel to be installed on this machine.", _
                           MsgBoxStyle.Critical)
                    Exit Sub
                End If
                excelApp.Workbooks.Open(FileName)
                excelApp.Visible = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' BackColorSk is called with 1 on Enter and with 0 on Leave, which marks the control that has
    ''' focus.
    ''' </summary>
    Private Sub CboWasLot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasLot.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves focus to TxtWasLot only once the wastage type has text; otherwise a message is
    ''' shown and focus stays on the combo.
    ''' </summary>
    Private Sub CboWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWasLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type")
                Exit Sub
            End If
            TxtWasLot.Focus()
        End If
    End Sub
    Private Sub CboWasLot_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasLot.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboWasLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasLot.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Same focus colouring as the wastage combo, applied to CboMCLot.
    ''' </summary>
    Private Sub CboMCLot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMCLot.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
