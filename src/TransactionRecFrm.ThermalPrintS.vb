' Prints a receipt or issue voucher as plain text sent to the Prn device, using keys given in
' Print.txt. ThermalPrintS reads those keys and queries DPurchase for the voucher lines, or, in
' multi-print mode, for the Flag 'D' lines of the same customer, date and side. It writes each
' line and its charge lines to ISSPrint.txt under file number 1. It then adds a rate block for the
' voucher's adjustment row and running Silver, Stone and Others balances for the customer, and
' sends the file to the printer through a batch file. All queries share conset.TranCon, which is
' reopened before each command.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments. Everything it needs comes from Print.txt in conset.SKCurDir and from the
    ''' database, and its output is ISSPrint.txt plus the shelled batch run. The caller must write
    ''' Print.txt first; if the file is missing, the first FileOpen throws before anything is
    ''' printed.
    ''' </summary>
    Private Sub ThermalPrintS()
        Dim PCId As Double, brhs As Boolean, PRNo As Double
        Dim tclsAMT As Double, Purval As Double, tclsWT As Double
        Dim StrPrn As String
        Dim intFno As Integer
        Dim EP1 As String
        Dim OpAVal As Double, OpStVal As Double
        Dim EP6 As String, RghTVl As String, EpdScPt As String, EP As String
        Dim stwt As Double
        Dim PNTRemarks As String
        Dim Rs1 As SqlDataReader = Nothing
        Dim Rs As SqlDataReader
        Dim BAmt As Double, labtot As Double
        Dim TCmd As SqlCommand, tcmd1 As SqlCommand
        Dim EpCgper As Double, PrtPht As Double, tcPrAmt As Double, EPCgAmt As Double, EpMiscAmt As Double
        Dim tcPrPwt As Double, cSPrpWt As Double, tcPrDia As Double, EpCpw As Double
        Dim Sqlstr As String = "", PRefNo As Double = 0, PrtIsRec As String = ""
        Dim EPLess As Double, StpRcvRead As Double, PrtThRead As Double, cSPrWt As Double
        Dim PrtYrcon As String = "", PRdate As Date = Nothing
        Dim grnd As Double
        Dim brs As Boolean
        ' Answering Yes turns on multi-print, which later widens the line query from this one
        ' voucher to the customer's lines on that date. The flag is set only here, so any other
        ' answer keeps the single-voucher query.
        brs = MsgBox("Do You Want MultyPrint", 36 + 256, "A.Raman") = vbYes
        If brs = True Then brhs = True
        BAmt = 0
        PrtIsRec = ""
        PrtYrcon = ""
        EP1 = ""
        EP = ""
        RghTVl = ""
        PrtPht = 0
        tcPrDia = 0
        PrtThRead = 0
        EPLess = 0
        EPCgAmt = 0
        EpCgper = 0
        labtot = 0
        EpMiscAmt = 0
        EP6 = ""
        EpdScPt = ""
        FileOpen(1, conset.SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        intFno = 0
        ' Reading stops at end of file, so a file with fewer than five lines leaves the later keys
        ' at their starting values: 0, empty text or the default date. Lines past the fifth are
        ' read and ignored.
        Do Until EOF(1)
            intFno = intFno + 1
            ap = LineInput(1)
            If intFno = 1 Then
                ' A line with no colon makes InStr return 0, so Mid starts at position 1 and keeps
                ' the whole line. Text that is not numeric, including an empty value, makes this
                ' conversion to Double throw.
                PRefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf intFno = 2 Then
                PRNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf intFno = 3 Then
                PrtIsRec = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf intFno = 4 Then
                PrtYrcon = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf intFno = 5 Then
                ' PRdate keeps only the date part here. Every later query formats it again as
                ' dd/MMM/yyyy text before comparing rdate against it.
                PRdate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' Multi-print runs two queries. The first finds the customer of this voucher's first line.
        ' The second fetches that customer's lines on the same date and R/I side, whatever their
        ' reference number.
        If brhs = True Then
            Sqlstr = "select isnull((select CusName from " & conset.MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(conset.MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            Sqlstr = Sqlstr & "CusCode from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PRNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' Order By Rno"
            TCmd = New SqlCommand(Sqlstr, conset.TranCon)
            TCmd.Parameters.AddWithValue("@RecIss", Trim(PrtIsRec))
            TCmd.Parameters.AddWithValue("@YearCon", Trim(PrtYrcon))
            If TCmd.Connection.State <> 0 Then TCmd.Connection.Close()
            TCmd.Connection.Open()
            TCmd.ExecuteNonQuery()
            Rs1 = TCmd.ExecuteReader
            If Rs1.Read = True Then
                ' Only the first row is read. If the voucher has no matching line, PCId stays 0,
                ' and the second query then looks for customer code 0.
                PCId = Val(Rs1!CusCode & "")
            End If
            Sqlstr = "select isnull((select CusName from " & conset.MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(conset.MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' This query drops the reference, receipt/issue number and year-control filters and
            ' adds Flag = 'D'. Lines from several vouchers of the same customer, date and side are
            ' therefore printed together, in Rno order.
            Sqlstr = Sqlstr & "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and isnull(de,'')<>'Y' and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' and Flag='D' and cuscode=" & Val(PCId) & " and RecIss=@RecIss Order By Rno"

        Else
            Sqlstr = "select isnull((select CusName from " & conset.MAINDB & ".dbo.Customer with (nolock) where cuscode=d.cuscode),'') PName,(select SubShName from " & Trim(conset.MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Single mode selects only the lines of this exact voucher. Rows marked De = 'Y' are
            ' left out, and so are rows with adjflag 'A', which feed the adjustment block after
            ' the totals.
            Sqlstr = Sqlstr & "* from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PRNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' Order By Rno"

        End If
        ' Both branches run here. @RecIss and @YearCon are bound as parameters, while the numeric
        ' keys and the date are written into the command text.
        TCmd = New SqlCommand(Sqlstr, conset.TranCon)
        TCmd.Parameters.AddWithValue("@RecIss", Trim(PrtIsRec))
        TCmd.Parameters.AddWithValue("@YearCon", Trim(PrtYrcon))
        If TCmd.Connection.State <> 0 Then TCmd.Connection.Close()
        TCmd.Connection.Open()
        TCmd.ExecuteNonQuery()
        Rs1 = TCmd.ExecuteReader

        'Printing Started
        FileOpen(1, conset.SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The Finally block closes file number 1 even when a query or a column lookup throws, so
        ' the number is free again. An exception still propagates, and the batch step below is
        ' then skipped.
        Try

        If UCase(Trim(PrtIsRec)) = "R" Then
            PrintLine(1, Chr(27) & Chr(14) & "    RECEIPT DETAILS" & Chr(27) & Chr(18))
        Else
            PrintLine(1, Chr(27) & Chr(14) & "     ISSUE DETAILS" & Chr(27) & Chr(18))
        End If
        ' R and the four totals start from zero here. R stays 0 until the end of the first row, so
        ' the party name, the date line and the column header print once, above the first line.
        R = 0
        cSPrWt = 0
        cSPrpWt = 0
        tcPrAmt = 0
        tcPrPwt = 0
        PrintLine(1, Chr(18) & " ")
        ' Each row's numeric charge holders are cleared first, so a DBNull column gives 0 for this
        ' row instead of carrying the previous row's value into the checks and totals below.
        Do While Rs1.Read = True
            PrtPht = 0
            tcPrDia = 0
            PrtThRead = 0
            EPLess = 0
            EPCgAmt = 0
            EpCgper = 0
            labtot = 0
            EpMiscAmt = 0
            StpRcvRead = 0
            ' PCId is reset and refilled from every row, so after the loop it holds the last
            ' printed row's customer, and the balance sections use that customer. If no row is
            ' read it keeps its earlier value, which is 0 in single mode.
            PCId = 0

            If Rs1!cuscode Is System.DBNull.Value = False Then
                PCId = Val(Rs1!cuscode & "")
            End If

            If R = 0 Then
                ' The party name is left-justified, padded or cut to 40 characters, and wrapped in
                ' the same control characters as the heading.
                EP = LSet(IIf(Rs1!PName & "" = "", "", Rs1!PName), 40)

                PrintLine(1, Chr(27) & Chr(14) & EP & Chr(27) & Chr(18))
                PrintLine(1, "")

                If Rs1!Rdate Is System.DBNull.Value = False Then
                    EP = Format(Rs1!Rdate, "dd/MMM/yyyy")
                End If
                Call LSet(EP = IIf(Trim(EP) = "", "", Format(Rs1!rdate, "dd/MMM/yyyy")), 12)

                If Rs1!uptime Is System.DBNull.Value = False Then
                    EP1 = Format(Rs1!updated, "dd/MMM/yyyy") + "  " + Format(Rs1!uptime, "HH:mm")
                End If
                Call LSet(EP1 = IIf(Trim(EP1) = "", "", Trim(EP1)), 12)
                ' The date line prints only when paramcontrol, read through conset.MainCon, has
                ' RECISSPRINTDATE set to exactly 'Y'. It shows the transaction date and, seven
                ' spaces later, the update date and time.
                Sqlstr = "select ParamText from .dbo.paramcontrol with (nolock) where paramcode='RECISSPRINTDATE'"
                Rs = conset.SKDATA(Sqlstr, conset.MainCon)
                If Rs.Read = True Then
                    If IIf(Rs!Paramtext & "" = "", "", Rs!Paramtext) = "Y" Then
                        PrintLine(1, "Date : " + EP + Space(7) + EP1)
                    End If
                End If
                ' The detail columns below are a 12-character name, one space, an 11-character
                ' weight, a 10-character purity and a 12-character pure weight. Together they make
                ' 46 characters, the width of the header text.
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Details              Wt/Amt     Touch   Wt/Amt")
                PrintLine(1, "----------------------------------------------")
            End If

            EP = Trim(Rs1!proname & "")

            EP = LSet(IIf(Trim(EP) = "", "", Trim(EP)), 12)

            If Rs1!Rate Is System.DBNull.Value = False Then
                RghTVl = IIf(Rs1!Rate = 0, "", Format(Rs1!Rate, "0.00"))
            End If
            RghTVl = RSet(Trim(RghTVl), 9)

            ' A zero value prints as a blank cell rather than 0.000. RSet right-aligns the text in
            ' the column width and cuts off anything longer.
            If Rs1!Weight Is System.DBNull.Value = False Then
                EP1 = IIf(Rs1!Weight = 0, "", Format(Rs1!Weight, "0.000"))
            End If
            EP1 = RSet(Trim(EP1), 11)

            If Rs1!Purity Is System.DBNull.Value = False Then
                RghTVl = IIf(Rs1!Purity = 0, "", Format(Rs1!Purity, "0.00"))
            End If
            RghTVl = RSet(Trim(RghTVl), 10)

            If Rs1!PureWeight Is System.DBNull.Value = False Then
                EP6 = IIf(Rs1!PureWeight = 0, "", Format(Rs1!PureWeight, "0.000"))
            End If
            EP6 = RSet(Trim(EP6), 12)

            ' tcPrDia takes the pure weight only for metals other than T and D; T and D rows use
            ' the pieces-and-rate layout further down.
            If Trim(Rs1!Metal & "") <> "T" And Trim(Rs1!Metal & "") <> "D" Then
                If Rs1!pureweight Is System.DBNull.Value = False Then
                    tcPrDia = Format(Rs1!pureweight, "0.000")
                End If
            End If

            EpCpw = 0

            ' These values pass through Format and back into Double, so each holder carries its
            ' column rounded to 0.001, and the rate to 0.01. For example, a making charge of
            ' 12.3456 becomes 12.346. They decide which extra lines follow and feed the charge
            ' totals.
            If Rs1!ThreadWeight Is System.DBNull.Value = False Then
                StpRcvRead = Format(Rs1!ThreadWeight, "0.000")
            End If

            If Rs1!LessWeight Is System.DBNull.Value = False Then
                PrtPht = Format(Rs1!Lessweight, "0.000")
            End If

            If Rs1!Wastage Is System.DBNull.Value = False Then
                PrtThRead = Format(Rs1!Wastage, "0.000")
            End If

            If Rs1!Makcharge Is System.DBNull.Value = False Then
                EPCgAmt = Format(Rs1!Makcharge, "0.000")
            End If

            If Rs1!Hallmark Is System.DBNull.Value = False Then
                EpCgper = Format(Rs1!Hallmark, "0.000")
            End If

            If Rs1!Others Is System.DBNull.Value = False Then
                EpMiscAmt = Format(Rs1!Others, "0.000")
            End If

            If Rs1!Amount Is System.DBNull.Value = False Then
                labtot = Format(Rs1!Amount, "0.000")
            End If

            If Rs1!rate Is System.DBNull.Value = False Then
                EpCpw = Format(Rs1!rate, "0.00")
            End If

            ' When less weight, wastage or thread weight is present, the pure weight is printed on
            ' the L_Wt or Wastage line instead. It is blanked on the main line so that it appears
            ' only once.
            If Val(PrtPht) <> 0 Or Val(PrtThRead) <> 0 Or Val(StpRcvRead) <> 0 Then
                EP6 = ""
            End If
            ' Metals other than T and D print one line with name, weight, purity and pure weight.
            ' T and D rows print the name alone, then a line with pieces, rate, amount and pure
            ' weight.
            If Trim(Rs1!Metal & "") <> "T" And Trim(Rs1!Metal & "") <> "D" Then
                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)
                ' A non-zero rate adds a second line with the rate label and the amount in the
                ' weight column. For example, rate 75 and amount 750 print Rate @ 75.00 followed
                ' by 750.00.
                If Val(EpCpw) <> 0 Then
                    EP = LSet("Amount", 12)
                    EP1 = ""

                    If Rs1!Rate Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!Rate = 0, "", Format(Rs1!Rate, "0.00"))
                    End If
                    EP = LSet("Rate @ " + Trim(EP1), 15)

                    If Rs1!Amount Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!Amount = 0, "", Format(Rs1!Amount, "0.00"))
                    End If
                    EP1 = RSet(Trim(EP1), 12)

                    RghTVl = RSet("", 10)
                    EP6 = ""

                    EP6 = RSet(Trim(EP6), 12)
                    PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)

                End If

            Else
                If Rs1!proname Is System.DBNull.Value = False Then
                    EP = Trim(Rs1!proname)
                End If
                EP = LSet(IIf(Trim(EP) = "", "", Trim(EP)), 12)

                PrintLine(1, EP)

                ' The pieces cell puts PCg in brackets followed by the piece count to one decimal,
                ' so PCg C with 3 pieces gives (C) 3.0, left-justified in 11 characters. The rate
                ' follows, prefixed with * and right-aligned in 10 characters.
                EP1 = "(" & Trim(Rs1!PCg & "") & ") "

                If Rs1!Pieces Is System.DBNull.Value = False Then
                    EP1 = EP1 & IIf(Rs1!Pieces = 0, "", Format(Rs1!Pieces, "0.0"))
                End If
                EP = LSet(Trim(EP1), 11)

                If Rs1!Rate Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!Rate = 0, "", "*" & Format(Rs1!Rate, "0.00"))
                End If
                EP = EP + RSet(Trim(EP1), 10)

                If Rs1!Amount Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!Amount = 0, "", Format(Rs1!Amount, "0.00"))
                End If
                EP1 = RSet(Trim(EP1), 12)
                If Rs1!PureWeight Is System.DBNull.Value = False Then
                    RghTVl = IIf(Rs1!PureWeight = 0, "", Format(Rs1!PureWeight, "0.000"))
                End If
                ' On T and D rows the pure weight is printed in the 10-character purity column,
                ' and the last column stays blank.
                RghTVl = RSet(RghTVl, 10)
                EP6 = ""
                EP6 = RSet(Trim(EP6), 12)
                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)

            End If

            ' The weight total counts only metals other than T and D.
            If Trim(Rs1!Metal & "") <> "T" And Trim(Rs1!Metal & "") <> "D" Then
                If Rs1!weight Is System.DBNull.Value = False Then
                    cSPrWt = Val(cSPrWt) + Val(Format(Rs1!weight, "0.000"))
                End If
            End If

            ' The pure-weight total also leaves out rows with a non-zero rate. For example, pure
            ' weights 10.000 with no rate and 4.000 at rate 60 total (P) 10.000, while both rows'
            ' weights still enter the weight total.
            If Trim(Rs1!Metal & "") <> "T" And Trim(Rs1!Metal & "") <> "D" And Val(EpCpw) = 0 Then
                If Rs1!pureweight Is System.DBNull.Value = False Then
                    cSPrpWt = Val(cSPrpWt) + Val(Format(Rs1!pureweight, "0.000"))
                End If
            End If

            If Rs1!LessWeight Is System.DBNull.Value = False Then
                EP1 = IIf(Rs1!LessWeight = 0, "", Format(Rs1!LessWeight, "0.000"))
            End If
            EP1 = RSet(Trim(EP1), 14)

            EP = LSet("", 18)

            ' The L_Wt line prints when less weight or thread weight is non-zero. Its label holds
            ' the less weight plus '+thread weight' when present, such as L_Wt:1.200+0.300, cut to
            ' 21 characters. The net weight and pure weight follow.
            If Val(PrtPht) <> 0 Or Val(StpRcvRead) <> 0 Then

                EP = LSet("L_Wt:" & Trim(EP1) & IIf(Val(Rs1!ThreadWeight & "") = 0, "", "+" & Format(Val(Rs1!ThreadWeight & ""), "0.000")), 21)
                If Rs1!NetWeight Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!NetWeight = 0, "", Format(Rs1!NetWeight, "0.000"))
                End If
                EP1 = RSet(Trim(EP1), 14)

                RghTVl = ""
                If Rs1!PureWeight Is System.DBNull.Value = False Then
                    EP6 = IIf(Rs1!PureWeight = 0, "", Format(Rs1!PureWeight, "0.000"))
                End If
                EP6 = RSet(Trim(EP6), 14)

                ' When wastage is present, the pure weight is printed on the Wastage line below
                ' instead of here.
                If Val(PrtThRead) <> 0 Then
                    EP6 = ""
                End If
                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)

            End If

            ' The wastage label shows how wastage was charged. It takes the first of WasPer (%),
            ' WasPcs (/P), Wasfix (/F) and WasGM (/G) that yields text, for example 8.00 % or
            ' 0.250 /G. The wastage weight and the pure weight follow it.
            If Not Val(Rs1!Wastage & "") = 0 Then
                EP = LSet("Wastage :", 18)
                If Rs1!WasPer Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!WasPer = 0, "", (Format(Rs1!WasPer, "0.00") + "  %"))
                End If

                If Trim(EP1) = "" Then
                    If Rs1!WasPcs Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!WasPcs = 0, "", (Format(Rs1!WasPcs, "0.000") & " /P"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!Wasfix Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!Wasfix = 0, "", (Format(Rs1!Wasfix, "0.000") & " /F"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!WasGM Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!WasGM = 0, "", (Format(Rs1!WasGM, "0.000") & " /G"))
                    End If
                End If

                EP = LSet("Wastage :" & Trim(EP1), 18)

                If Rs1!Wastage Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!Wastage = 0, "", Format(Rs1!Wastage, "0.000"))
                End If
                EP1 = RSet(Trim(EP1), 11)
                RghTVl = RSet("", 5)

                If Rs1!PureWeight Is System.DBNull.Value = False Then
                    EP6 = IIf(Rs1!PureWeight = 0, "", Format(Rs1!PureWeight, "0.000"))
                End If
                EP6 = RSet(Trim(EP6), 14)

                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)
            End If

            ' The making-charge and hallmark lines each choose a basis label from the percent,
            ' per-piece, fixed and per-gram fields, tried in that order. The charge amount goes in
            ' the weight column, and the remaining columns are padded blank.
            If Val(Rs1!MakCharge & "") <> 0 Then
                EP = LSet("Mak  : ", 21)
                EP1 = ""

                If Rs1!McPer Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!McPer = 0, "", (Format(Rs1!McPer, "0.00") + "  %"))
                End If

                If Trim(EP1) = "" Then
                    If Rs1!McPcs Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!McPcs = 0, "", (Format(Rs1!McPcs, "0.00") & " /P"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!Mcfix Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!Mcfix = 0, "", (Format(Rs1!Mcfix, "0.00") & " /F"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!McGM Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!McGM = 0, "", (Format(Rs1!McGM, "0.00") & " /G"))
                    End If
                End If

                EP1 = RSet(Trim(EP1), 14)

                EP = LSet("MC   : " & Trim(EP1), 21)

                If Rs1!MakCharge Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!MakCharge = 0, "", Format(Rs1!MakCharge, "0.00"))
                End If
                EP1 = RSet(Trim(EP1), 14)

                RghTVl = RSet("", 10)

                EP6 = RSet("", 14)

                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)

            End If

            If Not Val(Rs1!Hallmark & "") = 0 Then
                EP = LSet("Hallmark :" & Trim(EP1), 21)

                If Rs1!HMPer Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!HMPer = 0, "", (Format(Rs1!HMPer, "0.00") + "  %"))
                End If
                If Trim(EP1) = "" Then
                    If Rs1!HMPcs Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!HMPcs = 0, "", (Format(Rs1!HMPcs, "0.00") & " /P"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!HMfix Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!HMfix = 0, "", (Format(Rs1!HMfix, "0.00") & " /F"))
                    End If
                End If

                If Trim(EP1) = "" Then
                    If Rs1!HMGM Is System.DBNull.Value = False Then
                        EP1 = IIf(Rs1!HMGM = 0, "", (Format(Rs1!HMGM, "0.00") & " /G"))
                    End If
                End If

                EP1 = RSet(Trim(EP1), 14)

                EP = LSet("HM   : " & Trim(EP1), 21)

                If Rs1!Hallmark Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!Hallmark = 0, "", Format(Rs1!Hallmark, "0.00"))
                End If
                EP1 = RSet(Trim(EP1), 14)

                RghTVl = RSet("", 10)
                EP6 = RSet("", 14)

                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)
            End If

            ' The Others line has no basis label, only the amount. The first 60 characters of
            ' othRemarks follow on their own line when it is not blank.
            If Not Val(Rs1!Others & "") = 0 Then
                EP = LSet("OTHER: ", 21)

                If Rs1!others Is System.DBNull.Value = False Then
                    EP1 = IIf(Rs1!others = 0, "", Format(Rs1!others, "0.00"))
                End If
                EP1 = RSet(Trim(EP1), 14)

                RghTVl = RSet("", 10)
                EP6 = RSet("", 14)

                PrintLine(1, EP & Space(1) & EP1 & RghTVl & EP6)

                PNTRemarks = ""
                If Rs1!othRemarks Is System.DBNull.Value = False Then
                    PNTRemarks = Rs1!othRemarks
                End If
                If Not Trim(PNTRemarks) = "" Then
                    PrintLine(1, Mid(Trim(PNTRemarks), 1, 60))
                End If
            End If
            ' The row's making charge goes to the Making total and its other charges to Others.
            tcPrAmt = Val(tcPrAmt) + Val(EPCgAmt)

            tcPrPwt = Val(tcPrPwt) + Val(EpMiscAmt)

            PNTRemarks = ""
            ' Row remarks print for each row, cut to 60 characters, whether or not the row had any
            ' charge lines.
            If Rs1!Remarks Is System.DBNull.Value = False Then
                PNTRemarks = Rs1!Remarks
            End If
            If Not Trim(PNTRemarks) = "" Then
                PrintLine(1, Mid(Trim(PNTRemarks), 1, 60))
            End If

            R = R + 1

        Loop

        ' The total line shows the weight sum in the 11-character column. The pure sum follows,
        ' prefixed with (P) and right-aligned in 22 characters.
        PrintLine(1, "----------------------------------------------")
        EP = LSet("Total", 12)
        EP1 = RSet(Format(Val(cSPrWt), "0.000"), 11)

        EP6 = RSet("(P) " + Format(Val(cSPrpWt), "0.000"), 22)
        PrintLine(1, EP + Space(1) + EP1 + EP6)

        ' The voucher's adjustment row (adjflag 'A') is left out of the line queries and feeds a
        ' rate block instead. Only the first such row is used.
        Sqlstr = "select * from .dbo.DPurchase D with (nolock) where isnull(De,'')<>'Y' and  isnull(adjflag,'')='A' and refno=" & Val(PRefNo) & " and RecIssNo=" & Val(PRNo) & " and RecIss=@RecIss and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' "

        TCmd = New SqlCommand(Sqlstr, conset.TranCon)
        TCmd.Parameters.AddWithValue("@RecIss", Trim(PrtIsRec))
        TCmd.Parameters.AddWithValue("@YearCon", Trim(PrtYrcon))
        If TCmd.Connection.State <> 0 Then TCmd.Connection.Close()
        TCmd.Connection.Open()
        TCmd.ExecuteNonQuery()
        Rs1 = TCmd.ExecuteReader
        If Rs1.Read = True Then
            stwt = 0
            If Rs1!pureweight Is System.DBNull.Value = False Then
                stwt = Format(Rs1!pureweight, "0.000")
            End If
            ' The pure weight takes its sign from the row's own RecIss: positive for R and
            ' negative for any other value. For example, 10.500 on an issue becomes -10.5.
            stwt = IIf(Rs1!RecIss & "" = "R", Val(stwt), (Val(stwt) * -1))

            If Rs1!rate Is System.DBNull.Value = False Then
                EpdScPt = Format(Rs1!rate, "0.00")
            End If
            ' The rate is kept as 15-character right-aligned text because it is printed as it is
            ' on the Rate line. Val skips the leading spaces when the rate is used in arithmetic.
            EpdScPt = RSet(Format(Val(EpdScPt), "0.00"), 15)

            ' BAmt is the signed pure weight times the rate, rounded to one decimal by the Format
            ' round-trip. For example, -10.5 x 70.00 gives -735.0.
            BAmt = Format(Val(stwt) * Val(EpdScPt), "0.0")

            Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(De,'')<>'Y' and  cuscode=" & Val(Rs1!cuscode) & " and rdate<='" & CDate(Rs1!rdate).ToString("dd/MMM/yyyy") & "' and refno<" & Val(Rs1!refno)
            tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

            If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
            tcmd1.Connection.Open()
            tcmd1.ExecuteNonQuery()
            Rs = tcmd1.ExecuteReader

            ' The block prints the earlier weight, the signed adjustment weight, the rate and
            ' their product. Making and Others follow when positive, then a total when the three
            ' do not sum to zero. For example, 735.0 with making 50 prints Total 785.00.
            If Rs.Read = True Then
                If Rs!weight Is System.DBNull.Value = False Then
                    EP = IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))
                End If
                EP = RSet(Trim(EP), 12)
                PrintLine(1, Space(25) + EP)
                PrintLine(1, Space(25) + "---------------")
                EP = RSet(Format(Val(stwt), "0.000"), 15)
                PrintLine(1, Space(25) + EP)
                PrintLine(1, Space(18) + "Rate * " + EpdScPt)
                PrintLine(1, Space(25) + "---------------")
                EP = RSet(Format(Val(BAmt), "0.00"), 15)
                PrintLine(1, Space(25) + EP)
                If Val(tcPrAmt) > 0 Then
                    EP = RSet(Format(Val(tcPrAmt), "0.00"), 15)
                    PrintLine(1, Space(18) + "Making " + EP)
                End If

                If Val(tcPrPwt) > 0 Then
                    EP = RSet(Format(Val(tcPrPwt), "0.00"), 15)
                    PrintLine(1, Space(18) + "Others " + EP)
                End If
                If Not Val(tcPrPwt) + Val(tcPrAmt) + Val(BAmt) = 0 Then
                    PrintLine(1, Space(25) + "---------------")
                    EP = RSet(Format(Val(Val(tcPrPwt) + Val(tcPrAmt) + Val(BAmt)), "0.00"), 15)
                    PrintLine(1, Space(19) + "Total " + EP)

                End If

            End If
        End If

        PrintLine(1, "----------------------------------------------")
        tclsAMT = 0
        Purval = 0
        ' The customer's purity becomes a divisor for issued pure weight in the balance queries
        ' below. A stored 92 gives Purval 0.92. A NULL purity counts as 100 and gives 1, and when
        ' no row matches Purval also stays 1.
        Sqlstr = "select isnull(Purity,100) Purity from AcHeadMaster with (nolock) where cuscode=" & Val(PCId)

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader
        Purval = 1
        If Rs.Read = True Then
            If Rs!purity Is System.DBNull.Value = False Then
                Purval = Rs!purity / 100
            End If
        End If

        grnd = 0
        EP = ""
        EP1 = ""
        OpStVal = 0
        OpAVal = 0
        tclsWT = 0
        tclsAMT = 0
        StrPrn = ""
        ' The silver opening starts from OpeningBal rows for metal S under project code 4, with
        ' receipts positive and issues negative. It is kept as text so the next query can add to
        ' it.
        Sqlstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and projectcode=4 and isnull(de,'')<>'Y' and metal='S' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!Weight Is System.DBNull.Value = False Then
                EP = Format(Rs!Weight, "0.000")
            End If
            If Rs!Amount Is System.DBNull.Value = False Then
                EP1 = Format(Rs!Amount, "0.00")
            End If
        End If
        Rs.Close()
        ' Silver rows dated strictly before the voucher date are added to the opening. Issued pure
        ' weight under WC, WR and CW is divided by Purval and rounded to three places, so 9.200
        ' issued with Purval 0.92 counts as -10.000. This aggregate always returns one row, and a
        ' NULL sum leaves the OpeningBal figure as it is.
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate<'" & PRdate.ToString("dd/MMM/yyyy") & "' and metal='S' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!weight Is System.DBNull.Value = False Then
                EP = Format(Val(EP) + Val(IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))), "0.000")
            End If
            EP = RSet(Trim(EP), 12)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = Format(Val(EP1) + Val(IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))), "0.00")
            End If
            EP1 = RSet(IIf(Val(EP1) = 0, "", Trim(EP1)), 15)

            ' Val ignores the padding, so these take the combined opening weight and amount. A
            ' blank amount gives 0.
            OpStVal = Val(EP)
            OpAVal = Val(EP1)

            StrPrn = LSet("Opening", 10)

        End If
        EP = ""
        EP1 = ""

        ' Current silver receipts are all of this customer's live R rows on the voucher date, not
        ' only this voucher's rows, summed with the same ConvertString rules and Purval division.
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' and RecIss='R' and metal='S' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then

            If Rs!weight Is System.DBNull.Value = False Then
                EP = IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))
            End If
            EP = RSet(Trim(EP), 12)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))
            End If
            EP1 = RSet(Trim(EP1), 15)
            tclsWT = Val(EP)
            tclsAMT = Val(EP1)

            StrPrn = LSet("Current", 10)

        End If
        PrintLine(1, "")
        PrintLine(1, "Silver             Weight         Amount" & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")

        ' Silver figures print with their sign flipped, so an opening balance of 5.000 prints as
        ' -5.000.
        EP = RSet(Format(Val(OpStVal) * -1, "0.000"), 15)
        EP1 = RSet(Format(Val(OpAVal) * -1, "0.00"), 15)
        StrPrn = LSet("Opening", 10)
        PrintLine(1, StrPrn & EP & EP1 & Chr(27) & Chr(18))
        EP = RSet(Format(Val(tclsWT) * -1, "0.000"), 15)
        EP1 = RSet(Format(Val(tclsAMT) * -1, "0.00"), 15)
        StrPrn = LSet("Receipt", 10)
        PrintLine(1, StrPrn & EP & EP1 & Chr(27) & Chr(18))

        ' The receipt is added into the opening here, so the closing below is opening plus receipt
        ' plus issue, again printed negated. For example, opening 5, receipt 2 and issue -3 print
        ' a closing of -4.000.
        OpStVal += tclsWT
        OpAVal += tclsAMT

        tclsWT = 0
        tclsAMT = 0

        EP = ""
        EP1 = ""
        'Issue
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' and RecIss='I' and metal='S' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then

            If Rs!weight Is System.DBNull.Value = False Then
                EP = IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))
            End If
            EP = RSet(Trim(EP), 15)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))
            End If

            EP1 = RSet(Trim(EP1), 15)

            tclsWT = Val(EP)
            tclsAMT = Val(EP1)

            StrPrn = LSet("Current", 10)

        End If

        EP = RSet(Format(Val(tclsWT) * -1, "0.000"), 15)
        EP1 = RSet(Format(Val(tclsAMT) * -1, "0.00"), 15)
        StrPrn = LSet("ISSUE", 10)
        PrintLine(1, StrPrn & EP & EP1 & Chr(27) & Chr(18))

        EP = RSet(Format((Val(OpStVal) + Val(tclsWT)) * -1, "0.000"), 15)
        EP1 = RSet(Format((Val(OpAVal) + Val(tclsAMT)) * -1, "0.00"), 15)
        StrPrn = LSet("Closing", 10)
        PrintLine(1, StrPrn & EP & EP1 & Chr(27) & Chr(18))
        PrintLine(1, "----------------------------------------------")

        ' grnd collects the silver closing amount; the stone and others sections add their closing
        ' amounts the same way.
        grnd += Val(OpAVal) + Val(tclsAMT)

        EP = ""
        EP1 = ""
        OpStVal = 0
        OpAVal = 0
        tclsWT = 0
        tclsAMT = 0
        StrPrn = ""
        ' The Stone section repeats the opening calculation for metal T. Its DPurchase part takes
        ' rows dated up to and including the voucher date with a lower reference number, not rows
        ' strictly before the date as silver does.
        Sqlstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and projectcode=4 and isnull(de,'')<>'Y'  and metal='T' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!Weight Is System.DBNull.Value = False Then
                EP = Format(Rs!Weight, "0.000")
            End If
            If Rs!Amount Is System.DBNull.Value = False Then
                EP1 = Format(Rs!Amount, "0.00")
            End If
        End If
        Rs.Close()
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate<='" & PRdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(PRefNo) & "  and metal='T' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!weight Is System.DBNull.Value = False Then
                EP = Format(Val(EP) + Val(IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))), "0.000")
            End If
            EP = RSet(Trim(EP), 15)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = Format(Val(EP1) + Val(IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))), "0.00")
            End If
            EP1 = RSet(IIf(Val(EP1) = 0, "", Trim(EP1)), 15)

            OpStVal = Val(EP)
            OpAVal = Val(EP1)

            StrPrn = LSet("Opening", 10)

        End If

        ' The stone movement covers only this voucher's T rows, matched on reference, year
        ' control, R/I flag and receipt/issue number.
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(PRefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(PRNo) & "  and metal='T' "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)
        tcmd1.Parameters.AddWithValue("@YearCon", Trim(PrtYrcon))
        tcmd1.Parameters.AddWithValue("@RecIss", Trim(PrtIsRec))

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then

            If Rs!weight Is System.DBNull.Value = False Then
                EP = IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))
            End If
            EP = RSet(Trim(EP), 15)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))
            End If

            EP1 = RSet(Trim(EP1), 15)

            tclsWT = Val(EP)
            tclsAMT = Val(EP1)

            StrPrn = LSet("Current", 10)

        End If

        ' Stone lines print only when one of the four sums is non-zero. Zero cells show blank and
        ' signs are kept as stored, unlike the always-printed, flipped silver block. Closing is
        ' opening plus this voucher's movement.
        If Val(OpStVal) <> 0 Or Val(OpAVal) <> 0 Or Val(tclsWT) <> 0 Or Val(tclsAMT) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Stone              Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            EP = RSet(IIf(Val(OpStVal) = 0, "", Format(Val(OpStVal), "0.000")), 15)
            EP1 = RSet(IIf(Val(OpAVal) = 0, "", Format(Val(OpAVal), "0.00")), 15)
            StrPrn = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            EP = RSet(IIf(Val(tclsWT) = 0, "", Format(Val(tclsWT), "0.000")), 15)
            EP1 = RSet(IIf(Val(tclsAMT) = 0, "", Format(Val(tclsAMT), "0.00")), 15)

            StrPrn = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            EP = RSet(IIf(Val(OpStVal) + Val(tclsWT) = 0, "", Format(Val(OpStVal) + Val(tclsWT), "0.000")), 15)
            EP1 = RSet(IIf(Val(OpAVal) + Val(tclsAMT) = 0, "", Format(Val(OpAVal) + Val(tclsAMT), "0.00")), 15)
            StrPrn = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If

        grnd += Val(OpAVal) + Val(tclsAMT)

        EP = ""
        EP1 = ""
        OpStVal = 0
        OpAVal = 0
        tclsWT = 0
        tclsAMT = 0
        StrPrn = ""
        ' Others covers every metal outside G, S, P, D and T. isnull turns a missing metal into an
        ' empty code, so rows with no metal fall into this section.
        Sqlstr = "select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and projectcode=4 and isnull(de,'')<>'Y'  and isnull(metal,'') not in('G','S','P','D','T') "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!Weight Is System.DBNull.Value = False Then
                EP = Format(Rs!Weight, "0.000")
            End If
            If Rs!Amount Is System.DBNull.Value = False Then
                EP1 = Format(Rs!Amount, "0.00")
            End If
        End If
        Rs.Close()
        ' The date, reference and voucher rules are the same as in the stone queries, with the
        ' metal filter swapped for the exclusion list.
        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where  isnull(De,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate<='" & PRdate.ToString("dd/MMM/yyyy") & "' and refno<" & Val(PRefNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then
            If Rs!weight Is System.DBNull.Value = False Then
                EP = Format(Val(EP) + Val(IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))), "0.000")
            End If
            EP = RSet(Trim(EP), 15)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = Format(Val(EP1) + Val(IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))), "0.00")
            End If
            EP1 = RSet(IIf(Val(EP1) = 0, "", Trim(EP1)), 15)

            OpStVal = Val(EP)
            OpAVal = Val(EP1)

            StrPrn = LSet("Opening", 10)

        End If

        Sqlstr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Purval) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Purval) & ",3) END) else 0 End) Weight  from DPurchase with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(PCId) & " and rdate='" & PRdate.ToString("dd/MMM/yyyy") & "' and refno=" & Val(PRefNo) & " and yearcontrol=@YearCon and RecIss=@RecIss and RecIssNo=" & Val(PRNo) & "   and isnull(metal,'') not in('G','S','P','D','T') "

        tcmd1 = New SqlCommand(Sqlstr, conset.TranCon)
        tcmd1.Parameters.AddWithValue("@YearCon", Trim(PrtYrcon))
        tcmd1.Parameters.AddWithValue("@RecIss", Trim(PrtIsRec))

        If tcmd1.Connection.State <> 0 Then tcmd1.Connection.Close()
        tcmd1.Connection.Open()
        tcmd1.ExecuteNonQuery()
        Rs = tcmd1.ExecuteReader

        If Rs.Read = True Then

            If Rs!weight Is System.DBNull.Value = False Then
                EP = IIf(Rs!weight = 0, "", Format(Rs!weight, "0.000"))
            End If
            EP = RSet(Trim(EP), 15)

            If Rs!amount Is System.DBNull.Value = False Then
                EP1 = IIf(Rs!amount = 0, "", Format(Rs!amount, "0.00"))
            End If

            EP1 = RSet(Trim(EP1), 15)

            tclsWT = Val(EP)
            tclsAMT = Val(EP1)

            StrPrn = LSet("Current", 10)

        End If

        ' The Others block prints under the same condition and in the same layout as the stone
        ' block.
        If Val(OpStVal) <> 0 Or Val(OpAVal) <> 0 Or Val(tclsWT) <> 0 Or Val(tclsAMT) <> 0 Then
            PrintLine(1, "")
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & "Others             Weight         Amount" & Chr(27) & Chr(18))
            PrintLine(1, "----------------------------------------------")
            EP = RSet(IIf(Val(OpStVal) = 0, "", Format(Val(OpStVal), "0.000")), 15)
            EP1 = RSet(IIf(Val(OpAVal) = 0, "", Format(Val(OpAVal), "0.00")), 15)
            StrPrn = LSet("Opening", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            EP = RSet(IIf(Val(tclsWT) = 0, "", Format(Val(tclsWT), "0.000")), 15)
            EP1 = RSet(IIf(Val(tclsAMT) = 0, "", Format(Val(tclsAMT), "0.00")), 15)

            StrPrn = LSet("Rec/Iss", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            EP = RSet(IIf(Val(OpStVal) + Val(tclsWT) = 0, "", Format(Val(OpStVal) + Val(tclsWT), "0.000")), 15)
            EP1 = RSet(IIf(Val(OpAVal) + Val(tclsAMT) = 0, "", Format(Val(OpAVal) + Val(tclsAMT), "0.00")), 15)
            StrPrn = LSet("Closing", 10)
            PrintLine(1, Chr(27) & Chr(33) & Chr(14) & StrPrn & EP & EP1 & Chr(27) & Chr(18))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If

        grnd += Val(OpAVal) + Val(tclsAMT)
        ' Five blank lines separate the balances from the final control sequence, which is the
        ' file's last line.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, Chr(27) & Chr(105))
        'Printing End
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when SKPrint.Bat is absent; an existing one runs as it
        ' stands. The generated file types ISSPrint.txt to the Prn device and exits.
        If Dir(conset.SKCurDir & "\SKPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
Print_950:
        ' Shell starts the batch and returns without waiting for it to finish. Each Yes at the
        ' next prompt jumps back here and runs the same batch again, resending the unchanged
        ' ISSPrint.txt.
        Shell("""" + conset.SKCurDir + "\SKPrint.Bat""")
        brs = MsgBox("Do You Want Another Print", 36, "A.Raman") = vbYes
        If brs = True Then GoTo Print_950

    End Sub

End Class
