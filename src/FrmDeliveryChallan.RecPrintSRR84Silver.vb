' Prints one receipt or issue delivery challan as a plain-text slip for a line printer, in a
' silver-oriented layout. It reads the challan's keys from Print.txt and queries the matching
' DeliveryChallan rows over TranCon. It writes a fixed-width list of items, charges and totals
' into ISSPrint.txt. It then adds the valuation of any adjustment row and running balances per
' metal for the customer, all summed in SQL. The text carries printer escape sequences and reaches
' the printer through a batch file that copies ISSPrint.txt to Prn. A few string locals are reused
' for every column and are padded with LSet and RSet to fixed widths, so each block overwrites
' them before it prints.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports System.Management
Imports System.Data.Sql
Imports Microsoft.SqlServer
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: the challan to print is named only by the lines of Print.txt in
    ''' SKCurDir, and the class-level R and ap serve as the row counter and the line buffer. File
    ''' number 1 is reused for each of the three files opened here, so each FileOpen must be closed
    ''' before the next one opens. TranCon is closed and reopened before every query, so a reader
    ''' left open from an earlier query in this method is not used again after its connection is
    ''' reset.
    ''' </summary>
    Private Sub RecPrintSRR84Silver()
        ' CustomerCode picks the customer for every balance query at the end. It is set from the
        ' first challan row in multi-print mode and then again from each printed row.
        Dim CustomerCode As Double, AdjustFlag As Boolean, RecIssNo As Double
        Dim C1Amt As Double, PureW As Double, C1wa As Double
        Dim Openingstr As String
        Dim Rno As Integer
        Dim Str As String
        Dim OpAmt As Double, Opwa As Double
        Dim Pwt As String, Cur As String, RateStr As String, TDate As String
        Dim RmvPureWt As Double
        Dim Remarks As String
        Dim Rs1 As System.Data.SqlClient.SqlDataReader = Nothing
        Dim CurRs As SqlDataReader
        Dim RsProject As SqlDataReader
        Dim rs5 As SqlDataReader
        Dim Cwa As Double, Amt1 As Double
        Dim Cmd As SqlCommand, Cmd1 As SqlCommand
        ' Per row, PW holds LessWeight, PH Wastage, Tw ThreadWeight, Wst MakCharge, Mamt Hallmark,
        ' Artiest Others and ThreadWt the Rate. TWA, TWt, TotWeight and CA1W carry sums across all
        ' printed rows.
        Dim Mamt As Double, PW As Double, TWA As Double, Wst As Double, Artiest As Double, TWt As Double, CA1W As Double, PureWt As Double, ThreadWt As Double
        Dim Qry As String = ""
        Dim Refno As Double = 0
        Dim Riss As String = ""
        Dim BilWeight As Double, Tw As Double, PH As Double, TotWeight As Double
        Dim YearCont As String = ""
        Dim ChkDate As Date = Nothing
        Dim TotAmt As Double
        ' Answering Yes widens the print to every dispatch row (Flag 'D') of the same customer,
        ' date and receipt/issue type, not only this challan. No is the default button, so
        ' pressing Enter keeps the single-challan print.
        If MsgBox("Do You Want MultyPrint", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.Yes Then AdjustFlag = True

        ' Strings start empty and numbers start at zero, so the padding and Val calls below get a
        ' defined value even when a column read never assigns one.
        Cwa = 0
        Riss = ""
        YearCont = ""
        Str = ""
        TDate = ""
        Cur = ""
        PW = 0
        PureWt = 0
        PH = 0
        BilWeight = 0
        Wst = 0
        Mamt = 0
        Amt1 = 0
        Artiest = 0
        Pwt = ""
        RateStr = ""

        ' Print.txt must exist in SKCurDir. It holds one 'label:value' pair per line in a fixed
        ' order, and only the first five lines are used.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))


        Rno = 0
        ' Rno is the line's position, and the position alone decides which field the line fills.
        ' Mid starts just past the first colon, so a line 'No:125' yields '125'. A line with no
        ' colon yields the whole line, because InStr returns 0 and Mid then starts at 1.
        While Not EOF(1)
            Rno = Rno + 1
            ap = LineInput(1)
            If Rno = 1 Then
                ' Refno and RecIssNo are Doubles, so their lines must convert to numbers or the
                ' assignment throws before any output file is opened.
                Refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Rno = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Rno = 3 Then
                Riss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Rno = 4 Then
                YearCont = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Rno = 5 Then
                ' The date is formatted as dd/MMM/yyyy and parsed again, which drops any time of
                ' day. Every query below compares rdate against this date in the same text form.
                ChkDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
            End If
        End While

        ' Closing here frees file number 1 for ISSPrint.txt.
        FileClose(1)

        ' Multi-print mode first looks up this challan to learn its customer. Then it builds a
        ' second query that spans the customer's whole day.
        If AdjustFlag = True Then
            Qry = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
            "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' Rows marked De='Y' and adjustment rows (adjflag 'A') are excluded from the item
            ' list. The adjustment row is read separately after the totals. Ordering by Rno prints
            ' the lines in entry order.
            Qry = Qry & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Refno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@YearCont and isnull(de,'')<>'Y' and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            Cmd = New SqlCommand(Qry, TranCon)
            Cmd.Parameters.AddWithValue("@RecIss", Trim(Riss))
            Cmd.Parameters.AddWithValue("@YearCont", Trim(YearCont))
            ' State is 1 when the connection is open, so any nonzero value closes it first. The
            ' Open that follows gives the command a connection with no earlier reader attached.
            ' The same close-and-open pair comes before every query in this method.
            If Cmd.Connection.State Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            Cmd.ExecuteNonQuery()

            Rs1 = Cmd.ExecuteReader
            If Rs1.Read Then
                ' Only the first row is read. If this challan has no rows, CustomerCode stays 0
                ' and the wide query looks for customer code 0.
                CustomerCode = Val(Rs1.Item("CusCode") & "")
            End If

            Qry = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
           "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            ' Refno, RecIssNo and yearcontrol are not filtered here, so rows from other challans
            ' of the same customer, date and type print together on one slip.
            Qry = Qry & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(CustomerCode) & " and RecIss=@RecIss Order By Rno"

        Else
            Qry = "select isnull((select CusName from " & MAINDB & ".dbo.customer where cuscode=d.cuscode),'') PName," & _
            "(select SubShName from " & Trim(MAINDB) & ".dbo.subproduct where subcode=d.subcode) Proname,"
            Qry = Qry & "* from DeliveryChallan D where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(Refno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@YearCont and isnull(de,'')<>'Y' and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' Order By Rno"

        End If
        ' The query chosen above runs here. Its reader Rs1 drives the item loop that follows.
        Cmd = New SqlCommand(Qry, TranCon)
        Cmd.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()

        Rs1 = Cmd.ExecuteReader

        ' Output mode replaces any earlier ISSPrint.txt. Everything written from here to the
        ' footer sits inside Try, so Finally closes file 1 even when a query or conversion fails
        ' partway.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        ' A Riss of 'R', in either case, titles the slip RECEIPT. Any other value, including
        ' empty, titles it ISSUE.
        If UCase(Trim(Riss)) = "R" Then
            Qry = "RECEIPT"
        Else
            Qry = "ISSUE"
        End If
        ' Centres the title in 34 columns. For RECEIPT (7 letters) the padding is (34 - 7) / 2 =
        ' 13.5, which Format turns into a whole number of spaces. The title is wrapped in ESC '!'
        ' sequences that the printer reads as mode changes.
        PrintLine(1, Chr(27) & "! " & Space(Format((34 - Len(Trim(Qry))) / 2, "0")) & Trim(Qry) & Chr(27) & "!" & Chr(2))
        ' R is reset so that the customer header prints only before the first row. TotWeight,
        ' CA1W, TWA and TWt then collect sums over all rows.
        R = 0
        TotWeight = 0
        CA1W = 0
        TWA = 0
        TWt = 0
        PrintLine(1, Chr(27) & "!" & Chr(14) & " " & Chr(27) & "!" & Chr(1))
        ' Each pass prints one challan row. The numeric locals are cleared first, so a null column
        ' in this row is tested as 0 instead of keeping the previous row's value.
        While Rs1.Read
            PW = 0
            PureWt = 0
            PH = 0
            BilWeight = 0
            Wst = 0
            Mamt = 0
            Amt1 = 0
            Artiest = 0
            Tw = 0
            CustomerCode = 0
            ' The customer code is taken again from each row, so the balance queries use the last
            ' printed row's customer. When the query returns no rows, the loop never runs and
            ' CustomerCode keeps its earlier value.
            If Not Rs1.Item("cuscode") Is DBNull.Value Then
                CustomerCode = Val(Rs1.Item("cuscode") & "")
            End If
            If R = 0 Then
                ' Prints the customer name padded to 60 columns, followed by a blank line. A null
                ' or empty name gives an empty line.
                TDate = LSet(IIf(Rs1.Item("PName") & "" = "", "", Rs1.Item("PName")), 60)
                PrintLine(1, TDate)
                PrintLine(1, "")

                If Not Rs1.Item("Rdate") Is DBNull.Value Then
                    TDate = Format(Rs1.Item("Rdate"), "dd/MMM/yyyy")
                End If
                LSet(TDate = IIf(Trim(TDate) = "", "", Format(Rs1.Item("rdate"), "dd/MMM/yyyy")), 12)
                ' Str gets the row's update date, then two spaces, then the update time as HH:mm,
                ' for the right side of the date line.
                If Not Rs1.Item("uptime") Is DBNull.Value Then
                    Str = Format(Rs1.Item("updated"), "dd/MMM/yyyy") & "  " & Format(Rs1.Item("uptime"), "HH:mm")
                End If
                LSet(Str = IIf(Trim(Str) = "", "", Trim(Str)), 12)
                ' The date line prints only when the paramcontrol row RECISSPRINTDATE, read on
                ' MainCon through SKDATA, has Paramtext 'Y'. A missing row or any other text skips
                ' it.
                Qry = "select * from paramcontrol where paramcode='RECISSPRINTDATE'"
                CurRs = SKDATA(Qry, MainCon)
                If CurRs.Read Then
                    If IIf(CurRs.Item("Paramtext") & "" = "", "", CurRs.Item("Paramtext")) = "Y" Then
                        PrintLine(1, "Date : " & TDate & Space(30) & Str)
                    End If
                End If
                PrintLine(1, "------------------------------------------------------------------")
                ' The item columns are 32 for the name, 1 space, 11 for weight, 10 for purity and
                ' 12 for pure weight. That adds up to 66, the width of the dash rules.
                PrintLine(1, "Details                               Wt/Amt     Touch      Wt/Amt")
                PrintLine(1, "------------------------------------------------------------------")
            End If

            If Not Rs1.Item("proname") Is DBNull.Value Then
                TDate = Trim(Rs1.Item("proname"))
            End If
            ' The product short name is padded to the 32-column name field.
            TDate = LSet(IIf(Trim(TDate) = "", "", Trim(TDate)), 32)
            If Not Rs1.Item("Rate") Is DBNull.Value Then
                Cur = IIf(Rs1.Item("Rate") = 0, "", Format(Rs1.Item("Rate"), "0.00"))
            End If
            Cur = RSet(Trim(Cur), 9)
            Str = ""
            ' A zero weight prints as blank instead of 0.000. RSet right-aligns each figure in its
            ' column, and the same pattern repeats for every numeric column below.
            If Not Rs1.Item("Weight") Is DBNull.Value Then
                Str = IIf(Rs1.Item("Weight") = 0, "", Format(Rs1.Item("Weight"), "0.000"))
            End If
            Str = RSet(Trim(Str), 11)
            Cur = ""
            If Not Rs1.Item("Purity") Is DBNull.Value Then
                Cur = IIf(Rs1.Item("Purity") = 0, "", Format(Rs1.Item("Purity"), "0.00"))
            End If
            Cur = RSet(Trim(Cur), 10)
            Pwt = ""
            If Not Rs1.Item("PureWeight") Is DBNull.Value Then
                Pwt = IIf(Rs1.Item("PureWeight") = 0, "", Format(Rs1.Item("PureWeight"), "0.000"))
            End If
            Pwt = RSet(Trim(Pwt), 12)

            ' Rows whose Metal is 'T' or 'D' are laid out by pieces and rate instead of weight,
            ' and they stay out of the weight totals. Every other Metal value, including blank,
            ' uses the weight layout.
            If Trim(Rs1.Item("Metal") & "") <> "T" And Trim(Rs1.Item("Metal") & "") <> "D" Then
                If Not Rs1.Item("pureweight") Is DBNull.Value Then
                    ' Formatting to 0.000 and assigning back to a Double rounds each value to
                    ' three decimals, so 2.34567 becomes 2.346. The charge fields below are filled
                    ' the same way.
                    PureWt = Format(Rs1.Item("pureweight"), "0.000")
                End If
            End If
            ThreadWt = 0
            If Not Rs1.Item("ThreadWeight") Is DBNull.Value Then
                Tw = Format(Rs1.Item("ThreadWeight"), "0.000")
            End If

            If Not Rs1.Item("LessWeight") Is DBNull.Value Then
                PW = Format(Rs1.Item("Lessweight"), "0.000")
            End If
            If Not Rs1.Item("Wastage") Is DBNull.Value Then
                PH = Format(Rs1.Item("Wastage"), "0.000")
            End If
            If Not Rs1.Item("Makcharge") Is DBNull.Value Then
                Wst = Format(Rs1.Item("Makcharge"), "0.000")
            End If
            If Not Rs1.Item("Hallmark") Is DBNull.Value Then
                Mamt = Format(Rs1.Item("Hallmark"), "0.000")
            End If
            If Not Rs1.Item("Others") Is DBNull.Value Then
                Artiest = Format(Rs1.Item("Others"), "0.000")
            End If
            If Not Rs1.Item("Amount") Is DBNull.Value Then
                Amt1 = Format(Rs1.Item("Amount"), "0.000")
            End If
            If Not Rs1.Item("rate") Is DBNull.Value Then
                ' ThreadWt receives the Rate column rounded to two decimals. It is the test for
                ' the extra amount line and for leaving a row out of CA1W.
                ThreadWt = Format(Rs1.Item("rate"), "0.00")
            End If
            ' When a less weight, wastage or thread weight applies, the pure weight is left off
            ' the main line. It is printed instead at the end of the L_Wt or Wastage line below,
            ' so it appears only once.
            If Val(PW) <> 0 Or Val(PH) <> 0 Or Val(Tw) <> 0 Then Pwt = ""
            If Trim(Rs1.Item("Metal") & "") <> "T" And Trim(Rs1.Item("Metal") & "") <> "D" Then
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
                ' A nonzero rate adds a line that shows 'Rate @' and the rate in 15 columns, then
                ' the amount right-aligned in 12. A rate of 75 and an amount of 750 print as 'Rate
                ' @ 75.00' and '750.00'.
                If Val(ThreadWt) <> 0 Then
                    TDate = LSet("Amount", 32)
                    Str = ""
                    If Not Rs1.Item("Rate") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("Rate") = 0, "", Format(Rs1.Item("Rate"), "0.00"))
                    End If
                    TDate = LSet("Rate @ " & Trim(Str), 15)
                    If Not Rs1.Item("Amount") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("Amount") = 0, "", Format(Rs1.Item("Amount"), "0.00"))
                    End If
                    Str = RSet(Trim(Str), 12)
                    Cur = RSet("", 10)
                    Pwt = ""
                    Pwt = RSet(Trim(Pwt), 12)
                    PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
                End If
            Else
                ' For 'T' and 'D' rows the product name prints on its own line. A second line
                ' follows: '(PCg) pieces' in 11 columns, '*rate' in 10, a space, the amount in 12
                ' and the pure weight in 10. For PCg 'CT', 2 pieces, rate 150 and amount 300, the
                ' line shows '(CT) 2.0', '*150.00' and '300.00'.
                If Not Rs1.Item("proname") Is DBNull.Value Then
                    TDate = Trim(Rs1.Item("proname"))
                End If
                TDate = LSet(IIf(Trim(TDate) = "", "", Trim(TDate)), 32)
                PrintLine(1, TDate)
                Str = "(" & Trim(Rs1.Item("PCg") & "") & ") "
                If Not Rs1.Item("Pieces") Is DBNull.Value Then
                    Str = Str & IIf(Rs1.Item("Pieces") = 0, "", Format(Rs1.Item("Pieces"), "0.0"))
                End If
                TDate = LSet(Trim(Str), 11)
                If Not Rs1.Item("Rate") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("Rate") = 0, "", "*" & Format(Rs1.Item("Rate"), "0.00"))
                End If
                TDate = TDate & RSet(Trim(Str), 10)
                If Not Rs1.Item("Amount") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("Amount") = 0, "", Format(Rs1.Item("Amount"), "0.00"))
                End If
                Str = RSet(Trim(Str), 12)
                If Not Rs1.Item("PureWeight") Is DBNull.Value Then
                    Cur = IIf(Rs1.Item("PureWeight") = 0, "", Format(Rs1.Item("PureWeight"), "0.000"))
                End If
                Cur = RSet(Cur, 10)
                Pwt = ""
                Pwt = RSet(Trim(Pwt), 12)
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
            End If

            ' Each weight is rounded to three decimals before it is added, so weights of 10.2504
            ' and 5.1 make a TotWeight of 15.350.
            If Trim(Rs1.Item("Metal") & "") <> "T" And Trim(Rs1.Item("Metal") & "") <> "D" Then
                If Not Rs1.Item("weight") Is DBNull.Value Then
                    TotWeight = Val(TotWeight) + Val(Format(Rs1.Item("weight"), "0.000"))
                End If
            End If

            ' The pure-weight total CA1W counts only weight-layout rows with no rate. A row valued
            ' by rate adds its weight to TotWeight but adds no pure weight.
            If Trim(Rs1.Item("Metal") & "") <> "T" And Trim(Rs1.Item("Metal") & "") <> "D" And Val(ThreadWt) = 0 Then
                If Not Rs1.Item("pureweight") Is DBNull.Value Then
                    CA1W = Val(CA1W) + Val(Format(Rs1.Item("pureweight"), "0.000"))
                End If
            End If

            If Not Rs1.Item("LessWeight") Is DBNull.Value Then
                Str = IIf(Rs1.Item("LessWeight") = 0, "", Format(Rs1.Item("LessWeight"), "0.000"))
            End If
            Str = RSet(Trim(Str), 14)
            TDate = LSet("", 38)
            ' This line prints only when a less weight or thread weight exists. The label 'L_Wt:'
            ' shows the less weight plus '+thread weight', padded to 38 columns, then the net
            ' weight and pure weight in 14-column fields. LessWeight 1.2 and ThreadWeight 0.3 give
            ' 'L_Wt:1.200+0.300'.
            If Val(PW) <> 0 Or Val(Tw) <> 0 Then
                TDate = LSet("L_Wt:" & Trim(Str) & IIf(Val(Tw) = 0, "", "+" & Format(Val(Tw), "0.000")), 38)

                If Not Rs1.Item("NetWeight") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("NetWeight") = 0, "", Format(Rs1.Item("NetWeight"), "0.000"))
                End If
                Str = RSet(Trim(Str), 14)
                Cur = ""
                Cur = RSet(Trim(Cur), 10)
                If Not Rs1.Item("PureWeight") Is DBNull.Value Then
                    Pwt = IIf(Rs1.Item("PureWeight") = 0, "", Format(Rs1.Item("PureWeight"), "0.000"))
                End If
                Pwt = RSet(Trim(Pwt), 14)
                ' With wastage present, the pure weight is left for the Wastage line, so it is not
                ' printed twice.
                If Val(PH) <> 0 Then Pwt = ""
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
            End If

            ' Appending "" makes a null Wastage read as 0 for Val, so rows without wastage skip
            ' this block.
            If Val(Rs1.Item("Wastage") & "") <> 0 Then
                TDate = LSet("Wastage :", 38)
                ' The wastage basis is tried in order: WasPer shown with '%', WasPcs with '/P',
                ' Wasfix with '/F', then WasGM with '/G'. The code moves to the next one only
                ' while the text built so far is blank.
                If Not Rs1.Item("WasPer") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("WasPer") = 0, "", Format(Rs1.Item("WasPer"), "0.00") & "  %")
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("WasPcs") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("WasPcs") = 0, "", Format(Rs1.Item("WasPcs"), "0.000") & " /P")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("Wasfix") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("Wasfix") = 0, "", Format(Rs1.Item("Wasfix"), "0.000") & " /F")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("WasGM") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("WasGM") = 0, "", Format(Rs1.Item("WasGM"), "0.000") & " /G")
                    End If
                End If

                ' The label and its basis share 21 columns. Then come the wastage amount in 14
                ' columns, a blank 10-column purity field and the pure weight in 14 columns.
                TDate = LSet("Wast : " & Trim(Str), 21)

                If Not Rs1.Item("Wastage") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("Wastage") = 0, "", Format(Rs1.Item("Wastage"), "0.000"))
                End If
                Str = RSet(Trim(Str), 14)
                Cur = RSet("", 10)
                If Not Rs1.Item("PureWeight") Is DBNull.Value Then
                    Pwt = IIf(Rs1.Item("PureWeight") = 0, "", Format(Rs1.Item("PureWeight"), "0.000"))
                End If
                Pwt = RSet(Trim(Pwt), 14)
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
            End If
            ' The making-charge line follows the wastage pattern. Its basis order is McPer, McPcs,
            ' Mcfix, McGM, all shown to two decimals, and the charge is printed with no pure
            ' weight.
            If Val(Rs1.Item("MakCharge") & "") <> 0 Then
                TDate = LSet("Mak  : ", 38)
                If Not Rs1.Item("McPer") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("McPer") = 0, "", Format(Rs1.Item("McPer"), "0.00") & "  %")
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("McPcs") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("McPcs") = 0, "", Format(Rs1.Item("McPcs"), "0.00") & " /P")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("Mcfix") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("Mcfix") = 0, "", Format(Rs1.Item("Mcfix"), "0.00") & " /F")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("McGM") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("McGM") = 0, "", Format(Rs1.Item("McGM"), "0.00") & " /G")
                    End If
                End If
                Str = RSet(Trim(Str), 14)
                TDate = LSet("MC   : " & Trim(Str), 21)
                If Not Rs1.Item("MakCharge") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("MakCharge") = 0, "", Format(Rs1.Item("MakCharge"), "0.00"))
                End If
                Str = RSet(Trim(Str), 14)
                Cur = RSet("", 10)
                Pwt = RSet("", 14)
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
            End If

            ' The hallmark line uses the same layout with HMPer, HMPcs, HMfix and HMGM as its
            ' basis order. It prints only when Hallmark is nonzero.
            If Val(Rs1.Item("Hallmark") & "") <> 0 Then
                TDate = LSet("Hallmark :" & Trim(Str), 38)
                If Not Rs1.Item("HMPer") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("HMPer") = 0, "", Format(Rs1.Item("HMPer"), "0.00") & "  %")
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("HMPcs") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("HMPcs") = 0, "", Format(Rs1.Item("HMPcs"), "0.00") & " /P")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("HMfix") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("HMfix") = 0, "", Format(Rs1.Item("HMfix"), "0.00") & " /F")
                    End If
                End If
                If Trim(Str) = "" Then
                    If Not Rs1.Item("HMGM") Is DBNull.Value Then
                        Str = IIf(Rs1.Item("HMGM") = 0, "", Format(Rs1.Item("HMGM"), "0.00") & " /G")
                    End If
                End If
                Str = RSet(Trim(Str), 14)
                TDate = LSet("HM   : " & Trim(Str), 21)
                If Not Rs1.Item("Hallmark") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("Hallmark") = 0, "", Format(Rs1.Item("Hallmark"), "0.00"))
                End If
                Str = RSet(Trim(Str), 14)
                Cur = RSet("", 10)
                Pwt = RSet("", 14)
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)
            End If

            ' The other-charges line shows just the amount. It is followed by up to 60 characters
            ' of othRemarks when that text is not blank.
            If Val(Rs1.Item("Others") & "") <> 0 Then
                TDate = LSet("OTHER: ", 38)
                If Not Rs1.Item("others") Is DBNull.Value Then
                    Str = IIf(Rs1.Item("others") = 0, "", Format(Rs1.Item("others"), "0.00"))
                End If
                Str = RSet(Trim(Str), 14)
                Cur = RSet("", 10)
                Pwt = RSet("", 14)
                PrintLine(1, TDate & Space(1) & Str & Cur & Pwt)

                Remarks = ""
                If Not Rs1.Item("othRemarks") Is DBNull.Value Then
                    Remarks = Rs1.Item("othRemarks")
                End If
                If Trim(Remarks) <> "" Then
                    PrintLine(1, Mid(Trim(Remarks), 1, 60))
                End If
            End If

            ' Adds the row's making and hallmark charges to TWA and its other charges to TWt. A
            ' missing charge is 0, so it adds nothing. These sums print below as Making and Others.
            TWA = Val(TWA) + Val(Wst) + Val(Mamt)
            TWt = Val(TWt) + Val(Artiest)

            ' Row remarks print last for the row and are cut to 66 characters, the full slip
            ' width.
            Remarks = ""
            If Not Rs1.Item("Remarks") Is DBNull.Value Then
                Remarks = Rs1.Item("Remarks")
            End If
            If Trim(Remarks) <> "" Then
                PrintLine(1, Mid(Trim(Remarks), 1, 66))
            End If

            ' R counts printed rows. After the first row it is nonzero, which keeps the header
            ' from printing again.
            R = R + 1
        End While
        ' The total line is 'Total' in 32 columns, a space, the total weight in 11, and '(P) '
        ' plus the pure total right-aligned in 22, filling the 66 columns. TotWeight 15.35 and
        ' CA1W 14.9 print as 15.350 and (P) 14.900.
        PrintLine(1, "------------------------------------------------------------------")
        TDate = LSet("Total", 32)
        Str = RSet(Format(Val(TotWeight), "0.000"), 11)
        Pwt = RSet("(P) " & Format(Val(CA1W), "0.000"), 22)
        PrintLine(1, TDate & Space(1) & Str & Pwt)
        ' Reads the adjustment rows (adjflag 'A') of this same challan. Only the first row
        ' returned is used for the valuation block.
        Qry = "select * from DeliveryChallan D where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(Refno) & " and RecIssNo=" & Val(RecIssNo) & " and RecIss=@RecIss and yearcontrol=@YearCont and isnull(de,'')<>'Y' and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' "
        Cmd = New SqlCommand(Qry, TranCon)
        Cmd.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()

        Rs1 = Cmd.ExecuteReader
        If Rs1.Read Then
            RmvPureWt = 0
            If Not Rs1.Item("pureweight") Is DBNull.Value Then
                RmvPureWt = Format(Rs1.Item("pureweight"), "0.000")
            End If
            ' A receipt adjustment keeps its pure weight positive, and any other RecIss negates
            ' it. An issued 2.5 therefore becomes -2.5.
            RmvPureWt = IIf(Rs1.Item("RecIss") & "" = "R", Val(RmvPureWt), Val(RmvPureWt) * -1)
            If Not Rs1.Item("rate") Is DBNull.Value Then
                RateStr = Format(Rs1.Item("rate"), "0.00")
            End If
            ' RateStr is right-aligned to 15 columns for printing. Val skips the leading spaces,
            ' so the multiplication still gets the numeric rate.
            RateStr = RSet(Format(Val(RateStr), "0.00"), 15)
            ' Cwa is the pure weight times the rate, rounded to one decimal. 2.5 times 75.00 gives
            ' 187.5, and -2.5 gives -187.5.
            Cwa = Format(Val(RmvPureWt) * Val(RateStr), "0.0")
            ' Sums the customer's earlier challans: rdate up to the adjustment row's date and
            ' refno below its refno. In Amount, rows with no ConvertString and 'WC' rows count
            ' receipts as positive, 'WR' rows count issues as positive, and any other code adds 0.
            ' In Weight, only 'WC', 'WR' and 'CW' rows count, with receipts positive and issues
            ' negative.
            Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight  from DeliveryChallan where isnull(De,'')<>'Y' and  cuscode=" & Val(Rs1.Item("cuscode")) & " and rdate<='" & CDate(Rs1.Item("rdate")).ToString("dd/MMM/yyyy") & "' and refno<" & Val(Rs1.Item("refno"))
            Cmd1 = New SqlCommand(Qry, TranCon)
            If Cmd1.Connection.State Then Cmd1.Connection.Close()
            Cmd1.Connection.Open()
            Cmd1.ExecuteNonQuery()

            RsProject = Cmd1.ExecuteReader
            ' Lays out a worked sum at column 25: the earlier pure balance, a rule, the adjustment
            ' pure weight, 'Rate * rate', a rule, and the value Cwa. Only the Weight column of the
            ' query is printed.
            If RsProject.Read Then
                If Not RsProject.Item("weight") Is DBNull.Value Then
                    TDate = IIf(RsProject.Item("weight") = 0, "", Format(RsProject.Item("weight"), "0.000"))
                End If
                TDate = RSet(Trim(TDate), 15)
                PrintLine(1, Space(25) & TDate)
                PrintLine(1, Space(25) & "---------------")
                TDate = RSet(Format(Val(RmvPureWt), "0.000"), 15)
                PrintLine(1, Space(25) & TDate)
                PrintLine(1, Space(18) & "Rate * " & RateStr)
                PrintLine(1, Space(25) & "---------------")
                TDate = RSet(Format(Val(Cwa), "0.00"), 15)
                PrintLine(1, Space(25) & TDate)
                ' The Making line shows making plus hallmark charges, and the Others line shows
                ' other charges. Each prints only when its sum is positive.
                If Val(TWA) > 0 Then
                    TDate = RSet(Format(Val(TWA), "0.00"), 15)
                    PrintLine(1, Space(18) & "Making " & TDate)
                End If
                If Val(TWt) > 0 Then
                    TDate = RSet(Format(Val(TWt), "0.00"), 15)
                    PrintLine(1, Space(18) & "Others " & TDate)
                End If
                ' With Cwa 187.5, TWA 40 and TWt 10 the Total reads 237.50. The line is skipped
                ' when the three sum to 0.
                If Val(TWt) + Val(TWA) + Val(Cwa) <> 0 Then
                    PrintLine(1, Space(25) & "---------------")
                    TDate = RSet(Format(Val(Val(TWt) + Val(TWA) + Val(Cwa)), "0.00"), 15)
                    PrintLine(1, Space(19) & "Total " & TDate)
                End If
            End If
        End If

        PrintLine(1, "------------------------------------------------------------------")
        C1Amt = 0
        PureW = 0
        ' The customer's purity from AcHeadMaster becomes a fraction. A stored 92.5 gives PureW
        ' 0.925, a null gives 100 and so 1, and no row leaves the default of 1.
        Qry = "select isnull(Purity,100) Purity from AcHeadMaster where cuscode=" & Val(CustomerCode)
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        ' PureW divides issued pure weight in the balance queries below. 9.25 issued becomes
        ' round(9.25 / 0.925, 3) = 10.000. A stored purity of 0 makes that SQL divide by zero and
        ' fail.
        PureW = 1
        If rs5.Read Then
            If Not rs5.Item("purity") Is DBNull.Value Then
                PureW = rs5.Item("purity") / 100
            End If
        End If
        TotAmt = 0
        TDate = ""
        Str = ""
        Opwa = 0
        OpAmt = 0
        C1wa = 0
        C1Amt = 0
        Openingstr = ""
        ' The silver opening starts from OpeningBal rows for projectcode 4 and metal 'S', with
        ' receipts positive and issues negative.
        Qry = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='S' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("Weight") Is DBNull.Value Then
                TDate = Format(rs5.Item("Weight"), "0.000")
            End If
            If Not rs5.Item("Amount") Is DBNull.Value Then
                Str = Format(rs5.Item("Amount"), "0.00")
            End If
        End If
        rs5.Close()
        ' Adds every silver challan dated strictly before the print date, using the same
        ' ConvertString rules as the valuation query but with issued weights divided by PureW. The
        ' two sums are combined as numbers, so an OpeningBal weight of 5.000 and a challan weight
        ' of 7.5 give '12.500'.
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate<'" & ChkDate.ToString("dd/MMM/yyyy") & "' and metal='S' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()


        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = Format(Val(TDate) + Val(IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))), "0.000")
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = Format(Val(Str) + Val(IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))), "0.00")
            ' A zero amount is blanked before padding. Val of the blank text is 0, so OpAmt is
            ' still correct.
            Str = RSet(IIf(Val(Str) = 0, "", Trim(Str)), 15)
            Opwa = Val(TDate)
            OpAmt = Val(Str)
            Openingstr = LSet("Opening", 10)
        End If
        TDate = ""
        Str = ""
        ' Reads the day's receipts for this customer across all silver challans of the date, not
        ' only the one being printed.
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='S' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        ' The silver section always prints, even when every figure is zero. Its figures are shown
        ' with the sign reversed, so a net 12.5 received prints as -12.500.
        PrintLine(1, "")
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Silver             Weight         Amount" & Chr(27) & "!" & Chr(1))
        PrintLine(1, "------------------------------------------------------------------")
        TDate = RSet(Format(Val(Opwa) * -1, "0.000"), 15)
        Str = RSet(Format(Val(OpAmt) * -1, "0.00"), 15)
        Openingstr = LSet("Opening", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
        TDate = RSet(Format(Val(C1wa) * -1, "0.000"), 15)
        Str = RSet(Format(Val(C1Amt) * -1, "0.00"), 15)
        Openingstr = LSet("Receipt", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
        ' Receipts are folded into the opening before the issue query runs, so the closing line
        ' below is opening plus receipts plus issues.
        Opwa += C1wa
        OpAmt += C1Amt
        C1wa = 0
        C1Amt = 0
        TDate = ""
        Str = ""
        ' Reads the day's issues for this customer across all silver challans of the date, with
        ' weights divided by PureW.
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='S' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        TDate = RSet(Format(Val(C1wa) * -1, "0.000"), 15)
        Str = RSet(Format(Val(C1Amt) * -1, "0.00"), 15)
        Openingstr = LSet("ISSUE", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
        ' With an opening of 12.5, receipts of 3 and issues of -4, Opwa is 15.5 after folding. The
        ' closing then prints -(15.5 - 4) = -11.500.
        TDate = RSet(Format((Val(Opwa) + Val(C1wa)) * -1, "0.000"), 15)
        Str = RSet(Format((Val(OpAmt) + Val(C1Amt)) * -1, "0.00"), 15)
        Openingstr = LSet("Closing", 10)
        PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
        PrintLine(1, "------------------------------------------------------------------")
        ' TotAmt adds the silver closing amount with its stored sign, not the reversed sign
        ' printed above.
        TotAmt += Val(OpAmt) + Val(C1Amt)
        ' The balance locals are cleared before each metal, so figures from one section cannot
        ' carry into the next.
        TDate = ""
        Str = ""
        Opwa = 0
        OpAmt = 0
        C1wa = 0
        C1Amt = 0
        Openingstr = ""
        ' The platinum opening starts from OpeningBal rows for projectcode 4 and metal 'P'.
        Qry = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='P' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("Weight") Is DBNull.Value Then TDate = Format(rs5.Item("Weight"), "0.000")
            If Not rs5.Item("Amount") Is DBNull.Value Then Str = Format(rs5.Item("Amount"), "0.00")
        End If
        rs5.Close()
        ' For platinum, diamond, stone and others, the opening counts challans dated on or before
        ' the print date whose refno is below Refno. Earlier challans of the same day therefore
        ' count as opening, unlike in the silver section.
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate<='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Refno) & "  and metal='P' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()


        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = Format(Val(TDate) + Val(IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))), "0.000")
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = Format(Val(Str) + Val(IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))), "0.00")
            Str = RSet(IIf(Val(Str) = 0, "", Trim(Str)), 15)
            Opwa = Val(TDate)
            OpAmt = Val(Str)
            Openingstr = LSet("Opening", 10)
        End If
        ' Current figures come from this challan alone: the same refno, date, year control, type
        ' and number, restricted to metal 'P'.
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Refno) & " and yearcontrol=@YearCont and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='P' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        Cmd1.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd1.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        ' This section prints only when some opening or current figure is nonzero. Figures keep
        ' their stored sign, and zero values print as blanks.
        If (Val(Opwa) <> 0 Or Val(OpAmt) <> 0) Or Val(C1wa) <> 0 Or Val(C1Amt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Platinum           Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "-------------------------------------------------")

            TDate = RSet(IIf(Val(Opwa) = 0, "", Format(Val(Opwa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            Openingstr = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))

            TDate = RSet(IIf(Val(C1wa) = 0, "", Format(Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(C1Amt) = 0, "", Format(Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))

            ' The closing is opening plus current. With an opening weight of 4.000 and a current
            ' weight of -1.500 it prints 2.500.
            TDate = RSet(IIf(Val(Opwa) + Val(C1wa) = 0, "", Format(Val(Opwa) + Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) + Val(C1Amt) = 0, "", Format(Val(OpAmt) + Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "-------------------------------------------------")
        End If
        ' Adds the platinum closing amount to the slip's grand total.
        TotAmt += Val(OpAmt) + Val(C1Amt)
        TDate = ""
        Str = ""
        Opwa = 0
        OpAmt = 0
        C1wa = 0
        C1Amt = 0
        Openingstr = ""
        ' The diamond section repeats the platinum steps for metal 'D': OpeningBal, then earlier
        ' challans, then this challan.
        Qry = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='D' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("Weight") Is DBNull.Value Then TDate = Format(rs5.Item("Weight"), "0.000")
            If Not rs5.Item("Amount") Is DBNull.Value Then Str = Format(rs5.Item("Amount"), "0.00")
        End If
        rs5.Close()
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate<='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Refno) & "  and metal='D' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()


        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = Format(Val(TDate) + Val(IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))), "0.000")
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = Format(Val(Str) + Val(IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))), "0.00")
            Str = RSet(IIf(Val(Str) = 0, "", Trim(Str)), 15)
            Opwa = Val(TDate)
            OpAmt = Val(Str)
            Openingstr = LSet("Opening", 10)
        End If
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Refno) & " and yearcontrol=@YearCont and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='D' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        Cmd1.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd1.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        ' The diamond block prints only if a figure is nonzero. Blank lines separate its Opening,
        ' Rec/Iss and Closing lines.
        If (Val(Opwa) <> 0 Or Val(OpAmt) <> 0) Or Val(C1wa) <> 0 Or Val(C1Amt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Diamond            Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            TDate = RSet(IIf(Val(Opwa) = 0, "", Format(Val(Opwa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            Openingstr = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(C1wa) = 0, "", Format(Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(C1Amt) = 0, "", Format(Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(Opwa) + Val(C1wa) = 0, "", Format(Val(Opwa) + Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) + Val(C1Amt) = 0, "", Format(Val(OpAmt) + Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        TotAmt += Val(OpAmt) + Val(C1Amt)
        TDate = ""
        Str = ""
        Opwa = 0
        OpAmt = 0
        C1wa = 0
        C1Amt = 0
        Openingstr = ""
        ' The stone section repeats the same steps for metal 'T', which the header below labels
        ' Stone.
        Qry = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("Weight") Is DBNull.Value Then TDate = Format(rs5.Item("Weight"), "0.000")
            If Not rs5.Item("Amount") Is DBNull.Value Then Str = Format(rs5.Item("Amount"), "0.00")
        End If
        rs5.Close()
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate<='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Refno) & "  and metal='T' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()


        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = Format(Val(TDate) + Val(IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))), "0.000")
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = Format(Val(Str) + Val(IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))), "0.00")
            Str = RSet(IIf(Val(Str) = 0, "", Trim(Str)), 15)
            Opwa = Val(TDate)
            OpAmt = Val(Str)
            Openingstr = LSet("Opening", 10)
        End If
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Refno) & " and yearcontrol=@YearCont and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "  and metal='T' "
        Cmd1 = New SqlCommand(Qry, TranCon)
        Cmd1.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd1.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        If (Val(Opwa) <> 0 Or Val(OpAmt) <> 0) Or Val(C1wa) <> 0 Or Val(C1Amt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Stone              Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "-------------------------------------------------")
            TDate = RSet(IIf(Val(Opwa) = 0, "", Format(Val(Opwa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            Openingstr = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(C1wa) = 0, "", Format(Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(C1Amt) = 0, "", Format(Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(Opwa) + Val(C1wa) = 0, "", Format(Val(Opwa) + Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) + Val(C1Amt) = 0, "", Format(Val(OpAmt) + Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "-------------------------------------------------")
        End If
        TotAmt += Val(OpAmt) + Val(C1Amt)
        TDate = ""
        Str = ""
        Opwa = 0
        OpAmt = 0
        C1wa = 0
        C1Amt = 0
        Openingstr = ""
        ' Metal values outside G, S, P, D and T, including null through isnull, fall into Others.
        ' 'G' rows are counted in none of the sections here.
        Qry = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("Weight") Is DBNull.Value Then TDate = Format(rs5.Item("Weight"), "0.000")
            If Not rs5.Item("Amount") Is DBNull.Value Then Str = Format(rs5.Item("Amount"), "0.00")
        End If
        rs5.Close()
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where  isnull(De,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate<='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(Refno) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd1 = New SqlCommand(Qry, TranCon)
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()


        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = Format(Val(TDate) + Val(IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))), "0.000")
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = Format(Val(Str) + Val(IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))), "0.00")
            Str = RSet(IIf(Val(Str) = 0, "", Trim(Str)), 15)
            Opwa = Val(TDate)
            OpAmt = Val(Str)
            Openingstr = LSet("Opening", 10)
        End If
        Qry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureW) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureW) & ",3) END) else 0 End) Weight  from DeliveryChallan where isnull(de,'')<>'Y' and cuscode=" & Val(CustomerCode) & " and rdate='" & ChkDate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(Refno) & " and yearcontrol=@YearCont and RecIss=@RecIss and RecIssNo=" & Val(RecIssNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "
        Cmd1 = New SqlCommand(Qry, TranCon)
        Cmd1.Parameters.AddWithValue("@RecIss", Trim(Riss))
        Cmd1.Parameters.AddWithValue("@YearCont", Trim(YearCont))
        If Cmd1.Connection.State Then Cmd1.Connection.Close()
        Cmd1.Connection.Open()
        Cmd1.ExecuteNonQuery()

        rs5 = Cmd1.ExecuteReader
        If rs5.Read Then
            If Not rs5.Item("weight") Is DBNull.Value Then TDate = IIf(rs5.Item("weight") = 0, "", Format(rs5.Item("weight"), "0.000"))
            TDate = RSet(Trim(TDate), 15)
            If Not rs5.Item("amount") Is DBNull.Value Then Str = IIf(rs5.Item("amount") = 0, "", Format(rs5.Item("amount"), "0.00"))
            Str = RSet(Trim(Str), 15)
            C1wa = Val(TDate)
            C1Amt = Val(Str)
            Openingstr = LSet("Current", 10)
        End If
        ' The Others block prints under a 66-dash rule, and only when a figure is nonzero.
        If (Val(Opwa) <> 0 Or Val(OpAmt) <> 0) Or Val(C1wa) <> 0 Or Val(C1Amt) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & "!" & Chr(14) & "Others             Weight         Amount" & Chr(27) & "!" & Chr(1))
            PrintLine(1, "------------------------------------------------------------------")

            TDate = RSet(IIf(Val(Opwa) = 0, "", Format(Val(Opwa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) = 0, "", Format(Val(OpAmt), "0.00")), 15)
            Openingstr = LSet("Opening", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(C1wa) = 0, "", Format(Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(C1Amt) = 0, "", Format(Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            TDate = RSet(IIf(Val(Opwa) + Val(C1wa) = 0, "", Format(Val(Opwa) + Val(C1wa), "0.000")), 15)
            Str = RSet(IIf(Val(OpAmt) + Val(C1Amt) = 0, "", Format(Val(OpAmt) + Val(C1Amt), "0.00")), 15)
            Openingstr = LSet("Closing", 10)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Str & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        TotAmt += Val(OpAmt) + Val(C1Amt)
        ' The grand total is the sum of the closing amounts of all five sections. It prints only
        ' when nonzero, with a 15-column label and the amount right-aligned in 25.
        If Val(TotAmt) <> 0 Then
            PrintLine(1, "")
            TDate = RSet(IIf(Val(TotAmt) = 0, "", Format(Val(TotAmt), "0.00")), 25)
            Openingstr = LSet("Total Amount   ", 15)
            PrintLine(1, Chr(27) & "!" & Chr(14) & Openingstr & TDate & Chr(27) & "!" & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "------------------------------------------------------------------")
        End If
        ' Repeated control lines holding only spaces put vertical space between the totals and the
        ' signature row.
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
        Qry = ""
        PrintLine(1, Chr(27) & "!" & " " & Trim(Qry) & Chr(27) & "!" & Chr(2))
        ' The signature captions are spaced to fill the 66-column width.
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
        PrintLine(1, Chr(27) & "i")

        Finally
            ' Closing in Finally frees file number 1 for the batch file even when printing failed
            ' partway.
            FileClose(1)
        End Try
        ' The batch file is written only when it is missing. An existing SKPrint.Bat is reused as
        ' it is, so a change to the two lines below takes effect only after the old file is
        ' deleted.
        If Dir(SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' 'type file >Prn' copies the text, control bytes included, to the DOS printer device.
            ' The quotes keep a SKCurDir that contains spaces working.
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch without waiting for it, so the method returns while the copy to
        ' the printer is still running.
        Shell("""" & SKCurDir & "\SKPrint.Bat""")

    End Sub


End Class
