' Prints a receipt or issue voucher as plain text for a character printer. It reads the voucher
' keys from Print.txt, queries DPurchase, OpeningBal and AcHeadMaster over TranCon, writes
' ISSPrint.txt, and runs a batch file that copies that file to the printer. RecPrintSRR84 first
' checks the party's Metals code and passes silver parties to RecPrintSRR84Silver. Otherwise it
' prints the voucher rows, an adjustment block, and balance tables for gold, silver, platinum,
' diamond, stone and other metals. Every query closes and reopens TranCon before it runs, so
' values from one reader must be copied out before the next query starts.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole voucher in one pass. The sections must stay in this order because later
    ''' ones read locals left behind by the row loop: CusCode, MekCharge and OthAmt. All output goes
    ''' through file number 1, which must be free when the method starts and is reused for three
    ''' different files in turn.
    ''' </summary>
    Private Sub RecPrintSRR84()
        Dim CusCode As Double, MultiPrint As Boolean, RecIssNo As Double
        Dim CurAmt As Double, PurVat As Double, CurWt As Double
        Dim HeadText As String
        Dim RecIssNos As Integer
        Dim OpnAmt As Double, OpnWt As Double
        Dim TotWastage As Double
        Dim CrWtPL As String
        Dim rs As SqlDataReader = Nothing
        Dim rs1 As SqlDataReader
        Dim cmd As SqlCommand
        Dim cmd1 As SqlCommand
        ' HmCharge, OthCharge and PMCharge are reset for every row. MekCharge and OthAmt are
        ' totals carried across all rows into the adjustment block, and CstPer totals pure weight
        ' for the Total line.
        Dim HmCharge As Double = 0, MekCharge As Double, OthCharge As Double = 0, OthAmt As Double, CstPer As Double, PMCharge As Double
        ' RefNo, RecIss, Rdate and Yc come from Print.txt and key every query. CurRefNo is reused
        ' as the SQL text, as the voucher title and as a blank printed field, so its value at any
        ' point depends only on the last assignment.
        Dim RefNo As Double = 0, RecIss As String = "", Rdate As Date = Nothing, Yc As String = "", CurRefNo As String = ""
        Dim AmtChk As Double = 0, Amt As Double = 0
        Dim Narr As String = "", Vat As String = "", Itemcode As String = "", Npoint As String = "", NewRec As String = ""
        ' Several names do not match what they hold. In the row loop OldMety holds less weight,
        ' OldRate thread weight, TotPWeight wastage, TotWeight making charge and TotAmount pure
        ' weight. TotVat later totals gross weight.
        Dim OldMety As Double = 0, TotAmount As Double = 0, TotPWeight As Double = 0, TotNet As Double = 0, TotWeight As Double = 0, OldRate As Double, TotVat As Double
        ' CurOpnQty collects the closing amount of each of the six metal tables and feeds the
        ' closing Total Amount line.
        Dim CurOpnQty As Double

        ' Print.txt must hold at least five lines of the form label:value. Only the text after the
        ' first colon is kept, and any lines past the fifth are read but ignored. A line with no
        ' colon is used whole, because InStr returns 0 and Mid then starts at position 1.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        RecIssNos = 0
        Do While EOF(1) = False
            RecIssNos = RecIssNos + 1
            ap = LineInput(1)
            If RecIssNos = 1 Then
                ' The first two entries go through CDbl, so a blank or non-numeric value after the
                ' colon raises an error before ISSPrint.txt is opened.
                RefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf RecIssNos = 2 Then
                RecIssNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf RecIssNos = 3 Then
                ' RecIss and Yc keep any spaces that follow the colon. They are trimmed only where
                ' they are passed as query parameters or compared.
                RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIssNos = 4 Then
                Yc = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIssNos = 5 Then
                Dim tDate1 As Date
                ' The fifth entry is converted to a Date, then formatted as dd/MMM/yyyy and parsed
                ' again. This drops any time part, so the later rdate comparisons, which embed the
                ' date as dd/MMM/yyyy text, match on the day alone.
                tDate1 = Mid(ap, InStr(1, ap, ":") + 1)
                Rdate = CDate(tDate1.ToString("dd/MMM/yyyy"))
            End If
        Loop
        ' File 1 is closed here so the same file number can be opened again for ISSPrint.txt.
        FileClose(1)
        ' This first query only reads the Metals code of the voucher's party from AcHeadMaster. It
        ' takes the first row by Rno and skips deleted rows and rows with adjflag 'A'.
        CurRefNo = "select (Select Top 1 Metals from AcHeadMaster with (nolock) where CusCode=D.CusCode) Metals, * from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@Yc and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
        cmd = New SqlCommand(CurRefNo, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@Yc", Trim(Yc))
        ' Closing TranCon and opening it again discards any reader still open on it. The readers
        ' in this method are not closed before the next command, so every query repeats this step.
        ' Without it, the next command would fail on a connection that does not allow more than
        ' one active result set.
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        rs = cmd.ExecuteReader()
        Dim CurMetal As String = ""
        ' If the voucher has no matching rows, CurMetal stays empty and the general layout below
        ' is used.
        If rs.Read = True Then
            If rs.Item("Metals") Is DBNull.Value = False Then CurMetal = UCase(Trim(rs.Item("Metals") & ""))
        End If
        ' A party whose Metals code, trimmed and in upper case, is 'S' gets the separate silver
        ' layout, and nothing below runs. In that case this method writes no ISSPrint.txt and
        ' starts no batch.
        If UCase(Trim(CurMetal)) = "S" Then
            RecPrintSRR84Silver()
            Exit Sub
        End If
        ' No is the default button, so pressing Enter at the prompt gives the single-voucher
        ' print.
        If MsgBox("Do You Want MultyPrint", vbQuestion + vbYesNo + vbDefaultButton2, "R.Mohan") = MsgBoxResult.Yes Then MultiPrint = True
        If MultiPrint = True Then
            ' In multi-print mode this query is used only to read the party code from the
            ' voucher's first row.
            CurRefNo = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubProName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname," & "* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@Yc and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            cmd = New SqlCommand(CurRefNo, TranCon)
            cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
            cmd.Parameters.AddWithValue("@Yc", Trim(Yc))
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            rs = cmd.ExecuteReader()
            ' If the voucher has no rows, CusCode keeps its previous value, which is 0 on a fresh
            ' call, and the next query then looks for party 0.
            If rs.Read = True Then CusCode = Val(rs.Item("CusCode") & "")
            ' The multi-print set is every non-deleted, non-adjustment row of that party on the
            ' same date with Flag 'D' and the same RecIss, across all reference numbers and year
            ' codes, ordered by Rno.
            CurRefNo = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubProName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname," & "* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(CusCode) & " and RecIss=@RecIss Order By Rno"
        Else
            ' The single print covers only this voucher's rows: the same RefNo, RecIssNo, RecIss,
            ' year code and date, without adjustment rows, ordered by Rno.
            CurRefNo = "select isnull((select CusName from " & MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubProName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname," & "* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@Yc and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
        End If
        cmd = New SqlCommand(CurRefNo, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@Yc", Trim(Yc))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        ' rs now drives the row loop. No other command runs on TranCon until the loop ends, which
        ' keeps this reader alive. The date lookup inside the loop goes through MainCon instead.
        rs = cmd.ExecuteReader()

        ' ISSPrint.txt under SKCurDir is created fresh on each call. The Finally block closes it
        ' even if a query or a conversion fails partway. In that case the error leaves the method
        ' before the batch that prints the file is started.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        ' RecIss 'R', compared trimmed and in upper case, titles the voucher RECEIPT. Any other
        ' value, including blank, titles it ISSUE.
        If UCase(Trim(RecIss)) = "R" Then
            CurRefNo = "RECEIPT"
        Else
            CurRefNo = "ISSUE"
        End If
        ' The title is centred in about 34 characters between printer escape sequences. For
        ' RECEIPT the pad is (34 - 7) / 2 = 13.5, which Format turns into a whole count before
        ' CInt reads it.
        PrintLine(1, Chr(27) & "!" & " " & Space(CInt(Format((34 - Len(Trim(CurRefNo))) / 2, "0"))) & Trim(CurRefNo) & Chr(27) & "!" & Chr(2))
        ' R is set to 0 before the loop so that the party name, the optional date line and the
        ' column heading print only above the first row.
        R = 0
        TotVat = 0
        CstPer = 0
        MekCharge = 0
        OthAmt = 0
        CurRefNo = ""
        ' CurRefNo was just emptied, so this writes only the escape codes around a single space,
        ' giving a spacer line under the title.
        PrintLine(1, Chr(27) & "!" & " " & Trim(CurRefNo) & Chr(27) & "!" & Chr(2))
        ' Each DPurchase row prints one item line, then optional lines in this order: rate and
        ' amount, less weight, wastage, making, hallmark, other charges and remarks.
        Do While rs.Read = True
            ' These per-row figures are zeroed so that a NULL column in this row reads as 0 rather
            ' than carrying over the previous row's value.
            OldMety = 0
            TotAmount = 0
            TotPWeight = 0
            TotNet = 0
            TotWeight = 0
            HmCharge = 0
            Amt = 0
            OthCharge = 0
            OldRate = 0
            CusCode = 0

            ' CusCode is overwritten by every row. After the loop it holds the last row's party,
            ' and every balance query below uses that party.
            If rs.Item("cuscode") Is DBNull.Value = False Then CusCode = Val(rs.Item("cuscode") & "")

            If R = 0 Then
                ' The party name comes from the Customer lookup, which the query already wraps in
                ' isnull, and is padded or cut to 60 characters.
                Vat = LSet(IIf(rs.Item("PName") & "" = "", "", rs.Item("PName")), 60)
                PrintLine(1, Vat)
                PrintLine(1, "")
                ' The date line shows the row date and, when uptime is present, the updated date
                ' with the hour and minute of uptime.
                If rs.Item("Rdate") Is DBNull.Value = False Then Vat = Format(rs.Item("Rdate"), "dd/MMM/yyyy")
                LSet(Vat = IIf(Trim(Vat) = "", "", Format(rs.Item("rdate"), "dd/MMM/yyyy")), 12)
                If rs.Item("uptime") Is DBNull.Value = False Then Narr = Format(rs.Item("updated"), "dd/MMM/yyyy") & "  " & Format(rs.Item("uptime"), "HH:mm")
                LSet(Narr = IIf(Trim(Narr) = "", "", Trim(Narr)), 12)
                ' The date line prints only when the RECISSPRINTDATE row of paramcontrol has
                ' Paramtext equal to 'Y'. A missing row or any other text leaves it out. This
                ' lookup runs through SKDATA on MainCon, not on TranCon.
                CurRefNo = "select * from paramcontrol where paramcode='RECISSPRINTDATE'"
                rs1 = SKDATA(CurRefNo, MainCon)
                If rs1.Read = True Then
                    If IIf(rs1.Item("Paramtext") & "" = "", "", rs1.Item("Paramtext")) = "Y" Then
                        PrintLine(1, "Date : " & Vat & Space(30) & Narr)
                    End If
                End If
                ' The rule and headings mark four columns: details, weight or amount, touch, and
                ' pure weight or amount. The item lines below are padded to fall under them.
                PrintLine(1, "------------------------------------------------------------------")
                PrintLine(1, "Details                               Wt/Amt     Touch      Wt/Amt")
                PrintLine(1, "------------------------------------------------------------------")
            End If

            ' Item columns have fixed widths: name 32, one space, weight 11, purity 10 and pure
            ' weight 12. Changing any width shifts every column to its right.
            Vat = Trim(rs.Item("proname") & "")
            Vat = LSet(IIf(Trim(Vat) = "", "", Trim(Vat)), 32)

            If rs.Item("Rate") Is DBNull.Value = False Then Itemcode = IIf(rs.Item("Rate") = 0, "", Format(rs.Item("Rate"), "0.00"))
            Itemcode = RSet(Trim(Itemcode), 9)

            ' Zero values print as blanks rather than 0.000, so an item with no weight leaves its
            ' column empty.
            If rs.Item("Weight") Is DBNull.Value = False Then Narr = IIf(rs.Item("Weight") = 0, "", Format(rs.Item("Weight"), "0.000"))
            Narr = RSet(Trim(Narr), 11)

            If rs.Item("Purity") Is DBNull.Value = False Then Itemcode = IIf(rs.Item("Purity") = 0, "", Format(rs.Item("Purity"), "0.00"))
            Itemcode = RSet(Trim(Itemcode), 10)

            ' The pure weight goes in the last column, formatted to three decimals and
            ' right-aligned in 12 characters.
            If rs.Item("PureWeight") Is DBNull.Value = False Then Npoint = IIf(rs.Item("PureWeight") = 0, "", Format(rs.Item("PureWeight"), "0.000"))
            Npoint = RSet(Trim(Npoint), 12)

            ' Metal codes 'T' and 'D' are printed by pieces and are labelled Stone and Diamond in
            ' the tables below. Every other metal keeps its pure weight in TotAmount here.
            If Trim(CStr(rs.Item("Metal") & "")) <> "T" And Trim(CStr(rs.Item("Metal") & "")) <> "D" Then
                If rs.Item("pureweight") Is DBNull.Value = False Then TotAmount = Format(rs.Item("pureweight"), "0.000")
            End If

            PMCharge = 0

            ' Each Format call rounds the value to three places before it is stored back as a
            ' number. The rate is rounded to two places.
            If rs.Item("ThreadWeight") Is DBNull.Value = False Then OldRate = Format(rs.Item("ThreadWeight"), "0.000")
            If rs.Item("LessWeight") Is DBNull.Value = False Then OldMety = Format(rs.Item("Lessweight"), "0.000")
            If rs.Item("Wastage") Is DBNull.Value = False Then TotPWeight = Format(rs.Item("Wastage"), "0.000")

            If rs.Item("Makcharge") Is DBNull.Value = False Then TotWeight = Format(rs.Item("Makcharge"), "0.000")
            If rs.Item("Hallmark") Is DBNull.Value = False Then HmCharge = Format(rs.Item("Hallmark"), "0.000")
            If rs.Item("Others") Is DBNull.Value = False Then OthCharge = Format(rs.Item("Others"), "0.000")
            If rs.Item("Amount") Is DBNull.Value = False Then Amt = Format(rs.Item("Amount"), "0.000")
            If rs.Item("rate") Is DBNull.Value = False Then PMCharge = Format(rs.Item("rate"), "0.00")
            ' When a row has less weight, wastage or thread weight, the pure weight is left off
            ' the first item line. It appears instead on the less-weight or wastage line, so it
            ' prints only once per row.
            If Val(OldMety) <> 0 Or Val(TotPWeight) <> 0 Or Val(OldRate) <> 0 Then Npoint = ""

            ' For metal items, name, weight, purity and pure weight share one line.
            If Trim(CStr(rs.Item("Metal") & "")) <> "T" And Trim(CStr(rs.Item("Metal") & "")) <> "D" Then
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
                ' A nonzero rate adds a second line with 'Rate @' and the rate, then the row
                ' amount. For example, rate 6000.00 and amount 15000.00 print 'Rate @ 6000.00'
                ' padded to 15 characters, then 15000.00 right-aligned in 12.
                If Val(PMCharge) <> 0 Then
                    Vat = LSet("Amount", 32)
                    Narr = ""
                    If rs.Item("Rate") Is DBNull.Value = False Then Narr = IIf(rs.Item("Rate") = 0, "", Format(rs.Item("Rate"), "0.00"))
                    Vat = LSet("Rate @ " & Trim(Narr), 15)

                    If rs.Item("Amount") Is DBNull.Value = False Then Narr = IIf(rs.Item("Amount") = 0, "", Format(rs.Item("Amount"), "0.00"))
                    Narr = RSet(Trim(Narr), 12)

                    Itemcode = RSet("", 10) : Npoint = ""
                    Npoint = RSet(Trim(Npoint), 12)
                    PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
                End If
            Else
                ' Stone and diamond rows print the product name alone, then a detail line under
                ' it.
                If rs.Item("proname") Is DBNull.Value = False Then Vat = Trim(rs.Item("proname"))
                Vat = LSet(IIf(Trim(Vat) = "", "", Trim(Vat)), 32)
                PrintLine(1, Vat)

                ' The detail line starts with the PCg value in brackets and the piece count to one
                ' decimal, cut to 11 characters. The rate with a leading '*' follows,
                ' right-aligned in 10. For example, 2 pieces at rate 500 give '2.0' and '*500.00'.
                Narr = "(" & Trim(CStr(rs.Item("PCg") & "")) & ") "
                If rs.Item("Pieces") Is DBNull.Value = False Then Narr = Narr & IIf(rs.Item("Pieces") = 0, "", Format(rs.Item("Pieces"), "0.0"))
                Vat = LSet(Trim(Narr), 11)

                If rs.Item("Rate") Is DBNull.Value = False Then Narr = IIf(rs.Item("Rate") = 0, "", "*" & Format(rs.Item("Rate"), "0.00"))
                Vat = Vat & RSet(Trim(Narr), 10)

                If rs.Item("Amount") Is DBNull.Value = False Then Narr = IIf(rs.Item("Amount") = 0, "", Format(rs.Item("Amount"), "0.00"))
                Narr = RSet(Trim(Narr), 12)

                ' The amount and the pure weight close the stone or diamond line. The pure weight
                ' is placed directly under the touch column here, because Npoint is blank.
                If rs.Item("PureWeight") Is DBNull.Value = False Then Itemcode = IIf(rs.Item("PureWeight") = 0, "", Format(rs.Item("PureWeight"), "0.000"))
                Itemcode = RSet(Itemcode, 10) : Npoint = ""
                Npoint = RSet(Trim(Npoint), 12)
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
            End If

            ' TotVat totals the gross weight of metal rows only. Stone and diamond weights stay
            ' out of the Total line.
            If Trim(CStr(rs.Item("Metal") & "")) <> "T" And Trim(CStr(rs.Item("Metal") & "")) <> "D" Then
                If rs.Item("weight") Is DBNull.Value = False Then TotVat = Val(TotVat) + Val(Format(rs.Item("weight"), "0.000"))
            End If

            ' CstPer totals pure weight only for metal rows without a rate. For example, gold rows
            ' of 10.000 and 5.000 pure, where only the second has a rate, give (P) 10.000.
            If Trim(CStr(rs.Item("Metal") & "")) <> "T" And Trim(CStr(rs.Item("Metal") & "")) <> "D" And Val(PMCharge) = 0 Then
                If rs.Item("pureweight") Is DBNull.Value = False Then CstPer = Val(CstPer) + Val(Format(rs.Item("pureweight"), "0.000"))
            End If

            ' The less weight is read into Narr first, because the label built next embeds it.
            If rs.Item("LessWeight") Is DBNull.Value = False Then Narr = IIf(rs.Item("LessWeight") = 0, "", Format(rs.Item("LessWeight"), "0.000"))
            Narr = RSet(Trim(Narr), 14)

            Vat = LSet("", 38)
            ' This line prints when less weight or thread weight is nonzero. It shows 'L_Wt:' with
            ' the less weight and, if present, '+' and the thread weight, for example
            ' 'L_Wt:0.500+0.200'. The net weight follows, then the pure weight, unless a wastage
            ' line will carry it.
            If Val(OldMety) <> 0 Or Val(OldRate) <> 0 Then
                Vat = LSet("L_Wt:" & Trim(Narr) & IIf(Val(rs.Item("ThreadWeight") & "") = 0, "", "+" & Format(Val(rs.Item("ThreadWeight") & ""), "0.000")), 38)
                If rs.Item("NetWeight") Is DBNull.Value = False Then Narr = IIf(rs.Item("NetWeight") = 0, "", Format(rs.Item("NetWeight"), "0.000"))
                Narr = RSet(Trim(Narr), 14)

                Itemcode = ""
                Itemcode = RSet(Trim(Itemcode), 10)

                If rs.Item("PureWeight") Is DBNull.Value = False Then Npoint = IIf(rs.Item("PureWeight") = 0, "", Format(rs.Item("PureWeight"), "0.000"))
                Npoint = RSet(Trim(Npoint), 14)

                ' With wastage present, the pure weight is held back here so that it prints once,
                ' on the wastage line.
                If Val(TotPWeight) <> 0 Then Npoint = ""
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)

            End If

            ' The wastage line appears only for a nonzero Wastage. Its basis is the first nonzero
            ' of percent, per piece, fixed and per gram, marked '%', '/P', '/F' or '/G'. For
            ' example, WasPer 0 and WasPcs 0.250 give '0.250 /P'.
            If Val(CStr(rs.Item("Wastage") & "")) <> 0 Then
                Vat = LSet("Wastage :", 38)

                If rs.Item("WasPer") Is DBNull.Value = False Then Narr = IIf(rs.Item("WasPer") = 0, "", Format(rs.Item("WasPer"), "0.00") & "  %")
                If Trim(Narr) = "" Then If rs.Item("WasPcs") Is DBNull.Value = False Then Narr = IIf(rs.Item("WasPcs") = 0, "", Format(rs.Item("WasPcs"), "0.000") & " /P")
                If Trim(Narr) = "" Then If rs.Item("Wasfix") Is DBNull.Value = False Then Narr = IIf(rs.Item("Wasfix") = 0, "", Format(rs.Item("Wasfix"), "0.000") & " /F")
                If Trim(Narr) = "" Then If rs.Item("WasGM") Is DBNull.Value = False Then Narr = IIf(rs.Item("WasGM") = 0, "", Format(rs.Item("WasGM"), "0.000") & " /G")
                ' Label and basis are cut to 21 characters. The wastage weight and the pure weight
                ' then fill the weight and pure columns.
                Vat = LSet("Wast : " & Trim(Narr), 21)

                If rs.Item("Wastage") Is DBNull.Value = False Then Narr = IIf(rs.Item("Wastage") = 0, "", Format(rs.Item("Wastage"), "0.000"))
                Narr = RSet(Trim(Narr), 14)

                Itemcode = RSet("", 10)

                If rs.Item("PureWeight") Is DBNull.Value = False Then Npoint = IIf(rs.Item("PureWeight") = 0, "", Format(rs.Item("PureWeight"), "0.000"))
                Npoint = RSet(Trim(Npoint), 14)
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
            End If

            ' Making follows the same order of bases as wastage, formatted to two decimals. The
            ' charge goes in the weight or amount column, and the pure column is left blank.
            If Val(CStr(rs.Item("MakCharge") & "")) <> 0 Then
                Vat = LSet("Mak  : ", 38)
                Narr = ""

                If rs.Item("McPer") Is DBNull.Value = False Then Narr = IIf(rs.Item("McPer") = 0, "", Format(rs.Item("McPer"), "0.00") & "  %")
                If Trim(Narr) = "" Then If rs.Item("McPcs") Is DBNull.Value = False Then Narr = IIf(rs.Item("McPcs") = 0, "", Format(rs.Item("McPcs"), "0.00") & " /P")
                If Trim(Narr) = "" Then If rs.Item("Mcfix") Is DBNull.Value = False Then Narr = IIf(rs.Item("Mcfix") = 0, "", Format(rs.Item("Mcfix"), "0.00") & " /F")
                If Trim(Narr) = "" Then If rs.Item("McGM") Is DBNull.Value = False Then Narr = IIf(rs.Item("McGM") = 0, "", Format(rs.Item("McGM"), "0.00") & " /G")
                Narr = RSet(Trim(Narr), 14)

                ' The 'MC' label and basis are cut to 21 characters, matching the wastage line, so
                ' both charges line up.
                Vat = LSet("MC   : " & Trim(Narr), 21)
                If rs.Item("MakCharge") Is DBNull.Value = False Then Narr = IIf(rs.Item("MakCharge") = 0, "", Format(rs.Item("MakCharge"), "0.00"))
                Narr = RSet(Trim(Narr), 14)

                Itemcode = RSet("", 10)
                Npoint = RSet("", 14)
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
            End If


            ' Hallmark repeats the making pattern. Its label is padded to 38 characters instead of
            ' 21, so its charge prints further right than the wastage and making figures.
            If Val(CStr(rs.Item("Hallmark") & "")) <> 0 Then
                Vat = LSet("Hallmark :" & Trim(Narr), 38)

                If rs.Item("HMPer") Is DBNull.Value = False Then Narr = IIf(rs.Item("HMPer") = 0, "", Format(rs.Item("HMPer"), "0.00") & "  %")
                If Trim(Narr) = "" Then If rs.Item("HMPcs") Is DBNull.Value = False Then Narr = IIf(rs.Item("HMPcs") = 0, "", Format(rs.Item("HMPcs"), "0.00") & " /P")
                If Trim(Narr) = "" Then If rs.Item("HMfix") Is DBNull.Value = False Then Narr = IIf(rs.Item("HMfix") = 0, "", Format(rs.Item("HMfix"), "0.00") & " /F")
                If Trim(Narr) = "" Then If rs.Item("HMGM") Is DBNull.Value = False Then Narr = IIf(rs.Item("HMGM") = 0, "", Format(rs.Item("HMGM"), "0.00") & " /G")
                Narr = RSet(Trim(Narr), 14)

                Vat = LSet("HM   : " & Trim(Narr), 38)

                If rs.Item("Hallmark") Is DBNull.Value = False Then Narr = IIf(rs.Item("Hallmark") = 0, "", Format(rs.Item("Hallmark"), "0.00"))
                Narr = RSet(Trim(Narr), 14)

                Itemcode = RSet("", 10)
                Npoint = RSet("", 14)
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
            End If


            ' Other charges print their amount, then up to 60 characters of othRemarks on a
            ' separate line when that text is not blank.
            If Val(CStr(rs.Item("Others") & "")) <> 0 Then
                Vat = LSet("OTHER: ", 38)
                If rs.Item("others") Is DBNull.Value = False Then Narr = IIf(rs.Item("others") = 0, "", Format(rs.Item("others"), "0.00"))
                Narr = RSet(Trim(Narr), 14)

                Itemcode = RSet("", 10)
                Npoint = RSet("", 14)
                PrintLine(1, Vat & Space(1) & Narr & Itemcode & Npoint)
                CrWtPL = ""
                If rs.Item("othRemarks") Is DBNull.Value = False Then CrWtPL = rs.Item("othRemarks")
                If Trim(CrWtPL) <> "" Then PrintLine(1, Mid(Trim(CrWtPL), 1, 60))
            End If

            ' Making and other charges are summed over all printed rows. The adjustment block
            ' after the loop uses these totals in its money total.
            MekCharge = Val(MekCharge) + Val(TotWeight)
            OthAmt = Val(OthAmt) + Val(OthCharge)

            CrWtPL = ""
            If rs.Item("Remarks") Is DBNull.Value = False Then CrWtPL = rs.Item("Remarks")
            ' Row remarks print on their own line, cut to 66 characters.
            If Trim(CrWtPL) <> "" Then PrintLine(1, Mid(Trim(CrWtPL), 1, 66))
            ' Raising R after the first row stops the party name and heading from printing again.
            R = R + 1
        Loop
        PrintLine(1, "------------------------------------------------------------------")
        ' The Total line shows the summed gross weight and, after '(P)', the summed pure weight.
        ' For example, metal rows of 10.000 and 4.500 gross give 14.500.
        Vat = LSet("Total", 32)
        Narr = RSet(Format(Val(TotVat), "0.000"), 11)
        Npoint = RSet("(P) " & Format(Val(CstPer), "0.000"), 22)
        PrintLine(1, Vat & Space(1) & Narr & Npoint)

        ' The voucher's adjustment row, with adjflag 'A', supplies a pure weight and a rate to
        ' turn into money. Only the first such row is read. If there is none, the whole block is
        ' skipped.
        CurRefNo = "select * from DPurchase D with (nolock) where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@Yc and isnull(de,'')<>'Y' and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' "
        cmd = New SqlCommand(CurRefNo, TranCon)
        cmd.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        cmd.Parameters.AddWithValue("@Yc", Trim(Yc))
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        rs = cmd.ExecuteReader()
        If rs.Read = True Then
            TotWastage = 0
            If rs.Item("pureweight") Is DBNull.Value = False Then TotWastage = Format(rs.Item("pureweight"), "0.000")
            ' The pure weight counts as positive for a receipt row and negative otherwise. For
            ' example, 2.500 on an issue row becomes -2.500.
            TotWastage = IIf(rs.Item("RecIss") & "" = "R", Val(TotWastage), Val(TotWastage) * -1)
            If rs.Item("rate") Is DBNull.Value = False Then NewRec = Format(rs.Item("rate"), "0.00")
            ' NewRec is kept as text right-aligned in 15 characters for printing. Val skips the
            ' leading spaces when it is multiplied below. A NULL rate prints as 0.00.
            NewRec = RSet(Format(Val(NewRec), "0.00"), 15)

            ' AmtChk is weight times rate, rounded to one decimal. For example, 2.500 received at
            ' 6000.00 gives 15000.0.
            AmtChk = Format(Val(TotWastage) * Val(NewRec), "0.0")

            ' Every value needed from rs is placed into this query text before cmd1 reopens
            ' TranCon and so ends rs. The query sums the party's earlier entries dated on or
            ' before this row with a lower RefNo. Amount counts blank ConvertString by RecIss
            ' (receipt plus, issue minus), 'WR' the other way round, 'WC' like blank, and other
            ' codes not at all. For example, a blank receipt of 1000 and a 'WR' receipt of 300
            ' give 700.
            CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(De,'')<>'Y' and  cuscode=" & Val(rs.Item("cuscode")) & " and rdate<='" & CDate(rs.Item("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(rs.Item("refno"))
            cmd1 = New SqlCommand(CurRefNo, TranCon)
            If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
            cmd1.Connection.Open()
            cmd1.ExecuteNonQuery()
            rs1 = cmd1.ExecuteReader

            ' Weight counts only 'WC', 'WR' and 'CW' rows, receipts plus and issues minus. That
            ' balance prints first, right-aligned in 15 characters after 25 spaces, followed by a
            ' rule.
            If rs1.Read = True Then
                If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
                Vat = RSet(Trim(Vat), 15)
                PrintLine(1, Space(25) & Vat)
                PrintLine(1, Space(25) & "---------------")

                ' Below the earlier balance come the adjustment weight, the rate line and the
                ' converted amount, so the print shows the balance, the weight converted and its
                ' money value in sequence.
                Vat = RSet(Format(Val(TotWastage), "0.000"), 15)
                PrintLine(1, Space(25) & Vat)
                PrintLine(1, Space(18) & "Rate * " & NewRec)
                PrintLine(1, Space(25) & "---------------")
                Vat = RSet(Format(Val(AmtChk), "0.00"), 15)
                PrintLine(1, Space(25) & Vat)
                ' Making and other charges print only when positive. The total then adds them to
                ' AmtChk, for example 15000.00 + 500.00 + 0 = 15500.00, and prints only when that
                ' sum is not zero.
                If Val(MekCharge) > 0 Then Vat = RSet(Format(Val(MekCharge), "0.00"), 15) : PrintLine(1, Space(18) & "Making " & Vat)
                If Val(OthAmt) > 0 Then Vat = RSet(Format(Val(OthAmt), "0.00"), 15) : PrintLine(1, Space(18) & "Others " & Vat)

                If Val(OthAmt) + Val(MekCharge) + Val(AmtChk) <> 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    Vat = RSet(Format(Val(Val(OthAmt) + Val(MekCharge) + Val(AmtChk)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & Vat)
                End If
            End If
        End If

        PrintLine(1, "------------------------------------------------------------------")
        '**************Main For Gold
        CurAmt = 0
        PurVat = 0
        ' PurVat is the party's purity as a fraction, for example 92 gives 0.92. A NULL purity
        ' reads as 100, so issue weights below then pass unchanged.
        CurRefNo = "select isnull(Purity,100) Purity from AcHeadMaster with (nolock) where cuscode=" & Val(CusCode)
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        ' PurVat is set to 1 after the query runs, so a party with no AcHeadMaster row also
        ' divides by 1.
        PurVat = 1
        If rs1.Read = True Then
            If rs1.Item("purity") Is DBNull.Value = False Then PurVat = rs1.Item("purity") / 100
        End If

        CurOpnQty = 0
        Vat = ""
        Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' The gold opening starts from OpeningBal rows with project code 4 and metal 'G'. Receipts
        ' add and issues subtract, for amount and pure weight alike.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='G' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            ' Both figures are kept as text in Vat and Narr, so that the next query can add its
            ' sums onto them through Val.
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        ' Gold DPurchase rows dated before this date, on any voucher, are added to the opening.
        ' The amount rule matches the adjustment balance above. For weight, issue rows of 'WC',
        ' 'WR' and 'CW' are divided by PurVat and rounded to three places before being subtracted,
        ' for example 9.200 issued at PurVat 0.92 counts as -10.000.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<'" & Rdate.ToString("dd/MMM/yyyy") & "' and metal='G' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        ' A SUM with no GROUP BY returns one row even when nothing matches, so Read succeeds here.
        ' A zero or NULL total simply adds nothing.
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            ' Val reads the padded text back, so OpnWt and OpnAmt hold OpeningBal plus earlier
            ' DPurchase totals as numbers.
            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = ""
        Narr = ""
        ' Gold receipts for the current period are all of this party's receipt rows on this date,
        ' not only this voucher's rows.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='G' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        PrintLine(1, "")
        ' Gold figures print with their sign reversed. For example, an opening weight of 12.500
        ' prints as -12.500. The tables for the other metals print their figures unchanged.
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Gold               Weight         Amount" & Chr(27) & "!" & Chr(1))
        PrintLine(1, "------------------------------------------------------------------")
        Vat = RSet(Format(Val(OpnWt) * -1, "0.000"), 15)
        Narr = RSet(Format(Val(OpnAmt) * -1, "0.00"), 15)
        HeadText = LSet("Opening", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
        Vat = RSet(Format(Val(CurWt) * -1, "0.000"), 15)
        Narr = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        HeadText = LSet("Receipt", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
        ' Receipts are folded into the opening here. This frees CurWt and CurAmt for the issue
        ' query, and the closing becomes opening plus receipts plus issues.
        OpnWt = OpnWt + CurWt : OpnAmt = OpnAmt + CurAmt : CurWt = 0 : CurAmt = 0

        '****************Issue For Gold
        Vat = ""
        Narr = ""
        ' Issues use the same sums restricted to RecIss 'I' rows of this date for this party, so
        ' their signs follow the same ConvertString rules.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='G' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            ' CurWt and CurAmt now hold only the day's gold issues. The receipts were already
            ' added into OpnWt and OpnAmt.
            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        Vat = RSet(Format(Val(CurWt) * -1, "0.000"), 15)
        Narr = RSet(Format(Val(CurAmt) * -1, "0.00"), 15)
        HeadText = LSet("ISSUE", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
        ' Closing is opening plus receipts plus issues, with the sign reversed like the rows
        ' above. For example, 12.500 + 3.000 - 5.000 = 10.500 prints as -10.500.
        Vat = RSet(Format((Val(OpnWt) + Val(CurWt)) * -1, "0.000"), 15)
        Narr = RSet(Format((Val(OpnAmt) + Val(CurAmt)) * -1, "0.00"), 15)
        HeadText = LSet("Closing", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
        PrintLine(1, "------------------------------------------------------------------")
        ' The gold closing amount joins CurOpnQty before the sign is reversed, so the grand total
        ' uses the unreversed value.
        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '****************Main For Silver
        Vat = "" : Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' Silver and the later metals differ from gold. The opening adds DPurchase rows dated on
        ' or before this date with a lower RefNo, and the current figure is this voucher alone
        ' rather than the whole day.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='S' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        ' The same ConvertString and PurVat rules as for gold apply, limited to metal 'S'.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='S' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = "" : Narr = ""
        ' The current figure covers only this voucher: same date, RefNo, year code, RecIss and
        ' RecIssNo, with metal 'S'.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@Yc and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='S' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        cmd1.Parameters.AddWithValue("@Yc", Trim(Yc))
        cmd1.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        ' The silver table prints only when its opening or current weight or amount is nonzero, so
        ' a party with no silver activity gets no silver block.
        If (Val(OpnWt) <> 0 Or Val(OpnAmt) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Silver             Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
            ' The silver opening and Rec/Iss rows print zeros as 0.000 and 0.00. Its closing row,
            ' and every row of the platinum, diamond, stone and other tables, print blanks for
            ' zero.
            Vat = RSet(Format(Val(OpnWt), "0.000"), 15)
            Narr = RSet(Format(Val(OpnAmt), "0.00"), 15)
            HeadText = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(Format(Val(CurWt), "0.000"), 15)
            Narr = RSet(Format(Val(CurAmt), "0.00"), 15)
            HeadText = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(OpnWt) + Val(CurWt) = 0, "", Format(Val(OpnWt) + Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) + Val(CurAmt) = 0, "", Format(Val(OpnAmt) + Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        ' Silver's opening plus current amount is added to the grand total whether or not its
        ' table printed. When the table is skipped, both amounts are zero.
        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '****************Main For Platinum
        Vat = ""
        Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' Platinum repeats the silver steps with metal 'P'.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='P' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = "" : Narr = ""
        ' The platinum current figure is again limited to this voucher's RefNo, year code, RecIss
        ' and RecIssNo on this date.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@Yc and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='P' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        cmd1.Parameters.AddWithValue("@Yc", Trim(Yc))
        cmd1.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        ' The platinum table has no blank lines between its rows, unlike the silver, diamond,
        ' stone and other tables, so it prints shorter.
        If (Val(OpnWt) <> 0 Or Val(OpnAmt) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Platinum           Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
            Vat = RSet(IIf(Val(OpnWt) = 0, "", Format(Val(OpnWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) = 0, "", Format(Val(OpnAmt), "0.00")), 15)
            HeadText = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            Vat = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            Vat = RSet(IIf(Val(OpnWt) + Val(CurWt) = 0, "", Format(Val(OpnWt) + Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) + Val(CurAmt) = 0, "", Format(Val(OpnAmt) + Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
        End If

        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '**************Main For Diamond
        Vat = ""
        Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' Diamond repeats the silver steps with metal 'D'.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='D' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = "" : Narr = ""
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@Yc and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='D' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        cmd1.Parameters.AddWithValue("@Yc", Trim(Yc))
        cmd1.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        ' The diamond table prints under the same nonzero test as silver.
        If (Val(OpnWt) <> 0 Or Val(OpnAmt) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Diamond            Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
            Vat = RSet(IIf(Val(OpnWt) = 0, "", Format(Val(OpnWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) = 0, "", Format(Val(OpnAmt), "0.00")), 15)
            HeadText = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(OpnWt) + Val(CurWt) = 0, "", Format(Val(OpnWt) + Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) + Val(CurAmt) = 0, "", Format(Val(OpnAmt) + Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '***************Main For Stone
        Vat = ""
        Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' Stone repeats the silver steps with metal 'T'.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "  and metal='T' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = "" : Narr = ""
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@Yc and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='T' "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        cmd1.Parameters.AddWithValue("@Yc", Trim(Yc))
        cmd1.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        If (Val(OpnWt) <> 0 Or Val(OpnAmt) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Stone              Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
            Vat = RSet(IIf(Val(OpnWt) = 0, "", Format(Val(OpnWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) = 0, "", Format(Val(OpnAmt), "0.00")), 15)
            HeadText = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(OpnWt) + Val(CurWt) = 0, "", Format(Val(OpnWt) + Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) + Val(CurAmt) = 0, "", Format(Val(OpnAmt) + Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '***************Main For Others 
        Vat = ""
        Narr = ""
        OpnWt = 0
        OpnAmt = 0
        CurWt = 0
        CurAmt = 0
        HeadText = ""
        ' Others takes every metal code outside G, S, P, D and T, including NULL or blank.
        ' Together the six tables therefore cover every metal code.
        CurRefNo = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader()
        If rs1.Read = True Then
            If rs1.Item("Weight") Is DBNull.Value = False Then Vat = Format(rs1.Item("Weight"), "0.000")
            If rs1.Item("Amount") Is DBNull.Value = False Then Narr = Format(rs1.Item("Amount"), "0.00")
        End If
        rs1.Close()

        ' Earlier entries for the others group use the same date and lower-RefNo limits as silver.
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate<='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(RefNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = Format(Val(Vat) + Val(IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))), "0.000")
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = Format(Val(Narr) + Val(IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))), "0.00")
            Narr = RSet(IIf(Val(Narr) = 0, "", Trim(Narr)), 15)

            OpnWt = Val(Vat) : OpnAmt = Val(Narr) : HeadText = LSet("Opening", 10)
        End If

        Vat = "" : Narr = ""
        CurRefNo = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PurVat) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PurVat) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(CusCode) & " and rdate='" & Rdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(RefNo) & " and yearcontrol=@Yc and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        cmd1 = New SqlCommand(CurRefNo, TranCon)
        cmd1.Parameters.AddWithValue("@Yc", Trim(Yc))
        cmd1.Parameters.AddWithValue("@RecIss", Trim(RecIss))
        If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
        cmd1.Connection.Open()
        cmd1.ExecuteNonQuery()
        rs1 = cmd1.ExecuteReader
        If rs1.Read = True Then
            If rs1.Item("weight") Is DBNull.Value = False Then Vat = IIf(rs1.Item("weight") = 0, "", Format(rs1.Item("weight"), "0.000"))
            Vat = RSet(Trim(Vat), 15)
            If rs1.Item("amount") Is DBNull.Value = False Then Narr = IIf(rs1.Item("amount") = 0, "", Format(rs1.Item("amount"), "0.00"))
            Narr = RSet(Trim(Narr), 15)

            CurWt = Val(Vat) : CurAmt = Val(Narr) : HeadText = LSet("Current", 10)
        End If

        If (Val(OpnWt) <> 0 Or Val(OpnAmt) <> 0) Or Val(CurWt) <> 0 Or Val(CurAmt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Others             Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")
            Vat = RSet(IIf(Val(OpnWt) = 0, "", Format(Val(OpnWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) = 0, "", Format(Val(OpnAmt), "0.00")), 15)
            HeadText = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(CurWt) = 0, "", Format(Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(CurAmt) = 0, "", Format(Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            Vat = RSet(IIf(Val(OpnWt) + Val(CurWt) = 0, "", Format(Val(OpnWt) + Val(CurWt), "0.000")), 15)
            Narr = RSet(IIf(Val(OpnAmt) + Val(CurAmt) = 0, "", Format(Val(OpnAmt) + Val(CurAmt), "0.00")), 15)
            HeadText = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Narr & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        ' After this addition CurOpnQty holds the sum of the closing amounts of all six tables.
        CurOpnQty += Val(OpnAmt) + Val(CurAmt)
        '***************************************************
        If Val(CurOpnQty) <> 0 Then
            PrintLine(1, "")
            Vat = RSet(IIf(Val(CurOpnQty) = 0, "", Format(Val(CurOpnQty), "0.00")), 25)
            HeadText = LSet("Total Amount   ", 15)
            PrintLine(1, Chr(27) & "!" & Chr(14) & HeadText & Vat & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If

        ' These escape-wrapped spacer lines leave blank space above the row of sign-off captions.
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        ' CurRefNo is emptied again so the next printed line is only escape codes around a space.
        CurRefNo = ""
        PrintLine(1, Chr(27) & "!" & " " & Trim(CurRefNo) & Chr(27) & "!" & Chr(2))
        PrintLine(1, "   Prepared         Checked         Recommand         Authorised  ")
        PrintLine(1, "------------------------------------------------------------------")
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        ' The file ends with this escape sequence. The batch passes it to the printer unchanged
        ' together with the rest.
        PrintLine(1, Chr(27) & "i")
        Finally
            ' Closing file 1 here writes out all of ISSPrint.txt before the batch reads it.
            FileClose(1)
        End Try

        ' SKPrint.Bat is written only when it does not exist, so any existing batch is kept as it
        ' is. The generated batch copies ISSPrint.txt to the Prn device and exits.
        If Dir(SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns without waiting, so this method can finish before
        ' printing is done.
        Shell("""" & SKCurDir & "\SKPrint.Bat""")
    End Sub
End Class
