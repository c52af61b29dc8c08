' Prints a thermal-printer slip for one delivery challan voucher. The voucher key is read from
' Print.txt: reference number, receipt/issue number, R/I flag, year control and date. The code
' queries the matching DeliveryChallan rows, or in multi-print mode all of that customer's rows
' for the day, and writes item lines, totals, a rate settlement block and silver, stone and others
' balance tables into ISSPrint.txt. SKPrint.Bat then copies that file to the printer. File number
' 1 is reused for reading, writing and creating the batch file, so each FileOpen relies on the
' earlier FileClose. The customer code taken from the challan rows and the purity fraction from
' AcHeadMaster drive every balance query that follows.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form
#Region "ThermalPrint"
    ''' <summary>
    ''' Takes no arguments. Input comes from Print.txt in SKCurDir and the form-level TranCon and
    ''' MainCon connections. Output is ISSPrint.txt and the shell call that prints it.
    ''' </summary>
    Private Sub ThermalPrintS()
        ' Customer code. In multi-print mode it is first set from the voucher row. The item loop
        ' then overwrites it with each row's code, so the balance sections use the customer of the
        ' last printed row.
        Dim Chk_Cus_Code As Double
        Dim yy As Boolean
        Dim RCode As Double
        ' Rnt and Rntamt hold the current-period weight and amount of the section being printed.
        ' Ipurity is the customer's purity as a fraction and divides issued pure weight in the
        ' balance queries.
        Dim Rntamt, Ipurity, Rnt As Double
        Dim rm As String
        Dim j As Integer
        Dim rd As String
        ' Ritd and Ritb hold the opening weight and amount of each balance section. In the silver
        ' section they later become opening plus receipts.
        Dim Ritb, Ritd As Double
        Dim rr, rs, rb, ra As String
        ' Signed pure weight of the voucher's adjustment row: positive for a receipt, negative for
        ' an issue.
        Dim RtNos As Double
        Dim rkd As String
        Dim Dr As SqlDataReader = Nothing
        Dim Dar11 As SqlDataReader
        ' Nrec is the adjustment pure weight multiplied by its rate.
        Dim Nrec, qq As Double
        Dim TprintDate As Date
        Dim Rec As String
        Dim Cmd, Cmd11 As SqlCommand
        ' Per-row figures are reset for each challan row. The running totals are rk (gross
        ' weight), rz (pure weight), rj (making charge) and rc (others charge).
        Dim qr, ri, rj, rq, rp, rc, rz, rt, ry, Pcode As Double
        Dim strsql As String = ""
        Pcode = 0
        Rec = ""
        Dim rg, ru, rw, rk As Double
        Dim fYear As String = ""
        TprintDate = Nothing
        ' Collects the current amount (Ritb + Rntamt) of the silver, stone and others sections in
        ' turn.
        Dim Totsil As Double
        ' Yes switches to multi-print, which lists every row of the customer for the day. The
        ' second button (No) is the default, so pressing Enter prints only the single voucher.
        yy = (MsgBox("Do You Want MultyPrint", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "M.Ravi") = vbYes)
        If yy = True Then yy = True
        Nrec = 0
        Rec = ""
        fYear = ""
        rd = ""
        ra = ""
        rs = ""
        ri = 0
        rt = 0
        rw = 0
        rg = 0
        rq = 0
        qr = 0
        qq = 0
        rp = 0
        rr = ""
        rb = ""
        ' Print.txt holds "label:value" lines in a fixed order, and only the first five are used.
        ' Each value is the text after the first colon. A line with no colon gives InStr 0, so Mid
        ' starts at 1 and takes the whole line.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        j = 0


        ' j counts lines so each value lands in the right variable. Lines beyond the fifth are
        ' read but ignored.
        Do While Not EOF(1)
            j = j + 1
            ap = LineInput(1)
            If j = 1 Then
                ' Implicit string-to-Double conversion. Text that is not numeric makes this throw
                ' before any output file is opened.
                Pcode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf j = 2 Then
                RCode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf j = 3 Then
                Rec = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf j = 4 Then
                fYear = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf j = 5 Then
                Dim ya As Date
                ya = Mid(ap, InStr(1, ap, ":") + 1)
                ' The date is parsed, formatted to day/month-name/year text and converted back to
                ' a Date. This drops any time part, so the later rdate='...' comparisons match a
                ' date-only value.
                TprintDate = ya.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' Multi-print first runs the single-voucher query just to learn the voucher's customer. It
        ' then replaces the statement with one that selects all of that customer's Flag='D' rows
        ' on the slip date for the same R/I type, whatever their reference number.
        If yy = True Then
            strsql = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' Deleted rows (De='Y') and adjustment rows (adjflag='A') are excluded here, because
            ' the adjustment row is read on its own after the totals. Numeric keys are inlined
            ' through Val, so non-numeric text becomes 0 and matches nothing.
            strsql = strsql & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Pcode) & " and RecIssNo=" & Val(RCode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            Cmd = New SqlCommand(strsql, TranCon)
            Cmd.Parameters.AddWithValue("@RecIss", Trim(Rec))
            Cmd.Parameters.AddWithValue("@YearControl", Trim(fYear))
            ' Closing and reopening the connection before each command releases any reader still
            ' open on TranCon from the previous query, so the next ExecuteReader can run.
            If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            Cmd.ExecuteNonQuery()
            Dr = Cmd.ExecuteReader
            ' Only the first row is examined. If the voucher is not found, Chk_Cus_Code stays 0
            ' and the multi-print query filters on cuscode=0.
            If Dr.Read Then
                Chk_Cus_Code = Val(Dr!CusCode & "")
            End If
            strsql = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            strsql = strsql & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(Chk_Cus_Code) & " and RecIss=@RecIss Order By Rno"
        Else
            strsql = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            strsql = strsql & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Pcode) & " and RecIssNo=" & Val(RCode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
        End If
        ' Both modes run their chosen statement through this command. In multi-print mode this
        ' replaces the lookup reader assigned above.
        Cmd = New SqlCommand(strsql, TranCon)
        Cmd.Parameters.AddWithValue("@RecIss", Trim(Rec))
        Cmd.Parameters.AddWithValue("@YearControl", Trim(fYear))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Dr = Cmd.ExecuteReader
        ' Output mode truncates ISSPrint.txt. The Finally block closes file 1 even if a query or
        ' conversion throws, but the exception still skips the printing step at the end.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        ' An R/I flag of "R" (any case) gives the receipt heading, and any other value gives the
        ' issue heading. Both headings are wrapped in the same printer control bytes.
        If UCase(Trim(Rec)) = "R" Then
            PrintLine(1, Chr(&H1B) & Chr(14) & "    RECEIPT DETAILS" & Chr(&H1B) & Chr(18))
        Else
            PrintLine(1, Chr(&H1B) & Chr(14) & "     ISSUE DETAILS" & Chr(&H1B) & Chr(18))
        End If
        ' R counts printed rows. Zeroing it here makes the customer and column header block below
        ' print only before the first row.
        R = 0
        rk = 0
        rz = 0
        rj = 0
        rc = 0


        PrintLine(1, Chr(18) & " ")
        ' The numeric fields are cleared for each row so an earlier row's less weight, wastage or
        ' rate cannot trigger the extra lines below. The string columns ra, rd, rs and rr are not
        ' cleared, so a null column keeps the text left by the previous assignment.
        Do While Dr.Read
            ri = 0
            rt = 0
            rw = 0
            rg = 0
            rq = 0
            qr = 0
            qq = 0
            rp = 0
            ru = 0
            Chk_Cus_Code = 0
            If Not IsDBNull(Dr!cuscode) Then Chk_Cus_Code = Val(Dr!cuscode & "")
            If R = 0 Then
                ' Customer name is taken from the first row only and padded to 40 characters. In
                ' multi-print mode every row shares the customer because the query filters on
                ' cuscode.
                ra = LSet(IIf(Dr!PName & "" = "", "", Dr!PName), 40)
                PrintLine(1, Chr(&H1B) & Chr(14) & ra & Chr(&H1B) & Chr(18))
                PrintLine(1, "")
                If Not IsDBNull(Dr!Rdate) Then ra = Format(Dr!Rdate, "dd/MMM/yyyy")
                ra = LSet(IIf(Trim(ra) = "", "", Format(Dr!rdate, "dd/MMM/yyyy")), 12)
                ' The update date and time go into rd only when uptime is not null. Otherwise rd
                ' keeps its earlier value.
                If Not IsDBNull(Dr!uptime) Then rd = Format(Dr!updated, "dd/MMM/yyyy") & "  " & Format(Dr!uptime, "HH:mm")
                LSet((rd = IIf(Trim(rd) = "", "", Trim(rd))), 12)

                ' The date line prints only when the RECISSPRINTDATE row in paramcontrol (read on
                ' MainCon through SKDATA) has Paramtext exactly "Y". This runs once per slip
                ' because it sits inside the R=0 block.
                strsql = "select * from paramcontrol where paramcode='RECISSPRINTDATE'"
                Dar11 = SKDATA(strsql, MainCon)
                If Dar11.Read Then
                    If (IIf(Dar11.Item("Paramtext") & "" = "", "", Dar11.Item("Paramtext"))) = "Y" Then
                        PrintLine(1, "Date : " & ra & Space(7) & rd)
                    End If
                End If
                ' Item lines are 12 + 1 + 11 + 10 + 12 = 46 characters, the same width as this
                ' rule line. A column change must keep that sum.
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch   Wt/Amt")
                PrintLine(1, "----------------------------------------------")
            End If
            ' Product short name for the details column, cut or padded to 12.
            If Not IsDBNull(Dr!proname) Then ra = (Trim(Dr!proname))
            ra = LSet(IIf(Trim(ra) = "", "", Trim(ra)), 12)

            If Not IsDBNull(Dr!Rate) Then rs = (IIf(Dr!Rate = 0, "", Format(Dr!Rate, "0.00")))
            rs = RSet(Trim(rs), 9)
            ' Weight with three decimals, right-aligned in 11 characters. A zero weight prints
            ' blank.
            If Not IsDBNull(Dr!Weight) Then rd = (IIf(Dr!Weight = 0, "", Format(Dr!Weight, "0.000")))
            rd = RSet(Trim(rd), 11)

            ' The Touch column shows purity with two decimals, right-aligned in 10. A zero purity
            ' prints blank.
            If Not IsDBNull(Dr!Purity) Then rs = (IIf(Dr!Purity = 0, "", Format(Dr!Purity, "0.00")))
            rs = RSet(Trim(rs), 10)

            ' Pure weight for the last column, right-aligned in 12.
            If Not IsDBNull(Dr!PureWeight) Then rr = (IIf(Dr!PureWeight = 0, "", Format(Dr!PureWeight, "0.000")))
            rr = RSet(Trim(rr), 12)
            ' Metal codes T and D use a pieces-based layout further down. For all other metals rt
            ' takes the pure weight.
            If Trim(Dr!Metal & "") <> "T" And Trim(Dr!Metal & "") <> "D" Then
                If Not IsDBNull(Dr!pureweight) Then rt = Format(Dr!pureweight, "0.000")
            End If

            ' ry holds the row's rate. A nonzero rate adds an amount line and keeps the row's pure
            ' weight out of the (P) total.
            ry = 0
            ' Format returns text, which is converted back to Double. This rounds to three
            ' decimals, for example 1.23456 becomes "1.235" and then 1.235.
            If Not IsDBNull(Dr!ThreadWeight) Then ru = Format(Dr!ThreadWeight, "0.000")
            If Not IsDBNull(Dr!LessWeight) Then ri = Format(Dr!Lessweight, "0.000")

            If Not IsDBNull(Dr!Wastage) Then rw = Format(Dr!Wastage, "0.000")

            If Not IsDBNull(Dr!Makcharge) Then rq = Format(Dr!Makcharge, "0.000")

            If Not IsDBNull(Dr!Hallmark) Then qr = Format(Dr!Hallmark, "0.000")

            If Not IsDBNull(Dr!Others) Then rp = Format(Dr!Others, "0.000")
            If Not IsDBNull(Dr!Amount) Then qq = Format(Dr!Amount, "0.000")

            If Not IsDBNull(Dr!rate) Then ry = Format(Dr!rate, "0.00")

            ' When less weight, wastage or thread weight is present, pure weight is blanked on the
            ' main line because the L_Wt or Wastage line below prints it instead.
            If Val(ri) <> 0 Or Val(rw) <> 0 Or Val(ru) <> 0 Then rr = ""
            If Trim(Dr!Metal & "") <> "T" And Trim(Dr!Metal & "") <> "D" Then
                PrintLine(1, ra & Space(1) & rd & rs & rr)
                ' A rated item gets a second line. For a rate of 65.5 and an amount of 1310, it
                ' shows "Rate @ 65.50" padded to 15, then "1310.00" right-aligned in 12, then 22
                ' spaces.
                If Val(ry) <> 0 Then
                    ra = LSet("Amount", 12)
                    rd = ""
                    If Not IsDBNull(Dr!Rate) Then rd = (IIf(Dr!Rate = 0, "", Format(Dr!Rate, "0.00")))
                    ra = LSet("Rate @ " & Trim(rd), 15)
                    If Not IsDBNull(Dr!Amount) Then rd = (IIf(Dr!Amount = 0, "", Format(Dr!Amount, "0.00")))
                    rd = RSet(Trim(rd), 12)
                    rs = RSet("", 10)
                    rr = ""
                    rr = RSet(Trim(rr), 12)
                    PrintLine(1, ra & Space(1) & rd & rs & rr)
                End If
            Else
                ' T/D layout: the product name on its own line, then "(PCg) pieces", "*rate",
                ' amount and pure weight. For PCg "Ct", 2 pieces, rate 500 and amount 1000, the
                ' line reads "(Ct) 2.0" padded to 11, "*500.00" right in 10, then "1000.00" right
                ' in 12.
                If Not IsDBNull(Dr!proname) Then ra = (Trim(Dr!proname))
                ra = LSet(IIf(Trim(ra) = "", "", Trim(ra)), 12)
                PrintLine(1, ra) : rd = "(" & Trim(Dr!PCg & "") & ") "
                If Not IsDBNull(Dr!Pieces) Then rd = rd & (IIf(Dr!Pieces = 0, "", Format(Dr!Pieces, "0.0")))
                ra = LSet(Trim(rd), 11)
                If Not IsDBNull(Dr!Rate) Then rd = (IIf(Dr!Rate = 0, "", "*" & Format(Dr!Rate, "0.00")))
                ra = ra & RSet(Trim(rd), 10)
                If Not IsDBNull(Dr!Amount) Then rd = (IIf(Dr!Amount = 0, "", Format(Dr!Amount, "0.00")))
                rd = RSet(Trim(rd), 12)
                If Not IsDBNull(Dr!PureWeight) Then rs = (IIf(Dr!PureWeight = 0, "", Format(Dr!PureWeight, "0.000")))
                rs = RSet(rs, 10)
                rr = ""
                rr = RSet(Trim(rr), 12)
                PrintLine(1, ra & Space(1) & rd & rs & rr)
            End If
            ' Only metals other than T and D add to the gross weight total.
            If Trim(Dr!Metal & "") <> "T" And Trim(Dr!Metal & "") <> "D" Then
                If Not IsDBNull(Dr!weight) Then rk = Val(rk) + Val(Format(Dr!weight, "0.000"))
            End If
            ' Rows with a rate are also left out of the pure-weight total. Their value appears
            ' only on the amount line.
            If Trim(Dr!Metal & "") <> "T" And Trim(Dr!Metal & "") <> "D" And Val(ry) = 0 Then
                If Not IsDBNull(Dr!pureweight) Then rz = Val(rz) + Val(Format(Dr!pureweight, "0.000"))
            End If
            If Not IsDBNull(Dr!LessWeight) Then rd = (IIf(Dr!LessWeight = 0, "", Format(Dr!LessWeight, "0.000")))
            rd = RSet(Trim(rd), 14)
            ra = LSet("", 18)
            ' This line prints when less or thread weight exists. For less weight 0.5 and thread
            ' weight 0.25 it shows "L_Wt:0.500+0.250", then net weight right in 14. Pure weight
            ' follows in 14 unless wastage is nonzero, in which case the wastage line carries it.
            If Val(ri) <> 0 Or Val(ru) <> 0 Then
                ra = LSet("L_Wt:" & Trim(rd) & (IIf(Val(Dr!ThreadWeight & "") = 0, "", "+" & Format(Val(Dr!ThreadWeight & ""), "0.000"))), 21)
                If Not IsDBNull(Dr!NetWeight) Then rd = (IIf(Dr!NetWeight = 0, "", Format(Dr!NetWeight, "0.000")))
                rd = RSet(Trim(rd), 14)
                rs = ""
                If Not IsDBNull(Dr!PureWeight) Then rr = (IIf(Dr!PureWeight = 0, "", Format(Dr!PureWeight, "0.000")))
                rr = RSet(Trim(rr), 14)
                If Val(rw) <> 0 Then rr = ""
                PrintLine(1, ra & Space(1) & rd & rs & rr)
            End If
            ' The wastage basis is chosen in order: percent, per piece, fixed, per gram. The first
            ' nonzero one is shown with its suffix (%, /P, /F, /G).
            If Not Val(Dr!Wastage & "") = 0 Then
                ra = LSet("Wastage :", 18)
                If Not IsDBNull(Dr!WasPer) Then rd = (IIf(Dr!WasPer = 0, "", Format(Dr!WasPer, "0.00") & "  %"))
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!WasPcs) Then rd = (IIf(Dr!WasPcs = 0, "", Format(Dr!WasPcs, "0.000") & " /P"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!Wasfix) Then rd = (IIf(Dr!Wasfix = 0, "", Format(Dr!Wasfix, "0.000") & " /F"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!WasGM) Then rd = (IIf(Dr!WasGM = 0, "", Format(Dr!WasGM, "0.000") & " /G"))
                End If
                ' For WasPer 2.5 and Wastage 0.25, this prints "Wastage :2.50  %" padded to 18,
                ' then "0.250" right in 11, 5 spaces and the pure weight in 14.
                ra = LSet("Wastage :" & Trim(rd), 18)
                If Not IsDBNull(Dr!Wastage) Then rd = (IIf(Dr!Wastage = 0, "", Format(Dr!Wastage, "0.000")))
                rd = RSet(Trim(rd), 11)
                rs = RSet("", 5)
                If Not IsDBNull(Dr!PureWeight) Then rr = (IIf(Dr!PureWeight = 0, "", Format(Dr!PureWeight, "0.000")))
                rr = RSet(Trim(rr), 14)
                PrintLine(1, ra & Space(1) & rd & rs & rr)
            End If
            ' Making charge uses the same precedence (percent, per piece, fixed, per gram) with
            ' two decimals. The charge amount is printed in the weight column position.
            If Not Val(Dr!MakCharge & "") = 0 Then
                ra = LSet("Mak  : ", 21)
                If Not IsDBNull(Dr!McPer) Then rd = (IIf(Dr!McPer = 0, "", Format(Dr!McPer, "0.00") & "  %"))
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!McPcs) Then rd = (IIf(Dr!McPcs = 0, "", Format(Dr!McPcs, "0.00") & " /P"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!Mcfix) Then rd = (IIf(Dr!Mcfix = 0, "", Format(Dr!Mcfix, "0.00") & " /F"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!McGM) Then rd = (IIf(Dr!McGM = 0, "", Format(Dr!McGM, "0.00") & " /G"))
                End If
                rd = RSet(Trim(rd), 14)
                ra = LSet("MC   : " & Trim(rd), 21)
                If Not IsDBNull(Dr!MakCharge) Then rd = (IIf(Dr!MakCharge = 0, "", Format(Dr!MakCharge, "0.00")))
                rd = RSet(Trim(rd), 14)
                rs = RSet("", 10)
                rr = RSet("", 14)
                PrintLine(1, ra & Space(1) & rd & rs & rr)
            End If
            ' Hallmark charge follows the same basis precedence and layout as the making charge.
            If Not Val(Dr!Hallmark & "") = 0 Then
                ra = LSet("Hallmark :" & Trim(rd), 21)
                If Not IsDBNull(Dr!HMPer) Then rd = (IIf(Dr!HMPer = 0, "", Format(Dr!HMPer, "0.00") & "  %"))
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!HMPcs) Then rd = (IIf(Dr!HMPcs = 0, "", Format(Dr!HMPcs, "0.00") & " /P"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!HMfix) Then rd = (IIf(Dr!HMfix = 0, "", Format(Dr!HMfix, "0.00") & " /F"))
                End If
                If Trim(rd) = "" Then
                    If Not IsDBNull(Dr!HMGM) Then rd = (IIf(Dr!HMGM = 0, "", Format(Dr!HMGM, "0.00") & " /G"))
                End If
                rd = RSet(Trim(rd), 14)
                ra = LSet("HM   : " & Trim(rd), 21)
                If Not IsDBNull(Dr!Hallmark) Then rd = (IIf(Dr!Hallmark = 0, "", Format(Dr!Hallmark, "0.00")))
                rd = RSet(Trim(rd), 14)
                rs = RSet("", 10)
                rr = RSet("", 14)
                PrintLine(1, ra & Space(1) & rd & rs & rr)
            End If
            ' The others charge line is followed by its own remark, cut to the first 60
            ' characters.
            If Not Val(Dr!Others & "") = 0 Then
                ra = LSet("OTHER: ", 21)
                If Not IsDBNull(Dr!others) Then rd = (IIf(Dr!others = 0, "", Format(Dr!others, "0.00")))
                rd = RSet(Trim(rd), 14)
                rs = RSet("", 10)
                rr = RSet("", 14)
                PrintLine(1, ra & Space(1) & rd & rs & rr)

                rkd = ""
                If Not IsDBNull(Dr!othRemarks) Then rkd = Dr!othRemarks
                If Not Trim(rkd) = "" Then
                    PrintLine(1, Mid(Trim(rkd), 1, 60))
                End If
            End If

            ' Making and others charges accumulate for the settlement block. They use the
            ' three-decimal values stored in rq and rp.
            rj = Val(rj) + Val(rq)
            rc = Val(rc) + Val(rp)
            rkd = ""
            ' Each row's general remark prints on its own line, cut to 60 characters.
            If Not IsDBNull(Dr!Remarks) Then rkd = Dr!Remarks
            If Not Trim(rkd) = "" Then
                PrintLine(1, Mid(Trim(rkd), 1, 60))
            End If

            R = R + 1
        Loop

        ' For gross total 10.5 and pure total 9.25, the totals row shows "10.500" right in 11 and
        ' "(P) 9.250" right in 22.
        PrintLine(1, "----------------------------------------------")
        ra = LSet("Total", 12)
        rd = RSet(Format(Val(rk), "0.000"), 11)
        rr = RSet("(P) " & Format(Val(rz), "0.000"), 22)
        PrintLine(1, ra & Space(1) & rd & rr)

        ' Loads the voucher's adjustment row (adjflag='A'), which the item query skipped. Only its
        ' first row is used, and if none exists the whole settlement block is skipped.
        strsql = "select * from DeliveryChallan D where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(Pcode) & " and RecIssNo=" & Val(RCode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' "
        Cmd = New SqlCommand(strsql, TranCon)
        Cmd.Parameters.AddWithValue("@RecIss", Trim(Rec))
        Cmd.Parameters.AddWithValue("@YearControl", Trim(fYear))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Dr = Cmd.ExecuteReader
        If Dr.Read Then
            RtNos = 0
            If Not IsDBNull(Dr!pureweight) Then RtNos = Format(Dr!pureweight, "0.000")
            ' Receipts stay positive and anything else is negated. For example, an issue with pure
            ' weight 2.000 gives -2.
            RtNos = IIf(Dr!RecIss & "" = "R", Val(RtNos), Val(RtNos) * -1)

            ' Val reads through the leading spaces that RSet adds, so rb still works as a number
            ' on the next line.
            If Not IsDBNull(Dr!rate) Then rb = Format(Dr!rate, "0.00")
            rb = RSet(Format(Val(rb), "0.00"), 15)
            ' Value of the adjustment is signed pure weight times rate, rounded to one decimal.
            ' For example, -2 × 65.50 = -131.0.
            Nrec = Format(Val(RtNos) * Val(rb), "0.0")

            ' Balance before this voucher: the customer's rows dated on or before the adjustment
            ' date with a smaller reference number. Blank ConvertString rows add amount only. WR
            ' adds amount with the sign reversed, so issues count positive, and adds weight. WC
            ' adds both. CW adds weight only. Any other code adds nothing.
            Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) " & _
                     "else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) " & _
                     "else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case " & _
                     "isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
                       "-isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                       "else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                       "else -isnull(PureWeight,0) END) else 0 End) Weight  from DeliveryChallan where isnull(De,'')<>'Y' and  cuscode=" & Val(Dr!cuscode) & " and rdate<='" & CDate(Dr!rdate).ToString("dd/MMM/yyyy") & "' and refno<" & Val(Dr!refno)
            Cmd11 = New SqlCommand(Strsql, TranCon)
            If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
            Cmd11.Connection.Open()
            Cmd11.ExecuteNonQuery()
            Dar11 = Cmd11.ExecuteReader
            ' The block prints previous weight, adjustment weight, rate, value, then making and
            ' others when they are positive, then the total. For value -131.0, making 20 and
            ' others 5, the total is -106.00.
            If Dar11.Read Then
                If Not IsDBNull(Dar11!weight) Then ra = (IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000")))
                ra = RSet(Trim(ra), 12)
                PrintLine(1, Space(25) + ra)
                PrintLine(1, Space(25) + "---------------")
                ra = RSet(Format(Val(RtNos), "0.000"), 15)
                PrintLine(1, Space(25) + ra)
                PrintLine(1, Space(18) + "Rate * " + rb)
                PrintLine(1, Space(25) + "---------------")
                ra = RSet(Format(Val(Nrec), "0.00"), 15)
                PrintLine(1, Space(25) + ra)
                If Val(rj) > 0 Then
                    ra = RSet(Format(Val(rj), "0.00"), 15)
                    PrintLine(1, Space(18) + "Making " + ra)
                End If
                If Val(rc) > 0 Then
                    ra = RSet(Format(Val(rc), "0.00"), 15)
                    PrintLine(1, Space(18) + "Others " + ra)
                End If
                If Val(rc) + Val(rj) + Val(Nrec) <> 0 Then
                    PrintLine(1, Space(25) + "---------------")
                    ra = RSet(Format(Val(Val(rc) + Val(rj) + Val(Nrec)), "0.00"), 15)
                    PrintLine(1, Space(19) + "Total " + ra)
                End If
            End If

        End If
        PrintLine(1, "----------------------------------------------")
        Rntamt = 0
        Ipurity = 0
        ' SQL turns a null purity into 100. Setting Ipurity to 1 before the read means a customer
        ' with no AcHeadMaster row divides by 1. A purity of 92.5 gives 0.925.
        Strsql = "select isnull(Purity,100) Purity from AcHeadMaster where cuscode=" & Val(Chk_Cus_Code)
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader

        Ipurity = 1

        If Dar11.Read Then
            If Not IsDBNull(Dar11!purity) Then Ipurity = Dar11!purity / 100
        End If

        Totsil = 0
        ra = ""
        rd = ""
        Ritd = 0
        Ritb = 0
        Rnt = 0
        Rntamt = 0
        rm = ""
        ' Silver opening balance from OpeningBal for project 4: receipts add and issues subtract,
        ' for both amount and pure weight.
        Strsql = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
                 " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='S' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!Weight) Then ra = Format(Dar11!Weight, "0.000")
            If Not IsDBNull(Dar11!Amount) Then rd = Format(Dar11!Amount, "0.00")
        End If
        Dar11.Close()

        ' Adds silver challan movements dated before the slip date. Issued WC/WR/CW pure weight is
        ' divided by Ipurity and rounded to three decimals. For example, 1.850 issued at 0.925
        ' counts as -2.000. Receipts are taken as they are.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
                 " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) " & _
                 "end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(" & _
                 "ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
                 "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else " & _
                 "-round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) " & _
                 "Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and rdate<'" & TprintDate.ToString("dd/MMM/yyyy") & "' and metal='S' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            ' Opening weight is OpeningBal weight plus earlier challans. A zero sum from the
            ' challans becomes "" in the IIf and adds 0.
            If Not IsDBNull(Dar11!weight) Then ra = Format(Val(ra) + Val(IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000"))), "0.000")
            ra = RSet(Trim(ra), 12)
            If Not IsDBNull(Dar11!amount) Then rd = Format(Val(rd) + Val(IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00"))), "0.00")
            ' A zero amount is padded as blank text, which Val turns back into 0 for Ritb.
            rd = RSet(IIf(Val(rd) = 0, "", Trim(rd)), 15)
            Ritd = Val(ra)
            Ritb = Val(rd)
            rm = LSet("Opening", 10)

        End If
        ra = ""
        rd = ""
        ' Silver receipts on the slip date, with the same ConvertString rules but limited to
        ' RecIss='R'.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
           " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
           "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(" & _
           "ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
           "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else " & _
           "-round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
           "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) " & _
           "Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='S' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = (IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000")))
            ra = RSet(Trim(ra), 12)
            If Not IsDBNull(Dar11!amount) Then rd = (IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00")))
            rd = RSet(Trim(rd), 15)
            Rnt = Val(ra)
            Rntamt = Val(rd)
            rm = LSet("Current", 10)
        End If
        PrintLine(1, "")
        PrintLine(1, "Silver             Weight         Amount" & Chr(&H1B) & Chr(18))
        PrintLine(1, "----------------------------------------------")


        ' Every silver figure prints with its sign flipped, so a net receipt balance shows
        ' negative. Ritd 5.000 prints as -5.000.
        ra = RSet(Format((Val(Ritd) * -1), "0.000"), 15)
        rd = RSet(Format((Val(Ritb) * -1), "0.00"), 15)
        rm = LSet("Opening", 10)
        PrintLine(1, rm & ra & rd & Chr(&H1B) & Chr(18))
        ra = RSet(Format((Val(Rnt) * -1), "0.000"), 15)
        rd = RSet(Format((Val(Rntamt) * -1), "0.00"), 15)
        rm = LSet("Receipt", 10)
        PrintLine(1, rm & ra & rd & Chr(&H1B) & Chr(18))

        ' Opening becomes opening plus receipts so the closing line only needs to add the issues.
        Ritd = Ritd + Rnt
        Ritb = Ritb + Rntamt
        Rnt = 0
        Rntamt = 0

        ra = ""
        rd = ""
        ' Silver issues on the slip date. Since RecIss='I', the sums come out negative, and issued
        ' weight is again divided by Ipurity.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
                 " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                 " when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case " & _
                 "isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
                 "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) " & _
                 "Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='S' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = (IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000")))
            ra = RSet(Trim(ra), 15)
            If Not IsDBNull(Dar11!amount) Then rd = (IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00")))
            rd = RSet(Trim(rd), 15)
            Rnt = Val(ra)
            Rntamt = Val(rd)
            rm = LSet("Current", 10)
        End If


        ra = RSet(Format((Val(Rnt) * -1), "0.000"), 15)
        rd = RSet(Format((Val(Rntamt) * -1), "0.00"), 15)
        rm = LSet("ISSUE", 10)
        PrintLine(1, rm & ra & rd & Chr(&H1B) & Chr(18))
        ' Closing is (opening + receipts + issues) negated. Opening 5, receipt 2 and issue -3 give
        ' Ritd 7 and Rnt -3, so (7 - 3) × -1 prints -4.000.
        ra = RSet(Format((Val(Ritd) + Val(Rnt)) * -1, "0.000"), 15)
        rd = RSet(Format((Val(Ritb) + Val(Rntamt)) * -1, "0.00"), 15)
        rm = LSet("Closing", 10)
        PrintLine(1, rm & ra & rd & Chr(&H1B) & Chr(18))
        PrintLine(1, "----------------------------------------------")

        Totsil += Val(Ritb) + Val(Rntamt)
        ra = ""
        rd = ""
        Ritd = 0
        Ritb = 0
        Rnt = 0
        Rntamt = 0
        rm = ""
        ' Stone section: the OpeningBal rows with metal 'T', summed with the same signs as silver.
        Strsql = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
                 " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!Weight) Then ra = Format(Dar11!Weight, "0.000")
            If Not IsDBNull(Dar11!Amount) Then rd = Format(Dar11!Amount, "0.00")
        End If


        Dar11.Close()

        ' Stone history uses rdate on or before the slip date with a smaller reference number,
        ' unlike the silver query, which uses dates strictly before the slip date.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
                 " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else " & _
                 "-isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) " & _
                 "Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
                 "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' " & _
                 "and cuscode=" & Val(Chk_Cus_Code) & " and rdate<='" & TprintDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Pcode) & "  and metal='T' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = Format(Val(ra) + Val(IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000"))), "0.000")
            ra = RSet(Trim(ra), 15)
            If Not IsDBNull(Dar11!amount) Then rd = Format(Val(rd) + Val(IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00"))), "0.00")
            rd = RSet(IIf(Val(rd) = 0, "", Trim(rd)), 15)
            Ritd = Val(ra)
            Ritb = Val(rd)
            rm = LSet("Opening", 10)

        End If
        ' The current stone figure is limited to this voucher's reference, receipt/issue number,
        ' type and year control, not the whole day.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
   " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
   "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(" & _
   "ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
   "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else " & _
   "-round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
   "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) Weight " & _
   " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & _
   " and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Pcode) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(RCode) & "  and metal='T' "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        Cmd11.Parameters.AddWithValue("@RecIss", Trim(Rec))
        Cmd11.Parameters.AddWithValue("@YearControl", Trim(fYear))
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = (IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000")))
            ra = RSet(Trim(ra), 15)
            If Not IsDBNull(Dar11!amount) Then rd = (IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00")))
            rd = RSet(Trim(rd), 15)

            Rnt = Val(ra)
            Rntamt = Val(rd)
            rm = LSet("Current", 10)

        End If
        ' The stone table prints only when some figure is nonzero. Its values are not negated, and
        ' zeros print blank, unlike the silver table.
        If (Val(Ritd) <> 0 Or Val(Ritb) <> 0) Or (Val(Rnt) <> 0 Or Val(Rntamt) <> 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & "Stone              Weight         Amount" & Chr(&H1B) & Chr(18))
            PrintLine(1, "----------------------------------------------")


            ra = RSet(IIf(Val(Ritd) = 0, "", Format((Val(Ritd)), "0.000")), 15)
            rd = RSet(IIf(Val(Ritb) = 0, "", Format((Val(Ritb)), "0.00")), 15)
            rm = LSet("Opening", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))
            PrintLine(1, "")
            ra = RSet(IIf(Val(Rnt) = 0, "", Format((Val(Rnt)), "0.000")), 15)
            rd = RSet(IIf(Val(Rntamt) = 0, "", Format((Val(Rntamt)), "0.00")), 15)
            rm = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))

            PrintLine(1, "")
            ' Closing is opening plus this voucher's figure. For example, 1.5 + 0.25 prints 1.750.
            ra = RSet(IIf(Val(Ritd) + Val(Rnt) = 0, "", Format((Val(Ritd) + Val(Rnt)), "0.000")), 15)
            rd = RSet(IIf(Val(Ritb) + Val(Rntamt) = 0, "", Format((Val(Ritb) + Val(Rntamt)), "0.00")), 15)
            rm = LSet("Closing", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))

            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")


        End If

        Totsil += Val(Ritb) + Val(Rntamt)
        ra = ""
        rd = ""
        Ritd = 0
        Ritb = 0
        Rnt = 0
        Rntamt = 0
        rm = ""
        ' The others section covers every metal outside G, S, P, D and T, including a null metal,
        ' which isnull turns into ''.
        Strsql = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
                 " from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!Weight) Then ra = Format(Dar11!Weight, "0.000")
            If Not IsDBNull(Dar11!Amount) Then rd = Format(Dar11!Amount, "0.00")
        End If


        Dar11.Close()

        ' Earlier movements for the others metals follow the same date and reference rules as the
        ' stone section.
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
                 " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else " & _
                 "-isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) " & _
                 "Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
                 "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
                 "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' " & _
                 "and cuscode=" & Val(Chk_Cus_Code) & " and rdate<='" & TprintDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Pcode) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = Format(Val(ra) + Val(IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000"))), "0.000")
            ra = RSet(Trim(ra), 15)
            If Not IsDBNull(Dar11!amount) Then rd = Format(Val(rd) + Val(IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00"))), "0.00")
            rd = RSet(IIf(Val(rd) = 0, "", Trim(rd)), 15)
            Ritd = Val(ra)
            Ritb = Val(rd)
            rm = LSet("Opening", 10)

        End If
        Strsql = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else" & _
   " -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) " & _
   "when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(" & _
   "ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else " & _
   "-round(isnull(Pureweight,0)/" & Val(Ipurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else " & _
   "-round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) " & _
   "else -round(isnull(PureWeight,0)/" & Val(Ipurity) & ",3) END) else 0 End) Weight " & _
   " from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(Chk_Cus_Code) & _
   " and rdate='" & TprintDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Pcode) & " and yearcontrol=@YearControl and RecIss=@RecIss and RecIssNo=" & Val(RCode) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd11 = New SqlCommand(Strsql, TranCon)
        Cmd11.Parameters.AddWithValue("@RecIss", Trim(Rec))
        Cmd11.Parameters.AddWithValue("@YearControl", Trim(fYear))
        If Cmd11.Connection.State <> ConnectionState.Closed Then Cmd11.Connection.Close()
        Cmd11.Connection.Open()
        Cmd11.ExecuteNonQuery()
        Dar11 = Cmd11.ExecuteReader
        If Dar11.Read Then
            If Not IsDBNull(Dar11!weight) Then ra = (IIf(Dar11!weight = 0, "", Format(Dar11!weight, "0.000")))
            ra = RSet(Trim(ra), 15)
            If Not IsDBNull(Dar11!amount) Then rd = (IIf(Dar11!amount = 0, "", Format(Dar11!amount, "0.00")))
            rd = RSet(Trim(rd), 15)

            Rnt = Val(ra)
            Rntamt = Val(rd)
            rm = LSet("Current", 10)

        End If
        ' Printed under the same nonzero rule and with the same unsigned layout as the stone
        ' table.
        If (Val(Ritd) <> 0 Or Val(Ritb) <> 0) Or (Val(Rnt) <> 0 Or Val(Rntamt) <> 0) Then
            PrintLine(1, "")
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & "Others             Weight         Amount" & Chr(&H1B) & Chr(18))
            PrintLine(1, "----------------------------------------------")


            ra = RSet(IIf(Val(Ritd) = 0, "", Format((Val(Ritd)), "0.000")), 15)
            rd = RSet(IIf(Val(Ritb) = 0, "", Format((Val(Ritb)), "0.00")), 15)
            rm = LSet("Opening", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))

            PrintLine(1, "")
            ra = RSet(IIf(Val(Rnt) = 0, "", Format((Val(Rnt)), "0.000")), 15)
            rd = RSet(IIf(Val(Rntamt) = 0, "", Format((Val(Rntamt)), "0.00")), 15)
            rm = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))

            PrintLine(1, "")
            ra = RSet(IIf(Val(Ritd) + Val(Rnt) = 0, "", Format((Val(Ritd) + Val(Rnt)), "0.000")), 15)
            rd = RSet(IIf(Val(Ritb) + Val(Rntamt) = 0, "", Format((Val(Ritb) + Val(Rntamt)), "0.00")), 15)
            rm = LSet("Closing", 10)
            PrintLine(1, Chr(&H1B) & Chr(33) & Chr(14) & rm & ra & rd & Chr(&H1B) & Chr(18))

            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")


        End If

        Totsil += Val(Ritb) + Val(Rntamt)

        ' Trailing blank lines and a final escape sequence end the slip before the file is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, Chr(&H1B) & Chr(105))
        Finally
            FileClose(1)
        End Try

        ' The batch file is written only when it is missing. It types ISSPrint.txt to the Prn
        ' device, and an existing batch is used as it stands.
        If Dir(SKCurDir + "\SKPrint.Bat") = "" Then
            FileOpen(1, SKCurDir + "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
Abc:
        ' Shell starts the batch and returns without waiting. Answering Yes jumps back to Abc and
        ' resends the same ISSPrint.txt without rebuilding it.
        Shell("""" & SKCurDir & "\SKPrint.Bat""", AppWinStyle.MinimizedFocus)
        If (MsgBox("Do You Want Another Print", MsgBoxStyle.Question + vbYesNo, "M.Ravi") = vbYes) Then GoTo Abc
    End Sub
#End Region

End Class
