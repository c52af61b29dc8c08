Imports ADODB

Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    ''' <summary>
    ''' Index 0 holds the column header row; each later index holds one tax-rate row.
    ''' </summary>
    Dim TaxArray(5) As String
    Dim PrnHead As String
    Private Sub RecPrint1()

        Dim MyBinNo As Double
        Dim LoopVar As Integer, noofcopy As Integer

        Dim Fdate As Date

        PrnHead = ""

        MyBinNo = 0
        Dim refno As String
        Dim CostID As String = ""
        Dim YearCon As String = ""
        Dim TempDate As Date
        ' Lines are read in order and only the first five are used, each taking the text after its
        ' first colon.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))

        LoopVar = 0
        Do While Not EOF(1)
            LoopVar = LoopVar + 1
            conset.ap = LineInput(1)

            If LoopVar = 1 Then '' REFNO
                ' If a line has no colon, InStr returns 0 and Mid takes the whole line; "REFNO:12"
                ' gives 12.
                MyBinNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LoopVar = 2 Then
                refno = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LoopVar = 3 Then
                CostID = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LoopVar = 4 Then
                YearCon = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LoopVar = 5 Then

                TempDate = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the rdate
                ' comparison matches on the day only.
                Fdate = CDate(TempDate.ToString("dd/MMM/yyyy"))

            End If
        Loop

        FileClose(1)
        Dim TaxExists As Boolean = False
        Dim sqlStr2 As String = ""
        Dim rs2 As SqlClient.SqlDataReader = Nothing
        TaxArray(0) = ""
        TaxArray(1) = ""
        TaxArray(2) = ""
        TaxArray(3) = ""
        TaxArray(4) = ""
        TaxArray(5) = ""

        ' Grouping by TaxPer gives one summed row per tax rate, in ascending order of rate; single
        ' quotes are doubled in the text values.
        sqlStr2 = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from InWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(MyBinNo) & " and RecIssNo=" & Val(refno) & " and RecIss='" & Replace(Trim(CostID), "'", "''") & "' and yearcontrol='" & Replace(Trim(YearCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Fdate.ToString("dd/MMM/yyyy") & "'  group by isnull(TaxPer,0) order by isnull(TaxPer,0) "
        rs2 = conset.SKDATA(sqlStr2, conset.TranCon)
        Dim i As Integer = 0
        TaxArray(i) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        Do While rs2.Read
            i = i + 1
            ' CGST and SGST each get half the rate and half the tax, e.g. TaxPer 18 and Tax 90
            ' print as 9 % and 45.00 in both columns.
            TaxArray(i) = LSet(Val(rs2("TaxPer") & ""), 4) & " % " & RSet(Format(Val(rs2("Amount") & ""), "0.00"), 13) & " " & RSet(Format(Val(rs2("Tax") & ""), "0.00"), 11) & " " & RSet(Format(Val(rs2("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(rs2("Tax") & "") / 2, "0.00"), 11) & " " & RSet(Format(Val(rs2("TaxPer") & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(rs2("Tax") & "") / 2, "0.00"), 11)

        Loop
        rs2.Close()
        ' Same filters as the summary query, limited to rows whose TaxType is OTHERSTATE.
        sqlStr2 = "select * from InWardTrans D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(MyBinNo) & " and RecIssNo=" & Val(refno) & " and RecIss='" & Replace(Trim(CostID), "'", "''") & "' and yearcontrol='" & Replace(Trim(YearCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Fdate.ToString("dd/MMM/yyyy") & "' and isnull(TaxType,'')='OTHERSTATE' "
        IGST = GetRecord(sqlStr2, conset.TranCon)

        ' Cancelling the printer dialog exits before any print settings change.
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrintB.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

        noofcopy = Val(InputBox("Enter the No of Copys"))

        ' Blank, non-numeric or negative input falls back to one copy.
        If Val(noofcopy) <= 0 Then noofcopy = 1

        SKPrintB.PrinterSettings.Copies = noofcopy
        SKPrintB.DefaultPageSettings.Landscape = False

        DeliveryChallon = False

        DeliveryChallon = False
        ' Answering No ends without printing.
        If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = vbYes Then
            PrnHead = "ORIGINAL"

            TotAmountB = 0  ' To sum the Total Amount of Bstock
            TotPiecesB = 0  ' To sum the Total no of nug of Bstock
            AmountB = 0  ' To Calc each lines Amount of Bstock
            TaxB = 0
            TotQty = 0  ' sum the Total Qty
            TotWt = 0   ' sum the Total wt
            TotMc = 0  ' sum the total mc
            TotPureWt = 0 ' sum the Total PureWt

            ' Counters start fresh so each run lays out its lines from the first line.
            PrnLine = 1
            PrintedLine = 0
            PresentLine = 0

            SKPrintB.Print()
        End If

    End Sub


    ''' <summary>
    ''' Declared WithEvents so the document's print events can be handled by methods of this form.
    ''' </summary>
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Dim TotAmountB As Double
    Dim TotPiecesB As Double

    Dim AmountB As Double
    Dim TaxB As Double

    Dim TotQty As Double
    Dim TotWt As Double
    Dim TotMc As Double
    Dim TotPureWt As Double

    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer

End Class
