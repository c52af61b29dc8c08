' Builds a plain-text receipt or issue slip for one voucher and sends it to the printer through a
' batch file. The voucher keys come from the five-line Print.txt and drive a DPurchase query whose
' rows become the item lines. A conversion block and per-metal balance sections follow, all
' written to ISSPrint.txt on file handle 1, which stays open from the heading to the Finally
' block. Every query runs on the shared TranCon connection, closed and reopened before each
' command so each command can start its own reader. The batch file is created only when absent and
' is then run as often as the user asks.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its inputs are Print.txt, the user's answers to two
    ''' message boxes and form-level values such as SKCurDir, MAINDB, TranCon and MainCon. Its
    ''' output is the file ISSPrint.txt, which it passes to the printer through SKPrint.Bat in the
    ''' same folder.
    ''' </summary>
    Private Sub ThermalPrintG()
        Dim custcode_Renamed As Double
        Dim PrintMult As Boolean
        Dim recissno_Renamed As Double
        Dim Ssalewt, Scstk, Sbullionrec As Double
        Dim Str As String
        Dim i As Integer
        Dim amthead As String
        Dim Ssalerate, Ssaleamt As Double
        Dim Meltingweight, diamondrate, MELTINGCH, Sdate As String
        Dim strng As String
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim RReader As SqlClient.SqlDataReader
        Dim Melting, mc1 As Double
        Dim Command, Command1 As SqlClient.SqlCommand
        Dim smcFix, Lesswt, thicc, thiccfix, SNetwt As Double
        Dim SQuery As String = ""
        Dim refno_Renamed As Double = 0
        Dim metal_Renamed As String = ""
        Dim LCMETWEIGHT, SthreadWeight, swastage As Double
        Dim cutit As String = ""
        Dim Bdate As Date = Nothing
        ' Answering Yes switches to multi-print. The voucher is then used only to find its
        ' customer, and the slip lists every Flag 'D' row for that customer on the voucher date.
        ' The No button is the default, so pressing Enter keeps the single-voucher slip.
        Dim MultyPrint As Boolean = MsgBox("Do You Want MultyPrint", vbYesNo + vbQuestion + vbDefaultButton2, "S.Solsatro") = vbYes
        If MultyPrint = True Then PrintMult = True
        ' Seeds the text and number buffers that the whole method reuses. Several of them are
        ' later assigned only when a column is non-NULL, so for a first row with a NULL column
        ' these starting values are what fills that column.
        Melting = 0
        metal_Renamed = ""
        cutit = ""
        amthead = ""
        Sdate = ""
        diamondrate = ""
        Lesswt = 0
        SNetwt = 0
        swastage = 0
        LCMETWEIGHT = 0
        thicc = 0
        smcFix = 0
        mc1 = 0
        thiccfix = 0
        Meltingweight = ""
        MELTINGCH = ""
        ' Print.txt is read as 'label:value' lines in a fixed order: reference number, voucher
        ' number, receipt/issue code, year-control value and date. File number 1 is reused later
        ' for the output file and the batch file, so this handle must be closed before either of
        ' those is opened.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        i = 0

        ' Only the first five lines are used, and any further lines are read and ignored. A
        ' shorter file leaves the remaining keys at their defaults: 0, empty text or an empty
        ' date.
        While Not EOF(1)
            i += 1
            ap = LineInput(1)
            If i = 1 Then
                ' The value is everything after the first colon. For 'RefNo:125', InStr finds the
                ' colon at position 6 and Mid starts at 7, giving '125', which is then converted
                ' to a Double. A line with no colon makes InStr return 0, so Mid starts at 1 and
                ' the whole line is taken.
                refno_Renamed = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 2 Then
                recissno_Renamed = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 3 Then
                ' This third value is bound to @RecIss in every voucher query. When it trims to
                ' 'R' in any case, it also selects the RECEIPT DETAILS heading.
                metal_Renamed = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 4 Then
                ' The fourth value is bound as @YearControl wherever the voucher itself is
                ' matched.
                cutit = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 5 Then
                ' The date text is parsed, reformatted to dd/MMM/yyyy and converted back to a
                ' Date, so only the day part is kept. Text that CDate cannot parse raises an
                ' exception before any output file is opened. Every date parameter below is bound
                ' as this same dd/MMM/yyyy text.
                Bdate = CDate(Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)).ToString("dd/MMM/yyyy")
            End If
        End While

        FileClose(1)

        ' In multi-print mode the first query only needs the customer code of the voucher's first
        ' row by Rno. The second query then drops the reference, voucher number and year-control
        ' filters. It takes instead every row for that customer on the same date with Flag 'D' and
        ' the same receipt/issue code.
        If PrintMult = True Then
            ' Customer name and product short name come from the MAINDB database through
            ' correlated subqueries. A missing customer yields an empty PName, while a missing
            ' product leaves Proname NULL.
            SQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            SQuery = SQuery & "CusCode from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(refno_Renamed) & " and RecIssNo=" & Val(recissno_Renamed) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order By Rno"

            Command = New SqlClient.SqlCommand(SQuery, TranCon)
            Command.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
            Command.Parameters.AddWithValue("@YearControl", Trim(cutit))
            Command.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
            ' State is tested as a number: any state other than Closed (0) counts as True. An open
            ' connection is therefore closed, ending any reader still using it, and reopened, so
            ' the new command can run its own reader on TranCon.
            If Command.Connection.State Then Command.Connection.Close()
            Command.Connection.Open()
            ' ExecuteNonQuery runs the select once and discards its result. The rows are read from
            ' the second run by ExecuteReader.
            Command.ExecuteNonQuery()
            reader = Command.ExecuteReader

            ' If the voucher has no rows, the customer code stays 0 and the second query then
            ' looks for customer 0.
            If reader.Read() = True Then custcode_Renamed = Val(reader("CusCode") & "")
            SQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            SQuery = SQuery & "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate=@RDate and Flag='D' and cuscode=" & Val(custcode_Renamed) & " and RecIss=@RecIss Order By Rno"
        Else
            SQuery = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Rows flagged De 'Y' or adjflag 'A' are left out, and Order By Rno fixes the order in
            ' which item lines print. The adjflag 'A' row of the voucher is read separately for
            ' the conversion block.
            SQuery = SQuery & "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(refno_Renamed) & " and RecIssNo=" & Val(recissno_Renamed) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order By Rno"
        End If
        ' Both modes share this command. In multi-print mode @YearControl is bound but not
        ' referenced by the query text.
        Command = New SqlClient.SqlCommand(SQuery, TranCon)
        Command.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        Command.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command.Connection.State Then Command.Connection.Close()
        Command.Connection.Open()
        Command.ExecuteNonQuery()
        reader = Command.ExecuteReader

        ' OpenMode.Output truncates any earlier ISSPrint.txt, so each call rebuilds the slip from
        ' scratch.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        ' Any code other than 'R' gets the ISSUE DETAILS heading. This includes an empty code from
        ' a short Print.txt.
        If UCase(Trim(metal_Renamed)) = "R" Then
            PrintLine(1, Chr(27) & Chr(14) & "    RECEIPT DETAILS" & Chr(27) & Chr(18))
        Else
            PrintLine(1, Chr(27) & Chr(14) & "     ISSUE DETAILS" & Chr(27) & Chr(18))
        End If
        R = 0
        ' CTot sums gross Weight over item rows whose Metal is neither 'T' nor 'D'. tCQCurtot sums
        ' PureWeight for those rows only when the row has no rate. Rows (10.000 g, pure 9.160,
        ' rate 0) and (5.000 g, pure 4.580, rate 6000) give a Total line of 15.000 and (P) 9.160.
        Dim CTot As Double = 0
        Dim tCQCurtot As Double = 0
        ' These two sums take Makcharge and Others from every row, whatever its metal, for the
        ' conversion block printed after the item list.
        Dim ThreadChargeAmt As Double = 0
        Dim ThreadPures As Double = 0
        PrintLine(1, Chr(18) & " ")

        ' Each row first zeroes its numeric figures. The text buffers amthead, diamondrate and
        ' Meltingweight are not reset, so a NULL column leaves the text from the previous row or
        ' header in that position.
        While reader.Read
            Lesswt = 0
            SNetwt = 0
            swastage = 0
            LCMETWEIGHT = 0
            thicc = 0
            smcFix = 0
            mc1 = 0
            thiccfix = 0
            SthreadWeight = 0
            custcode_Renamed = 0

            ' The customer code is re-read for every row, and the last row's value is the one the
            ' balance queries use after the loop. A NULL code leaves it 0.
            If IsDBNull(reader("cuscode")) = False Then custcode_Renamed = Val(reader("cuscode") & "")
            If R = 0 Then
                ' The customer name is left-aligned in 40 characters and wrapped in escape
                ' sequences. A NULL or blank name prints as 40 spaces.
                Sdate = LSet(IIf((reader("PName") & "") = "", "", reader("PName")), 40)
                PrintLine(1, Chr(27) & Chr(14) & Sdate & Chr(27) & Chr(18))

                PrintLine(1, "")

                If IsDBNull(reader("Rdate")) = False Then Sdate = Format(reader.Item("Rdate"), "dd/MMM/yyyy")
                LSet(Sdate = IIf(Trim(Sdate) = "", "", Format(reader("rdate"), "dd/MMM/yyyy")), 12)

                ' The update stamp joins the 'updated' date and the 'uptime' time as dd/MMM/yyyy
                ' and HH:mm with two spaces between. It is built only when uptime is non-NULL.
                If IsDBNull(reader("uptime")) = False Then amthead = Format(reader.Item("updated"), "dd/MMM/yyyy") & "  " & Format(reader.Item("uptime"), "HH:mm")

                LSet(amthead = IIf(Trim(amthead) = "", "", Trim(amthead)), 12)
                ' The date line is printed only when the RECISSPRINTDATE setting in paramcontrol,
                ' read through MainCon, is exactly 'Y'. A missing row or any other text leaves it
                ' out.
                SQuery = "select ParamText from .dbo.paramcontrol with (nolock) where paramcode='RECISSPRINTDATE'"
                RReader = SKDATA(SQuery, MainCon)
                If RReader.Read = True Then
                    If IIf((RReader("Paramtext") & "") = "", "", RReader.Item("Paramtext")) = "Y" Then
                        PrintLine(1, "Date : " & Sdate & Space(7) & amthead)
                    End If
                End If

                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch   Wt/Amt")
                PrintLine(1, "----------------------------------------------")

            End If
            ' For every row, the product short name fills the first 12 characters of the item
            ' line. LSet cuts a longer name to 12 and pads a shorter one.
            Sdate = Trim(reader.Item("proname") & "")

            Sdate = LSet(IIf(Trim(Sdate) = "", "", Trim(Sdate)), 12)

            ' diamondrate first takes Rate and is then replaced by Purity whenever Purity is
            ' non-NULL. In either case a zero value prints blank.
            If IsDBNull(reader("Rate")) = False Then
                diamondrate = IIf(reader.Item("Rate") = 0, "", Format(reader.Item("Rate"), "0.00"))

            End If
            diamondrate = RSet(Trim(diamondrate), 9)

            ' Weight is right-aligned in 11 characters, Purity in 10 and PureWeight in 12, under
            ' the 'Wt/Amt  Touch  Wt/Amt' headings. A zero value prints as blanks rather than
            ' 0.000.
            If IsDBNull(reader("Weight")) = False Then
                amthead = IIf(reader.Item("Weight") = 0, "", Format(reader.Item("Weight"), "0.000"))

            End If
            amthead = RSet(Trim(amthead), 11)

            If IsDBNull(reader("Purity")) = False Then diamondrate = IIf(reader.Item("Purity") = 0, "", Format(reader.Item("Purity"), "0.00"))

            diamondrate = RSet(Trim(diamondrate), 10)

            If IsDBNull(reader("PureWeight")) = False Then
                Meltingweight = IIf(reader.Item("PureWeight") = 0, "", Format(reader.Item("PureWeight"), "0.000"))
            End If
            Meltingweight = RSet(Trim(Meltingweight), 12)

            If Trim(reader("Metal") & "") <> "T" And Trim(reader("Metal") & "") <> "D" Then
                If IsDBNull(reader("pureweight")) = False Then SNetwt = Format(reader.Item("pureweight"), "0.000")
            End If

            Dim SRate1 As Double = 0

            ' Each figure is formatted to text and converted back to a Double, so it is rounded to
            ' 3 places (2 for rate) before the zero tests below. For example, a wastage of 0.0004
            ' reads as 0 here.
            If IsDBNull(reader("ThreadWeight")) = False Then SthreadWeight = Format(reader.Item("ThreadWeight"), "0.000")
            If IsDBNull(reader("LessWeight")) = False Then Lesswt = Format(reader.Item("Lessweight"), "0.000")
            If IsDBNull(reader("Wastage")) = False Then swastage = Format(reader.Item("Wastage"), "0.000")
            If IsDBNull(reader("Makcharge")) = False Then thicc = Format(reader.Item("Makcharge"), "0.000")
            If IsDBNull(reader("Hallmark")) = False Then smcFix = Format(reader.Item("Hallmark"), "0.000")
            If IsDBNull(reader("Others")) = False Then thiccfix = Format(reader.Item("Others"), "0.000")
            If IsDBNull(reader("Amount")) = False Then mc1 = Format(reader.Item("Amount"), "0.000")
            If IsDBNull(reader("rate")) = False Then SRate1 = Format(reader.Item("rate"), "0.00")

            ' When less weight, wastage or thread weight is present, the pure weight is left off
            ' the item line. It is shown instead on the L_Wt or wastage line printed below.
            If Val(Lesswt) <> 0 Or Val(swastage) <> 0 Or Val(SthreadWeight) <> 0 Then Meltingweight = ""

            ' Rows whose Metal is 'T' or 'D' use the pieces-and-rate layout in the Else branch.
            ' All other rows use the weight, touch and pure-weight layout.
            If Trim(reader("Metal") & "") <> "T" And Trim(reader("Metal") & "") <> "D" Then
                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)
                ' A non-zero rate adds a second line, 'Rate @ <rate>', with Amount right-aligned
                ' in 12 characters and the touch and pure columns left blank.
                If Val(SRate1) <> 0 Then
                    Sdate = LSet("Amount", 12)
                    amthead = ""
                    If IsDBNull(reader("Rate")) = False Then
                        amthead = IIf(reader.Item("Rate") = 0, "", Format(reader.Item("Rate"), "0.00"))
                    End If
                    Sdate = LSet("Rate @ " & Trim(amthead), 15)

                    If IsDBNull(reader("Amount")) = False Then
                        amthead = IIf(reader.Item("Amount") = 0, "", Format(reader.Item("Amount"), "0.00"))
                    End If

                    amthead = RSet(Trim(amthead), 12)
                    diamondrate = RSet("", 10)
                    Meltingweight = ""
                    Meltingweight = RSet(Trim(Meltingweight), 12)
                    PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)
                End If

            Else
                ' The product name prints on its own line. A second line follows with '(' PCg ')'
                ' and the pieces, then '*' and the rate, the amount and the pure weight. For
                ' example, 2 pieces at 1500 with amount 3000 shows '2.0', '*1500.00' and
                ' '3000.00'.
                If IsDBNull(reader("proname")) = False Then Sdate = Trim(reader.Item("proname"))

                Sdate = LSet(IIf(Trim(Sdate) = "", "", Trim(Sdate)), 12)

                PrintLine(1, Sdate)
                amthead = "(" & Trim(reader("PCg") & "") & ") "
                If IsDBNull(reader("Pieces")) = False Then
                    amthead = amthead & IIf(reader.Item("Pieces") = 0, "", Format(reader.Item("Pieces"), "0.0"))
                End If

                ' Pieces text is cut or padded to 11 characters and the rate to 10. The first 21
                ' characters then match the label width used by the charge lines.
                Sdate = LSet(Trim(amthead), 11)

                If IsDBNull(reader("Rate")) = False Then
                    amthead = IIf(reader.Item("Rate") = 0, "", "*" & Format(reader.Item("Rate"), "0.00"))

                End If

                Sdate &= RSet(Trim(amthead), 10)

                If IsDBNull(reader("Amount")) = False Then
                    amthead = IIf(reader.Item("Amount") = 0, "", Format(reader.Item("Amount"), "0.00"))

                End If

                amthead = RSet(Trim(amthead), 12)
                ' In this layout the 10-character column after the amount carries PureWeight, and
                ' the final column is blank.
                If IsDBNull(reader("PureWeight")) = False Then diamondrate = IIf(reader.Item("PureWeight") = 0, "", Format(reader.Item("PureWeight"), "0.000"))

                diamondrate = RSet(diamondrate, 10)
                Meltingweight = ""
                Meltingweight = RSet(Trim(Meltingweight), 12)

                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)

            End If

            If Trim(reader("Metal") & "") <> "T" And Trim(reader("Metal") & "") <> "D" Then
                If IsDBNull(reader("weight")) = False Then CTot = Val(CTot) + Val(Format(reader.Item("weight"), "0.000"))
            End If

            If Trim(reader("Metal") & "") <> "T" And Trim(reader("Metal") & "") <> "D" And Val(SRate1) = 0 Then
                If IsDBNull(reader("pureweight")) = False Then tCQCurtot = Val(tCQCurtot) + Val(Format(reader.Item("pureweight"), "0.000"))
            End If

            ' LessWeight is right-aligned in 14 characters and then trimmed again inside the L_Wt
            ' label, so only the number itself appears.
            If IsDBNull(reader("LessWeight")) = False Then amthead = IIf(reader.Item("LessWeight") = 0, "", Format(reader.Item("LessWeight"), "0.000"))
            amthead = RSet(Trim(amthead), 14)

            Sdate = LSet("", 18)

            ' The L_Wt line appears when less weight or thread weight is present. LessWeight 1.250
            ' with ThreadWeight 0.100 gives 'L_Wt:1.250+0.100', cut to 21 characters, followed by
            ' NetWeight and PureWeight. The pure weight moves on to the wastage line when wastage
            ' is non-zero.
            If Val(Lesswt) <> 0 Or Val(SthreadWeight) <> 0 Then

                Sdate = LSet("L_Wt:" & Trim(amthead) & IIf(Val(reader.Item("ThreadWeight") & "") = 0, "", "+" & Format(Val(reader.Item("ThreadWeight") & ""), "0.000")), 21)
                If IsDBNull(reader("NetWeight")) = False Then amthead = IIf(reader.Item("NetWeight") = 0, "", Format(reader.Item("NetWeight"), "0.000"))
                amthead = RSet(Trim(amthead), 14)
                diamondrate = ""
                If IsDBNull(reader("PureWeight")) = False Then Meltingweight = IIf(reader.Item("PureWeight") = 0, "", Format(reader.Item("PureWeight"), "0.000"))
                Meltingweight = RSet(Trim(Meltingweight), 14)
                If Val(swastage) <> 0 Then Meltingweight = ""

                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)

            End If

            ' The wastage basis is the first non-zero of WasPer, WasPcs, Wasfix and WasGM, marked
            ' ' %', ' /P', ' /F' or ' /G'. For example, WasPer 0 with WasPcs 0.5 prints 'Wastage
            ' :0.500 /P', then the wastage weight and the row's pure weight.
            If Val(reader("Wastage") & "") <> 0 Then
                Sdate = LSet("Wastage :", 18)
                If IsDBNull(reader("WasPer")) = False Then amthead = IIf(reader.Item("WasPer") = 0, "", Format(reader.Item("WasPer"), "0.00") & "  %")
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("WasPcs")) = False Then amthead = IIf(reader.Item("WasPcs") = 0, "", Format(reader.Item("WasPcs"), "0.000") & " /P")

                End If
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("Wasfix")) = False Then amthead = IIf(reader.Item("Wasfix") = 0, "", Format(reader.Item("Wasfix"), "0.000") & " /F")
                End If

                If Trim(amthead) = "" Then
                    If IsDBNull(reader("WasGM")) = False Then amthead = IIf(reader.Item("WasGM") = 0, "", Format(reader.Item("WasGM"), "0.000") & " /G")
                End If
                Sdate = LSet("Wastage :" & Trim(amthead), 18)
                If IsDBNull(reader("Wastage")) = False Then amthead = IIf(reader.Item("Wastage") = 0, "", Format(reader.Item("Wastage"), "0.000"))
                amthead = RSet(Trim(amthead), 11)
                diamondrate = RSet("", 5)
                If IsDBNull(reader("PureWeight")) = False Then Meltingweight = IIf(reader.Item("PureWeight") = 0, "", Format(reader.Item("PureWeight"), "0.000"))
                Meltingweight = RSet(Trim(Meltingweight), 14)
                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)
            End If

            ' Making charge uses the same first-non-zero rule over McPer, McPcs, Mcfix and McGM,
            ' with two decimals. The label is limited to 21 characters and the charge amount fills
            ' the next 14.
            If Val(reader("MakCharge") & "") <> 0 Then
                Sdate = LSet("Mak  : ", 21)
                amthead = ""

                If IsDBNull(reader("McPer")) = False Then amthead = IIf(reader.Item("McPer") = 0, "", Format(reader.Item("McPer"), "0.00") & "  %")
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("McPcs")) = False Then amthead = IIf(reader.Item("McPcs") = 0, "", Format(reader.Item("McPcs"), "0.00") & " /P")

                End If
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("Mcfix")) = False Then amthead = IIf(reader.Item("Mcfix") = 0, "", Format(reader.Item("Mcfix"), "0.00") & " /F")
                End If

                If Trim(amthead) = "" Then
                    If IsDBNull(reader("McGM")) = False Then amthead = IIf(reader.Item("McGM") = 0, "", Format(reader.Item("McGM"), "0.00") & " /G")
                End If
                amthead = RSet(Trim(amthead), 14)
                Sdate = LSet("MC   : " & Trim(amthead), 21)

                If IsDBNull(reader("MakCharge")) = False Then amthead = IIf(reader.Item("MakCharge") = 0, "", Format(reader.Item("MakCharge"), "0.00"))
                amthead = RSet(Trim(amthead), 14)
                diamondrate = RSet("", 10)
                Meltingweight = RSet("", 14)
                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)

            End If

            ' Hallmark uses the same first-non-zero lookup over HMPer, HMPcs, HMfix and HMGM. It
            ' prints as 'HM   : <basis>' followed by the hallmark amount.
            If Val(reader("Hallmark") & "") <> 0 Then
                Sdate = LSet("Hallmark :" & Trim(amthead), 21)

                If IsDBNull(reader("HMPer")) = False Then amthead = IIf(reader.Item("HMPer") = 0, "", Format(reader.Item("HMPer"), "0.00") & "  %")
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("HMPcs")) = False Then amthead = IIf(reader.Item("HMPcs") = 0, "", Format(reader.Item("HMPcs"), "0.00") & " /P")

                End If
                If Trim(amthead) = "" Then
                    If IsDBNull(reader("HMfix")) = False Then amthead = IIf(reader.Item("HMfix") = 0, "", Format(reader.Item("HMfix"), "0.00") & " /F")
                End If

                If Trim(amthead) = "" Then
                    If IsDBNull(reader("HMGM")) = False Then amthead = IIf(reader.Item("HMGM") = 0, "", Format(reader.Item("HMGM"), "0.00") & " /G")
                End If
                amthead = RSet(Trim(amthead), 14)
                Sdate = LSet("HM   : " & Trim(amthead), 21)

                If IsDBNull(reader("Hallmark")) = False Then amthead = IIf(reader.Item("Hallmark") = 0, "", Format(reader.Item("Hallmark"), "0.00"))
                amthead = RSet(Trim(amthead), 14)
                diamondrate = RSet("", 10)
                Meltingweight = RSet("", 14)
                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)

            End If

            ' Other charges print a fixed 'OTHER: ' label with their amount. Up to 60 characters
            ' of othRemarks follow when present.
            If Val(reader("Others") & "") <> 0 Then
                Sdate = LSet("OTHER: ", 21)
                If IsDBNull(reader("others")) = False Then amthead = IIf(reader.Item("others") = 0, "", Format(reader.Item("others"), "0.00"))
                amthead = RSet(Trim(amthead), 14)
                diamondrate = RSet("", 10)
                Meltingweight = RSet("", 14)
                PrintLine(1, Sdate & Space(1) & amthead & diamondrate & Meltingweight)

                strng = ""
                If IsDBNull(reader("othRemarks")) = False Then strng = reader("othRemarks")
                If Trim(strng) <> "" Then PrintLine(1, Mid(Trim(strng), 1, 60))
            End If
            ' The row's making charge and other charges. These running sums appear beside the
            ' conversion block as Making and Others.
            ThreadChargeAmt = Val(ThreadChargeAmt) + Val(thicc)
            ThreadPures = Val(ThreadPures) + Val(thiccfix)
            strng = ""
            ' Row remarks are trimmed, cut to 60 characters and printed on their own line. Blank
            ' remarks add nothing.
            If IsDBNull(reader("Remarks")) = False Then strng = reader("Remarks")

            If Trim(strng) <> "" Then
                PrintLine(1, Mid(Trim(strng), 1, 60))

            End If

            R += 1

        End While
        ' After the last row, the Total line shows the gross and pure sums. Pure weight is
        ' prefixed '(P)', and the two columns are 11 and 22 characters wide.
        PrintLine(1, "----------------------------------------------")
        Sdate = LSet("Total", 12)

        amthead = RSet(Format(Val(CTot), "0.000"), 11)

        Meltingweight = RSet("(P) " & Format(Val(tCQCurtot), "0.000"), 22)

        PrintLine(1, Sdate & Space(1) & amthead & Meltingweight)
        ' The voucher's adjflag 'A' row, which the item query excluded, drives the conversion
        ' block. Only its first row is used, and nothing is printed when it is missing. The item
        ' reader is replaced here.
        SQuery = "select * from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(refno_Renamed) & " and RecIssNo=" & Val(recissno_Renamed) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "

        Command = New SqlClient.SqlCommand(SQuery, TranCon)
        Command.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        Command.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command.Connection.State Then Command.Connection.Close()
        Command.Connection.Open()
        Command.ExecuteNonQuery()
        reader = Command.ExecuteReader
        If reader.Read() = True Then
            Dim Srecbpureweight As Double = 0
            If IsDBNull(reader("pureweight")) = False Then Srecbpureweight = Format(reader.Item("pureweight"), "0.000")
            ' Pure weight stays positive for a receipt row and is negated otherwise, so 10.000 on
            ' an issue becomes -10.000.
            Srecbpureweight = IIf((reader("RecIss") & "") = "R", Val(Srecbpureweight), Val(Srecbpureweight) * -1)
            If IsDBNull(reader("rate")) = False Then MELTINGCH = Format(reader.Item("rate"), "0.00")

            ' The rate is padded to 15 characters for display and read back with Val, which skips
            ' the leading spaces. Melting is the signed pure weight times that rate, rounded to
            ' one decimal: -10.000 × 6000.00 gives -60000.0.
            MELTINGCH = RSet(Format(Val(MELTINGCH), "0.00"), 15)
            Melting = Format(Val(Srecbpureweight) * Val(MELTINGCH), "0.0")

            ' Sums the customer's earlier entries (same or earlier date, lower reference number)
            ' into money and pure weight. Amount counts blank and 'WC' ConvertString rows as
            ' receipt-positive and 'WR' rows as issue-positive. Weight counts only 'WC', 'WR' and
            ' 'CW' rows, receipt-positive, and other codes add 0. An aggregate without GROUP BY
            ' always returns one row.
            SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight " & _
            " from DPurchase with (nolock) where isnull(De,'')<>'Y' and  cuscode=" & Val(reader("cuscode")) & " and rdate<=@RDate and refno<" & Val(reader("refno")) & ""
            Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
            ' The date bound here comes from the adjustment row itself, not from Print.txt.
            Command1.Parameters.AddWithValue("@RDate", CDate(reader("rdate")).ToString("dd/MMM/yyyy"))
            If Command1.Connection.State Then Command1.Connection.Close()

            Command1.Connection.Open()
            Command1.ExecuteNonQuery()
            RReader = Command1.ExecuteReader

            If RReader.Read() = True Then
                ' The block stacks the earlier pure balance, the signed pure weight, 'Rate *
                ' <rate>' and the money value. Making and Others follow when positive. A Total of
                ' Others + Making + Melting prints when that sum is non-zero: Melting -60000.0
                ' with making 500.00 gives -59500.00.
                If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
                Sdate = RSet(Trim(Sdate), 12)
                PrintLine(1, Space(25) & Sdate)
                PrintLine(1, Space(25) & "---------------")
                Sdate = RSet(Format(Val(Srecbpureweight), "0.000"), 15)
                PrintLine(1, Space(25) & Sdate)
                PrintLine(1, Space(18) & "Rate * " & MELTINGCH)
                PrintLine(1, Space(25) & "---------------")
                Sdate = RSet(Format(Val(Melting), "0.00"), 15)
                PrintLine(1, Space(25) & Sdate)

                If Val(ThreadChargeAmt) > 0 Then
                    Sdate = RSet(Format(Val(ThreadChargeAmt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & Sdate)
                End If

                If Val(ThreadPures) > 0 Then
                    Sdate = RSet(Format(Val(ThreadPures), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & Sdate)

                End If

                If Val(ThreadPures) + Val(ThreadChargeAmt) + Val(Melting) <> 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    Sdate = RSet(Format(Val(Val(ThreadPures) + Val(ThreadChargeAmt) + Val(Melting)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & Sdate)
                End If
            End If
        End If
        PrintLine(1, "----------------------------------------------")
        Ssalewt = 0
        Scstk = 0
        ' Scstk is the customer's Purity divided by 100. It stays 1 when no AcHeadMaster row
        ' exists, and a NULL Purity also reads as 100. The value is written into the balance SQL:
        ' with Purity 92, an issued 9.200 counts as -round(9.2/0.92,3) = -10.000, while receipts
        ' are not divided.
        SQuery = "select isnull(Purity,100) Purity from AcHeadMaster with (nolock) where cuscode=" & Val(custcode_Renamed) & ""

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        Scstk = 1
        If RReader.Read() = True Then
            If IsDBNull(RReader("purity")) = False Then Scstk = RReader.Item("purity") / 100
        End If
        ' Dbalance adds each section's amount after its current movements, before any sign change.
        ' A gold figure of 1500.00 and a silver figure of -200.00 bring it to 1300.00.
        Dim Dbalance As Double = 0
        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        ' The gold opening starts from this customer's OpeningBal rows with metal 'G', receipts
        ' positive and issues negative. It is held as text so the next query can add to it.
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='G' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If

        RReader.Close()

        ' Gold history before the slip date (rdate < @RDate, any reference number) is added to the
        ' opening. Amount signs follow the ConvertString rules of the conversion block, and issued
        ' pure weight is divided by Scstk. OpeningBal 12.500 plus -2.250 here gives 10.250. A zero
        ' sum adds nothing because Val of empty text is 0.
        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<@RDate and metal='G' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 12)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            ' From here Ssaleamt holds the weight figure and Ssalerate the amount figure. Val
            ' reads the padded text back, and empty text reads as 0.
            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)
        End If

        Sdate = ""
        amthead = ""

        ' The Receipt line takes this customer's gold receipts across all vouchers of the slip
        ' date. Sbullionrec gets the weight and Ssalewt the amount.
        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and RecIss='R' and metal='G' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 12)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If

        PrintLine(1, "")
        PrintLine(1, "Gold               Weight         Amount" & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")
        ' Every gold figure prints with its sign reversed (×-1), unlike the other metal sections,
        ' so an opening of 10.250 prints as -10.250. The gold section always prints, even when all
        ' its figures are zero.
        Sdate = RSet(Format(Val(Ssaleamt) * -1, "0.000"), 15)
        amthead = RSet(Format(Val(Ssalerate) * -1, "0.00"), 15)
        Str = LSet("Opening", 10)
        PrintLine(1, Str & Sdate & amthead & Chr(27) & Chr(18))
        Sdate = RSet(Format(Val(Sbullionrec) * -1, "0.000"), 15)
        amthead = RSet(Format(Val(Ssalewt) * -1, "0.00"), 15)
        Str = LSet("Receipt", 10)
        PrintLine(1, Str & Sdate & amthead & Chr(27) & Chr(18))
        ' The receipt is folded into the opening totals so Sbullionrec and Ssalewt can be reused
        ' for the issue query. Closing is opening + receipt + issue with the sign reversed:
        ' opening 10.250, receipt 5.000 and issue -3.000 print Closing -12.250.
        Ssaleamt += Sbullionrec
        Ssalerate += Ssalewt
        Sbullionrec = 0
        Ssalewt = 0
        Sdate = ""
        amthead = ""

        ' The ISSUE line takes this customer's gold issues on the slip date, with issued pure
        ' weight divided by Scstk.
        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and RecIss='I' and metal='G' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If

        Sdate = RSet(Format(Val(Sbullionrec) * -1, "0.000"), 15)
        amthead = RSet(Format(Val(Ssalewt) * -1, "0.00"), 15)
        Str = LSet("ISSUE", 10)
        PrintLine(1, Str & Sdate & amthead & Chr(27) & Chr(18))

        Sdate = RSet(Format((Val(Ssaleamt) + Val(Sbullionrec)) * -1, "0.000"), 15)
        amthead = RSet(Format((Val(Ssalerate) + Val(Ssalewt)) * -1, "0.00"), 15)
        Str = LSet("Closing", 10)
        PrintLine(1, Str & Sdate & amthead & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")
        Dbalance += Val(Ssalerate) + Val(Ssalewt)

        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        ' Silver, platinum, diamond, stone and the remaining metals each follow one pattern.
        ' OpeningBal for the metal plus earlier DPurchase rows give the opening, this voucher's
        ' rows give Rec/Iss, and Closing is their sum. Figures keep their own sign, and a section
        ' prints only when one of the four values is non-zero.
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='S' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If
        RReader.Close()

        ' Unlike gold, this opening takes rows on or before the slip date with a lower reference
        ' number. Earlier vouchers of the same day therefore count as opening.
        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<=@RDate and refno<" & Val(refno_Renamed) & "  and metal='S' "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)

        End If

        ' Rec/Iss takes only this voucher's silver rows, matched on date, reference, year-control,
        ' receipt/issue code and voucher number.
        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and refno=" & Val(refno_Renamed) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(recissno_Renamed) & "  and metal='S' "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        Command1.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command1.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If
        ' Silver Opening and Rec/Iss print 0.000 and 0.00 when zero, while a zero Closing prints
        ' blank. A customer with no silver activity gets no section.
        If Val(Ssaleamt) <> 0 Or Val(Ssalerate) <> 0 Or Val(Sbullionrec) <> 0 Or Val(Ssalewt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Silver             Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")

            Sdate = RSet(Format(Val(Ssaleamt), "0.000"), 15)
            amthead = RSet(Format(Val(Ssalerate), "0.00"), 15)
            Str = LSet("Opening", 10)

            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(Format(Val(Sbullionrec), "0.000"), 15)
            amthead = RSet(Format(Val(Ssalewt), "0.00"), 15)
            Str = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Ssaleamt) + Val(Sbullionrec) = 0, "", Format(Val(Ssaleamt) + Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) + Val(Ssalewt) = 0, "", Format(Val(Ssalerate) + Val(Ssalewt), "0.00")), 15)
            Str = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        ' Runs outside the section test, so a metal with no activity adds 0.
        Dbalance += Val(Ssalerate) + Val(Ssalewt)
        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If

        RReader.Close()

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<=@RDate and refno<" & Val(refno_Renamed) & "  and metal='P' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)
        End If

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and refno=" & Val(refno_Renamed) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(recissno_Renamed) & "  and metal='P' "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        Command1.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command1.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If
        ' Platinum prints blank cells instead of zeros, and its lines have no blank lines between
        ' them.
        If Val(Ssaleamt) <> 0 Or Val(Ssalerate) <> 0 Or Val(Sbullionrec) <> 0 Or Val(Ssalewt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Platinum           Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")

            Sdate = RSet(IIf(Val(Ssaleamt) = 0, "", Format(Val(Ssaleamt), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) = 0, "", Format(Val(Ssalerate), "0.00")), 15)
            Str = LSet("Opening", 10)

            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))

            Sdate = RSet(IIf(Val(Sbullionrec) = 0, "", Format(Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalewt) = 0, "", Format(Val(Ssalewt), "0.00")), 15)
            Str = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))

            Sdate = RSet(IIf(Val(Ssaleamt) + Val(Sbullionrec) = 0, "", Format(Val(Ssaleamt) + Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) + Val(Ssalewt) = 0, "", Format(Val(Ssalerate) + Val(Ssalewt), "0.00")), 15)
            Str = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
        End If
        Dbalance += Val(Ssalerate) + Val(Ssalewt)

        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If

        RReader.Close()

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<=@RDate and refno<" & Val(refno_Renamed) & "  and metal='D' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)
        End If

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and refno=" & Val(refno_Renamed) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(recissno_Renamed) & "  and metal='D' "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        Command1.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command1.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If
        ' Diamond ('D') rows, which use the pieces layout in the item list, follow the shared
        ' balance pattern here, with zero cells blank.
        If Val(Ssaleamt) <> 0 Or Val(Ssalerate) <> 0 Or Val(Sbullionrec) <> 0 Or Val(Ssalewt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Diamond            Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")

            Sdate = RSet(IIf(Val(Ssaleamt) = 0, "", Format(Val(Ssaleamt), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) = 0, "", Format(Val(Ssalerate), "0.00")), 15)
            Str = LSet("Opening", 10)

            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Sbullionrec) = 0, "", Format(Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalewt) = 0, "", Format(Val(Ssalewt), "0.00")), 15)
            Str = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Ssaleamt) + Val(Sbullionrec) = 0, "", Format(Val(Ssaleamt) + Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) + Val(Ssalewt) = 0, "", Format(Val(Ssalerate) + Val(Ssalewt), "0.00")), 15)
            Str = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        Dbalance += Val(Ssalerate) + Val(Ssalewt)

        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If

        RReader.Close()

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<=@RDate and refno<" & Val(refno_Renamed) & "  and metal='T' "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)
        End If

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and refno=" & Val(refno_Renamed) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(recissno_Renamed) & "  and metal='T' "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        Command1.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command1.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If
        ' Rows with metal 'T', which also use the pieces layout above, are balanced here under the
        ' Stone heading.
        If Val(Ssaleamt) <> 0 Or Val(Ssalerate) <> 0 Or Val(Sbullionrec) <> 0 Or Val(Ssalewt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Stone              Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")

            Sdate = RSet(IIf(Val(Ssaleamt) = 0, "", Format(Val(Ssaleamt), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) = 0, "", Format(Val(Ssalerate), "0.00")), 15)
            Str = LSet("Opening", 10)

            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Sbullionrec) = 0, "", Format(Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalewt) = 0, "", Format(Val(Ssalewt), "0.00")), 15)
            Str = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Ssaleamt) + Val(Sbullionrec) = 0, "", Format(Val(Ssaleamt) + Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) + Val(Ssalewt) = 0, "", Format(Val(Ssalerate) + Val(Ssalewt), "0.00")), 15)
            Str = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        Dbalance += Val(Ssalerate) + Val(Ssalewt)

        Sdate = ""
        amthead = ""
        Ssaleamt = 0
        Ssalerate = 0
        Sbullionrec = 0
        Ssalewt = 0
        Str = ""
        ' The last section collects every metal code outside G, S, P, D and T under the Others
        ' heading. isnull(metal,'') makes a NULL metal count here too.
        SQuery = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
        " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("Weight")) = False Then Sdate = Format(RReader.Item("Weight"), "0.000")
            If IsDBNull(RReader("Amount")) = False Then amthead = Format(RReader.Item("Amount"), "0.00")
        End If

        RReader.Close()

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight " & _
        " from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate<=@RDate and refno<" & Val(refno_Renamed) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = Format(Val(Sdate) + Val(IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))), "0.000")

            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = Format(Val(amthead) + Val(IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))), "0.00")

            amthead = RSet(IIf(Val(amthead) = 0, "", Trim(amthead)), 15)

            Ssaleamt = Val(Sdate)
            Ssalerate = Val(amthead)

            Str = LSet("Opening", 10)
        End If

        SQuery = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Scstk) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Scstk) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(custcode_Renamed) & " and rdate=@RDate and refno=" & Val(refno_Renamed) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(recissno_Renamed) & "   and isnull(metal,'') not in('G','S','P','D','T') "

        Command1 = New SqlClient.SqlCommand(SQuery, TranCon)
        Command1.Parameters.AddWithValue("@RDate", Bdate.ToString("dd/MMM/yyyy"))
        Command1.Parameters.AddWithValue("@YearControl", Trim(cutit))
        Command1.Parameters.AddWithValue("@RecIss", Trim(metal_Renamed))
        If Command1.Connection.State Then Command1.Connection.Close()
        Command1.Connection.Open()
        Command1.ExecuteNonQuery()
        RReader = Command1.ExecuteReader
        If RReader.Read() = True Then
            If IsDBNull(RReader("weight")) = False Then Sdate = IIf(RReader.Item("weight") = 0, "", Format(RReader.Item("weight"), "0.000"))
            Sdate = RSet(Trim(Sdate), 15)
            If IsDBNull(RReader("amount")) = False Then amthead = IIf(RReader.Item("amount") = 0, "", Format(RReader.Item("amount"), "0.00"))
            amthead = RSet(Trim(amthead), 15)

            Sbullionrec = Val(Sdate)
            Ssalewt = Val(amthead)
            Str = LSet("Current", 10)
        End If
        If Val(Ssaleamt) <> 0 Or Val(Ssalerate) <> 0 Or Val(Sbullionrec) <> 0 Or Val(Ssalewt) <> 0 Then

            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Others             Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")

            Sdate = RSet(IIf(Val(Ssaleamt) = 0, "", Format(Val(Ssaleamt), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) = 0, "", Format(Val(Ssalerate), "0.00")), 15)
            Str = LSet("Opening", 10)

            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Sbullionrec) = 0, "", Format(Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalewt) = 0, "", Format(Val(Ssalewt), "0.00")), 15)
            Str = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            Sdate = RSet(IIf(Val(Ssaleamt) + Val(Sbullionrec) = 0, "", Format(Val(Ssaleamt) + Val(Sbullionrec), "0.000")), 15)
            amthead = RSet(IIf(Val(Ssalerate) + Val(Ssalewt) = 0, "", Format(Val(Ssalerate) + Val(Ssalewt), "0.00")), 15)
            Str = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str & Sdate & amthead & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")

        End If
        Dbalance += Val(Ssalerate) + Val(Ssalewt)

        ' Blank lines and a final escape sequence end the slip. The Finally block closes handle 1
        ' even when a query fails, and the exception then skips the printing step.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & "i")

        Finally
            FileClose(1)
        End Try
        ' SKPrint.Bat is written only when it does not exist: it types ISSPrint.txt to the Prn
        ' device and exits. An existing batch file runs unchanged, so edits to these lines only
        ' reach machines that have no batch file yet.
        If Dir(SKCurDir & "\SKPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\" & "ISSPrint.txt""" & ">Prn")

            PrintLine(1, "Exit")
            FileClose(1)
        End If
ss:
        ' Shell starts the batch minimized and returns without waiting for it to finish. Each Yes
        ' to the follow-up question runs the same batch on the same ISSPrint.txt, printing another
        ' copy without querying again.
        Shell("""" & SKCurDir & "\SKPrint.Bat""", vbMinimizedFocus)
        If MsgBox("Do You Want Another Print", vbYesNo + vbQuestion, "S.Solsatro") = vbYes Then GoTo ss
    End Sub
End Class
