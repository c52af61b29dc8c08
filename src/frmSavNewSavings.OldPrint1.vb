' Prints one savings receipt from the keys in Print.txt: the bill number, receipt issue number,
' RecIss value, year control and receipt date. These keys select a SavTran row, joined to its
' customer and carrying running weight and amount totals, which is written to sksav.txt.
' PrintFormat picks one of two layouts, and within each, compcode picks the printer set-up lines,
' shop header, body layout and trailing blank lines. File number 1 serves Print.txt, sksav.txt and
' SKSav.Bat in turn, so each must be closed before the next open. SKSav.Bat is created if absent
' and then run through Shell to send sksav.txt to the printer, while errors meet one handler that
' retries on error 55 and otherwise shows the error text.
#Region " Imports "

Imports System.Data.SqlClient

#End Region
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the receipt keys from Print.txt and looks up the matching savings receipt with its
    ''' running totals. It writes the receipt to sksav.txt in the layout chosen by PrintFormat and
    ''' compcode, then sends it to the printer through SKSav.Bat.
    ''' </summary>
    Private Sub OldPrint1()
        ' The Do loop exists only for retrying. When the handler at L4 sees run-time error 55 (a
        ' file number already open), it closes file number 1 and runs the whole body again from
        ' the start. Any other outcome leaves the loop.
        Do
            ' Because On Error sits inside the loop, the handler is set again at the start of
            ' every pass. A run-time error anywhere in the body jumps straight to L4: reading
            ' Print.txt, opening the connection, running the query, converting a field or writing
            ' a file.
            On Error GoTo L4

            Dim str As String
            ' A local declared inside a loop body keeps its value from one pass to the next unless
            ' it has an initializer. BillNo is the only local here whose declaration resets it, to
            ' 0, on a retry. The others are reset by the assignments below or carry over.
            Dim BillNo As Double = 0
            Dim recissno As Double
            Dim BillDate, Yearctrl As String
            ' Billdt1 holds the date as parsed from the fifth line of Print.txt. billdt is the
            ' same date with any time of day removed, and only billdt is used in the query.
            Dim Billdt1, billdt As Date
            Dim tmp1 As Integer
            ' These hold field text taken from the row and padded or cut to fixed widths. Each
            ' layout branch rebuilds them from the same columns before printing.
            Dim tmp10, tmp11, tmp12, tmp13, tmp16, tmp17, tmp19 As String
            Dim tmp20, tmp22, tmp23, tmp25 As String
            ' tmp26 holds the receipt weight and tmp27 the running total weight. Having no
            ' initializer, they keep their values across passes of the Do loop, which matters when
            ' weight or totwt is null.
            Dim tmp26, tmp27 As Double
            ' Rs is the rate text, bb the bracketed amount text, bno the remarks, ff the cheque
            ' number, o one address line, ad the instalment count and temp25 the area shown after
            ' the name.
            Dim Rs, ad, bb, bno, ff, o, temp25 As String
            Dim SqlCmd As SqlCommand
            ' rsBillDet is Nothing until ExecuteReader returns. Every rsBillDet!column lookup
            ' below reads the current row of that reader.
            Dim rsBillDet As SqlDataReader = Nothing

            ' These three are cleared by hand because, as loop locals without initializers, they
            ' would otherwise carry a previous pass's values into a retry. In that case a shorter
            ' Print.txt would reuse old keys. BillDate and Yearctrl become empty parameters and
            ' billdt becomes the default Date.
            billdt = Nothing
            BillDate = ""
            Yearctrl = ""
            ' File number 1 is used for Print.txt, then sksav.txt, then SKSav.Bat. Each must be
            ' closed before the next FileOpen, or that open fails with error 55.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
            ' tmp1 counts the lines read so far and decides which key the current line fills. It
            ' is set to 0 here so that a retry starts again with the bill number.
            tmp1 = 0
            ' Only the first five lines of Print.txt are used, in fixed order: bill number,
            ' receipt issue number, the RecIss value, year control, then the receipt date. Any
            ' further lines are read and ignored.
            While Not EOF(1)
                tmp1 = tmp1 + 1
                ' LineInput returns the next line of Print.txt without its line ending. The line
                ' is kept in ap and then split according to tmp1.
                ap = LineInput(1)

                If tmp1 = 1 Then
                    ' Each value is the text after the first colon. A line without a colon makes
                    ' InStr return 0, so Mid starts at 1 and the whole line is taken. Assigning
                    ' non-numeric text to a Double throws, which goes to L4 and ends in a message
                    ' box.
                    BillNo = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                ElseIf tmp1 = 2 Then
                    ' recissno is a Double, so the text after the colon is converted to a number
                    ' here. Spaces around it are accepted by that conversion, so a value of " 42"
                    ' becomes 42.
                    recissno = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                ElseIf tmp1 = 3 Then
                    ' Despite the variable name, this third value is what is bound to @RecIss
                    ' below.
                    BillDate = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                ElseIf tmp1 = 4 Then
                    ' Yearctrl stays text. It is trimmed only when it is bound to @YearCtrl, so
                    ' spaces after the colon do not stop a match.
                    Yearctrl = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                ElseIf tmp1 = 5 Then
                    ' Billdt1 is a Date, so the text after the colon is parsed as a date using the
                    ' current culture. Text that does not parse raises an error that goes to L4.
                    Billdt1 = Mid(ap, InStr(1, ap, ":", vbBinaryCompare) + 1)
                    ' The date is formatted to text and converted back, which drops any time of
                    ' day. If Print.txt has fewer than five lines, billdt keeps the default Date
                    ' value and the recdate filter matches no row.
                    billdt = Billdt1.ToString("dd/MMM/yyyy")
                End If
            End While
            ' Print.txt must be closed here, because the next FileOpen on number 1 is for
            ' sksav.txt.
            FileClose(1)
            ' TotWt and TotAmt are running totals for this savings number and scheme. They add the
            ' SavTran and SavTranL rows dated up to and including this receipt's date, leaving out
            ' rows whose de is 'Y'. For example, 1000 and 500 paid earlier in SavTran, 2000 in
            ' SavTranL and this receipt's 1000 give TotAmt 4500. Each isnull keeps a table with no
            ' matching rows from turning the whole sum into NULL.
            str = "select S.Cell,s.cusname,s.add1,s.area,s.city," & _
                "isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName," & _
                "(select top 1 JDate from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y') JDate," & _
                "(select DueBonus from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode) DueBonus," & _
                "(select No_Ins from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode) SavMon," & _
                "isnull((select schemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName," & _
                "isnull((select sum(isnull(Weight,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=@CusCode and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+" & _
                "isnull((select sum(isnull(Weight,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=@CusCode and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotWt," & _
                "isnull((select sum(isnull(Amount,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=@CusCode and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+" & _
                "isnull((select sum(isnull(Amount,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=@CusCode and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotAmt," & _
                "* from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.tcuscode where refno=" & Val(BillNo) & " and RecIssNo=" & Val(recissno) & " and RecIss=@RecIss and yearcontrol=@YearCtrl and isnull(d.de,'')<>'Y' and recdate='" & billdt.ToString("dd/MMM/yyyy") & "'"
            ' The bill number and receipt issue number are joined into the SQL text through Val,
            ' which turns each Double into plain digits: 125 gives refno=125. The receipt date
            ' goes in as a quoted dd/MMM/yyyy literal. Only RecIss, YearCtrl and CusCode are sent
            ' as parameters. The command runs on TranCon, while the customer, operator and scheme
            ' tables are reached through the database named by MAINDB.
            SqlCmd = New SqlCommand(str, TranCon)
            ' Trim removes spaces left after the colon in Print.txt, so "RecIss: X" matches a
            ' stored RecIss of "X". AddWithValue types each parameter from its .NET value, so both
            ' are sent as strings.
            SqlCmd.Parameters.AddWithValue("@RecIss", Trim(BillDate))
            SqlCmd.Parameters.AddWithValue("@YearCtrl", Trim(Yearctrl))
            ' @CusCode only narrows the running totals. The receipt row itself is found by refno,
            ' RecIssNo, RecIss, yearcontrol and recdate.
            SqlCmd.Parameters.AddWithValue("@CusCode", savCode)
            With SqlCmd
                ' ConnectionState.Closed is 0, so any other state counts as True and the
                ' connection is closed first. Open on a connection that is not closed throws.
                If .Connection.State Then .Connection.Close()
                ' Opening here ties rsBillDet to TranCon. The connection has to stay open while
                ' the field lookups below read the row.
                .Connection.Open()
                ' ExecuteReader returns a forward-only reader positioned before the first row, and
                ' Read moves to that row. The query's * adds every column of SavTran and of the
                ' customer table after the computed columns. These include amount, weight, rate,
                ' no_ins, chqno, chqdate, remarks, Flag, UpTime, doorno and the address fields.
                rsBillDet = .ExecuteReader
            End With

            ' Only the first matching row is printed. If the keys match more than one row, the
            ' others are not read.
            If rsBillDet.Read Then

                ' OpenMode.Output empties sksav.txt first, so each receipt replaces the previous
                ' one.
                FileOpen(1, SKCurDir & "\sksav.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' PrintFormat 1 prints plain text lines. Any other value selects the second layout
                ' below, which sets the page length and prints most body lines in double-strike.
                If PrintFormat = 1 Then
                    ' These shop codes get no printer set-up lines here. This list must stay in
                    ' step with the one at the end of this branch, where the same codes get no
                    ' trailing blank lines.
                    If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or _
                        UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRRV0" Or _
                        UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or _
                        UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then

                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        ' SRR52 alone prints its whole receipt inside this set-up chain. It starts
                        ' with the same first three escape lines as the default set-up at the end
                        ' of the chain. It then prints one blank line, and not the three ESC jZ
                        ' lines and two blank lines that the default set-up prints.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, "")
                        ' Centring pads (39 - length) / 2 spaces on a 39-column line. The "/"
                        ' gives a Double, which Space rounds half to even. So 17 characters get 11
                        ' spaces, and 16 characters get 12 (11.5 rounds to 12).
                        PrintLine(1, Chr(27) + Chr(18) & Space((39 - Len("SAMPLE GOLD HOUSE")) / 2) & "SAMPLE GOLD HOUSE")
                        ' Applying the same formula, the 11-character town line gets (39 - 11) / 2
                        ' = 14 spaces and ends at column 25.
                        PrintLine(1, Space((39 - Len("SAMPLE TOWN")) / 2) & "SAMPLE TOWN")
                        ' The phone line is 31 characters, so it gets (39 - 31) / 2 = 4 spaces.
                        PrintLine(1, Space((39 - Len("Phone: 01234-567890, 9000000000")) / 2) & "Phone: 01234-567890, 9000000000")
                        ' Every rule line is 39 dashes. That width is the one the SRR52 centring
                        ' and the 39-column split of the bracketed amount text both assume.
                        PrintLine(1, "---------------------------------------")
                        ' recissno, savno and AMOUNT are converted straight to text, without & "".
                        ' A null in any of them raises a conversion error that ends at L4. LSet
                        ' pads with spaces on the right or cuts to the length given, so a receipt
                        ' number of 507 becomes "507" followed by 7 spaces.
                        tmp10 = LSet(rsBillDet!recissno, 10)
                        ' recdate is printed with a four-digit year and padded to 12. The cheque
                        ' date further down uses a two-digit year.
                        tmp11 = LSet(Format(rsBillDet!recdate, "dd/MMM/yyyy"), 12)
                        tmp12 = LSet(rsBillDet!savno, 15)
                        ' tmp17 keeps the amount as left-aligned text of width 12. The Amount
                        ' line, the payment mode lines and every Val test below start from this
                        ' string, so Val reads the number back from it: "1000" plus 8 spaces gives
                        ' 1000.
                        tmp17 = LSet(rsBillDet!AMOUNT, 12)
                        ' Appending "" turns a null name into empty text before LSet. Names over
                        ' 30 characters are cut.
                        tmp13 = LSet(rsBillDet!cusname & "", 30)
                        ' tmp19 right-aligns the same amount in 12 columns, so 1000 becomes 8
                        ' spaces followed by 1000.
                        tmp19 = RSet(rsBillDet!amount, 12)
                        tmp16 = LSet(rsBillDet!cashCountercode & "", 15)
                        tmp22 = LSet(rsBillDet!UPSTAFF & "", 20)
                        tmp23 = LSet(rsBillDet!node_id & "", 20)
                        tmp25 = LSet(rsBillDet!schemename & "", 30)
                        ' The receipt number and date share one line. A 9-character label, the
                        ' 10-character number, the 8-character " Date : " and the 12-character
                        ' date make exactly 39 columns.
                        PrintLine(1, "Rec No : " & tmp10 & " Date : " & tmp11)
                        PrintLine(1, "")
                        PrintLine(1, "Scheme : " & tmp25)
                        PrintLine(1, "---------------------------------------")
                        temp25 = Trim(rsBillDet!area & "")
                        ' The label, the padded name and " - " already take 9 + 30 + 3 = 42
                        ' characters, so the area text always starts past column 39.
                        PrintLine(1, "Name   : " & tmp13 & " - " & temp25)
                        PrintLine(1, "---------------------------------------")
                        ' ESC W 1 turns double-width on and ESC W 0 turns it off, so only the
                        ' value is widened. The 15-character savings number then spans 30 columns,
                        ' which with the 9-character label fills the 39-column line.
                        PrintLine(1, "Sav_No : " & Chr(27) & "W" & Chr(&H1) & tmp12 & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        ad = Space(10)
                        ' no_ins comes from the SavTran row. A null leaves the count blank, and
                        ' the padding added by LSet is removed again by Trim when printed.
                        If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                        PrintLine(1, "No_Inst: " & Chr(27) & "W" & Chr(&H1) & Trim(ad) & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        ' tmp17 keeps its padding inside the double-width codes, so the 12
                        ' characters take 24 columns after the 9-character label: 33 in all.
                        PrintLine(1, "Amount : " & Chr(27) & "W" & Chr(&H1) & tmp17 & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        ' The amount is taken as its absolute value, so a negative amount prints
                        ' in words without a sign. LSet to 78 cuts the bracketed words at 78
                        ' characters, so longer text loses its end, including the closing bracket.
                        ' The split at 39 is by column, not by word, so a word can break across
                        ' the two lines.
                        bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                        ' For example, 50 characters of bracketed text print as 39 on the first
                        ' line and the remaining 11 on the second.
                        If Len(Trim(bb)) > 39 Then
                            PrintLine(1, Mid(Trim(bb), 1, 39))
                            PrintLine(1, Mid(Trim(bb), 40))
                        Else
                            PrintLine(1, Trim(bb))
                        End If
                        If Not rsBillDet!weight Is DBNull.Value Then
                            tmp26 = rsBillDet!weight
                        End If
                        ' tmp26 is a Double, so the formatted, padded text is parsed straight back
                        ' to a number and the padding is lost. The weight is formatted again where
                        ' it is printed. A null weight leaves the value it already had, 0 on a
                        ' first pass, which skips the rate line.
                        tmp26 = LSet(Format(tmp26, "0.000"), 8)
                        ' Rs starts empty, so a null rate gives Val("") = 0, which is printed as
                        ' 0.00.
                        Rs = ""

                        If Not rsBillDet!rate Is DBNull.Value Then
                            Rs = rsBillDet!rate
                        End If
                        ' A rate of 5432.5 gives "5432.50" plus one space to fill 8. A rate of
                        ' 123456.78 formats to 9 characters and is cut to "123456.7".
                        Rs = LSet(Format(Val(Rs), "0.00"), 8)

                        ' The query wraps TotWt in isnull on both sums, so this column is never
                        ' null. tmp27 therefore always takes the running total weight of this row.
                        If Not rsBillDet!totwt Is DBNull.Value Then
                            tmp27 = rsBillDet!totwt
                        End If
                        ' tmp20 and ff start empty, so a null cheque date or cheque number prints
                        ' as spaces only.
                        tmp20 = "" : ff = ""
                        If Not rsBillDet!chqdate Is DBNull.Value Then
                            ' dd/MMM/yy uses the current culture's month abbreviation. The result
                            ' is then padded or cut to 10 below.
                            tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                        End If
                        tmp20 = LSet(tmp20, 10)
                        If Not rsBillDet!chqno Is DBNull.Value Then
                            ' chqno is assigned to a String, so a numeric column value becomes its
                            ' text form before it is padded to 15.
                            ff = rsBillDet!chqno
                        End If
                        ff = LSet(ff, 15)
                        bno = ""

                        If Not rsBillDet!remarks Is DBNull.Value Then
                            bno = rsBillDet!remarks
                        End If
                        ' Remarks are padded or cut to exactly 60 characters.
                        bno = LSet(bno, 60)


                        ' A nonzero weight prints the rate, weight and total weight. Otherwise the
                        ' running total amount is printed rounded to a whole number. With no
                        ' total, a blank line is printed, so the receipt keeps the same number of
                        ' lines.
                        If Val(tmp26) <> 0 Then
                            ' With Rs "5432.50 ", weight 2.5 and total weight 10, this prints
                            ' "Rate:5432.50  Wt:2.500 Tot: 10.000" followed by 4 spaces. The
                            ' double space comes from the padding in Rs.
                            PrintLine(1, "Rate:" & Rs & " Wt:" & Format(tmp26, "0.000") & " Tot: " & LSet(Format(tmp27, "0.000"), 10))
                        Else
                            If Val(Trim(rsBillDet!TotAmt & "")) <> 0 Then
                                ' Format "0" prints no decimal places, so a TotAmt of 4500 prints
                                ' "Total : 4500".
                                PrintLine(1, "Total : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0"))
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        ' This is the cheque number padded to 15 followed by the cheque date
                        ' padded to 10. When both are null, the line is 25 spaces.
                        PrintLine(1, ff & tmp20)
                        ' The rule line separates the payment details from the time and counter
                        ' line.
                        PrintLine(1, "---------------------------------------")

                        ' UpTime is formatted on a 24-hour clock. The counter code is joined by &
                        ' without Trim, so its stored spacing shows, and a null code prints
                        ' nothing before the dash. Pname is trimmed and is empty when no operator
                        ' matched, because the query gives '' in that case.
                        PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & rsBillDet!cashcountercode & "-" & Trim(rsBillDet!Pname & ""))
                        ' Remarks end the SRR52 receipt at their padded 60-character width, which
                        ' is wider than the 39-column lines above them.
                        PrintLine(1, bno)
                    ElseIf UCase(Trim(compcode)) = "SRRA7" Then
                        ' SRRA7 gets only the first escape line and two blank lines here. Its shop
                        ' header comes from the Select below.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, "")
                        PrintLine(1, "")
                    ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or _
                        UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or _
                        UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or _
                        UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or _
                        UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRB6" Then
                        ' This group gets the same short set-up as SRRA7, and the header for each
                        ' of its codes, if any, comes from the Select below.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, "")
                        PrintLine(1, "")
                    ElseIf UCase(Trim(compcode)) = "SRRD9" Then
                    Else
                        ' Any code not named in this chain, including an empty compcode, gets the
                        ' full eight-line set-up. That is the first escape line, two ESC j lines
                        ' with the same argument, three ESC jZ lines and two blank lines.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If

                    ' SRR52 printed its whole receipt above. Every other code gets the header
                    ' chosen below, if any, and then one of three body layouts. Codes not listed
                    ' in the Select, such as SRILJ and JJJJJ, print no shop header.
                    If UCase(Trim(compcode)) <> "SRR52" Then
                        ' Each header is centred by a fixed Space count chosen for its text, not
                        ' by the length formula used for SRR52, so a changed header text needs its
                        ' count changed by hand. A Case list lets several codes share one header.
                        Select Case UCase(Trim(compcode))
                            Case "SRR69"
                                PrintLine(1, Space(12) & "RUBY ORNAMENTS")
                                PrintLine(1, Space(11) & "Cell : 9000000001")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRR11"
                                PrintLine(1, Space(13) & "PEARL ORNAMENTS")
                                PrintLine(1, Space(5) & "No.12, Near Clock Tower,")
                                PrintLine(1, Space(8) & "Market Main Road,")
                                PrintLine(1, Space(5) & "Central Square, SAMPLE CITY - 600 001.")
                                PrintLine(1, Space(12) & "PH : 90000 00002")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRA7"
                                PrintLine(1, Space(10) & "STAR GOLD HOUSE")
                                PrintLine(1, Space(11) & "10, GARDEN ROAD,")
                                PrintLine(1, Space(12) & "EAST COLONY,")
                                PrintLine(1, Space(12) & "SAMPLE CITY - 600 007.")
                                PrintLine(1, Space(5) & "PH : 90000 00003, 90000 00004")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRB1", "SRRC4", "SRRB7"
                                PrintLine(1, Space(10) & "LOTUS GOLD HOUSE")
                                PrintLine(1, Space(8) & "5/1, Park Building,")
                                PrintLine(1, Space(12) & "North Street,")
                                PrintLine(1, Space(6) & "Sample Village - 600 502.")
                                PrintLine(1, Space(11) & "CELL : 90000 00005")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRB8", "SRRC7", "SRRD4", "SRRC9"
                                PrintLine(1, Space(10) & "SUNRISE ORNAMENTS")
                                PrintLine(1, Space(11) & "Lake View,")
                                PrintLine(1, Space(8) & "Temple Main Road,")
                                PrintLine(1, Space(11) & "SAMPLE CITY - 600 008.")
                                PrintLine(1, Space(10) & "CELL : 90000 00006")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRB2"
                                PrintLine(1, Space(10) & "SILVER LEAF ORNAMENTS")
                                PrintLine(1, Space(6) & "20/1, Hill Road,")
                                PrintLine(1, Space(6) & "Green Park, Sample City - 600 045.")
                                PrintLine(1, Space(11) & "CELL : 90000 00007")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRD8", "IIIII"
                                PrintLine(1, Space(14) & "CROWN ORNAMENTS")
                                PrintLine(1, Space(6) & "7/2/1, Trade Complex,")
                                PrintLine(1, Space(6) & "Temple Street,")
                                PrintLine(1, Space(9) & "Near City Hotel,")
                                PrintLine(1, Space(8) & "Sample Port - 600 002.")
                                PrintLine(1, Space(11) & "Ph : 0000 0000001")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRD9"
                                ' SRRD9 and SRRE1 both start their header with an escape line.
                                ' SRRD9 received no set-up lines above, so this is the first thing
                                ' it prints.
                                PrintLine(1, Chr(27) + "!  " & Chr(27) + "!" & Chr(2))
                                PrintLine(1, Space(9) & "GOLDEN TREE ORNAMENTS")
                                PrintLine(1, Space(8) & "1, MARKET STREET,")
                                PrintLine(1, Space(4) & "SAMPLE TOWN, SAMPLE DIST - 600 408.")
                                PrintLine(1, Space(11) & "Ph : 90000 00008")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRE5", "RRRRR"
                                PrintLine(1, Space(9) & "EMERALD ORNAMENTS")
                                PrintLine(1, Space(10) & "9, First Cross Street,")
                                PrintLine(1, Space(11) & "Sample City - 600 001.")
                                PrintLine(1, Space(4) & "Ph : 0000-0000001, 90000 00009")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRE1"
                                PrintLine(1, Chr(27) + "!  " & Chr(27) + "!" & Chr(2))
                                PrintLine(1, Space(13) & "OPAL ORNAMENTS")
                                PrintLine(1, Space(12) & "30, STATION ROAD,")
                                PrintLine(1, Space(6) & "WEST END, SAMPLE CITY - 600 003.")
                                PrintLine(1, Space(11) & "Ph : 90000 00010")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                            Case "SRRB6"
                                PrintLine(1, Space(12) & "JADE ORNAMENTS")
                                PrintLine(1, Space(8) & "NO.4, CANAL STREET,")
                                PrintLine(1, Space(11) & "Sample City - 600 001.")
                                PrintLine(1, Space(11) & "PH: 0000-0000002")
                                PrintLine(1, Space(4) & "CELL : 90000 00011, 90000 00012")
                                PrintLine(1, "---------------------------------------")
                                PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                                PrintLine(1, "---------------------------------------")
                        End Select
                        ' These values are built the same way as in the SRR52 block. A change to
                        ' how a receipt field is taken from the row has to be made in each copy.
                        tmp10 = LSet(rsBillDet!recissno, 10)
                        tmp11 = LSet(Format(rsBillDet!recdate, "dd/MMM/yyyy"), 12)
                        tmp12 = LSet(rsBillDet!savno, 15)
                        tmp17 = LSet(rsBillDet!AMOUNT, 12)
                        tmp13 = LSet(rsBillDet!cusname & "", 30)
                        tmp19 = RSet(rsBillDet!amount, 12)
                        tmp16 = LSet(rsBillDet!cashCountercode & "", 15)
                        tmp22 = LSet(rsBillDet!UPSTAFF & "", 20)
                        tmp23 = LSet(rsBillDet!node_id & "", 20)

                        tmp25 = LSet(rsBillDet!schemename & "", 30)
                        ' These codes get one field per line, and the running total amount and
                        ' payment mode are always printed. The rate block appears only for a
                        ' nonzero weight.
                        If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Then
                            ' Each field gets its own line here, so the receipt number and date no
                            ' longer share one 39-column line.
                            PrintLine(1, "Rec No : " & tmp10)
                            PrintLine(1, "Date   : " & tmp11)
                            PrintLine(1, "Scheme : " & tmp25)

                            PrintLine(1, "Name   : " & tmp13)

                            PrintLine(1, "Sav_No : " & tmp12)
                            ad = Space(10)
                            ' A no_ins of 12 prints "No_Ins : 12". Val lets stored text such as
                            ' "12 " read as 12, and text that does not start with digits gives 0.
                            If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                            PrintLine(1, "No_Ins : " & Trim(ad))
                            PrintLine(1, "Amount : " & tmp17)
                            ' This layout always prints the running total, with two decimals, even
                            ' when it is 0. A TotAmt of 4500 prints "Total  : 4500.00".
                            PrintLine(1, "Total  : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0.00"))
                            If Not rsBillDet!weight Is DBNull.Value Then
                                tmp26 = rsBillDet!weight
                            End If
                            tmp26 = LSet(Format(tmp26, "0.000"), 8)
                            Rs = ""

                            If Not rsBillDet!rate Is DBNull.Value Then
                                Rs = rsBillDet!rate
                            End If
                            Rs = LSet(Format(Val(Rs), "0.00"), 8)

                            If Not rsBillDet!totwt Is DBNull.Value Then
                                tmp27 = rsBillDet!totwt
                            End If

                            tmp20 = ""
                            ff = ""
                            If Not rsBillDet!chqdate Is DBNull.Value Then
                                tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                            End If
                            tmp20 = LSet(tmp20, 10)
                            If Not rsBillDet!chqno Is DBNull.Value Then
                                ff = rsBillDet!chqno
                            End If
                            ff = LSet(ff, 15)
                            bno = ""

                            If Not rsBillDet!remarks Is DBNull.Value Then
                                bno = rsBillDet!remarks
                            End If
                            bno = LSet(bno, 60)

                            ' With a nonzero weight, a second "Total  :" line follows the rate and
                            ' weight. That line holds the running total weight to three decimals,
                            ' so 10 prints as 10.000.
                            If Val(tmp26) <> 0 Then

                                PrintLine(1, "Rate   : " & Rs)
                                PrintLine(1, "Weight : " & Format(tmp26, "0.000"))
                                PrintLine(1, "Total  : " & LSet(Format(tmp27, "0.000"), 10))
                            End If
                            ' Trim undoes the 60-character padding, so an empty remark prints no
                            ' line.
                            If Trim(bno) <> "" Then PrintLine(1, "Remark : " & bno)
                            ' The rule line closes the receipt details before the payment mode
                            ' line.
                            PrintLine(1, "---------------------------------------")

                            ' Flag R prints as card, Q as cheque and O as online. Any other value,
                            ' including null or blank, prints as cash.
                            If UCase(Trim(rsBillDet!Flag & "")) = "R" Then
                                ' Each payment mode line repeats tmp17 with its padding, so the
                                ' amount starts right after the 9-character label.
                                PrintLine(1, "CARD   : " & tmp17)
                            ElseIf UCase(Trim(rsBillDet!Flag & "")) = "Q" Then
                                PrintLine(1, "CHEQUE : " & tmp17)
                            ElseIf UCase(Trim(rsBillDet!Flag & "")) = "O" Then
                                PrintLine(1, "ONLINE : " & tmp17)

                            Else
                                PrintLine(1, "CASH   : " & tmp17)
                            End If

                            ' The value passed to NoToWord comes from Val(tmp17), so any decimals
                            ' are kept: an amount text of "1000.50" passes 1000.5.
                            bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                            If Len(Trim(bb)) > 39 Then
                                PrintLine(1, Mid(Trim(bb), 1, 39))
                                PrintLine(1, Mid(Trim(bb), 40))
                            Else
                                PrintLine(1, Trim(bb))
                            End If
                            PrintLine(1, "---------------------------------------")

                            ' A null UpTime becomes "" here, so the time is left out and the line
                            ' starts with a space.
                            If Trim(rsBillDet!UpTime & "") <> "" Then
                                PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            Else
                                PrintLine(1, " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            End If
                            ' One blank line closes this layout before the trailing blank lines
                            ' that are chosen after all layouts.
                            PrintLine(1, "")
                        ElseIf UCase(Trim(compcode)) = "SRR11" Then
                            ' SRR11 prints the same fields, in the same order, as the
                            ' one-field-per-line group above. Only its closing lines differ.
                            PrintLine(1, "Rec No : " & tmp10)
                            PrintLine(1, "Date   : " & tmp11)
                            PrintLine(1, "Scheme : " & tmp25)
                            PrintLine(1, "Name   : " & tmp13)
                            PrintLine(1, "Sav_No : " & tmp12)
                            ad = Space(10)
                            If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                            PrintLine(1, "No_Ins : " & Trim(ad))
                            PrintLine(1, "Amount : " & tmp17)
                            PrintLine(1, "Total  : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0.00"))
                            If Not rsBillDet!weight Is DBNull.Value Then
                                tmp26 = rsBillDet!weight
                            End If
                            tmp26 = LSet(Format(tmp26, "0.000"), 8)
                            Rs = ""

                            If Not rsBillDet!rate Is DBNull.Value Then
                                Rs = rsBillDet!rate
                            End If
                            Rs = LSet(Format(Val(Rs), "0.00"), 8)

                            If Not rsBillDet!totwt Is DBNull.Value Then
                                tmp27 = rsBillDet!totwt
                            End If

                            tmp20 = ""
                            ff = ""
                            If Not rsBillDet!chqdate Is DBNull.Value Then
                                tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                            End If
                            tmp20 = LSet(tmp20, 10)
                            If Not rsBillDet!chqno Is DBNull.Value Then
                                ff = rsBillDet!chqno
                            End If
                            ff = LSet(ff, 15)
                            bno = ""

                            If Not rsBillDet!remarks Is DBNull.Value Then
                                bno = rsBillDet!remarks
                            End If
                            bno = LSet(bno, 60)

                            If Val(tmp26) <> 0 Then
                                PrintLine(1, "Rate   : " & Rs)
                                PrintLine(1, "Weight : " & Format(tmp26, "0.000"))
                                PrintLine(1, "Total  : " & LSet(Format(tmp27, "0.000"), 10))
                            End If
                            If Trim(bno) <> "" Then PrintLine(1, "Remark : " & bno)
                            PrintLine(1, "---------------------------------------")

                            If UCase(Trim(rsBillDet!Flag & "")) = "R" Then
                                PrintLine(1, "CARD   : " & tmp17)
                            ElseIf UCase(Trim(rsBillDet!Flag & "")) = "Q" Then
                                PrintLine(1, "CHEQUE : " & tmp17)
                            ElseIf UCase(Trim(rsBillDet!Flag & "")) = "O" Then
                                PrintLine(1, "ONLINE : " & tmp17)

                            Else
                                PrintLine(1, "CASH   : " & tmp17)
                            End If

                            bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                            If Len(Trim(bb)) > 39 Then
                                PrintLine(1, Mid(Trim(bb), 1, 39))
                                PrintLine(1, Mid(Trim(bb), 40))
                            Else
                                PrintLine(1, Trim(bb))
                            End If
                            PrintLine(1, "---------------------------------------")

                            If Trim(rsBillDet!UpTime & "") <> "" Then
                                PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            Else
                                PrintLine(1, " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            End If
                            ' SRR11 ends with a dot line and two blank lines. It is in the list
                            ' below that adds no trailing blank lines, so these are its last lines
                            ' before the closing escape line.
                            PrintLine(1, ".")
                            PrintLine(1, "")
                            PrintLine(1, "")
                        Else
                            ' Every code except SRR52, SRR11 and the one-field-per-line group uses
                            ' this compact layout. That includes SRR69, SRRA7, SRRB2, SRRD9,
                            ' SRRB6, the SRRB1 and SRRB8 groups and every unlisted code.
                            PrintLine(1, "Rec No : " & tmp10 & " Date : " & tmp11)
                            PrintLine(1, "")
                            PrintLine(1, "Scheme : " & tmp25)
                            PrintLine(1, "---------------------------------------")
                            PrintLine(1, "Name   : " & tmp13)
                            ' For these codes only the cell number follows the name. Every other
                            ' code in this layout prints three address lines, each cut or padded
                            ' to 39 columns.
                            If UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or _
                                UCase(Trim(compcode)) = "SRRB7" Then
                                ' The cell number is printed trimmed and only when it is not
                                ' blank.
                                If Trim(rsBillDet!Cell & "") <> "" Then PrintLine(1, "Cell   : " & Trim(rsBillDet!Cell & ""))
                                PrintLine(1, "---------------------------------------")
                            Else
                                ' doorno and add1 are joined with nothing between them.
                                o = LSet(rsBillDet!doorno & "" & Trim(rsBillDet!add1 & ""), 39)
                                ' Each address line is exactly 39 characters, padded at the right,
                                ' so a blank area or city still prints a line of spaces.
                                PrintLine(1, o)
                                o = LSet(rsBillDet!area & "", 39)
                                PrintLine(1, o)
                                o = LSet(rsBillDet!city & "", 39)
                                PrintLine(1, o)

                                If Trim(rsBillDet!Cell & "") <> "" Then PrintLine(1, "Cell   : " & Trim(rsBillDet!Cell & ""))
                                PrintLine(1, "---------------------------------------")

                            End If
                            ' The savings number is plain text here, unlike the double-width
                            ' version in the SRR52 block.
                            PrintLine(1, "Sav_No : " & tmp12)

                            ad = Space(10)
                            If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                            PrintLine(1, "No_Inst: " & Trim(ad))
                            PrintLine(1, "Amount : " & tmp17)

                            ' In this layout the bracketed amount text comes right after the
                            ' Amount line, before the rate or total line.
                            bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                            If Len(Trim(bb)) > 39 Then
                                PrintLine(1, Mid(Trim(bb), 1, 39))
                                PrintLine(1, Mid(Trim(bb), 40))
                            Else
                                PrintLine(1, Trim(bb))
                            End If
                            If Not rsBillDet!weight Is DBNull.Value Then
                                tmp26 = rsBillDet!weight
                            End If
                            tmp26 = LSet(Format(tmp26, "0.000"), 8)
                            Rs = ""

                            If Not rsBillDet!rate Is DBNull.Value Then
                                Rs = rsBillDet!rate
                            End If

                            Rs = LSet(Format(Val(Rs), "0.00"), 8)
                            If Not rsBillDet!totwt Is DBNull.Value Then
                                tmp27 = rsBillDet!totwt
                            End If
                            tmp20 = ""
                            ff = ""
                            bno = ""
                            If Not rsBillDet!chqdate Is DBNull.Value Then
                                tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                            End If
                            tmp20 = LSet(tmp20, 10)
                            If Not rsBillDet!chqno Is DBNull.Value Then
                                ff = rsBillDet!chqno
                            End If
                            ff = LSet(ff, 15)
                            If Not rsBillDet!remarks Is DBNull.Value Then
                                bno = rsBillDet!remarks
                            End If
                            bno = LSet(bno, 60)
                            ' The choice is the same as in the SRR52 body. A nonzero weight prints
                            ' the rate line, otherwise the running total prints with no decimals,
                            ' and when both are zero a blank line keeps the count.
                            If Val(tmp26) <> 0 Then
                                PrintLine(1, "Rate:" & Rs & " Wt:" & Format(tmp26, "0.000") & " Tot: " & LSet(Format(tmp27, "0.000"), 10))
                            Else
                                If Val(Trim(rsBillDet!TotAmt & "")) <> 0 Then
                                    PrintLine(1, "Total : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0"))
                                Else
                                    PrintLine(1, "")
                                End If

                            End If
                            ' The cheque number and date always take 25 columns, even when both
                            ' are empty.
                            PrintLine(1, ff & tmp20)
                            PrintLine(1, "---------------------------------------")
                            If Trim(rsBillDet!UpTime & "") <> "" Then
                                PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            Else
                                PrintLine(1, " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                            End If
                            ' Remarks close the compact layout at their 60-character width, with
                            ' no rule line after them.
                            PrintLine(1, bno)
                        End If
                    End If

                    ' This list must match the set-up check at the top of this branch. This group
                    ' gets no trailing blank lines.
                    If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or _
                        UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or _
                        UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRRV0" Or _
                        UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or _
                        UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then

                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        ' SRR52 gets eight blank lines after its receipt in this layout.
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Then

                    Else
                        ' SRRD9 gets 2 trailing blank lines and the remaining codes get 6.
                        If UCase(Trim(compcode)) = "SRRD9" Then
                            PrintLine(1, "")
                            PrintLine(1, "")
                        Else
                            ' Six blank lines end the receipt for every code not handled in the
                            ' branches above.
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                            PrintLine(1, "")
                        End If
                    End If
                    ' Every receipt in this layout ends with this escape line, written after its
                    ' trailing blank lines.
                    PrintLine(1, Chr(27) & "i")
                    ' Closing here completes sksav.txt before the batch file copies it. It also
                    ' frees file number 1 for SKSav.Bat.
                    FileClose(1)

                Else
                    ' ESC @ resets the printer to its default settings at the very start of the
                    ' second layout, before the page length and any other codes are sent.
                    PrintLine(1, Chr(27) & Chr(64))
                    ' ESC C n sets the page length in lines for the second layout.
                    PrintLine(1, Chr(27) & "C" & Chr(17))

                    ' Unlike the matching list in the first layout, SRR11 is absent here because
                    ' this layout prints it in its own branch below.
                    If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or _
                        UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRRV0" Or _
                        UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or _
                        UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then

                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        ' The SRR52 block here repeats its first-layout block line for line. It is
                        ' placed after the reset and page-length lines.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, "")
                        PrintLine(1, Chr(27) + Chr(18) & Space((39 - Len("SAMPLE GOLD HOUSE")) / 2) & "SAMPLE GOLD HOUSE")
                        PrintLine(1, Space((39 - Len("SAMPLE TOWN")) / 2) & "SAMPLE TOWN")
                        PrintLine(1, Space((39 - Len("Phone: 01234-567890, 9000000000")) / 2) & "Phone: 01234-567890, 9000000000")
                        PrintLine(1, "---------------------------------------")
                        tmp10 = LSet(rsBillDet!recissno, 10)
                        tmp11 = LSet(Format(rsBillDet!recdate, "dd/MMM/yyyy"), 12)
                        tmp12 = LSet(rsBillDet!savno, 15)
                        tmp17 = LSet(rsBillDet!AMOUNT, 12)
                        tmp13 = LSet(rsBillDet!cusname & "", 30)
                        tmp19 = RSet(rsBillDet!amount, 12)
                        tmp16 = LSet(rsBillDet!cashCountercode & "", 15)
                        tmp22 = LSet(rsBillDet!UPSTAFF & "", 20)
                        tmp23 = LSet(rsBillDet!node_id & "", 20)
                        tmp25 = LSet(rsBillDet!schemename & "", 30)
                        PrintLine(1, "Rec No : " & tmp10 & " Date : " & tmp11)
                        PrintLine(1, "")
                        PrintLine(1, "Scheme : " & tmp25)
                        PrintLine(1, "---------------------------------------")
                        temp25 = Trim(rsBillDet!area & "")
                        PrintLine(1, "Name   : " & tmp13 & " - " & temp25)
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, "Sav_No : " & Chr(27) & "W" & Chr(&H1) & tmp12 & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        ad = Space(10)
                        If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                        PrintLine(1, "No_Inst: " & Chr(27) & "W" & Chr(&H1) & Trim(ad) & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        PrintLine(1, "Amount : " & Chr(27) & "W" & Chr(&H1) & tmp17 & Chr(27) & "W" & vbNullChar)
                        PrintLine(1, "")
                        bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                        If Len(Trim(bb)) > 39 Then
                            PrintLine(1, Mid(Trim(bb), 1, 39))
                            PrintLine(1, Mid(Trim(bb), 40))
                        Else
                            PrintLine(1, Trim(bb))
                        End If
                        If Not rsBillDet!weight Is DBNull.Value Then
                            tmp26 = rsBillDet!weight
                        End If
                        tmp26 = LSet(Format(tmp26, "0.000"), 8)
                        Rs = ""

                        If Not rsBillDet!rate Is DBNull.Value Then
                            Rs = rsBillDet!rate
                        End If
                        Rs = LSet(Format(Val(Rs), "0.00"), 8)

                        If Not rsBillDet!totwt Is DBNull.Value Then
                            tmp27 = rsBillDet!totwt
                        End If
                        tmp20 = "" : ff = ""
                        If Not rsBillDet!chqdate Is DBNull.Value Then
                            tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                        End If
                        tmp20 = LSet(tmp20, 10)
                        If Not rsBillDet!chqno Is DBNull.Value Then
                            ff = rsBillDet!chqno
                        End If
                        ff = LSet(ff, 15)
                        bno = ""

                        If Not rsBillDet!remarks Is DBNull.Value Then
                            bno = rsBillDet!remarks
                        End If
                        bno = LSet(bno, 60)


                        If Val(tmp26) <> 0 Then
                            PrintLine(1, "Rate:" & Rs & " Wt:" & Format(tmp26, "0.000") & " Tot: " & LSet(Format(tmp27, "0.000"), 10))
                        Else
                            If Val(Trim(rsBillDet!TotAmt & "")) <> 0 Then
                                PrintLine(1, "Total : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0"))
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        PrintLine(1, ff & tmp20)
                        PrintLine(1, "---------------------------------------")

                        PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & rsBillDet!cashcountercode & "-" & Trim(rsBillDet!Pname & ""))
                        PrintLine(1, bno)
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
                        ' ESC SO prints the rest of this line double-width, so the 17 characters,
                        ' including the two leading spaces, take 34 columns.
                        PrintLine(1, Chr(27) & Chr(14) & "  PEARL ORNAMENTS")
                        ' The rest of the SRR11 header is printed at normal width, with the same
                        ' fixed Space counts as its first-layout header.
                        PrintLine(1, Chr(27) & Chr(18) & Space(5) & "No.12, Near Clock Tower,")
                        PrintLine(1, Space(8) & "Market Main Road,")
                        PrintLine(1, Space(5) & "Central Square, SAMPLE CITY - 600 001.")
                        PrintLine(1, Space(12) & "PH : 90000 00002")
                        PrintLine(1, "---------------------------------------")
                        ' The title uses the same double-width start. With its two leading spaces,
                        ' its 17 characters span 34 columns, like the shop name.
                        PrintLine(1, Chr(27) & Chr(14) & "  SAVINGS RECEIPT")
                        PrintLine(1, Chr(27) & Chr(18) & "---------------------------------------")
                        ' From here SRR11 prints the same fields and payment mode lines as its
                        ' first-layout branch. It ends with one blank line instead of a dot line
                        ' and two blanks.
                        tmp10 = LSet(rsBillDet!recissno, 10)
                        tmp11 = LSet(Format(rsBillDet!recdate, "dd/MMM/yyyy"), 12)
                        tmp12 = LSet(rsBillDet!savno, 15)
                        tmp17 = LSet(rsBillDet!AMOUNT, 12)
                        tmp13 = LSet(rsBillDet!cusname & "", 30)
                        tmp19 = RSet(rsBillDet!amount, 12)
                        tmp16 = LSet(rsBillDet!cashCountercode & "", 15)
                        tmp22 = LSet(rsBillDet!UPSTAFF & "", 20)
                        tmp23 = LSet(rsBillDet!node_id & "", 20)
                        tmp25 = LSet(rsBillDet!schemename & "", 30)
                        PrintLine(1, "Rec No : " & tmp10)
                        PrintLine(1, "Date   : " & tmp11)
                        PrintLine(1, "Scheme : " & tmp25)
                        PrintLine(1, "Name   : " & tmp13)
                        PrintLine(1, "Sav_No : " & tmp12)
                        ad = Space(10)
                        If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                        PrintLine(1, "No_Ins : " & Trim(ad))
                        PrintLine(1, "Amount : " & tmp17)
                        PrintLine(1, "Total  : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0.00"))
                        If Not rsBillDet!weight Is DBNull.Value Then
                            tmp26 = rsBillDet!weight
                        End If
                        tmp26 = LSet(Format(tmp26, "0.000"), 8)
                        Rs = ""

                        If Not rsBillDet!rate Is DBNull.Value Then
                            Rs = rsBillDet!rate
                        End If
                        Rs = LSet(Format(Val(Rs), "0.00"), 8)

                        If Not rsBillDet!totwt Is DBNull.Value Then
                            tmp27 = rsBillDet!totwt
                        End If

                        tmp20 = ""
                        ff = ""
                        bno = ""
                        If Not rsBillDet!chqdate Is DBNull.Value Then
                            tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                        End If
                        tmp20 = LSet(tmp20, 10)
                        If Not rsBillDet!chqno Is DBNull.Value Then
                            ff = rsBillDet!chqno
                        End If
                        ff = LSet(ff, 15)
                        If Not rsBillDet!remarks Is DBNull.Value Then
                            bno = rsBillDet!remarks
                        End If
                        bno = LSet(bno, 60)

                        If Val(tmp26) <> 0 Then
                            PrintLine(1, "Rate   : " & Rs)
                            PrintLine(1, "Weight : " & Format(tmp26, "0.000"))
                            PrintLine(1, "Total  : " & LSet(Format(tmp27, "0.000"), 10))
                        End If
                        If Trim(bno) <> "" Then PrintLine(1, "Remark : " & bno)
                        PrintLine(1, "---------------------------------------")

                        If UCase(Trim(rsBillDet!Flag & "")) = "R" Then
                            PrintLine(1, "CARD   : " & tmp17)
                        ElseIf UCase(Trim(rsBillDet!Flag & "")) = "Q" Then
                            PrintLine(1, "CHEQUE : " & tmp17)
                        ElseIf UCase(Trim(rsBillDet!Flag & "")) = "O" Then
                            PrintLine(1, "ONLINE : " & tmp17)
                        Else
                            PrintLine(1, "CASH   : " & tmp17)
                        End If

                        bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                        If Len(Trim(bb)) > 39 Then
                            PrintLine(1, Mid(Trim(bb), 1, 39))
                            PrintLine(1, Mid(Trim(bb), 40))
                        Else
                            PrintLine(1, Trim(bb))
                        End If
                        PrintLine(1, "---------------------------------------")

                        If Trim(rsBillDet!UpTime & "") <> "" Then
                            PrintLine(1, Format(rsBillDet!UpTime, "HH:mm:ss") & " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                        Else
                            PrintLine(1, " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & ""))
                        End If
                        PrintLine(1, "")
                    Else
                        ' Unlike the first layout, SRRA7, SRRD9 and the SRRB1 and SRRB8 groups
                        ' fall through to this full eight-line set-up too. SRRB2, SRRB6, SRRD8,
                        ' SRRE5, SRRE1, IIIII, RRRRR and JJJJJ also get it, because none of them
                        ' is in the list at the top of this chain.
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) + "j" & Chr(180))
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, Chr(27) & "jZ")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If

                    ' SRR52 and SRR11 printed complete receipts above. All other codes share this
                    ' body, and only SRR69 and SRR87 get a shop header first.
                    If UCase(Trim(compcode)) <> "SRR52" And UCase(Trim(compcode)) <> "SRR11" Then
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR87" Then
                            PrintLine(1, Space(12) & "RUBY ORNAMENTS")
                            PrintLine(1, Space(11) & "Cell : 9000000001")
                            ' The third header line is 12 spaces, where the first layout's SRR69
                            ' header prints a rule line.
                            PrintLine(1, Space(12) & "")
                            PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                            PrintLine(1, "---------------------------------------")
                        End If
                        ' Each branch prepares its own copy of the field values, so these are
                        ' built again from the same columns.
                        tmp10 = LSet(rsBillDet!recissno, 10)
                        tmp11 = LSet(Format(rsBillDet!recdate, "dd/MMM/yyyy"), 12)
                        tmp12 = LSet(rsBillDet!savno, 15)
                        tmp17 = LSet(rsBillDet!AMOUNT, 12)
                        tmp13 = LSet(rsBillDet!cusname & "", 30)
                        tmp19 = RSet(rsBillDet!amount, 12)
                        tmp16 = LSet(rsBillDet!cashCountercode & "", 15)
                        tmp22 = LSet(rsBillDet!UPSTAFF & "", 20)
                        tmp23 = LSet(rsBillDet!node_id & "", 20)
                        tmp25 = LSet(rsBillDet!schemename & "", 30)
                        ' ESC G starts double-strike and ESC H ends it, so each body line is
                        ' printed bold on its own.
                        PrintLine(1, Chr(27) & "GRec No : " & tmp10 & " Date : " & tmp11 & Chr(27) & "H")
                        PrintLine(1, "")
                        PrintLine(1, Chr(27) & "GScheme : " & tmp25 & Chr(27) & "H")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Chr(27) & "GName   : " & tmp13 & Chr(27) & "H")
                        PrintLine(1, "")
                        ' Address lines are always printed in this layout, each padded or cut to
                        ' 39 and wrapped in its own double-strike pair.
                        o = LSet(rsBillDet!doorno & "" & Trim(rsBillDet!add1 & ""), 39)
                        PrintLine(1, Chr(27) & "G" & o & Chr(27) & "H")
                        o = LSet(rsBillDet!area & "", 39)
                        PrintLine(1, Chr(27) & "G" & o & Chr(27) & "H")
                        o = LSet(rsBillDet!city & "", 39)
                        PrintLine(1, Chr(27) & "G" & o & Chr(27) & "H")
                        PrintLine(1, "---------------------------------------")
                        ' The savings number is printed plain, inside double-strike, with no
                        ' double-width codes.
                        PrintLine(1, Chr(27) & "GSav_No : " & tmp12 & Chr(27) & "H")
                        ad = Space(10)
                        If Not rsBillDet!no_ins Is DBNull.Value Then ad = LSet(Val(rsBillDet!no_ins), 10)
                        PrintLine(1, Chr(27) & "GNo_Inst: " & Trim(ad) & Chr(27) & "H")
                        PrintLine(1, Chr(27) & "GAmount : " & tmp17 & Chr(27) & "H")
                        ' The split at column 39 works as elsewhere, but each half gets its own
                        ' double-strike pair so that both halves print bold.
                        bb = LSet("(" & SKPer.NoToWord(IIf(Val(tmp17) < 0, Val(tmp17) * -1, Val(tmp17))) & ")", 78)
                        If Len(Trim(bb)) > 39 Then
                            PrintLine(1, Chr(27) & "G" & Mid(Trim(bb), 1, 39) & Chr(27) & "H")
                            PrintLine(1, Chr(27) & "G" & Mid(Trim(bb), 40) & Chr(27) & "H")
                        Else
                            PrintLine(1, Chr(27) & "G" & Trim(bb) & Chr(27) & "H")
                        End If
                        If Not rsBillDet!weight Is DBNull.Value Then
                            tmp26 = rsBillDet!weight
                        End If
                        tmp26 = LSet(Format(tmp26, "0.000"), 8)
                        Rs = ""

                        If Not rsBillDet!rate Is DBNull.Value Then
                            Rs = rsBillDet!rate
                        End If
                        Rs = LSet(Format(Val(Rs), "0.00"), 8)

                        If Not rsBillDet!totwt Is DBNull.Value Then
                            tmp27 = rsBillDet!totwt
                        End If
                        tmp20 = ""
                        ff = ""
                        bno = ""
                        If Not rsBillDet!chqdate Is DBNull.Value Then
                            tmp20 = Format(rsBillDet!chqdate, "dd/MMM/yy")
                        End If
                        tmp20 = LSet(tmp20, 10)
                        If Not rsBillDet!chqno Is DBNull.Value Then
                            ff = rsBillDet!chqno
                        End If
                        ff = LSet(ff, 15)
                        If Not rsBillDet!remarks Is DBNull.Value Then
                            bno = rsBillDet!remarks
                        End If
                        bno = LSet(bno, 60)
                        ' The same three-way choice as the compact layout, except that the rate
                        ' and total lines are bold. The blank line for a zero weight and zero
                        ' total is sent without codes.
                        If Val(tmp26) <> 0 Then
                            PrintLine(1, Chr(27) & "GRate:" & Rs & " Wt:" & Format(tmp26, "0.000") & " Tot: " & LSet(Format(tmp27, "0.000"), 10) & Chr(27) & "H")
                        Else
                            If Val(Trim(rsBillDet!TotAmt & "")) <> 0 Then
                                PrintLine(1, Chr(27) & "GTotal : " & Format(Val(Trim(rsBillDet!TotAmt & "")), "0") & Chr(27) & "H")
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        ' The cheque line keeps its 25 columns of padding inside the codes, so the
                        ' escape pair is sent even when both values are empty.
                        PrintLine(1, Chr(27) & "G" & ff & tmp20 & Chr(27) & "H")
                        ' With a blank UpTime, the bold line starts with a space before the
                        ' counter code, as the untimed line does in the other layouts.
                        If Trim(rsBillDet!UpTime & "") <> "" Then
                            PrintLine(1, Chr(27) & "G" & Format(rsBillDet!UpTime, "HH:mm:ss") & " " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & "") & Chr(27) & "H")
                        Else
                            PrintLine(1, Chr(27) & "G " & (rsBillDet!cashcountercode & "") & "-" & Trim(rsBillDet!Pname & "") & Chr(27) & "H")
                        End If
                        ' Remarks are the only body line in this layout printed without
                        ' double-strike.
                        PrintLine(1, bno)
                    End If

                    ' SRR11 is in this list, so in this layout it gets no trailing blank lines.
                    ' SRR52 gets 8 and every other code gets 6.
                    If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or _
                        UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRRV0" Or _
                        UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or _
                        UCase(Trim(compcode)) = "SRRA1" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then

                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    Else
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If
                    ' This is the same closing escape line as in the first layout, written after
                    ' the trailing blank lines.
                    PrintLine(1, Chr(27) & "i")
                    ' Closing here frees file number 1, which is reused for SKSav.Bat below.
                    FileClose(1)

                End If
            End If

            ' This line is reached whether a receipt was written or the query matched nothing.
            ' With no row, the loop ends before the batch file runs, sksav.txt keeps its earlier
            ' contents, and no message box appears because no error was raised.
            If Not rsBillDet.HasRows Then Exit Do
            ' The batch file is written only when it does not exist. An existing SKSav.Bat is
            ' reused as it is, so a changed SKCurDir or command takes effect only after that file
            ' is deleted.
            If Dir(SKCurDir & "\SKSav.Bat", vbNormal) = "" Then

                ' Output mode creates SKSav.Bat, holding the copy command and Exit.
                FileOpen(1, SKCurDir & "\SKSav.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' "type ... >Prn" copies the receipt file to the PRN device, so the escape codes
                ' reach the printer unchanged.
                PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
                ' Exit ends the command interpreter, so the minimized window that Shell opens
                ' closes once the copy is done.
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell returns without waiting for the batch to finish, so this method does not learn
            ' whether printing succeeded.
            Shell("""" & SKCurDir & "\SKSav.Bat""", AppWinStyle.MinimizedFocus)
' A run without error also falls through to this label with Err.Number 0, so it takes the Exit Do
' branch. Only error 55 goes round the loop again.
L4:
            ' FileClose(1) closes whichever file holds that number, Print.txt, sksav.txt or
            ' SKSav.Bat. The body then runs again from reading Print.txt and repeats the query.
            If Err.Number = 55 Then
                FileClose(1)
            Else
                ' Exit Do leaves the loop with Err still set from the error, if any. The message
                ' check after the loop reads that value.
                Exit Do
            End If
        Loop
        ' Err.Description is empty unless an error reached the handler, so the message box appears
        ' only for errors other than 55.
        If Err.Description <> "" Then MsgBox(Err.Description)
    End Sub
End Class
