' Builds a thermal-printer slip for one smith receipt or issue and sends it to the printer through
' a batch file. The first five lines of SupSalPrint.txt hold the keys: reference number, RecIssNo
' code, transaction type, year control and date. These keys select DPurchase rows, and each row is
' formatted into fixed-width columns with printer escape codes and written to ISSPrint.txt. After
' the item loop, weight totals are printed, then one adjustment row (adjflag 'A') and a
' prior-balance query produce a conversion summary. File number 1 is reused for every file, so
' each FileOpen must be matched by FileClose before the next one.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub ThermalPrintG()
        Dim CusCode As Double, Cssflag As Boolean, HCuscode As Double
        Dim AdRate As Double, AdAmount As Double
        Dim HRecIssDate As Date
        Dim SqlP As String = "", HRDBRefNo As Double = 0, Trantype As String = ""
        Dim ReferenceNo As String = "", CHECK As SqlClient.SqlDataReader = Nothing
        Dim CR1 As SqlDataReader
        Dim TCmd As SqlClient.SqlCommand, CCmd As SqlClient.SqlCommand
        Dim Rdate As Date, Amt As Double = 0
        Dim TotNet As Double, IssTGrs As Double, RecOtherAmt As Double, TotTWt As Double
        Dim ConGid As Double, Ssql As String
        Dim ISSWt As Double = 0, RecGWT As Double = 0, Wastage As Double = 0, RECWt As Double = 0
        Dim MC As Double = 0, Hallmark As Double = 0, RecAmt As Double = 0, Othamt As Double = 0
        Dim RecLwt As Double, PureWt As Double
        Dim Line_Count As Integer = 0, RowCount As Integer = 0
        Dim Adquery As String = "", HName As String = "", HRate As String = ""
        Dim HPWt As String = "", ConRate As String = ""

        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Do While Not EOF(1)
            Line_Count = Line_Count + 1
            conset.GridStr = LineInput(1)
            Select Case Line_Count
                Case 1
                    ' The value starts just after the first colon; with no colon InStr gives 0, so
                    ' the whole line is taken. The text is converted to Double implicitly, e.g.
                    ' "RefNo:125" gives 125, while non-numeric text throws.
                    HRDBRefNo = Mid(conset.GridStr, InStr(1, conset.GridStr, ":") + 1)
                Case 2
                    ' This value is matched against the RecIssNo column in the queries, not
                    ' against cuscode.
                    HCuscode = Mid(conset.GridStr, InStr(1, conset.GridStr, ":") + 1)
                Case 3
                    Trantype = Mid(conset.GridStr, InStr(1, conset.GridStr, ":") + 1)
                Case 4
                    ReferenceNo = Mid(conset.GridStr, InStr(1, conset.GridStr, ":") + 1)
                Case 5
                    HRecIssDate = Mid(conset.GridStr, InStr(1, conset.GridStr, ":") + 1)
                    ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so a stamp
                    ' at 14:30 becomes midnight of the same day and matches the date-only rdate
                    ' comparisons.
                    Rdate = CDate(CDate(HRecIssDate).ToString("dd/MMM/yyyy"))
            End Select
        Loop
        FileClose(1)
        ' The first branch finds the transaction's customer, then lists all that customer's Flag
        ' 'D' rows on the date. The second lists only rows for this exact reference entered from
        ' SMITH RECEIPT BALANCE.
        If Cssflag = True Then
            ' PName and Proname come from the main database through correlated subqueries; isnull
            ' makes PName empty rather than null, but Proname stays null when no subproduct
            ' matches.
            SqlP = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
               "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname," & _
               ""
            ' The trailing empty string lets "* from" finish the select list. Deleted rows (De
            ' 'Y') and adjustment rows (adjflag 'A') are excluded here; the adjustment row is read
            ' separately after the totals.
            SqlP = SqlP & "* from DPurchase D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(HRDBRefNo) & " and RecIssNo=" & Val(HCuscode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & CDate(Rdate).ToString("dd/MMM/yyyy") & "' Order By Rno"
            TCmd = New SqlClient.SqlCommand(SqlP, TranCon)
            TCmd.Parameters.AddWithValue("@RecIss", Trim(Trantype))
            TCmd.Parameters.AddWithValue("@YearControl", Trim(ReferenceNo))
            ' Closing first ends any reader still open on TranCon, because the connection is
            ' reused for every command in this method.
            If TCmd.Connection.State <> ConnectionState.Closed Then TCmd.Connection.Close()
            TCmd.Connection.Open()
            TCmd.ExecuteNonQuery()
            CHECK = TCmd.ExecuteReader()

            ' Only the first matching row supplies the customer; with no rows CusCode stays 0 and
            ' the next query then matches cuscode=0.
            If CHECK.Read Then
                CusCode = Val(CHECK("CusCode") & "")
            End If

            SqlP = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
                "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname," & _
                ""
            ' Here the row set is widened to every Flag 'D' row for that customer on the date,
            ' without the refno and yearcontrol limits.
            SqlP = SqlP & "* from DPurchase D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & CDate(Rdate).ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(CusCode) & " and RecIss=@RecIss Order By Rno"
        Else
            SqlP = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
                        "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname," & _
                        ""
            SqlP = SqlP & "* from DPurchase D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(HRDBRefNo) & " and RecIssNo=" & Val(HCuscode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & CDate(Rdate).ToString("dd/MMM/yyyy") & "' and isnull(EntryPoint,'')='SMITH RECEIPT BALANCE' Order By Rno"
        End If


        TCmd = New SqlClient.SqlCommand(SqlP, TranCon)
        TCmd.Parameters.AddWithValue("@RecIss", Trim(Trantype))
        TCmd.Parameters.AddWithValue("@YearControl", Trim(ReferenceNo))
        If TCmd.Connection.State <> ConnectionState.Closed Then TCmd.Connection.Close()
        TCmd.Connection.Open()
        TCmd.ExecuteNonQuery()
        CHECK = TCmd.ExecuteReader()
        ' ISSPrint.txt is recreated on each call, so it only ever holds the latest slip.
        FileOpen(1, conset.SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' Finally closes file number 1 even when a reader call throws, so the next FileOpen on
        ' number 1 can succeed.
        Try
        If UCase(Trim(Trantype)) = "R" Then
            ' A receipt (type "R", any case) gets the RECEIPT title and anything else gets ISSUE;
            ' the title sits between the same escape pair used for the party name below.
            PrintLine(1, Chr(27) & Chr(14) & "    RECEIPT DETAILS" & Chr(27) & Chr(18))
        Else
            PrintLine(1, Chr(27) & Chr(14) & "     ISSUE DETAILS" & Chr(27) & Chr(18))
        End If
        ' TotNet sums gross weight and IssTGrs sums pure weight, while RecOtherAmt sums making
        ' charges and TotTWt sums Others amounts; all four feed the footer.
        RowCount = 0
        TotNet = 0
        IssTGrs = 0
        RecOtherAmt = 0
        TotTWt = 0
        PrintLine(1, Chr(18) & " ")
        Do While CHECK.Read

            ' Numeric per-row fields are cleared so a null column in this row cannot reuse the
            ' previous row's number.
            ISSWt = 0
            RecGWT = 0
            Wastage = 0
            RECWt = 0
            MC = 0
            Hallmark = 0
            RecAmt = 0
            Othamt = 0
            RecLwt = 0

            CusCode = 0
            If CHECK("cuscode") IsNot DBNull.Value Then
                CusCode = Val(CHECK("cuscode") & "")
            End If

            ' The heading block (party name, optional date line, column titles) is taken from the
            ' first row only.
            If RowCount = 0 Then
                ' The party name is padded or cut to 40 columns.
                HName = LSet(IIf(CHECK("PName") & "" = "", "", CHECK("PName")), 40)
                PrintLine(1, Chr(27) & Chr(14) & HName & Chr(27) & Chr(18))
                PrintLine(1, "")
                If CHECK("Rdate") IsNot DBNull.Value Then HName = Format(CHECK("Rdate"), "dd/MMM/yyyy")
                HName = LSet(IIf(Trim(HName) = "", "", Format(CHECK("rdate"), "dd/MMM/yyyy")), 12)

                ' The line shows the row's updated date and its uptime as hours and minutes,
                ' separated by two spaces.
                If CHECK("uptime") IsNot DBNull.Value Then Adquery = Format(CHECK("updated"), "dd/MMM/yyyy") & "  " & Format(CHECK("uptime"), "HH:mm")
                LSet(Adquery = IIf(Trim(Adquery) = "", "", Trim(Adquery)), 12)
                ' The paramcontrol flag is read once per slip because it sits inside the first-row
                ' block; the date line is printed only when Paramtext is exactly "Y".
                SqlP = "select * from paramcontrol where paramcode='RECISSPRINTDATE'"
                CR1 = SKDATA(SqlP, MainCon)
                If CR1.Read Then
                    If IIf(CR1("Paramtext") & "" = "", "", CR1("Paramtext")) = "Y" Then
                        PrintLine(1, "Date : " & HName & Space(7) & Adquery)
                    End If
                End If
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch   Wt/Amt")

                PrintLine(1, "----------------------------------------------")
            End If
            If CHECK("proname") IsNot DBNull.Value Then HName = Trim(CHECK("proname"))
            ' LSet pads or cuts to 12 columns, e.g. "RING" becomes "RING" plus 8 spaces, and a
            ' 15-letter name loses its last 3 letters.
            HName = LSet(IIf(Trim(HName) = "", "", Trim(HName)), 12)

            If CHECK("Rate") IsNot DBNull.Value Then HRate = IIf(CHECK("Rate") = 0, "", Format(CHECK("Rate"), "0.00"))
            HRate = RSet(Trim(HRate), 9)

            ' Weight is right-aligned in 11 columns, e.g. 12.5 gives "12.500" with 5 leading
            ' spaces; a zero weight prints blank.
            If CHECK("Weight") IsNot DBNull.Value Then Adquery = IIf(CHECK("Weight") = 0, "", Format(CHECK("Weight"), "0.000"))
            Adquery = RSet(Trim(Adquery), 11)

            If CHECK("Purity") IsNot DBNull.Value Then HRate = IIf(CHECK("Purity") = 0, "", Format(CHECK("Purity"), "0.00"))
            HRate = RSet(Trim(HRate), 10)

            If CHECK("PureWeight") IsNot DBNull.Value Then HPWt = IIf(CHECK("PureWeight") = 0, "", Format(CHECK("PureWeight"), "0.000"))
            HPWt = RSet(Trim(HPWt), 12)

            ' Metal 'T' and 'D' rows use the pieces-times-rate layout and are left out of the
            ' weight totals; every other metal prints weight, touch and pure-weight columns.
            If Trim(CHECK("Metal") & "") <> "T" And Trim(CHECK("Metal") & "") <> "D" Then
                ' Format returns text that is converted back to Double, which rounds to three
                ' decimals, e.g. 4.12345 gives 4.123.
                If CHECK("pureweight") IsNot DBNull.Value Then RecGWT = Format(CHECK("pureweight"), "0.000")
            End If
            PureWt = 0
            If CHECK("ThreadWeight") IsNot DBNull.Value Then RecLwt = Format(CHECK("ThreadWeight"), "0.000")

            If CHECK("LessWeight") IsNot DBNull.Value Then ISSWt = Format(CHECK("Lessweight"), "0.000")
            If CHECK("Wastage") IsNot DBNull.Value Then Wastage = Format(CHECK("Wastage"), "0.000")
            If CHECK("Makcharge") IsNot DBNull.Value Then MC = Format(CHECK("Makcharge"), "0.000")
            If CHECK("Hallmark") IsNot DBNull.Value Then Hallmark = Format(CHECK("Hallmark"), "0.000")
            If CHECK("Others") IsNot DBNull.Value Then Othamt = Format(CHECK("Others"), "0.000")
            If CHECK("Amount") IsNot DBNull.Value Then RecAmt = Format(CHECK("Amount"), "0.000")
            ' PureWt holds the rate, not a weight, so the total at 210 can skip priced rows.
            If CHECK("rate") IsNot DBNull.Value Then PureWt = Format(CHECK("rate"), "0.00")

            ' When less weight, wastage or thread weight exists, pure weight is blanked here and
            ' printed on the L_Wt or Wastage line instead.
            If Val(ISSWt) <> 0 Or Val(Wastage) <> 0 Or Val(RecLwt) <> 0 Then HPWt = ""

            If Trim(CHECK("Metal") & "") <> "T" And Trim(CHECK("Metal") & "") <> "D" Then
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
                ' A nonzero amount adds a second line: "Rate @ x" padded to 15, then the amount
                ' right-aligned in 12.
                If Val(CHECK("Amount") & "") <> 0 Then
                    HName = LSet("Amount", 12)
                    Adquery = ""
                    If CHECK("Rate") IsNot DBNull.Value Then Adquery = IIf(CHECK("Rate") = 0, "", Format(CHECK("Rate"), "0.00"))
                    HName = LSet("Rate @ " & Trim(Adquery), 15)

                    If CHECK("Amount") IsNot DBNull.Value Then Adquery = IIf(CHECK("Amount") = 0, "", Format(CHECK("Amount"), "0.00"))
                    Adquery = RSet(Trim(Adquery), 12)

                    HRate = RSet("", 10)
                    HPWt = ""

                    HPWt = RSet(Trim(HPWt), 12)

                    PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
                End If
            Else

                ' This repeats the product-name lookup for the pieces layout, which prints the
                ' name on its own line.
                If CHECK("proname") IsNot DBNull.Value Then HName = Trim(CHECK("proname"))
                HName = LSet(IIf(Trim(HName) = "", "", Trim(HName)), 12)

                PrintLine(1, HName)

                ' The PCg code in brackets is followed by pieces, e.g. PCg "CT" with 2 pieces
                ' gives "(CT) 2.0".
                Adquery = "(" & Trim(CHECK("PCg") & "") & ") "

                If CHECK("Pieces") IsNot DBNull.Value Then Adquery = Adquery & IIf(CHECK("Pieces") = 0, "", Format(CHECK("Pieces"), "0.0"))
                HName = LSet(Trim(Adquery), 11)

                ' The leading "*" makes the line read as pieces times rate, followed by amount and
                ' pure weight.
                If CHECK("Rate") IsNot DBNull.Value Then Adquery = IIf(CHECK("Rate") = 0, "", "*" & Format(CHECK("Rate"), "0.00"))
                HName = HName & RSet(Trim(Adquery), 10)

                If CHECK("Amount") IsNot DBNull.Value Then Adquery = IIf(CHECK("Amount") = 0, "", Format(CHECK("Amount"), "0.00"))
                Adquery = RSet(Trim(Adquery), 12)

                If CHECK("PureWeight") IsNot DBNull.Value Then HRate = IIf(CHECK("PureWeight") = 0, "", Format(CHECK("PureWeight"), "0.000"))
                HRate = RSet(HRate, 10)

                HPWt = ""

                HPWt = RSet(Trim(HPWt), 12)
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
            End If


            ' Only non-'T'/'D' rows add weight to TotNet, three decimals per row.
            If Trim(CHECK("Metal") & "") <> "T" And Trim(CHECK("Metal") & "") <> "D" Then
                If CHECK("weight") IsNot DBNull.Value Then TotNet = Val(TotNet) + Val(Format(CHECK("weight"), "0.000"))
            End If
            ' Rows with a nonzero rate are left out of the pure total. For example, unpriced rows
            ' with pure 9.160 and 5.038 give IssTGrs 14.198.
            If Trim(CHECK("Metal") & "") <> "T" And Trim(CHECK("Metal") & "") <> "D" And Val(PureWt) = 0 Then
                If CHECK("pureweight") IsNot DBNull.Value Then IssTGrs = Val(IssTGrs) + Val(Format(CHECK("pureweight"), "0.000"))
            End If
            If CHECK("LessWeight") IsNot DBNull.Value Then Adquery = IIf(CHECK("LessWeight") = 0, "", Format(CHECK("LessWeight"), "0.000"))
            Adquery = RSet(Trim(Adquery), 14)

            HName = LSet("", 18)
            ' The L_Wt line shows less weight plus thread weight (e.g. "L_Wt:1.200+0.050"), then
            ' net weight, then pure weight unless a wastage line follows.
            If Val(ISSWt) <> 0 Or Val(RecLwt) <> 0 Then
                HName = LSet("L_Wt:" & Trim(Adquery) & IIf(Val(CHECK("ThreadWeight") & "") = 0, "", "+" & Format(Val(CHECK("ThreadWeight") & ""), "0.000")), 21)

                If CHECK("NetWeight") IsNot DBNull.Value Then Adquery = IIf(CHECK("NetWeight") = 0, "", Format(CHECK("NetWeight"), "0.000"))
                Adquery = RSet(Trim(Adquery), 14)

                HRate = ""
                If CHECK("PureWeight") IsNot DBNull.Value Then HPWt = IIf(CHECK("PureWeight") = 0, "", Format(CHECK("PureWeight"), "0.000"))
                HPWt = RSet(Trim(HPWt), 14)

                If Val(Wastage) <> 0 Then HPWt = ""
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
            End If
            ' The wastage basis shown is the first nonzero of WasPer (%), WasPcs (/P), Wasfix (/F)
            ' and WasGM (/G). For example, WasPer 0 with WasPcs 0.25 gives "0.250 /P".
            If Val(CHECK("Wastage") & "") <> 0 Then
                HName = LSet("Wastage :", 18)
                Adquery = ""
                If CHECK("WasPer") IsNot DBNull.Value Then Adquery = IIf(CHECK("WasPer") = 0, "", Format(CHECK("WasPer"), "0.00") & "  %")
                If Trim(Adquery) = "" Then
                    If CHECK("WasPcs") IsNot DBNull.Value Then Adquery = IIf(CHECK("WasPcs") = 0, "", Format(CHECK("WasPcs"), "0.000") & " /P")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("Wasfix") IsNot DBNull.Value Then Adquery = IIf(CHECK("Wasfix") = 0, "", Format(CHECK("Wasfix"), "0.000") & " /F")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("WasGM") IsNot DBNull.Value Then Adquery = IIf(CHECK("WasGM") = 0, "", Format(CHECK("WasGM"), "0.000") & " /G")
                End If
                HName = LSet("Wastage :" & Trim(Adquery), 18)
                If CHECK("Wastage") IsNot DBNull.Value Then Adquery = IIf(CHECK("Wastage") = 0, "", Format(CHECK("Wastage"), "0.000"))
                Adquery = RSet(Trim(Adquery), 11)

                HRate = RSet("", 5)
                ' When wastage is present, pure weight ends up on this line, after the wastage
                ' weight.
                If CHECK("PureWeight") IsNot DBNull.Value Then HPWt = IIf(CHECK("PureWeight") = 0, "", Format(CHECK("PureWeight"), "0.000"))
                HPWt = RSet(Trim(HPWt), 14)
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)

            End If
            ' Making charge uses the same order of bases (McPer, McPcs, Mcfix, McGM), then the
            ' charge amount.
            If Val(CHECK("MakCharge") & "") <> 0 Then
                HName = LSet("Mak  : ", 21)
                Adquery = ""
                If CHECK("McPer") IsNot DBNull.Value Then Adquery = IIf(CHECK("McPer") = 0, "", Format(CHECK("McPer"), "0.00") & "  %")
                If Trim(Adquery) = "" Then
                    If CHECK("McPcs") IsNot DBNull.Value Then Adquery = IIf(CHECK("McPcs") = 0, "", Format(CHECK("McPcs"), "0.00") & " /P")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("Mcfix") IsNot DBNull.Value Then Adquery = IIf(CHECK("Mcfix") = 0, "", Format(CHECK("Mcfix"), "0.00") & " /F")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("McGM") IsNot DBNull.Value Then Adquery = IIf(CHECK("McGM") = 0, "", Format(CHECK("McGM"), "0.00") & " /G")
                End If

                Adquery = RSet(Trim(Adquery), 14)
                HName = LSet("MC   : " & Trim(Adquery), 21)
                If CHECK("MakCharge") IsNot DBNull.Value Then Adquery = IIf(CHECK("MakCharge") = 0, "", Format(CHECK("MakCharge"), "0.00"))
                Adquery = RSet(Trim(Adquery), 14)
                HRate = RSet("", 10)
                HPWt = RSet("", 14)
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
            End If
            If Val(CHECK("Hallmark") & "") <> 0 Then
                ' The label built here is replaced at 289 once the hallmark basis is found.
                HName = LSet("Hallmark :" & Trim(Adquery), 21)
                Adquery = ""
                ' Hallmark follows the same first-nonzero order over HMPer, HMPcs, HMfix and HMGM.
                If CHECK("HMPer") IsNot DBNull.Value Then Adquery = IIf(CHECK("HMPer") = 0, "", Format(CHECK("HMPer"), "0.00") & "  %")
                If Trim(Adquery) = "" Then
                    If CHECK("HMPcs") IsNot DBNull.Value Then Adquery = IIf(CHECK("HMPcs") = 0, "", Format(CHECK("HMPcs"), "0.00") & " /P")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("HMfix") IsNot DBNull.Value Then Adquery = IIf(CHECK("HMfix") = 0, "", Format(CHECK("HMfix"), "0.00") & " /F")
                End If
                If Trim(Adquery) = "" Then
                    If CHECK("HMGM") IsNot DBNull.Value Then Adquery = IIf(CHECK("HMGM") = 0, "", Format(CHECK("HMGM"), "0.00") & " /G")
                End If
                Adquery = RSet(Trim(Adquery), 14)
                HName = LSet("HM   : " & Trim(Adquery), 21)
                If CHECK("Hallmark") IsNot DBNull.Value Then Adquery = IIf(CHECK("Hallmark") = 0, "", Format(CHECK("Hallmark"), "0.00"))
                Adquery = RSet(Trim(Adquery), 14)
                HRate = RSet("", 10)
                HPWt = RSet("", 14)
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)

            End If
            ' Other charges print their amount, then up to 60 characters of othRemarks when these
            ' are not blank.
            If Val(CHECK("Others") & "") <> 0 Then
                HName = LSet("OTHER: ", 21)
                If CHECK("others") IsNot DBNull.Value Then Adquery = IIf(CHECK("others") = 0, "", Format(CHECK("others"), "0.00"))
                Adquery = RSet(Trim(Adquery), 14)
                HRate = RSet("", 10)
                HPWt = RSet("", 14)
                PrintLine(1, HName & Space(1) & Adquery & HRate & HPWt)
                Ssql = ""
                If CHECK("othRemarks") IsNot DBNull.Value Then Ssql = CHECK("othRemarks")
                If Trim(Ssql) <> "" Then PrintLine(1, Mid(Trim(Ssql), 1, 60))
            End If
            ' The footer sums are built from every row, whatever its metal; MC and Othamt already
            ' hold values rounded by Format.
            RecOtherAmt = Val(RecOtherAmt) + Val(MC)
            TotTWt = Val(TotTWt) + Val(Othamt)
            Ssql = ""
            If CHECK("Remarks") IsNot DBNull.Value Then Ssql = CHECK("Remarks")
            ' Row remarks are cut to 60 characters; RowCount then rises, so the heading block is
            ' not repeated.
            If Trim(Ssql) <> "" Then PrintLine(1, Mid(Trim(Ssql), 1, 60))
            RowCount = RowCount + 1
        Loop
        PrintLine(1, "----------------------------------------------")
        ' The total line puts the gross total under the weight column and "(P) " plus the pure
        ' total right-aligned in 22 columns.
        HName = LSet("Total", 12)
        Adquery = RSet(Format(Val(TotNet), "0.000"), 11)
        HPWt = RSet("(P) " & Format(Val(IssTGrs), "0.000"), 22)

        PrintLine(1, HName & Space(1) & Adquery & HPWt)
        ' This query reverses the item filter, keeping only adjflag 'A' rows for the same
        ' reference; only its first row is used.
        SqlP = "select * from DPurchase D where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(HRDBRefNo) & " and RecIssNo=" & Val(HCuscode) & " and RecIss=@RecIss and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & CDate(Rdate).ToString("dd/MMM/yyyy") & "' "
        TCmd = New SqlClient.SqlCommand(SqlP, TranCon)
        TCmd.Parameters.AddWithValue("@RecIss", Trim(Trantype))
        TCmd.Parameters.AddWithValue("@YearControl", Trim(ReferenceNo))
        If TCmd.Connection.State <> ConnectionState.Closed Then TCmd.Connection.Close()
        TCmd.Connection.Open()
        TCmd.ExecuteNonQuery()
        CHECK = TCmd.ExecuteReader()
        If CHECK.Read Then
            ConGid = 0
            If CHECK("pureweight") IsNot DBNull.Value Then ConGid = Format(CHECK("pureweight"), "0.000")
            ' Receipt rows keep their pure weight positive and other rows are negated, e.g. 2.5 on
            ' an issue gives -2.5.
            ConGid = IIf(CHECK("RecIss") & "" = "R", Val(ConGid), Val(ConGid) * -1)
            If CHECK("rate") IsNot DBNull.Value Then ConRate = Format(CHECK("rate"), "0.00")

            ' ConRate becomes a 15-wide right-aligned text; Val skips the leading spaces when it
            ' is used as a number.
            ConRate = RSet(Format(Val(ConRate), "0.00"), 15)

            ' The converted amount is rounded to one decimal, e.g. -2.5 at a rate of 6000.00 gives
            ' -15000.0.
            Amt = Format(Val(ConGid) * Val(ConRate), "0.0")

            ' The prior balance sums amount and pure weight with signs set by RecIss and
            ' ConvertString; rows with other ConvertString values add 0.
            SqlP = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight "
            ' This reads cuscode, rdate and refno from CHECK before CCmd closes the shared
            ' connection at 342, after which CHECK is not read again. Only earlier references
            ' (refno smaller) up to this date count.
            SqlP = SqlP & " from DPurchase where isnull(De,'')<>'Y' and  cuscode=" & Val(CHECK("cuscode")) & " and rdate<='" & CDate(CHECK("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(CHECK("refno")) & ""
            CCmd = New SqlClient.SqlCommand(SqlP, TranCon)
            If CCmd.Connection.State <> ConnectionState.Closed Then CCmd.Connection.Close()
            CCmd.Connection.Open()
            CCmd.ExecuteNonQuery()
            CR1 = CCmd.ExecuteReader()
            If CR1.Read Then
                ' The prior weight balance is printed first, and a zero balance prints blank.
                If CR1("weight") IsNot DBNull.Value Then HName = IIf(CR1("weight") = 0, "", Format(CR1("weight"), "0.000"))
                HName = RSet(Trim(HName), 12)
                PrintLine(1, Space(25) & HName)
                PrintLine(1, Space(25) & "---------------")
                ' The lines below show the signed converted weight, then "Rate *" and the rate,
                ' then the converted amount.
                HName = RSet(Format(Val(ConGid), "0.000"), 15)
                PrintLine(1, Space(25) & HName)
                PrintLine(1, Space(18) & "Rate * " & ConRate)
                PrintLine(1, Space(25) & "---------------")
                HName = RSet(Format(Val(Amt), "0.00"), 15)
                PrintLine(1, Space(25) & HName)
                ' Making and Others lines appear only when their sums are positive.
                If Val(RecOtherAmt) > 0 Then
                    HName = RSet(Format(Val(RecOtherAmt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & HName)
                End If
                If Val(TotTWt) > 0 Then
                    HName = RSet(Format(Val(TotTWt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & HName)
                End If
                ' The grand total adds amount, making and others, e.g. -15000 + 800 + 200 gives
                ' -14000.00, and is skipped when it is exactly zero.
                If Val(TotTWt) + Val(RecOtherAmt) + Val(Amt) <> 0 Then

                    PrintLine(1, Space(25) & "---------------")
                    HName = RSet(Format(Val(Val(TotTWt) + Val(RecOtherAmt) + Val(Amt)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & HName)
                End If
            End If
        End If

        PrintLine(1, "----------------------------------------------")
        AdRate = 0
        AdAmount = 0
        ' Five blank lines advance the paper before the closing escape sequence.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when it is missing, so an existing SKPrint.Bat is used
        ' unchanged.
        If Dir(conset.SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch sends ISSPrint.txt to the Prn device with type and output redirection.
            PrintLine(1, "type """ & conset.SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
10:     Shell("""" & conset.SKCurDir & "\SKPrint.Bat""")
        ' Answering Yes jumps back to label 10 and runs the batch again, reprinting the same
        ' ISSPrint.txt without querying again.
        If MsgBox("Do You Want Another Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "M.Ravindran") = MsgBoxResult.Yes Then GoTo 10

    End Sub


End Class
