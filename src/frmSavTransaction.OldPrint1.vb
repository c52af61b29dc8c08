' Builds a savings receipt for one stored transaction and sends it to the printer as plain text
' mixed with printer escape sequences. OldPrint1 reads five key values from Print.txt and uses
' them to look up the matching SavTran row, together with its customer, scheme and running totals.
' It then writes sksav.txt in a layout chosen by PrintFormat and by the compcode value, and
' finally runs a batch file that copies that text to the printer. Every file is opened in turn
' under file number 1, so each one is closed before the next is opened, and error 55 restarts the
' whole routine. The running totals filter on savCode, the same field Msf_DoubleClick fills from
' the SAVINGSCODE setting.
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs Print.txt in SKCurDir, plus compcode, PrintFormat, savCode, MAINDB and TranCon to be
    ''' set before the call. The output goes to SKCurDir\sksav.txt and from there to the printer
    ''' through SKSav.Bat. Nothing is returned; problems surface only as a message box.
    ''' </summary>
    Private Sub OldPrint1()
        Dim BillSeek As SqlClient.SqlDataReader
        Dim TrnComm As SqlClient.SqlCommand
        ' Holds the SQL text first; in the five-code heading block it is reused for the text being
        ' centred.
        Dim Temp As String
        ' Filled from the second line of Print.txt and used as the RecIssNo filter in the query,
        ' not as a running total.
        Dim Total As Double
        ' Filled from the first line of Print.txt and used as the refno filter in the query.
        Dim FormCode As Double
        ' Stays a Double throughout, so every padded string assigned to it is converted back to a
        ' number.
        Dim GrossWt As Double
        Dim StrPrint As String
        Dim Recid As String
        ' Filled from the fifth line of Print.txt and passed to the query as the receipt date.
        Dim Recdate As Date
        Dim RecDt As String
        Dim SavNo As String
        Dim CusName As String
        Dim NoIns As String
        ' Str is reused many times: for the operator code, the area, the amount-in-words text, the
        ' cheque number and address lines, each time overwritten before it is printed.
        Dim Str1, Str As String
        ' Receives the totwt column; like GrossWt it is numeric, so padding applied to it does not
        ' survive.
        Dim WtExch As Double
        Dim Rate As String
        Dim ord As Integer
        ' ChqNo first carries the fourth Print.txt value into the @YearControl parameter and is
        ' overwritten with the padded amount once a row is found.
        Dim chqdate, ChqNo, remark As String
        Dim REF As String
        Dim Schemename As String
        With Msf
' Target of the error-55 retry at L8; execution restarts here with the error handler re-armed.
PrintAgain:
            On Error GoTo L8
            ' The resets matter on a retry: a leftover reader would otherwise be closed again at
            ' L8, and leftover keys would feed the next query.
            BillSeek = Nothing
            Temp = ""
            FormCode = 0
            Recid = ""
            ChqNo = ""
            Recdate = Nothing
            Recid = ""
            ChqNo = ""
            ' Print.txt is read line by line under file number 1; a missing file raises an error
            ' that lands at L8 and is shown in a message box.
            FileOpen(1, SKCurDir & "\" & "Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
            ord = 0
            ' Only the first five lines are used; any further lines are read and ignored, and a
            ' file with fewer lines leaves the remaining keys at their reset values.
            Do While EOF(1) = False
                ord = ord + 1
                ' ap is not declared in this method; it holds the current Print.txt line.
                ap = LineInput(1)
                If ord = 1 Then
                    ' Takes everything after the first colon. For "X:125" InStr returns 2, so Mid
                    ' starts at 3 and gives "125". A line with no colon makes InStr return 0, so
                    ' Mid starts at 1 and the whole line is used. Text that is not numeric fails
                    ' the implicit conversion to Double and jumps to L8.
                    FormCode = Mid(ap, (InStr(1, ap, ":") + 1))
                ElseIf ord = 2 Then
                    Total = Mid(ap, (InStr(1, ap, ":") + 1))
                ElseIf ord = 3 Then
                    Recid = Mid(ap, (InStr(1, ap, ":") + 1))
                ElseIf ord = 4 Then
                    ChqNo = Mid(ap, (InStr(1, ap, ":") + 1))
                ElseIf ord = 5 Then
                    Dim d As Date
                    ' The text after the colon must parse as a date; otherwise the conversion
                    ' error goes to L8.
                    d = Mid(ap, (InStr(1, ap, ":") + 1))
                    ' The date is formatted as dd/MMM/yyyy text and converted back into a Date, so
                    ' any time of day in the file is dropped and only the day is kept.
                    Recdate = d.ToString("dd/MMM/yyyy")
                End If
            Loop
            ' File number 1 must be free again before sksav.txt is opened under the same number.
            FileClose(1)
            ' Picks the SavTran row matching refno, RecIssNo, RecIss, yearcontrol and recdate,
            ' skipping rows flagged de='Y', joined to the customer on tcuscode. TotWt and TotAmt
            ' add the weights and amounts of SavTran and SavTranL rows with CusCode equal to
            ' savCode, for the same SavNo and SchemeCode, up to and including this receipt's date.
            ' Each isnull turns an empty sum into 0, so a number missing from one table still adds
            ' up. The * brings in the transaction and customer columns the layouts read later,
            ' such as weight, rate, chqno, remarks, Flag and UpTime.
            Temp = "select S.Cell,s.cusname,s.add1,s.area,s.city,isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName,(select top 1 JDate from SavMaster where SavNo=D.SavNo and isnull(de,'')<>'Y') JDate,(select DueBonus from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode) DueBonus,(select No_Ins from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode) SavMon,isnull((select schemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName,isnull((select sum(isnull(Weight,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+isnull((select sum(isnull(Weight,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotWt,isnull((select sum(isnull(Amount,0)) from SavTran where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0)+isnull((select sum(isnull(Amount,0)) from SavTranL where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and recdate<=d.recdate),0) TotAmt,* from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.tcuscode where refno=" & Val(FormCode) & " and RecIssNo=" & Val(Total) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(d.de,'')<>'Y' and recdate=@RecDate"
            TrnComm = New SqlClient.SqlCommand(Temp, TranCon)
            ' The string keys go in as parameters after trimming; the two numeric keys are
            ' embedded through Val, so non-numeric text there becomes 0.
            TrnComm.Parameters.AddWithValue("@RecIss", Trim(Recid))
            TrnComm.Parameters.AddWithValue("@YearControl", Trim(ChqNo))
            ' The date is sent as dd/MMM/yyyy text, the same form Msf_DoubleClick embeds in its
            ' query.
            TrnComm.Parameters.AddWithValue("@RecDate", Recdate.ToString("dd/MMM/yyyy"))
            ' State is converted to Boolean, so any state other than Closed (0) makes the shared
            ' connection close before it is reopened for this reader.
            If TrnComm.Connection.State Then TrnComm.Connection.Close()
            TrnComm.Connection.Open()
            BillSeek = TrnComm.ExecuteReader
            ' Only the first matching row is printed. When no row matches, the method jumps to L8
            ' and shows no message, because no error is set.
            If BillSeek.Read Then
                ' Output mode recreates sksav.txt, so each receipt replaces the previous one.
                FileOpen(1, SKCurDir & "\" & "sksav.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' For these five codes, PrintFormat 2 prints a leading blank line and then jumps
                ' into the format-1 body at L11. As a result they always get the format-1 layout
                ' when PrintFormat is 1 or 2; any other PrintFormat sends them to the Else branch.
                If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                    If PrintFormat = 2 Then
                        PrintLine(1, "")
                        GoTo L11
                    End If
                End If
                ' PrintFormat 1 selects this layout for every code; any other value, apart from
                ' the five-code case above, goes to the Else branch at the end.
                If PrintFormat = 1 Then
L11:
                    ' This chain prints only the preamble: escape sequences and blank lines before
                    ' the heading. Codes in the first list and SRR11, SRRD9 and the five-code
                    ' group print nothing here. SRR52 prints its entire receipt in this chain.
                    If (UCase(Trim(compcode)) = "SRILJ") Or (UCase(Trim(compcode)) = "SRR69") Or (UCase(Trim(compcode)) = "SRR70") Or (UCase(Trim(compcode)) = "SRR87") Or (UCase(Trim(compcode)) = "SRR88") Or (UCase(Trim(compcode)) = "SRRAX") Or (UCase(Trim(compcode)) = "SRRAY") Or (UCase(Trim(compcode)) = "SRRV0") Or (UCase(Trim(compcode)) = "SRRAQ") Or (UCase(Trim(compcode)) = "SRRAR") Or (UCase(Trim(compcode)) = "SRRA0") Or (UCase(Trim(compcode)) = "SRRAZ") Or (UCase(Trim(compcode)) = "SRRA1") Or (UCase(Trim(compcode)) = "SRR84") Or (UCase(Trim(compcode)) = "SRRAL") Or (UCase(Trim(compcode)) = "SRRAM") Or (UCase(Trim(compcode)) = "SRR85") Then
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        ' SRR52 builds its complete receipt inside this branch and jumps to L2,
                        ' skipping both the shared heading chain and the shared field block.
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, "")
                        ' Centres text on the 39-character rule. An 11-character town line gives
                        ' (39 - 11) / 2 = 14 spaces. An odd difference gives a .5 value that the
                        ' implicit Integer conversion rounds to even, so 12.5 becomes 12.
                        PrintLine(1, Chr(27) & Chr(18) & Space(((39 - Len("BETA ORNAMENTS")) / 2)) & "BETA ORNAMENTS")
                        PrintLine(1, Space(((39 - Len("SAMPLE TOWN")) / 2)) & "SAMPLE TOWN")
                        PrintLine(1, Space(((39 - Len("Phone: 00000-000000, 0000000000")) / 2)) & "Phone: 00000-000000, 0000000000")
                        PrintLine(1, "---------------------------------------")
                        ' LSet pads or cuts each field to a fixed width, so a receipt number of
                        ' "57" becomes "57" followed by 8 spaces. NoIns holds the transaction
                        ' amount, not an instalment count.
                        Recid = LSet(BillSeek.Item("recissno"), 10)
                        RecDt = LSet(Format(BillSeek.Item("recdate"), "dd/MMM/yyyy"), 12)
                        SavNo = LSet(BillSeek.Item("savno"), 15)
                        NoIns = LSet(BillSeek.Item("AMOUNT"), 12)
                        CusName = LSet(BillSeek.Item("cusname") & "", 30)
                        ChqNo = RSet(BillSeek.Item("amount"), 12)
                        chqdate = LSet(BillSeek.Item("cashCountercode") & "", 15)
                        Str = LSet(BillSeek.Item("UPSTAFF") & "", 20)
                        REF = LSet(BillSeek.Item("node_id") & "", 20)
                        Schemename = LSet(BillSeek.Item("schemename") & "", 30)
                        PrintLine(1, "Rec No : " & Recid & " Date : " & RecDt)
                        PrintLine(1, "")
                        PrintLine(1, "Scheme : " & Schemename)
                        PrintLine(1, "---------------------------------------")
                        Str = Trim(BillSeek.Item("area") & "")
                        PrintLine(1, "Name   : " & CusName & " - " & Str)
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, "Sav_No : " & Chr(27) & "W" & Chr(1) & SavNo & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        StrPrint = Space(10)
                        ' A null no_ins column prints as blank; otherwise Val drops any
                        ' non-numeric tail before it is padded to 10 characters.
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Inst: " & Chr(27) & "W" & Chr(1) & Trim(StrPrint) & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        PrintLine(1, "Amount : " & Chr(27) & "W" & Chr(1) & NoIns & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        ' The absolute amount is passed to SKPer.NoToWord and wrapped in
                        ' parentheses. LSet to 78 characters cuts anything longer, and text over
                        ' 39 characters is split across two lines. For example, 50 characters
                        ' print as 39 and then 11.
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        ' A null weight leaves GrossWt at its previous value, which is 0 on a
                        ' first pass.
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        ' The padded text is converted straight back to Double, so only the value
                        ' remains: "2.500   " becomes 2.5, and it is reformatted with three
                        ' decimals when printed.
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        ' Rate stays a string, so its padding is kept: a rate of 5000 becomes
                        ' "5000.00 ", and a null rate gives "0.00    ".
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        ' Because WtExch is numeric, a total of 10 prints as "10" rather than
                        ' "10.000" wherever WtExch is concatenated.
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        ' The cheque date and cheque number are padded to 10 and 15 characters, so
                        ' the later line keeps its columns even when either is blank.
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        ' A nonzero weight prints rate, weight and total weight on one line. With
                        ' rate 5000, weight 2.5 and totwt 10 the line is "Rate:5000.00  Wt:2.500
                        ' Tot: 10". Otherwise the TotAmt total is shown rounded to whole units, or
                        ' a blank line when that is also zero.
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate:" & Rate & " Wt:" & Format(GrossWt, "0.000") & " Tot: " & WtExch)
                        Else
                            If Val(Trim(BillSeek.Item("TotAmt") & "")) <> 0 Then
                                PrintLine(1, "Total : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0"))
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        ' Cheque number first, then cheque date, each in its padded width.
                        PrintLine(1, Str & str1)
                        PrintLine(1, "---------------------------------------")
                        ' The footer is the update time, the cash counter code and the operator
                        ' name from PName. This layout formats UpTime without checking it for
                        ' empty.
                        PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "-" & Trim(BillSeek.Item("Pname") & ""))
                        PrintLine(1, remark)
                        ' Skips straight to the trailer at L2, since the receipt is already
                        ' complete.
                        GoTo L2
                    ElseIf UCase(Trim(compcode)) = "SRRA7" Then
                        ' SRRA7 sends one escape sequence and two blank lines, then still gets its
                        ' own heading below.
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, "")
                        PrintLine(1, "")
                    ElseIf (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9") Or (UCase(Trim(compcode)) = "SRRB1") Or (UCase(Trim(compcode)) = "SRRC4") Or (UCase(Trim(compcode)) = "SRRB7") Or (UCase(Trim(compcode)) = "SRRB2") Or (UCase(Trim(compcode)) = "SRRD8") Or (UCase(Trim(compcode)) = "SRRE5") Or (UCase(Trim(compcode)) = "SRRE1") Or (UCase(Trim(compcode)) = "IIIII") Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") Or (UCase(Trim(compcode)) = "SRRB6") Then
                        ' These codes share a short preamble but take different headings, bodies
                        ' and trailers further down.
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, "")
                        PrintLine(1, "")
                    ElseIf UCase(Trim(compcode)) = "SRRD9" Then
                    ElseIf (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                    Else
                        ' The catch-all preamble is used for any code that no branch above names.
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(90))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(90))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(90))
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If
                    ' Prints the shop heading only for the codes listed. Codes in the first list
                    ' other than SRR69, and any unlisted code, go straight to the receipt fields
                    ' with no heading.
                    If UCase(Trim(compcode)) = "SRR69" Then
                        PrintLine(1, Space(12) & "ALPHA ORNAMENTS")
                        PrintLine(1, Space(11) & "Cell : 0000000000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
                        PrintLine(1, Space(13) & "GAMMA ORNAMENTS")
                        PrintLine(1, Space(5) & "No.1, Sample Street,")
                        PrintLine(1, Space(8) & "Sample Main Road,")
                        PrintLine(1, Space(5) & "Sample City - 000 000.")
                        PrintLine(1, Space(12) & "PH : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRRA7" Then
                        PrintLine(1, Space(10) & "DELTA ORNAMENTS")
                        PrintLine(1, Space(11) & "1, Sample Road,")
                        PrintLine(1, Space(12) & "Sample Area,")
                        PrintLine(1, Space(12) & "Sample City - 000 000.")
                        PrintLine(1, Space(5) & "PH : 00000 00000, 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRB1") Or (UCase(Trim(compcode)) = "SRRB7") Then
                        PrintLine(1, Space(10) & "EPSILON ORNAMENTS")
                        PrintLine(1, Space(8) & "1, Sample Building,")
                        PrintLine(1, Space(12) & "Sample Street,")
                        PrintLine(1, Space(6) & "Sample Town - 000 000.")
                        PrintLine(1, Space(11) & "CELL : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRRC4" Then
                        PrintLine(1, Space(10) & "ZETA ORNAMENTS")
                        PrintLine(1, Space(8) & "1, Sample Road,")
                        PrintLine(1, Space(12) & "Sample Street,")
                        PrintLine(1, Space(6) & "Sample Town - 000 000.")
                        PrintLine(1, Space(11) & "CELL : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9") Then
                        PrintLine(1, Space(10) & "ETA ORNAMENTS")
                        PrintLine(1, Space(11) & "Sample Area,")
                        PrintLine(1, Space(8) & "Sample Main Road,")
                        PrintLine(1, Space(11) & "Sample City - 000 000.")
                        PrintLine(1, Space(10) & "CELL : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRRB2" Then
                        PrintLine(1, Space(10) & "THETA ORNAMENTS")
                        PrintLine(1, Space(6) & "1, Sample Road,")
                        PrintLine(1, Space(6) & "Sample City - 000 000.")
                        PrintLine(1, Space(11) & "CELL : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRD8") Or (UCase(Trim(compcode)) = "IIIII") Then
                        PrintLine(1, Space(14) & "IOTA ORNAMENTS")
                        PrintLine(1, Space(6) & "1, Sample Complex,")
                        PrintLine(1, Space(6) & "Sample Street,")
                        PrintLine(1, Space(9) & "Near Sample Landmark,")
                        PrintLine(1, Space(8) & "Sample City - 000 000.")
                        PrintLine(1, Space(11) & "Ph : 0000 0000000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRRD9" Then
                        ' SRRD9 and the SRRE1 group open their heading with two extra escape
                        ' sequences that the other headings do not send.
                        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                        PrintLine(1, Space(9) & "KAPPA ORNAMENTS")
                        PrintLine(1, Space(8) & "1, Sample Street,")
                        PrintLine(1, Space(4) & "Sample Town - 000 000.")
                        PrintLine(1, Space(11) & "Ph : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRE5") Or (UCase(Trim(compcode)) = "RRRRR") Then
                        PrintLine(1, Space(9) & "LAMBDA ORNAMENTS")
                        PrintLine(1, Space(10) & "1, Sample Street,")
                        PrintLine(1, Space(11) & "Sample City - 000 000.")
                        PrintLine(1, Space(4) & "Ph : 0000-0000000, 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRE1") Or (UCase(Trim(compcode)) = "JJJJJ") Then
                        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                        PrintLine(1, Space(13) & "MU ORNAMENTS")
                        PrintLine(1, Space(12) & "1, Sample Road,")
                        PrintLine(1, Space(6) & "Sample City - 000 000.")
                        PrintLine(1, Space(11) & "Ph : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf UCase(Trim(compcode)) = "SRRB6" Then
                        PrintLine(1, Space(12) & "NU ORNAMENTS")
                        PrintLine(1, Space(8) & "1, Sample Street,")
                        PrintLine(1, Space(11) & "Sample City - 000 000.")
                        PrintLine(1, Space(11) & "PH: 0000-0000000")
                        PrintLine(1, Space(4) & "CELL : 00000 00000, 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    ElseIf (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                        ' Centring here halves only the length, because division binds tighter
                        ' than subtraction: a 12-character name gives 17 - 6 = 11 spaces. Each
                        ' centred line is wrapped in escape sequences that differ only in their
                        ' final byte.
                        Temp = "XI ORNAMENTS"
                        PrintLine(1, Space(Format(17 - Len(Trim(Temp)) / 2, "0")) & Chr(27) & Chr(33) & Chr(32) & Trim(Temp) & Chr(27) & Chr(33) & Chr(2))
                        ' Within the five-code group, the address lines differ by code; SRRH0
                        ' falls to the Else and shares the SRRA4/SRRE8 lines.
                        If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Then
                            PrintLine(1, Space(13) & "1, Sample Street,")
                            PrintLine(1, Space(15) & "Sample City - 000 000.")
                            PrintLine(1, Space(14) & "Ph : 0000-0000000")
                        ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                            PrintLine(1, Space(8) & "1, Sample Road,")
                            PrintLine(1, Space(15) & "Sample Town - 000 000.")
                            PrintLine(1, Space(14) & "Ph : 00000-000000")
                        ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                            PrintLine(1, Space(5) & "Sample Bypass, Sample Landmark,")
                            PrintLine(1, Space(13) & "Sample Town - 000 000.")
                            PrintLine(1, Space(14) & "Ph : 00000-000000")
                        Else
                            PrintLine(1, Space(13) & "1, Sample Street,")
                            PrintLine(1, Space(15) & "Sample City - 000 000.")
                            PrintLine(1, Space(14) & "Ph : 0000-0000000")
                        End If
                        ' This group uses 46-character rules in place of the 39-character ones
                        ' used elsewhere.
                        PrintLine(1, "----------------------------------------------")
                        Temp = "SAVINGS RECEIPT"
                        PrintLine(1, Space(Format(17 - Len(Trim(Temp)) / 2, "0")) & Chr(27) & Chr(33) & Chr(32) & Trim(Temp) & Chr(27) & Chr(33) & Chr(2))
                        PrintLine(1, "----------------------------------------------")
                    End If
                    ' Every format-1 layout except SRR52 reads its fields here, after the heading
                    ' has been written.
                    Recid = LSet(BillSeek.Item("recissno"), 10)
                    RecDt = LSet(Format(BillSeek.Item("recdate"), "dd/MMM/yyyy"), 12)
                    SavNo = LSet(BillSeek.Item("savno"), 15)
                    NoIns = LSet(BillSeek.Item("AMOUNT"), 12)
                    CusName = LSet(BillSeek.Item("cusname") & "", 30)
                    ChqNo = RSet(BillSeek.Item("amount"), 12)
                    chqdate = LSet(BillSeek.Item("cashCountercode") & "", 15)
                    Str = LSet(BillSeek.Item("UPSTAFF") & "", 20)
                    REF = LSet(BillSeek.Item("node_id") & "", 20)
                    Schemename = LSet(BillSeek.Item("schemename") & "", 30)
                    ' Compact layout: one field per line, with the TotAmt total to two decimals.
                    ' The rate, weight and total-weight lines appear only for a nonzero weight.
                    If (UCase(Trim(compcode)) = "SRRD8") Or (UCase(Trim(compcode)) = "SRRE5") Or (UCase(Trim(compcode)) = "SRRE1") Or (UCase(Trim(compcode)) = "IIIII") Or (UCase(Trim(compcode)) = "RRRRR") Or (UCase(Trim(compcode)) = "JJJJJ") Then
                        PrintLine(1, "Rec No : " & Recid)
                        PrintLine(1, "Date   : " & RecDt)
                        PrintLine(1, "Scheme : " & Schemename)
                        PrintLine(1, "Name   : " & CusName)
                        PrintLine(1, "Sav_No : " & SavNo)
                        StrPrint = Space(10)
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Ins : " & Trim(StrPrint))
                        PrintLine(1, "Amount : " & NoIns)
                        PrintLine(1, "Total  : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0.00"))
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate   : " & Rate)
                            PrintLine(1, "Weight : " & Format(GrossWt, "0.000"))
                            PrintLine(1, "Total  : " & WtExch)
                        End If
                        ' remark is padded to 60 characters, so the line is printed only when the
                        ' trimmed text is not empty.
                        If Trim(remark) <> "" Then PrintLine(1, "Remark : " & remark)
                        PrintLine(1, "---------------------------------------")
                        ' The Flag column picks the label for the amount: R, Q and O, compared
                        ' case-insensitively, print CARD, CHEQUE and ONLINE; any other value,
                        ' including null, prints CASH.
                        If UCase(Trim(BillSeek.Item("Flag") & "")) = "R" Then
                            PrintLine(1, "CARD   : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "Q" Then
                            PrintLine(1, "CHEQUE : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "O" Then
                            PrintLine(1, "ONLINE : " & NoIns)
                        Else
                            PrintLine(1, "CASH   : " & NoIns)
                        End If
                        ' Printed when either the cheque number or the cheque date is present; the
                        ' date comes first, then the trimmed number.
                        If Not Trim(Str) = "" Or Not Trim(str1) = "" Then PrintLine(1, "Detail : " & str1 & " " & Trim(Str))
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        PrintLine(1, "---------------------------------------")
                        ' An empty UpTime is not formatted; the line then starts with a single
                        ' space before the counter code.
                        If Not Trim(BillSeek.Item("UpTime") & "") = "" Then
                            PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        Else
                            PrintLine(1, " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        End If
                        PrintLine(1, "")
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
                        PrintLine(1, "Rec No : " & Recid)
                        PrintLine(1, "Date   : " & RecDt)
                        PrintLine(1, "Scheme : " & Schemename)
                        PrintLine(1, "Name   : " & CusName)
                        PrintLine(1, "Sav_No : " & SavNo)
                        StrPrint = Space(10)
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Ins : " & Trim(StrPrint))
                        PrintLine(1, "Amount : " & NoIns)
                        PrintLine(1, "Total  : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0.00"))
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate   : " & Rate)
                            PrintLine(1, "Weight : " & Format(GrossWt, "0.000"))
                            PrintLine(1, "Total  : " & WtExch)
                        End If
                        If Trim(remark) <> "" Then PrintLine(1, "Remark : " & remark)
                        PrintLine(1, "---------------------------------------")
                        If UCase(Trim(BillSeek.Item("Flag") & "")) = "R" Then
                            PrintLine(1, "CARD   : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "Q" Then
                            PrintLine(1, "CHEQUE : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "O" Then
                            PrintLine(1, "ONLINE : " & NoIns)
                        Else
                            PrintLine(1, "CASH   : " & NoIns)
                        End If
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        PrintLine(1, "---------------------------------------")
                        If Not Trim(BillSeek.Item("UpTime") & "") = "" Then
                            PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        Else
                            PrintLine(1, " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        End If
                        PrintLine(1, ".")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    Else
                        ' Default format-1 layout for every code not named in the two blocks
                        ' above, including the first list, SRRA7, SRRB6, SRRD9 and the five-code
                        ' group.
                        PrintLine(1, "Rec No : " & Recid & " Date : " & RecDt)
                        PrintLine(1, "")
                        PrintLine(1, "Scheme : " & Schemename)
                        ' Rule width follows the same five-code test as the heading, so the
                        ' receipt lines stay one width.
                        If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                            PrintLine(1, "----------------------------------------------")
                        Else
                            PrintLine(1, "---------------------------------------")
                        End If
                        PrintLine(1, "Name   : " & CusName)
                        ' These codes print only the customer's cell number; all others print door
                        ' number plus address, area and city before the cell number.
                        If (UCase(Trim(compcode)) = "SRRB6") Or (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9") Or (UCase(Trim(compcode)) = "SRRB1") Or (UCase(Trim(compcode)) = "SRRC4") Or (UCase(Trim(compcode)) = "SRRB7") Then
                            If Not Trim(BillSeek.Item("Cell") & "") = "" Then
                                PrintLine(1, "Cell   : " & Trim(BillSeek.Item("Cell") & ""))
                            End If
                            PrintLine(1, "---------------------------------------")
                        Else
                            ' doorno is joined to the trimmed add1 with no separator and the
                            ' result is cut to 39 characters.
                            Str = LSet(BillSeek.Item("doorno") & "" & Trim(BillSeek.Item("add1") & ""), 39)
                            PrintLine(1, Str)
                            Str = LSet(BillSeek.Item("area") & "", 39)
                            PrintLine(1, Str)
                            Str = LSet(BillSeek.Item("city") & "", 39)
                            PrintLine(1, Str)
                            If Not Trim(BillSeek.Item("Cell") & "") = "" Then
                                PrintLine(1, "Cell   : " & Trim(BillSeek.Item("Cell") & ""))
                            End If
                            If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                                PrintLine(1, "----------------------------------------------")
                            Else
                                PrintLine(1, "---------------------------------------")
                            End If
                        End If
                        PrintLine(1, "Sav_No : " & SavNo)
                        StrPrint = Space(10)
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Inst: " & Trim(StrPrint))
                        PrintLine(1, "Amount : " & NoIns)
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        ' Same rate-or-total rule as in the SRR52 layout, with the total rounded
                        ' to whole units.
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate:" & Rate & " Wt:" & Format(GrossWt, "0.000") & " Tot: " & WtExch)
                        Else
                            If Val(Trim(BillSeek.Item("TotAmt") & "")) <> 0 Then
                                PrintLine(1, "Total : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0"))
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        PrintLine(1, Str & str1)
                        If (UCase(Trim(compcode)) = "SRRA4") Or (UCase(Trim(compcode)) = "SRRE8") Or (UCase(Trim(compcode)) = "SRRH0") Or (UCase(Trim(compcode)) = "SRRI0") Or (UCase(Trim(compcode)) = "SRRC8") Then
                            PrintLine(1, "----------------------------------------------")
                        Else
                            PrintLine(1, "---------------------------------------")
                        End If
                        If Not Trim(BillSeek.Item("UpTime") & "") = "" Then
                            PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        Else
                            PrintLine(1, " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        End If
                        PrintLine(1, remark)
                    End If
' Trailer for format 1. The number of blank lines depends on the code: none for the first list,
' SRR11 and the SRRB8 group, eight for SRR52, two for SRRD9 and six for all others.
L2:
                    If (UCase(Trim(compcode)) = "SRILJ") Or (UCase(Trim(compcode)) = "SRR69") Or (UCase(Trim(compcode)) = "SRR70") Or (UCase(Trim(compcode)) = "SRR87") Or (UCase(Trim(compcode)) = "SRR88") Or (UCase(Trim(compcode)) = "SRRAX") Or (UCase(Trim(compcode)) = "SRRAY") Or (UCase(Trim(compcode)) = "SRRV0") Or (UCase(Trim(compcode)) = "SRRAQ") Or (UCase(Trim(compcode)) = "SRRAR") Or (UCase(Trim(compcode)) = "SRRA0") Or (UCase(Trim(compcode)) = "SRRAZ") Or (UCase(Trim(compcode)) = "SRRA1") Or (UCase(Trim(compcode)) = "SRR84") Or (UCase(Trim(compcode)) = "SRRAL") Or (UCase(Trim(compcode)) = "SRRAM") Or (UCase(Trim(compcode)) = "SRR85") Then
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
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
                        If (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9") Or (UCase(Trim(compcode)) = "SRRB1") Or (UCase(Trim(compcode)) = "SRRC4") Or (UCase(Trim(compcode)) = "SRRB7") Then
                        ElseIf UCase(Trim(compcode)) = "SRRD9" Then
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
                    End If
                    ' One closing escape sequence is written, then the file is closed so the batch
                    ' file sees the complete receipt.
                    PrintLine(1, Chr(27) & "i")
                    FileClose(1)
                Else
                    ' Layout for PrintFormat values other than 1, except the five-code group with
                    ' 2. It starts with its own escape sequence and an "@" line before the
                    ' per-code preamble.
                    PrintLine(1, Chr(27) & "C" & Chr(17))
                    PrintLine(1, "@")
                    ' Codes in the first list get no preamble here; SRR52 and SRR11 print complete
                    ' receipts and jump to L5.
                    If (UCase(Trim(compcode)) = "SRILJ") Or (UCase(Trim(compcode)) = "SRR69") Or (UCase(Trim(compcode)) = "SRR70") Or (UCase(Trim(compcode)) = "SRR87") Or (UCase(Trim(compcode)) = "SRR88") Or (UCase(Trim(compcode)) = "SRRAX") Or (UCase(Trim(compcode)) = "SRRAY") Or (UCase(Trim(compcode)) = "SRRV0") Or (UCase(Trim(compcode)) = "SRRAQ") Or (UCase(Trim(compcode)) = "SRRAR") Or (UCase(Trim(compcode)) = "SRRA0") Or (UCase(Trim(compcode)) = "SRRAZ") Or (UCase(Trim(compcode)) = "SRRA1") Or (UCase(Trim(compcode)) = "SRR84") Or (UCase(Trim(compcode)) = "SRRAL") Or (UCase(Trim(compcode)) = "SRRAM") Or (UCase(Trim(compcode)) = "SRR85") Then
                    ElseIf UCase(Trim(compcode)) = "SRR52" Then
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, "")
                        PrintLine(1, Chr(27) & Chr(18) & Space(((39 - Len("BETA ORNAMENTS")) / 2)) & "BETA ORNAMENTS")
                        PrintLine(1, Space(((39 - Len("SAMPLE TOWN")) / 2)) & "SAMPLE TOWN")
                        PrintLine(1, Space(((39 - Len("Phone: 00000-000000, 0000000000")) / 2)) & "Phone: 00000-000000, 0000000000")
                        PrintLine(1, "---------------------------------------")
                        Recid = LSet(BillSeek.Item("recissno"), 10)
                        RecDt = LSet(Format(BillSeek.Item("recdate"), "dd/MMM/yyyy"), 12)
                        SavNo = LSet(BillSeek.Item("savno"), 15)
                        NoIns = LSet(BillSeek.Item("AMOUNT"), 12)
                        CusName = LSet(BillSeek.Item("cusname") & "", 30)
                        ChqNo = RSet(BillSeek.Item("amount"), 12)
                        chqdate = LSet(BillSeek.Item("cashCountercode") & "", 15)
                        Str = LSet(BillSeek.Item("UPSTAFF") & "", 20)
                        REF = LSet(BillSeek.Item("node_id") & "", 20)
                        Schemename = LSet(BillSeek.Item("schemename") & "", 30)
                        PrintLine(1, "Rec No : " & Recid & " Date : " & RecDt)
                        PrintLine(1, "")
                        PrintLine(1, "Scheme : " & Schemename)
                        PrintLine(1, "---------------------------------------")
                        Str = Trim(BillSeek.Item("area") & "")
                        PrintLine(1, "Name   : " & CusName & " - " & Str)
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, "Sav_No : " & Chr(27) & "W" & Chr(1) & SavNo & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        StrPrint = Space(10)
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Inst: " & Chr(27) & "W" & Chr(1) & Trim(StrPrint) & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        PrintLine(1, "Amount : " & Chr(27) & "W" & Chr(1) & NoIns & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "")
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate:" & Rate & " Wt:" & Format(GrossWt, "0.000") & " Tot: " & WtExch)
                        Else
                            If Val(Trim(BillSeek.Item("TotAmt") & "")) <> 0 Then
                                PrintLine(1, "Total : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0"))
                            Else
                                PrintLine(1, "")
                            End If
                        End If
                        PrintLine(1, Str & str1)
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "-" & Trim(BillSeek.Item("Pname") & ""))
                        PrintLine(1, remark)
                        GoTo L5
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
                        ' SRR11's heading in this format uses escape sequences around its title
                        ' lines instead of leading spaces, but its body follows the compact
                        ' layout.
                        PrintLine(1, Chr(27) & Chr(14) & "  GAMMA ORNAMENTS")
                        PrintLine(1, Chr(27) & Chr(18) & Space(5) & "No.1, Sample Street,")
                        PrintLine(1, Space(8) & "Sample Main Road,")
                        PrintLine(1, Space(8) & "Sample City - 000 000.")
                        PrintLine(1, Space(12) & "PH : 00000 00000")
                        PrintLine(1, "---------------------------------------")
                        PrintLine(1, Chr(27) & Chr(14) & "  SAVINGS RECEIPT")
                        PrintLine(1, Chr(27) & Chr(18) & "---------------------------------------")
                        Recid = LSet(BillSeek.Item("recissno"), 10)
                        RecDt = LSet(Format(BillSeek.Item("recdate"), "dd/MMM/yyyy"), 12)
                        SavNo = LSet(BillSeek.Item("savno"), 15)
                        NoIns = LSet(BillSeek.Item("AMOUNT"), 12)
                        CusName = LSet(BillSeek.Item("cusname") & "", 30)
                        ChqNo = RSet(BillSeek.Item("amount"), 12)
                        chqdate = LSet(BillSeek.Item("cashCountercode") & "", 15)
                        Str = LSet(BillSeek.Item("UPSTAFF") & "", 20)
                        REF = LSet(BillSeek.Item("node_id") & "", 20)
                        Schemename = LSet(BillSeek.Item("schemename") & "", 30)
                        PrintLine(1, "Rec No : " & Recid)
                        PrintLine(1, "Date   : " & RecDt)
                        PrintLine(1, "Scheme : " & Schemename)
                        PrintLine(1, "Name   : " & CusName)
                        PrintLine(1, "Sav_No : " & SavNo)
                        StrPrint = Space(10)
                        If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                        PrintLine(1, "No_Ins : " & Trim(StrPrint))
                        PrintLine(1, "Amount : " & NoIns)
                        PrintLine(1, "Total  : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0.00"))
                        If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                        GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                        Rate = ""
                        If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                        Rate = LSet(Format(Val(Rate), "0.00"), 8)
                        If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                        WtExch = LSet(Format(WtExch, "0.000"), 10)
                        str1 = ""
                        Str = ""
                        remark = ""
                        If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                        str1 = LSet(str1, 10)
                        If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                        Str = LSet(Str, 15)
                        If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                        remark = LSet(remark, 60)
                        If Val(GrossWt) <> 0 Then
                            PrintLine(1, "Rate   : " & Rate)
                            PrintLine(1, "Weight : " & Format(GrossWt, "0.000"))
                            PrintLine(1, "Total  : " & WtExch)
                        End If
                        If Trim(remark) <> "" Then PrintLine(1, "Remark : " & remark)
                        PrintLine(1, "---------------------------------------")
                        If UCase(Trim(BillSeek.Item("Flag") & "")) = "R" Then
                            PrintLine(1, "CARD   : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "Q" Then
                            PrintLine(1, "CHEQUE : " & NoIns)
                        ElseIf UCase(Trim(BillSeek.Item("Flag") & "")) = "O" Then
                            PrintLine(1, "ONLINE : " & NoIns)
                        Else
                            PrintLine(1, "CASH   : " & NoIns)
                        End If
                        Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                        If Len(Trim(Str)) > 39 Then
                            PrintLine(1, Mid(Trim(Str), 1, 39))
                            PrintLine(1, Mid(Trim(Str), 40))
                        Else
                            PrintLine(1, Trim(Str))
                        End If
                        PrintLine(1, "---------------------------------------")
                        If Not Trim(BillSeek.Item("UpTime") & "") = "" Then
                            PrintLine(1, Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        Else
                            PrintLine(1, " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & ""))
                        End If
                        PrintLine(1, "")
                        GoTo L5
                    Else
                        ' The catch-all preamble differs from the format-1 one only in sending "Z"
                        ' instead of a numeric byte in its last three lines.
                        PrintLine(1, Chr(27) & Chr(18))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
                        PrintLine(1, Chr(27) & Chr(106) & "Z")
                        PrintLine(1, Chr(27) & Chr(106) & "Z")
                        PrintLine(1, Chr(27) & Chr(106) & "Z")
                        PrintLine(1, "")
                        PrintLine(1, "")
                    End If
                    ' Only SRR69 and SRR87 get a heading in this format; every other code that
                    ' reaches here starts directly with the receipt number.
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR87" Then
                        PrintLine(1, Space(12) & "ALPHA ORNAMENTS")
                        PrintLine(1, Space(11) & "Cell : 0000000000")
                        PrintLine(1, Space(12) & "")
                        PrintLine(1, Space(12) & "SAVINGS RECEIPT")
                        PrintLine(1, "---------------------------------------")
                    End If
                    Recid = LSet(BillSeek.Item("recissno"), 10)
                    RecDt = LSet(Format(BillSeek.Item("recdate"), "dd/MMM/yyyy"), 12)
                    SavNo = LSet(BillSeek.Item("savno"), 15)
                    NoIns = LSet(BillSeek.Item("AMOUNT"), 12)
                    CusName = LSet(BillSeek.Item("cusname") & "", 30)
                    ChqNo = RSet(BillSeek.Item("amount"), 12)
                    chqdate = LSet(BillSeek.Item("cashCountercode") & "", 15)
                    Str = LSet(BillSeek.Item("UPSTAFF") & "", 20)
                    REF = LSet(BillSeek.Item("node_id") & "", 20)
                    Schemename = LSet(BillSeek.Item("schemename") & "", 30)
                    ' Every body line in this format is enclosed between ESC "G" and ESC "H", so
                    ' each line switches the same printer setting on and then off again.
                    PrintLine(1, Chr(27) & "G" & "Rec No : " & Recid & " Date : " & RecDt & Chr(27) & "H")
                    PrintLine(1, "")
                    PrintLine(1, Chr(27) & "G" & "Scheme : " & Schemename & Chr(27) & "H")
                    PrintLine(1, "---------------------------------------")
                    PrintLine(1, Chr(27) & "G" & "Name   : " & CusName & Chr(27) & "H")
                    PrintLine(1, "")
                    ' The address block is the same as in the format-1 default layout, cut to 39
                    ' characters per line.
                    Str = LSet(BillSeek.Item("doorno") & "" & Trim(BillSeek.Item("add1") & ""), 39)
                    PrintLine(1, Chr(27) & "G" & Str & Chr(27) & "H")
                    Str = LSet(BillSeek.Item("area") & "", 39)
                    PrintLine(1, Chr(27) & "G" & Str & Chr(27) & "H")
                    Str = LSet(BillSeek.Item("city") & "", 39)
                    PrintLine(1, Chr(27) & "G" & Str & Chr(27) & "H")
                    PrintLine(1, "---------------------------------------")
                    PrintLine(1, Chr(27) & "G" & "Sav_No : " & SavNo & Chr(27) & "H")
                    StrPrint = Space(10)
                    If Not BillSeek.Item("no_ins") Is DBNull.Value Then StrPrint = LSet(Val(BillSeek.Item("no_ins")), 10)
                    PrintLine(1, Chr(27) & "G" & "No_Inst: " & Trim(StrPrint) & Chr(27) & "H")
                    PrintLine(1, Chr(27) & "G" & "Amount : " & NoIns & Chr(27) & "H")
                    Str = LSet("(" & SKPer.NoToWord(IIf(Val(NoIns) < 0, Val(NoIns) * -1, Val(NoIns))) & ")", 78)
                    If Len(Trim(Str)) > 39 Then
                        PrintLine(1, Chr(27) & "G" & Mid(Trim(Str), 1, 39) & Chr(27) & "H")
                        PrintLine(1, Chr(27) & "G" & Mid(Trim(Str), 40) & Chr(27) & "H")
                    Else
                        PrintLine(1, Chr(27) & "G" & Trim(Str) & Chr(27) & "H")
                    End If
                    If Not BillSeek.Item("weight") Is DBNull.Value Then GrossWt = (BillSeek.Item("weight"))
                    GrossWt = LSet(Format(GrossWt, "0.000"), 8)
                    Rate = ""
                    If Not BillSeek.Item("rate") Is DBNull.Value Then Rate = (BillSeek.Item("rate"))
                    Rate = LSet(Format(Val(Rate), "0.00"), 8)
                    If Not BillSeek.Item("totwt") Is DBNull.Value Then WtExch = (BillSeek.Item("totwt"))
                    WtExch = LSet(Format(WtExch, "0.000"), 10)
                    str1 = ""
                    Str = ""
                    remark = ""
                    If Not BillSeek.Item("chqdate") Is DBNull.Value Then str1 = Format(BillSeek.Item("chqdate"), "dd/MMM/yy")
                    str1 = LSet(str1, 10)
                    If Not BillSeek.Item("chqno") Is DBNull.Value Then Str = (BillSeek.Item("chqno"))
                    Str = LSet(Str, 15)
                    If Not BillSeek.Item("remarks") Is DBNull.Value Then remark = (BillSeek.Item("remarks"))
                    remark = LSet(remark, 60)
                    ' Same rate-or-total choice as in the format-1 layouts, with each line
                    ' enclosed in the ESC "G"/ESC "H" pair; the blank-line case and the remark are
                    ' written without it.
                    If Val(GrossWt) <> 0 Then
                        PrintLine(1, Chr(27) & "G" & "Rate:" & Rate & " Wt:" & Format(GrossWt, "0.000") & " Tot: " & WtExch & Chr(27) & "H")
                    Else
                        If Val(Trim(BillSeek.Item("TotAmt") & "")) <> 0 Then
                            PrintLine(1, Chr(27) & "G" & "Total : " & Format(Val(Trim(BillSeek.Item("TotAmt") & "")), "0") & Chr(27) & "H")
                        Else
                            PrintLine(1, "")
                        End If
                    End If
                    PrintLine(1, Chr(27) & "G" & Str & str1 & Chr(27) & "H")
                    If Not Trim(BillSeek.Item("UpTime") & "") = "" Then
                        PrintLine(1, Chr(27) & "G" & Format(BillSeek.Item("UpTime"), "HH:mm:ss") & " " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & "") & Chr(27) & "H")
                    Else
                        ' An empty UpTime drops the time, and the leading space sits inside the
                        ' ESC "G" sequence.
                        PrintLine(1, Chr(27) & "G " & BillSeek.Item("cashcountercode") & "" & "-" & Trim(BillSeek.Item("Pname") & "") & Chr(27) & "H")
                    End If
                    PrintLine(1, remark)
' Trailer for the non-format-1 layouts: none for the first list and SRR11, eight blank lines for
' SRR52 and six for everything else.
L5:
                    If (UCase(Trim(compcode)) = "SRILJ") Or (UCase(Trim(compcode)) = "SRR69") Or (UCase(Trim(compcode)) = "SRR70") Or (UCase(Trim(compcode)) = "SRR87") Or (UCase(Trim(compcode)) = "SRR88") Or (UCase(Trim(compcode)) = "SRRAX") Or (UCase(Trim(compcode)) = "SRRAY") Or (UCase(Trim(compcode)) = "SRRV0") Or (UCase(Trim(compcode)) = "SRRAQ") Or (UCase(Trim(compcode)) = "SRRAR") Or (UCase(Trim(compcode)) = "SRRA0") Or (UCase(Trim(compcode)) = "SRRAZ") Or (UCase(Trim(compcode)) = "SRRA1") Or (UCase(Trim(compcode)) = "SRR84") Or (UCase(Trim(compcode)) = "SRRAL") Or (UCase(Trim(compcode)) = "SRRAM") Or (UCase(Trim(compcode)) = "SRR85") Then
                    ElseIf UCase(Trim(compcode)) = "SRR11" Then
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
                    ' Same closing sequence and close as the format-1 trailer.
                    PrintLine(1, Chr(27) & "i")
                    FileClose(1)
                End If
            Else
                ' No matching row means no receipt file is written and the batch file is not run.
                GoTo L8
            End If
            ' Dir returns an empty string when SKSav.Bat is missing, so the batch file is written
            ' once and reused as it stands afterwards; changing its contents means deleting the
            ' existing file first.
            If Dir(SKCurDir & "\SKSav.Bat") = "" Then
                FileOpen(1, SKCurDir & "\" & "SKSav.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' The batch file types the receipt text and redirects it to the PRN device; file
                ' names are not case-sensitive on Windows, so SKSAV.txt is the same file as
                ' sksav.txt.
                PrintLine(1, "type """ & SKCurDir & "\SKSAV.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell does not wait by default, so the method returns while the batch file is still
            ' sending the receipt.
            Shell("""" & SKCurDir & "\" & "SKSav.Bat""", AppWinStyle.MinimizedFocus)
' Reached in three ways: by normal fall-through after printing, by the no-row jump, or by any
' runtime error. The reader is closed in each case.
L8:
            If Not BillSeek Is Nothing Then BillSeek.Close()
            ' Error 55 means file number 1 was already open, for example after an earlier run
            ' stopped with it open. The file is closed and the whole routine starts again from
            ' PrintAgain.
            If Err.Number = 55 Then
                FileClose(1)
                GoTo PrintAgain
            End If
            ' After a normal run Err is clear, so no message appears; any other error shows only
            ' its description.
            If Err.Description <> "" Then MsgBox(Err.Description)
        End With
    End Sub

End Class
