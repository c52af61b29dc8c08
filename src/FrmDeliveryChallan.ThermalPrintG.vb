' Turns one saved delivery challan into a plain-text thermal-printer slip and sends it to the
' printer through a batch file. The challan key (reference number, RecIssNo, receipt/issue flag,
' year control and date) is read from Print.txt, and those values drive every query after it. The
' item rows are printed first, followed by totals and an optional adjustment block. Then one
' balance section is printed per metal group (Gold, Silver, Platinum, Diamond, Stone, Others) for
' the customer of the last printed row. File number 1 is reused in turn for Print.txt,
' ISSPrint.txt and SKPrint.Bat, so each must be closed before the next is opened. TranCon is
' closed and reopened before every command, which is what releases the reader left open by the
' query before.
Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The output goes into ISSPrint.txt, laid out in fixed-width columns built with LSet/RSet so
    ''' the figures line up on the slip. Scratch strings such as NameStr, strQRead, prename and
    ''' NpHead are reused for unrelated columns throughout. Each one is reassigned or padded just
    ''' before it is printed, so values from an earlier row or section can remain wherever a DBNull
    ''' check skips the assignment.
    ''' </summary>
    Private Sub ThermalPrintG()
        Dim Mpcode As Double
        Dim DoReport As Boolean
        Dim RecIssNo As Double
        Dim pcurAmt, purity, PcurNet As Double
        Dim OpenHead As String
        Dim lno As Integer
        Dim linecount As Integer
        Dim strQRead As String
        Dim OpenNet, OpenAmt As Double
        Dim NpHead, prename, RateStr, NameStr As String
        Dim NetAmt As Double
        Dim strForXtraLine As String
        Dim datarow As SqlDataReader = Nothing
        Dim mcr As SqlDataReader
        Dim rateamt, LessWeight As Double
        Dim CmnDate As Date
        Dim mcmd, cmd As SqlCommand
        Dim hallmarkw, netweight, sp, mcw, othersw, amtw, ratew, othamt, totweight As Double
        Dim mystr As String = ""
        Dim dono As Double = 0
        Dim RecIss As String = ""
        Dim pt, thw, wstage, totpurew As Double
        Dim yearcontrol As String = ""
        CmnDate = Nothing
        Dim grandtot As Double
        Dim CmnDate1 As Date

        ' The default button is No, so pressing Enter prints only the one challan. Yes sets
        ' DoReport, which prints every challan row of that customer on that date instead of just
        ' the one named in Print.txt.
        If MsgBox("Do You Want MultyPrint", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "K.Arun") = MsgBoxResult.Yes Then
            DoReport = True
        End If
        rateamt = 0
        RecIss = ""
        yearcontrol = ""
        strQRead = ""
        NameStr = ""
        prename = ""
        LessWeight = 0
        netweight = 0
        wstage = 0
        pt = 0
        mcw = 0
        hallmarkw = 0
        amtw = 0
        othersw = 0
        NpHead = ""
        RateStr = ""

        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        lno = 0
        Do While Not EOF(1)
            lno = lno + 1
            ap = LineInput(1)
            If lno = 1 Then
                ' Only the text after the first colon is kept. For example, "No:125" has ":" at
                ' position 3, so Mid starts at position 4 and gives "125", which is implicitly
                ' converted to Double. A line with no colon makes InStr return 0, so the whole
                ' line is used.
                dono = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf lno = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf lno = 3 Then
                RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf lno = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf lno = 5 Then
                ' The date is formatted as dd/MMM/yyyy and converted back into CmnDate, which
                ' leaves a date with no time part. Every query compares rdate against this same
                ' string form.
                CmnDate1 = Mid(ap, InStr(1, ap, ":") + 1)
                CmnDate = CmnDate1.ToString("dd/MMM/yyyy")
            End If
        Loop
        ' The input file must be closed here because file number 1 is opened again for output
        ' further down.
        FileClose(1)

        '---------- NAME IN PRINTING ------------
        If DoReport = True Then
            ' Multi-print first runs the same single-challan query as the normal path, but only to
            ' learn the customer code of its first row.
            mystr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            mystr = mystr + "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(dono) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@yearcontrol" _
                          & " and isnull(de,'')<>'Y' and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            ' TranCon is closed if it is open and then reopened before executing. Closing the
            ' connection also disposes any reader still open on it, which SqlConnection requires
            ' before it will start another ExecuteReader.
            mcmd = New SqlCommand(mystr, TranCon)
            mcmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
            mcmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
            If mcmd.Connection.State <> ConnectionState.Closed Then mcmd.Connection.Close()
            mcmd.Connection.Open()
            mcmd.ExecuteNonQuery()
            datarow = mcmd.ExecuteReader
            ' If the named challan has no matching row, Mpcode keeps its default of 0, and the
            ' all-customer query then looks for cuscode 0.
            If datarow.Read = True Then
                Mpcode = Val(datarow("CusCode") & "")
            End If
            'All Customer 
            mystr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' This query drops refno, RecIssNo and year control. It returns every row of that
            ' customer on that date with Flag 'D' and the same Receipt/Issue flag, still excluding
            ' rows marked De='Y' or adjflag='A', ordered by Rno.
            mystr = mystr + "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(Mpcode) & " and RecIss=@RecIss Order By Rno"
        Else
            mystr = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            mystr = mystr + "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(dono) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@yearcontrol" _
                       & " and isnull(de,'')<>'Y' and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
        End If
        ' Both paths run the chosen query on TranCon. The @yearcontrol parameter is added even
        ' when the multi-print query text does not reference it.
        mcmd = New SqlCommand(mystr, TranCon)
        mcmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        mcmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If mcmd.Connection.State <> ConnectionState.Closed Then mcmd.Connection.Close()
        mcmd.Connection.Open()
        mcmd.ExecuteNonQuery()
        datarow = mcmd.ExecuteReader

        ' ISSPrint.txt is overwritten on every call. The Try/Finally that follows guarantees file
        ' 1 is closed even if a query or conversion throws midway through.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        If UCase(Trim(RecIss)) = "R" Then
            ' The heading reads "RECEIPT DETAILS" only when the trimmed flag is "R" in any case.
            ' Every other value prints "ISSUE DETAILS". The heading text is wrapped in escape
            ' sequences that are sent straight to the printer.
            PrintLine(1, Chr(27) & Chr(&HE) & "    RECEIPT DETAILS" & Chr(27) & Chr(18))
        Else
            PrintLine(1, Chr(27) & Chr(&HE) & "     ISSUE DETAILS" & Chr(27) & Chr(18))
        End If
        ' linecount decides whether the customer and column header is printed, so it must be zero
        ' before the first row. The four running totals start at zero and accumulate across all
        ' rows.
        linecount = 0
        totweight = 0
        totpurew = 0
        sp = 0
        othamt = 0
        PrintLine(1, Chr(18) & " ")
        ' One iteration prints one challan row. That is the main line, plus optional lines for
        ' rate, less weight, wastage, making, hallmark, others and remarks. The per-row weight and
        ' charge values are reset at the top of each iteration, so one row's charges never leak
        ' into the next.
        Do While datarow.Read
            LessWeight = 0
            netweight = 0
            wstage = 0
            pt = 0
            mcw = 0
            hallmarkw = 0
            amtw = 0
            othersw = 0
            thw = 0
            ' Mpcode is overwritten from every row. After the loop it holds the customer of the
            ' last row printed, and that customer is the one all balance sections use. If no rows
            ' match, it keeps the value it had before the loop.
            Mpcode = 0
            If datarow("cuscode") IsNot DBNull.Value Then
                Mpcode = Val(datarow("cuscode") & "")
            End If
            ' The customer name, date line and column header are printed once, from the first row
            ' only. In multi-print all rows share one customer, so the first row's name applies to
            ' the whole slip.
            If linecount = 0 Then
                NameStr = LSet(IIf(datarow("PName") & "" = "", "", datarow("PName")), 40)
                PrintLine(1, Chr(27) & Chr(&HE) & NameStr & Chr(27) & Chr(18))
                PrintLine(1, "")
                ' NameStr holds the challan date, and strQRead holds the last-updated date and
                ' time joined by two spaces. Both are printed on one line only when the setting
                ' allows it.
                If datarow("Rdate") IsNot DBNull.Value Then
                    NameStr = Format(datarow("Rdate"), "dd/MMM/yyyy")
                End If
                NameStr = LSet(IIf(Trim(NameStr) = "", "", Format(datarow("rdate"), "dd/MMM/yyyy")), 12)
                If datarow("uptime") IsNot DBNull.Value Then
                    strQRead = Format(datarow("updated"), "dd/MMM/yyyy") & "  " & Format(datarow("uptime"), "HH:mm")
                End If
                LSet(strQRead = IIf(Trim(strQRead) = "", "", Trim(strQRead)), 12)
                ' The RECISSPRINTDATE entry in paramcontrol is read through SKDATA on MainCon. The
                ' date line prints only when its Paramtext is exactly "Y", so a missing row or any
                ' other value suppresses it.
                mystr = "select * from paramcontrol where paramcode='RECISSPRINTDATE'"
                mcr = SKDATA(mystr, MainCon)
                If mcr.Read Then
                    If IIf(mcr("Paramtext") & "" = "", "", mcr("Paramtext")) = "Y" Then
                        PrintLine(1, "Date : " & NameStr & Space(7) & strQRead)
                    End If
                End If
                ' The header widths set the layout for every later line: a 12-character detail
                ' column, then weight/amount, touch and pure weight/amount right-aligned under it.
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch   Wt/Amt")
                PrintLine(1, "----------------------------------------------")
            End If

            ' The main line pieces are: the product short name left-padded to 12, gross weight
            ' right-aligned in 11, purity in 10, and pure weight in 12. A zero value prints as
            ' blanks instead of 0.000.
            If datarow("proname") IsNot DBNull.Value Then
                NameStr = Trim(datarow("proname"))
            End If
            NameStr = LSet(IIf(Trim(NameStr) = "", "", Trim(NameStr)), 12)

            If datarow("Rate") IsNot DBNull.Value Then
                prename = IIf(datarow("Rate") = 0, "", Format(datarow("Rate"), "0.00"))
            End If
            prename = RSet(Trim(prename), 9)
            If datarow("Weight") IsNot DBNull.Value Then
                strQRead = IIf(datarow("Weight") = 0, "", Format(datarow("Weight"), "0.000"))
            End If
            strQRead = RSet(Trim(strQRead), 11)
            If datarow("Purity") IsNot DBNull.Value Then
                prename = IIf(datarow("Purity") = 0, "", Format(datarow("Purity"), "0.00"))
            End If
            prename = RSet(Trim(prename), 10)
            If datarow("PureWeight") IsNot DBNull.Value Then
                NpHead = IIf(datarow("PureWeight") = 0, "", Format(datarow("PureWeight"), "0.000"))
            End If
            NpHead = RSet(Trim(NpHead), 12)
            ' Rows whose Metal is neither "T" nor "D" print the weight-based layout. The balance
            ' sections further down label "D" as Diamond and "T" as Stone.
            If Trim(CStr(datarow("Metal") & "")) <> "T" And Trim(CStr(datarow("Metal") & "")) <> "D" Then
                If datarow("pureweight") IsNot DBNull.Value Then
                    netweight = Format(datarow("pureweight"), "0.000")
                End If
            End If
            ' The charge fields are converted to Double through Format, so each is rounded to
            ' three decimals (rate to two) before being tested or summed. For example, a Makcharge
            ' of 12.3456 becomes 12.346.
            ratew = 0
            If datarow("ThreadWeight") IsNot DBNull.Value Then
                thw = Format(datarow("ThreadWeight"), "0.000")
            End If
            If datarow("LessWeight") IsNot DBNull.Value Then
                LessWeight = Format(datarow("Lessweight"), "0.000")
            End If
            If datarow("Wastage") IsNot DBNull.Value Then
                wstage = Format(datarow("Wastage"), "0.000")
            End If

            If datarow("Makcharge") IsNot DBNull.Value Then
                mcw = Format(datarow("Makcharge"), "0.000")
            End If
            If datarow("Hallmark") IsNot DBNull.Value Then
                hallmarkw = Format(datarow("Hallmark"), "0.000")
            End If
            If datarow("Others") IsNot DBNull.Value Then
                othersw = Format(datarow("Others"), "0.000")
            End If
            If datarow("Amount") IsNot DBNull.Value Then
                amtw = Format(datarow("Amount"), "0.000")
            End If
            If datarow("rate") IsNot DBNull.Value Then
                ratew = Format(datarow("rate"), "0.00")
            End If
            ' When a less weight, wastage or thread weight exists, the pure weight is left off the
            ' main line. It then appears on the later L_Wt or Wastage line, so it is printed
            ' exactly once per row.
            If Val(LessWeight) <> 0 Or Val(wstage) <> 0 Or Val(thw) <> 0 Then
                NpHead = ""
            End If
            ' When the row carries a non-zero rate, a second line shows "Rate @ rate" padded to 15
            ' characters and the amount right-aligned in 12. The touch and pure columns are blank
            ' on that line.
            If Trim(CStr(datarow("Metal") & "")) <> "T" And Trim(CStr(datarow("Metal") & "")) <> "D" Then
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
                If Val(ratew) <> 0 Then
                    NameStr = LSet("Amount", 12)
                    strQRead = ""
                    If datarow("Rate") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("Rate") = 0, "", Format(datarow("Rate"), "0.00"))
                    End If
                    NameStr = LSet("Rate @ " & Trim(strQRead), 15)
                    If datarow("Amount") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("Amount") = 0, "", Format(datarow("Amount"), "0.00"))
                    End If
                    strQRead = RSet(Trim(strQRead), 12)
                    prename = RSet("", 10)
                    NpHead = ""
                    NpHead = RSet(Trim(NpHead), 12)
                    PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
                End If
            Else
                ' For "T" and "D" rows the product name is printed on its own line. It is followed
                ' by a line of pieces, rate, amount and pure weight.
                If datarow("proname") IsNot DBNull.Value Then
                    NameStr = Trim(datarow("proname"))
                End If
                NameStr = LSet(IIf(Trim(NameStr) = "", "", Trim(NameStr)), 12)
                PrintLine(1, NameStr)
                ' The pieces cell is PCg in brackets followed by the piece count with one decimal,
                ' and the rate gets a leading "*". For example, PCg "ct", Pieces 3 and Rate 150
                ' give "(ct) 3.0" and "*150.00".
                strQRead = "(" & Trim(CStr(datarow("PCg") & "")) & ") "
                If datarow("Pieces") IsNot DBNull.Value Then
                    strQRead = strQRead & IIf(datarow("Pieces") = 0, "", Format(datarow("Pieces"), "0.0"))
                End If
                NameStr = LSet(Trim(strQRead), 11)
                If datarow("Rate") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("Rate") = 0, "", "*" & Format(datarow("Rate"), "0.00"))
                End If
                NameStr = NameStr & RSet(Trim(strQRead), 10)
                If datarow("Amount") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("Amount") = 0, "", Format(datarow("Amount"), "0.00"))
                End If
                strQRead = RSet(Trim(strQRead), 12)
                If datarow("PureWeight") IsNot DBNull.Value Then
                    prename = IIf(datarow("PureWeight") = 0, "", Format(datarow("PureWeight"), "0.000"))
                End If
                prename = RSet(prename, 10)
                NpHead = ""
                NpHead = RSet(Trim(NpHead), 12)
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
            End If

            ' The gross weight total counts only non-"T"/"D" rows. The same rule, plus a zero
            ' rate, applies to the pure weight total below.
            If Trim(CStr(datarow("Metal") & "")) <> "T" And Trim(CStr(datarow("Metal") & "")) <> "D" Then
                If datarow("weight") IsNot DBNull.Value Then
                    totweight = Val(totweight) + Val(Format(datarow("weight"), "0.000"))
                End If
            End If
            ' Rows with a rate are left out of the pure weight total because they are settled as
            ' an amount on their Rate line. For example, pure weights of 4.000 with no rate and
            ' 2.000 with a rate give totpurew 4.000.
            If Trim(CStr(datarow("Metal") & "")) <> "T" And Trim(CStr(datarow("Metal") & "")) <> "D" And Val(ratew) = 0 Then
                If datarow("pureweight") IsNot DBNull.Value Then
                    totpurew = Val(totpurew) + Val(Format(datarow("pureweight"), "0.000"))
                End If
            End If
            ' The less-weight line appears when less weight or thread weight is non-zero. It shows
            ' "L_Wt:" plus the less weight, then "+" and the thread weight when that is non-zero,
            ' followed by the net weight.
            If datarow("LessWeight") IsNot DBNull.Value Then
                strQRead = IIf(datarow("LessWeight") = 0, "", Format(datarow("LessWeight"), "0.000"))
            End If
            strQRead = RSet(Trim(strQRead), 14)
            NameStr = LSet("", 18)
            ' For example, LessWeight 1.2 and ThreadWeight 0.05 give the label "L_Wt:1.200+0.050",
            ' padded to 21 characters.
            If Val(LessWeight) <> 0 Or Val(thw) <> 0 Then
                NameStr = LSet("L_Wt:" & Trim(strQRead) & IIf(Val(thw) = 0, "", "+" & Format(thw, "0.000")), 21)
                If datarow("NetWeight") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("NetWeight") = 0, "", Format(datarow("NetWeight"), "0.000"))
                End If
                strQRead = RSet(Trim(strQRead), 14)
                prename = ""
                If datarow("PureWeight") IsNot DBNull.Value Then
                    NpHead = IIf(datarow("PureWeight") = 0, "", Format(datarow("PureWeight"), "0.000"))
                End If
                NpHead = RSet(Trim(NpHead), 14)
                ' If a wastage line follows, the pure weight is blanked here so that it prints
                ' only on the wastage line, which comes last.
                If Val(wstage) <> 0 Then
                    NpHead = ""
                End If
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
            End If
            ' The wastage line is tested on the raw Wastage column. Its basis label takes the
            ' first non-zero value from WasPer ("%"), WasPcs ("/P"), Wasfix ("/F") and WasGM
            ' ("/G"), in that order.
            If Val(datarow("Wastage") & "") <> 0 Then
                NameStr = LSet("Wastage :", 18)
                If datarow("WasPer") IsNot DBNull.Value Then
                    ' For example, WasPer 0 and WasPcs 0.5 give "0.500 /P", and Wasfix and WasGM
                    ' are not consulted.
                    strQRead = IIf(datarow("WasPer") = 0, "", Format(datarow("WasPer"), "0.00") & "  %")
                End If
                If Trim(strQRead) = "" Then
                    If datarow("WasPcs") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("WasPcs") = 0, "", Format(datarow("WasPcs"), "0.000") & " /P")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("Wasfix") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("Wasfix") = 0, "", Format(datarow("Wasfix"), "0.000") & " /F")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("WasGM") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("WasGM") = 0, "", Format(datarow("WasGM"), "0.000") & " /G")
                    End If
                End If
                ' The label is built again with the chosen basis and cut or padded to 18
                ' characters. Wastage itself and the row's pure weight follow it.
                NameStr = LSet("Wastage :" & Trim(strQRead), 18)
                If datarow("Wastage") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("Wastage") = 0, "", Format(datarow("Wastage"), "0.000"))
                End If
                strQRead = RSet(Trim(strQRead), 11)
                prename = RSet("", 5)
                If datarow("PureWeight") IsNot DBNull.Value Then
                    NpHead = IIf(datarow("PureWeight") = 0, "", Format(datarow("PureWeight"), "0.000"))
                End If
                NpHead = RSet(Trim(NpHead), 14)
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
            End If
            ' The making line follows the same first-non-zero order as wastage (McPer, McPcs,
            ' Mcfix, McGM) but uses two decimals. The label "MC   : " plus the basis replaces the
            ' initial "Mak  : " text.
            If Val(datarow("MakCharge") & "") <> 0 Then
                NameStr = LSet("Mak  : ", 21)
                If datarow("McPer") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("McPer") = 0, "", Format(datarow("McPer"), "0.00") & "  %")
                End If
                If Trim(strQRead) = "" Then
                    If datarow("McPcs") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("McPcs") = 0, "", Format(datarow("McPcs"), "0.00") & " /P")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("Mcfix") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("Mcfix") = 0, "", Format(datarow("Mcfix"), "0.00") & " /F")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("McGM") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("McGM") = 0, "", Format(datarow("McGM"), "0.00") & " /G")
                    End If
                End If
                strQRead = RSet(Trim(strQRead), 14)
                ' LSet to 21 truncates a long basis string. The padded basis from the line above
                ' is trimmed first so only its text goes into the label.
                NameStr = LSet("MC   : " & Trim(strQRead), 21)
                If datarow("MakCharge") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("MakCharge") = 0, "", Format(datarow("MakCharge"), "0.00"))
                End If
                strQRead = RSet(Trim(strQRead), 14)
                prename = RSet("", 10)
                NpHead = RSet("", 14)
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
            End If
            ' The hallmark line uses the same basis order with HMPer, HMPcs, HMfix and HMGM, then
            ' prints the Hallmark amount with two decimals.
            If Val(datarow("Hallmark") & "") <> 0 Then
                NameStr = LSet("Hallmark :" & Trim(strQRead), 21)
                If datarow("HMPer") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("HMPer") = 0, "", Format(datarow("HMPer"), "0.00") & "  %")
                End If
                If Trim(strQRead) = "" Then
                    If datarow("HMPcs") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("HMPcs") = 0, "", Format(datarow("HMPcs"), "0.00") & " /P")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("HMfix") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("HMfix") = 0, "", Format(datarow("HMfix"), "0.00") & " /F")
                    End If
                End If
                If Trim(strQRead) = "" Then
                    If datarow("HMGM") IsNot DBNull.Value Then
                        strQRead = IIf(datarow("HMGM") = 0, "", Format(datarow("HMGM"), "0.00") & " /G")
                    End If
                End If
                strQRead = RSet(Trim(strQRead), 14)
                NameStr = LSet("HM   : " & Trim(strQRead), 21)
                If datarow("Hallmark") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("Hallmark") = 0, "", Format(datarow("Hallmark"), "0.00"))
                End If
                strQRead = RSet(Trim(strQRead), 14)
                prename = RSet("", 10)
                NpHead = RSet("", 14)
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
            End If
            ' The others line prints the Others amount. If othRemarks is not blank, its first 60
            ' trimmed characters follow on a separate line.
            If Val(datarow("Others") & "") <> 0 Then
                NameStr = LSet("OTHER: ", 21)
                If datarow("others") IsNot DBNull.Value Then
                    strQRead = IIf(datarow("others") = 0, "", Format(datarow("others"), "0.00"))
                End If
                strQRead = RSet(Trim(strQRead), 14)
                prename = RSet("", 10)
                NpHead = RSet("", 14)
                PrintLine(1, NameStr & Space(1) & strQRead & prename & NpHead)
                strForXtraLine = ""
                If datarow("othRemarks") IsNot DBNull.Value Then
                    strForXtraLine = datarow("othRemarks")
                End If
                If Trim(strForXtraLine) <> "" Then
                    ' Mid keeps at most 60 characters of remark text, so a longer remark is cut
                    ' rather than wrapped.
                    PrintLine(1, Mid(Trim(strForXtraLine), 1, 60))
                End If
            End If
            ' The making and others totals add up every row's charge, whether or not it printed a
            ' line. The adjustment block reads them after the loop.
            sp = Val(sp) + Val(mcw)
            othamt = Val(othamt) + Val(othersw)
            strForXtraLine = ""
            If datarow("Remarks") IsNot DBNull.Value Then
                strForXtraLine = datarow("Remarks")
            End If
            If Trim(strForXtraLine) <> "" Then
                ' The row's general Remarks print last, trimmed and limited to 60 characters, just
                ' before linecount moves on.
                PrintLine(1, Mid(Trim(strForXtraLine), 1, 60))
            End If
            linecount = linecount + 1
        Loop
        ' The total line shows the summed gross weight in an 11-character column. That is followed
        ' by "(P) " and the summed pure weight, right-aligned in 22 characters.
        PrintLine(1, "----------------------------------------------")
        NameStr = LSet("Total", 12)
        strQRead = RSet(Format(Val(totweight), "0.000"), 11)
        NpHead = RSet("(P) " & Format(Val(totpurew), "0.000"), 22)

        PrintLine(1, NameStr & Space(1) & strQRead & NpHead)

        ' This looks up the adjustment row (adjflag 'A') of the same challan key. Only its first
        ' row is used, and nothing is printed when none exists.
        mystr = "select * from DeliveryChallan D where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(dono) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@yearcontrol" _
                          & " and isnull(de,'')<>'Y' and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' "
        mcmd = New SqlCommand(mystr, TranCon)
        mcmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        mcmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If mcmd.Connection.State <> ConnectionState.Closed Then mcmd.Connection.Close()
        mcmd.Connection.Open()
        mcmd.ExecuteNonQuery()
        datarow = mcmd.ExecuteReader
        ' NetAmt takes the adjustment row's pure weight. It is kept positive when that row's
        ' RecIss is "R" and negated otherwise.
        If datarow.Read Then
            NetAmt = 0
            If datarow("pureweight") IsNot DBNull.Value Then
                NetAmt = Format(datarow("pureweight"), "0.000")
            End If
            ' For example, a pure weight of 2.5 stays 2.5 on a receipt and becomes -2.5 on an
            ' issue.
            NetAmt = IIf(datarow("RecIss") & "" = "R", Val(NetAmt), Val(NetAmt) * -1)

            If datarow("rate") IsNot DBNull.Value Then
                RateStr = Format(datarow("rate"), "0.00")
            End If
            RateStr = RSet(Format(Val(RateStr), "0.00"), 15)
            ' The adjustment value is pure weight times rate, rounded to one decimal. For example,
            ' -2.5 × 6000.00 gives -15000.0. Val ignores the leading spaces RSet added to RateStr.
            rateamt = Format((Val(NetAmt) * Val(RateStr)), "0.0")

            ' The customer's running balance is summed over all rows up to the adjustment's date
            ' with a lower refno. Amount counts plain and 'WC' rows as plus on receipt, and 'WR'
            ' rows as plus on issue. Weight counts only 'WC', 'WR' and 'CW' rows, plus on receipt.
            mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight " _
                    & " from DeliveryChallan where isnull(De,'')<>'Y' and  cuscode=" & Val(datarow("cuscode")) & " and rdate<='" & CDate(datarow("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(datarow("refno"))
            cmd = New SqlCommand(mystr, TranCon)
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            mcr = cmd.ExecuteReader

            ' An aggregate with no GROUP BY always returns one row, with NULL sums when nothing
            ' matches, so this Read succeeds. Only the weight sum is printed, above the adjustment
            ' weight.
            If mcr.Read Then
                If mcr("weight") IsNot DBNull.Value Then
                    NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
                End If
                NameStr = RSet(Trim(NameStr), 12)
                PrintLine(1, Space(25) & NameStr)
                PrintLine(1, Space(25) & "---------------")

                NameStr = RSet(Format(Val(NetAmt), "0.000"), 15)
                PrintLine(1, Space(25) & NameStr)
                PrintLine(1, Space(18) & "Rate * " & RateStr)
                PrintLine(1, Space(25) & "---------------")
                NameStr = RSet(Format(Val(rateamt), "0.00"), 15)
                PrintLine(1, Space(25) & NameStr)

                ' Making and others appear only when their totals are positive. The combined total
                ' line appears whenever rate value, making and others together are non-zero.
                If Val(sp) > 0 Then
                    NameStr = RSet(Format(Val(sp), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & NameStr)
                End If
                If Val(othamt) > 0 Then
                    NameStr = RSet(Format(Val(othamt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & NameStr)
                End If
                ' For example, a rate value of -15000.0, making of 500 and others of 0 print
                ' "Making 500.00" and a Total of -14500.00.
                If Val(othamt) + Val(sp) + Val(rateamt) <> 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    NameStr = RSet(Format(Val(Val(othamt) + Val(sp) + Val(rateamt)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & NameStr)
                End If

            End If

        End If
        PrintLine(1, "----------------------------------------------")

        'Opening Balance
        pcurAmt = 0
        purity = 0

        ' The customer's purity comes from AcHeadMaster, falling back to 100 when NULL, and is
        ' divided by 100. If the customer has no row, purity stays 1. The factor scales issued
        ' pure weights in all balance queries below.
        mystr = "select isnull(Purity,100) Purity from AcHeadMaster where cuscode=" & Val(Mpcode)
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        ' For example, a purity of 91.6 gives 0.916. An issued 'WC' pure weight of 10 then counts
        ' as -round(10/0.916,3) = -10.917, while receipts are never divided.
        purity = 1
        If mcr.Read Then
            If mcr("purity") IsNot DBNull.Value Then
                purity = mcr("purity") / 100
            End If
        End If
        grandtot = 0
        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' The gold opening starts from the OpeningBal rows of project 4 for metal 'G'. Amount and
        ' pure weight are signed plus for receipts and minus for issues.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y' and metal='G' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        ' A NULL sum leaves NameStr or strQRead as the empty string set just above, which Val
        ' later reads as 0.
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        ' The reader must be closed before the next command. In this section that closes it
        ' directly, while other readers are released by the connection close.
        mcr.Close()
        ' Gold movements before the slip's date (rdate earlier than CmnDate, any refno) are added
        ' to the OpeningBal figures to form the opening balance. Amounts and weights use the same
        ' ConvertString rules as the adjustment query, and issued weights are divided by purity.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<'" & CmnDate.ToString("dd/MMM/yyyy") & "' and metal='G' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                ' The OpeningBal weight and the movement weight are added as numbers and formatted
                ' again. For example, "5.000" plus 0.250 gives "5.250", and a zero movement adds
                ' Val("") = 0.
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 12)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            ' OpenAmt holds the opening weight and OpenNet holds the opening amount. Val reads
            ' through the RSet padding.
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        NameStr = ""
        strQRead = ""
        ' Today's gold receipts for the customer count all challans of that date with RecIss 'R',
        ' not just the printed one. Issues come from the matching 'I' query below.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
        & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='G' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader

        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 12)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            ' PcurNet receives the receipt weight and pcurAmt the receipt amount, keeping the same
            ' weight/amount order as OpenAmt and OpenNet.
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        PrintLine(1, "")
        ' The gold block is always printed, even when every figure is zero.
        PrintLine(1, "Gold               Weight         Amount" & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")
        ' Gold figures are printed with their sign flipped. For example, a stored opening weight
        ' of 5.250 prints as -5.250 and a zero prints as -0.000 or 0.000 according to Format.
        NameStr = RSet(Format(Val(OpenAmt) * -1, "0.000"), 15)
        strQRead = RSet(Format(Val(OpenNet) * -1, "0.00"), 15)
        OpenHead = LSet("Opening", 10)
        PrintLine(1, OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
        NameStr = RSet(Format(Val(PcurNet) * -1, "0.000"), 15)
        strQRead = RSet(Format(Val(pcurAmt) * -1, "0.00"), 15)
        OpenHead = LSet("Receipt", 10)
        PrintLine(1, OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
        ' Receipts are folded into the opening totals before the issue query reuses PcurNet and
        ' pcurAmt. The closing line can then be computed as opening plus receipts plus issues.
        OpenAmt = OpenAmt + PcurNet
        OpenNet = OpenNet + pcurAmt

        PcurNet = 0
        pcurAmt = 0
        NameStr = ""
        strQRead = ""
        ' Today's gold issues use the same sums with RecIss 'I', across all challans of the
        ' customer on that date.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
        & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='G' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' The issue line is also negated. The closing line negates opening plus receipts plus
        ' issues, so opening 5.000, receipts 1.000 and issues -2.000 print a closing of -4.000.
        NameStr = RSet(Format(Val(PcurNet) * -1, "0.000"), 15)
        strQRead = RSet(Format(Val(pcurAmt) * -1, "0.00"), 15)
        OpenHead = LSet("ISSUE", 10)
        PrintLine(1, OpenHead & NameStr & strQRead & Chr(27) & Chr(18))

        ' Closing weight is the negated sum of OpenAmt and PcurNet, and closing amount is the
        ' negated sum of OpenNet and pcurAmt.
        NameStr = RSet(Format((Val(OpenAmt) + Val(PcurNet)) * -1, "0.000"), 15)
        strQRead = RSet(Format((Val(OpenNet) + Val(pcurAmt)) * -1, "0.00"), 15)
        OpenHead = LSet("Closing", 10)
        PrintLine(1, OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")

        grandtot += Val(OpenNet) + Val(pcurAmt)
        '-----------------------------------------------------------------------SILVER---------------------------------------------------------
        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' Silver repeats the gold pattern for metal 'S', starting from the OpeningBal rows of
        ' project 4.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y'  and metal='S' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        mcr.Close()
        ' Unlike gold, the silver opening takes challans dated on or before the slip's date with a
        ' refno below the slip's. Earlier challans of the same day therefore fall into the opening
        ' balance.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(dono) & "  and metal='S' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        ' The silver current figure comes only from the printed challan's own key, not from every
        ' challan of the day.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
            & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(dono) & " and yearcontrol=@yearcontrol and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='S' "
        cmd = New SqlCommand(mystr, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' The silver block prints only when some opening or current figure is non-zero. Its
        ' figures keep their stored signs and are not negated as gold's are.
        If Val(OpenAmt) <> 0 Or Val(OpenNet) <> 0 Or Val(PcurNet) <> 0 Or Val(pcurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & "Silver             Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            ' The Opening and Rec/Iss lines always show formatted numbers. The Closing line shows
            ' blanks when its sum is zero.
            NameStr = RSet(Format(Val(OpenAmt), "0.000"), 15)
            strQRead = RSet(Format(Val(OpenNet), "0.00"), 15)
            OpenHead = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(Format(Val(PcurNet), "0.000"), 15)
            strQRead = RSet(Format(Val(pcurAmt), "0.00"), 15)
            OpenHead = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            ' For example, opening 3.000 and Rec/Iss -3.000 give a blank closing weight instead of
            ' 0.000.
            NameStr = RSet(IIf(Val(OpenAmt) + Val(PcurNet) = 0, "", Format(Val(OpenAmt) + Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) + Val(pcurAmt) = 0, "", Format(Val(OpenNet) + Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        grandtot += Val(OpenNet) + Val(pcurAmt)
        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' Platinum follows the silver pattern for metal 'P'. Its opening uses the same
        ' date-and-refno rule, and its current figure uses the printed challan only.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        mcr.Close()
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(dono) & "  and metal='P' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
            & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(dono) & " and yearcontrol=@yearcontrol and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='P' "
        cmd = New SqlCommand(mystr, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' In the platinum, diamond, stone and others blocks, every zero figure prints as blanks.
        ' The block is skipped entirely when all four are zero.
        If Val(OpenAmt) <> 0 Or Val(OpenNet) <> 0 Or Val(PcurNet) <> 0 Or Val(pcurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & "Platinum           Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            NameStr = RSet(IIf(Val(OpenAmt) = 0, "", Format(Val(OpenAmt), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) = 0, "", Format(Val(OpenNet), "0.00")), 15)
            OpenHead = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            NameStr = RSet(IIf(Val(PcurNet) = 0, "", Format(Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(pcurAmt) = 0, "", Format(Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            NameStr = RSet(IIf(Val(OpenAmt) + Val(PcurNet) = 0, "", Format(Val(OpenAmt) + Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) + Val(pcurAmt) = 0, "", Format(Val(OpenNet) + Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
        End If
        grandtot += Val(OpenNet) + Val(pcurAmt)
        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' Diamond follows the same pattern for metal 'D', the same code that switches an item row
        ' to the pieces layout above.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        mcr.Close()
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(dono) & "  and metal='D' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
            & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(dono) & " and yearcontrol=@yearcontrol and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='D' "
        cmd = New SqlCommand(mystr, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' The diamond block adds blank lines between its Opening, Rec/Iss and Closing rows, as
        ' silver does.
        If Val(OpenAmt) <> 0 Or Val(OpenNet) <> 0 Or Val(PcurNet) <> 0 Or Val(pcurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & "Diamond            Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            NameStr = RSet(IIf(Val(OpenAmt) = 0, "", Format(Val(OpenAmt), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) = 0, "", Format(Val(OpenNet), "0.00")), 15)
            OpenHead = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(PcurNet) = 0, "", Format(Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(pcurAmt) = 0, "", Format(Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(OpenAmt) + Val(PcurNet) = 0, "", Format(Val(OpenAmt) + Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) + Val(pcurAmt) = 0, "", Format(Val(OpenNet) + Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        grandtot += Val(OpenNet) + Val(pcurAmt)

        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' Stone follows the same pattern for metal 'T', the other code that switches an item row
        ' to the pieces layout.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        mcr.Close()
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(dono) & "  and metal='T' "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
            & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(dono) & " and yearcontrol=@yearcontrol and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='T' "
        cmd = New SqlCommand(mystr, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' The stone block prints only when some figure is non-zero, with zeros shown as blanks.
        If Val(OpenAmt) <> 0 Or Val(OpenNet) <> 0 Or Val(PcurNet) <> 0 Or Val(pcurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & "Stone              Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            NameStr = RSet(IIf(Val(OpenAmt) = 0, "", Format(Val(OpenAmt), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) = 0, "", Format(Val(OpenNet), "0.00")), 15)
            OpenHead = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(PcurNet) = 0, "", Format(Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(pcurAmt) = 0, "", Format(Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(OpenAmt) + Val(PcurNet) = 0, "", Format(Val(OpenAmt) + Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) + Val(pcurAmt) = 0, "", Format(Val(OpenNet) + Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        grandtot += Val(OpenNet) + Val(pcurAmt)

        NameStr = ""
        strQRead = ""
        OpenAmt = 0
        OpenNet = 0
        PcurNet = 0
        pcurAmt = 0
        OpenHead = ""
        ' Others collects every row whose metal is NULL or none of G, S, P, D and T. Together the
        ' six sections cover all metal values.
        mystr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " _
             & " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and " _
             & "projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("Weight") IsNot DBNull.Value Then
                NameStr = Format(mcr("Weight"), "0.000")
            End If
            If mcr("Amount") IsNot DBNull.Value Then
                strQRead = Format(mcr("Amount"), "0.00")
            End If
        End If
        mcr.Close()
        ' The others opening uses the same date-and-refno rule as silver.
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
              & " from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate<='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(dono) & " " _
              & "  and isnull(metal,'') not in('G','S','P','D','T') "
        cmd = New SqlCommand(mystr, TranCon)
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = Format(Val(NameStr) + Val(IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))), "0.000")
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = Format(Val(strQRead) + Val(IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))), "0.00")
            End If
            strQRead = RSet(IIf(Val(strQRead) = 0, "", Trim(strQRead)), 15)
            OpenAmt = Val(NameStr)
            OpenNet = Val(strQRead)
            OpenHead = LSet("Opening", 10)
        End If
        mystr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(purity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(purity) & ",3) END) else 0 End) Weight " _
            & " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Mpcode) & " and rdate='" & CmnDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(dono) & " and yearcontrol=@yearcontrol and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        cmd = New SqlCommand(mystr, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        mcr = cmd.ExecuteReader
        If mcr.Read Then
            If mcr("weight") IsNot DBNull.Value Then
                NameStr = IIf(mcr("weight") = 0, "", Format(mcr("weight"), "0.000"))
            End If
            NameStr = RSet(Trim(NameStr), 15)
            If mcr("amount") IsNot DBNull.Value Then
                strQRead = IIf(mcr("amount") = 0, "", Format(mcr("amount"), "0.00"))
            End If
            strQRead = RSet(Trim(strQRead), 15)
            PcurNet = Val(NameStr)
            pcurAmt = Val(strQRead)
            OpenHead = LSet("Current", 10)
        End If
        ' The others block follows the same print-only-if-non-zero rule as the other non-gold
        ' sections.
        If Val(OpenAmt) <> 0 Or Val(OpenNet) <> 0 Or Val(PcurNet) <> 0 Or Val(pcurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & "Others             Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            NameStr = RSet(IIf(Val(OpenAmt) = 0, "", Format(Val(OpenAmt), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) = 0, "", Format(Val(OpenNet), "0.00")), 15)
            OpenHead = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(PcurNet) = 0, "", Format(Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(pcurAmt) = 0, "", Format(Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            NameStr = RSet(IIf(Val(OpenAmt) + Val(PcurNet) = 0, "", Format(Val(OpenAmt) + Val(PcurNet), "0.000")), 15)
            strQRead = RSet(IIf(Val(OpenNet) + Val(pcurAmt) = 0, "", Format(Val(OpenNet) + Val(pcurAmt), "0.00")), 15)
            OpenHead = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(&HE) & OpenHead & NameStr & strQRead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        grandtot += Val(OpenNet) + Val(pcurAmt)


        ' Blank lines feed paper past the last section before the final escape sequence.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' The closing printer escape sequence is written as the file's last line.
        PrintLine(1, Chr(27) & "i")

        Finally
            ' File 1 is released here whether or not printing succeeded, so the batch file can
            ' reuse the number below.
            FileClose(1)
        End Try

        ' SKPrint.Bat is created only when Dir finds no such file, so an existing batch file is
        ' run unchanged.
        If Dir(SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The generated batch copies ISSPrint.txt to the PRN device with "type" and then
            ' exits.
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The batch file runs first and the question comes after. Each Yes sends the same
        ' ISSPrint.txt again.
        Do
            ' Shell is called with Wait False, so it returns at once and the prompt can appear
            ' while the copy is still running.
            Shell("""" & SKCurDir & "\SKPrint.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        Loop While MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "K.Arun") = MsgBoxResult.Yes
    End Sub


End Class
