' Prints the closing receipt for a savings account. ClosePrint reads five key values from
' Print.txt in the program folder and combines them with the SAVINGSBONUSCODE parameter and
' savCode. It uses them to fetch the matching savings transaction with its bonus, customer, scheme
' and maturity details. It writes a formatted receipt to sksavClose.txt in one of two printer
' layouts, chosen by PrintFormat and compcode. It then sends the file to the printer through a
' batch file, created on first use, and prints again for as long as the user asks for another
' copy. Print.txt must exist before the call, and TranCon, savCode, MAINDB and the address and
' company fields come from state outside the method.
Imports SKINDIAN
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is returned; the results are the receipt file and the print jobs. The method leaves
    ''' early, printing nothing, when SAVINGSBONUSCODE is unset or when no transaction matches.
    ''' </summary>
    Private Sub ClosePrint()
        Dim DataGrid As DataGridView = Me.DataGrid
        Dim prnBonus As String
        Dim PrnTotal As String
        Dim prnCusName As String
        Dim PrnDate As String
        Dim prnSavNo As String
        Dim prnRupeesAW As String
        Dim cSavAns As String
        Dim cSavtranRead As SqlClient.SqlDataReader = Nothing
        Dim PrnTitle As String
        Dim rNo As Integer
        Dim PrnRate As Double
        Dim gRefNo As Double = 0
        Dim gschemeNo As Double
        Dim gRecIss As String = ""
        Dim gYearContrl As String = ""
        Dim gCurDate As Date = Nothing
        Dim PrnAcNo1 As String
        Dim PrnCusName1 As String
        Dim PrnAcNo2 As String
        Dim PrnCusName2 As String
        Dim PrnAcNo3 As String

        PrnRate = 0
        gRecIss = ""
        gYearContrl = ""

        PrnAcNo1 = ""
        PrnCusName1 = ""
        PrnAcNo2 = ""
        PrnCusName2 = ""
        PrnAcNo3 = ""
        ' Print.txt holds one "label:value" pair per line, filling gRefNo, gschemeNo, gRecIss,
        ' gYearContrl and gCurDate in that order. The line's position decides the field, not its
        ' label, and any lines after the fifth are ignored.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        rNo = 0
        While Not EOF(1)
            rNo = rNo + 1
            ap = LineInput(1)
            If rNo = 1 Then
                ' Everything after the first colon is taken. With no colon, InStr returns 0, so
                ' Mid starts at 1 and the whole line is used. The text is converted to Double on
                ' assignment, so a non-numeric value raises a cast error.
                gRefNo = ((Mid(ap, InStr(1, ap, ":") + 1)))
            ElseIf rNo = 2 Then
                gschemeNo = ((Mid(ap, InStr(1, ap, ":") + 1)))
            ElseIf rNo = 3 Then
                gRecIss = (Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf rNo = 4 Then
                gYearContrl = (Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf rNo = 5 Then
                Dim dat1 As Date
                dat1 = (Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and converting back drops any time of day, so gCurDate
                ' holds only the day that the query's recdate comparison uses.
                gCurDate = CDate(dat1.ToString("dd/MMM/yyyy"))
            End If
        End While
        ' File number 1 must be closed here because the receipt output reuses the same number.
        FileClose(1)

        Dim tcuscode As Double
        Dim cLastRecipt As String
        Dim LastInsNo As String
        Dim PrnInsNO As String
        Dim PrnFine As String
        Dim TotalInd As String
        Dim CollectionAdd As String
        cSavAns = ""
        cSavAns = ""
        cSavAns = SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")
        ' Val of an empty or non-numeric parameter is 0, so a missing code stops the method with a
        ' message before anything is queried.
        If Val(cSavAns) = 0 Then
            MsgBox("Please Set SAVINGSBONUSCODE in ParamControl")
            Exit Sub
        End If
        tcuscode = Val(cSavAns)
        ' MaturityType is MATURITY when the closing date is on or after the maturity date. A null
        ' maturity date is replaced by the closing date, so it also counts as MATURITY. A missing
        ' SavMaster row gives a null ClosedDate, so the comparison fails and the row falls to WITH
        ' OUT MATURITY. Bonus and BonusWt total the rows posted under the bonus customer code for
        ' the same savings number and scheme, and TotWt sums weight up to this installment and
        ' date. Rows flagged de='Y' are left out everywhere.
        cSavAns = "select (case when SM.ClosedDate>=isnull(SM.MaturityDate,SM.ClosedDate) then 'MATURITY' else 'WITH OUT MATURITY' end) MaturityType," &
             "SM.Maturitydate,SM.NoIns," &
             "isnull((select sum(amount) from savtran where isnull(de,'')<>'Y' and savno=d.savno and schemecode=d.schemecode and cuscode=" & Val(tcuscode) & "),0) Bonus," &
             "isnull((select sum(BonusWt) from savtran where isnull(de,'')<>'Y' and savno=d.savno and schemecode=d.schemecode and cuscode=" & Val(tcuscode) & "),0) BonusWt," &
             "s.cusname,s.add1,s.area,s.city," &
             "isnull((select OperName from " & MAINDB & ".dbo.operator where oper_code=d.upstaff),'') PName," &
             "isnull((select schemeName from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') SchemeName," &
             "isnull((select Metal from " & MAINDB & ".dbo.scheme where schemecode=d.schemecode),'') MetalCode," &
             "isnull((select sum(isnull(Weight,0)) from SavTran where  isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=d.Savno and SchemeCode=d.SchemeCode and no_ins<=d.no_ins and recdate<=d.recdate),0) TotWt,* " &
             "from SavTran D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.tcuscode " &
             "Left Outer join SavMaster SM on SM.SavNo=d.SavNo where D.refno=" & Val(gRefNo) & " and D.RecIssNo=" & Val(gschemeNo) & " and D.RecIss=@RecIss and D.yearcontrol=@YearControl and isnull(d.de,'')<>'Y' and D.recdate='" & gCurDate.ToString("dd/MMM/yyyy") & "' and d.cuscode=" & savCode & ""

        ' The row chosen matches the reference number, receipt number, type and year from
        ' Print.txt, the day in gCurDate (sent as dd/MMM/yyyy text) and the customer code savCode.
        Dim cmd As New SqlClient.SqlCommand(cSavAns, TranCon)
        ' RecIss and YearControl are trimmed and passed as parameters rather than joined into the
        ' SQL text.
        cmd.Parameters.AddWithValue("@RecIss", Trim(gRecIss))
        cmd.Parameters.AddWithValue("@YearControl", Trim(gYearContrl))
        ' Open throws if the connection is already open, so any open state is closed first.
        If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        cSavtranRead = cmd.ExecuteReader()
        Dim TempGoldRate As Double = 0
        ' Only the first matching row is printed. If no row matches, no receipt is written and
        ' nothing is printed.
        If cSavtranRead.Read() Then
            ' The output file is overwritten on each call, so it only ever holds the latest
            ' receipt.
            FileOpen(1, SKCurDir & "\sksavClose.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The receipt number printed is the numeric value of the second Print.txt line, not a
            ' value read from the database.
            cLastRecipt = Val(gschemeNo)
            PrnDate = Format(cSavtranRead("recDate"), "dd/MMM/yyyy")
            prnSavNo = Trim(cSavtranRead("SavNo"))
            ' Amounts are right-justified in 14 columns so the figures line up. For example, 5000
            ' becomes seven spaces followed by "5000.00". Val ignores those leading spaces when
            ' the total is computed later.
            prnRupeesAW = RSet(Format((Val(cSavtranRead("Amount"))), "0.00"), 14)
            prnBonus = RSet(Format((Val(cSavtranRead("Bonus"))), "0.00"), 14)

            ' cSchemeMetal lives outside this method. It is reset here so that a null Metalcode
            ' leaves it blank instead of keeping the metal from an earlier print.
            cSchemeMetal = ""
            If Not cSavtranRead("Metalcode") Is DBNull.Value Then
                cSchemeMetal = cSavtranRead("Metalcode")
            End If

            ' TempGoldRate stays 0 when Rate is null; only the valuation line uses it.
            If Not cSavtranRead("Rate") Is DBNull.Value Then TempGoldRate = cSavtranRead("Rate")
            ' PrintFormat 1, or either of the two listed codes, selects the plain layout; every
            ' other case uses the second layout with ESC W width codes.
            If PrintFormat = 1 Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then

                PrnTitle = "Savings Closed"
                ' For example, an Amount of 5000 and a Bonus of 500 give PrnTotal "5500.00" and
                ' PrnFine "Rs 5500.00", padded on the left to 14 characters.
                PrnTotal = Format(Val(prnRupeesAW) + Val(prnBonus), "0.00")
                PrnFine = Space(14)

                PrnFine = RSet("Rs " & Format(Val(PrnTotal), "0.00"), 14)

                cSavAns = "SAVINGS CLOSED"
                ' This centres the text in 18 columns. "SAVINGS CLOSED" has 14 characters, so (18
                ' - 14) / 2 gives 2 leading spaces.
                PrintLine(1, Space(Format((18 - Len(Trim(cSavAns))) / 2, "0")) & Chr(27) & "!" & " " & Trim(cSavAns) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")

                ' Groups of company codes share a fixed header title; any code not listed falls
                ' back to COM in upper case.
                If UCase(Trim(compcode)) = "SOLRERA" Then
                    cSavAns = "SOLRERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "KGL12" Then
                    cSavAns = "CALLARIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    cSavAns = "ZENMENIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                    cSavAns = "WELTERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
                    UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    cSavAns = "BRISATRA SYVOLOR"
                ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                    cSavAns = "SELDETEC GOLD PALACE"
                Else
                    cSavAns = UCase(Trim(COM)) & ""
                End If
                ' Space throws on a negative count, so a title of 18 characters or more is printed
                ' without padding.
                If Len(Trim(cSavAns)) < 18 Then
                    PrintLine(1, Space(Format((18 - Len(Trim(cSavAns))) / 2, "0")) & Chr(27) & "!" & " " & Trim(cSavAns) & Chr(27) & "!" & Chr(2))
                Else
                    PrintLine(1, Chr(27) & "!" & " " & Trim(cSavAns) & Chr(27) & "!" & Chr(2))
                End If
                cSavAns = add1
                ' Address lines are centred in 46 columns, and blank ones are skipped; a
                ' 20-character line gets 13 leading spaces.
                If Not Trim(cSavAns) = "" Then PrintLine(1, Space(Format((46 - Len(Trim(cSavAns))) / 2, "0")) & Trim(cSavAns))
                cSavAns = add2
                If Not Trim(cSavAns) = "" Then PrintLine(1, Space(Format((46 - Len(Trim(cSavAns))) / 2, "0")) & Trim(cSavAns))
                cSavAns = area & " " & city
                If Not Trim(cSavAns) = "" Then PrintLine(1, Space(Format((46 - Len(Trim(cSavAns))) / 2, "0")) & Trim(cSavAns))
                PrintLine(1, "")

                ' LSet pads or cuts the receipt number to exactly 10 characters so that the Date
                ' field always starts in the same column.
                PrintLine(1, "Recpt.No  : " & LSet(cLastRecipt, 10) & " Date: " & PrnDate)
                PrintLine(1, "")
                PrintLine(1, "Savings No : " & prnSavNo)
                PrintLine(1, "")

                prnCusName = cSavtranRead("cusname")
                PrintLine(1, "Name       : " & Trim(prnCusName))

                PrintLine(1, "")
                ' Only these five codes print the maturity date (when present), the installment
                ' count and the maturity type. Appending "" turns a DBNull into an empty string.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    If Not Trim(cSavtranRead("MaturityDate") & "") = "" Then
                        PrintLine(1, "Maturity   : " & Format(cSavtranRead("MaturityDate"), "dd/MMM/yyyy"))
                        PrintLine(1, "")
                    End If
                    PrintLine(1, "Installment: " & Val(cSavtranRead("NoIns") & ""))
                    PrintLine(1, "")
                    PrintLine(1, "Maturity   : " & Trim(cSavtranRead("MaturityType") & ""))
                    PrintLine(1, "")
                End If

                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    ' For these five codes, the money block appears only when Weight is 0. A
                    ' weight-based closing shows just the weight section further down.
                    If Val(cSavtranRead("Weight")) = 0 Then
                        PrintLine(1, "Amount     : " & prnRupeesAW)
                        PrintLine(1, "Bonus      : " & prnBonus)
                        PrintLine(1, "             ----------------------------")
                        PrintLine(1, "Total      : " & PrnFine)
                        PrintLine(1, "             ----------------------------")
                        PrintLine(1, "")
                        ' The total is spelled out in words and wrapped at 39 characters. A
                        ' 50-character result prints "(" plus characters 1 to 39, then characters
                        ' 40 to 50 plus ")". Mid returns the rest when the length runs past the
                        ' end, and LastInsNo holds the length as text, which is compared
                        ' numerically.
                        TotalInd = SKPer.NoToWord(PrnTotal)
                        LastInsNo = Len(TotalInd)
                        If LastInsNo > 39 Then
                            CollectionAdd = Mid(TotalInd, 1, 39)
                            PrintLine(1, "(" & CollectionAdd)
                            PrnInsNO = Mid(TotalInd, 40, LastInsNo) & ")"
                            PrintLine(1, PrnInsNO)
                        Else

                            CollectionAdd = TotalInd & ")"
                            PrintLine(1, "(" & CollectionAdd)
                        End If
                    End If
                Else
                    ' Every other code in this layout always prints the money block, even when the
                    ' closing also has a weight.
                    PrintLine(1, "Amount     : " & prnRupeesAW)
                    PrintLine(1, "Bonus      : " & prnBonus)
                    PrintLine(1, "             ----------------------------")
                    PrintLine(1, "Total      : " & PrnFine)
                    PrintLine(1, "             ----------------------------")
                    PrintLine(1, "")
                    TotalInd = SKPer.NoToWord(PrnTotal)
                    LastInsNo = Len(TotalInd)
                    If LastInsNo > 39 Then
                        CollectionAdd = Mid(TotalInd, 1, 39)
                        PrintLine(1, "(" & CollectionAdd)
                        PrnInsNO = Mid(TotalInd, 40, LastInsNo) & ")"
                        PrintLine(1, PrnInsNO)
                    Else

                        CollectionAdd = TotalInd & ")"
                        PrintLine(1, "(" & CollectionAdd)
                    End If

                End If

                ' prnRupeesAW and prnBonus are reused as weight strings with three decimals. In
                ' this layout PrnFine is recomputed in grams, but only the Weight line is printed.
                If Not Val(cSavtranRead("Weight")) = 0 Then
                    prnRupeesAW = 0
                    prnBonus = 0
                    prnRupeesAW = RSet(Format((Val(cSavtranRead("Weight"))), "0.000"), 14)
                    prnBonus = RSet(Format((Val(cSavtranRead("BonusWt"))), "0.000"), 14)
                    PrnFine = Space(14)
                    PrnFine = RSet("Gm " & Format(Val(prnRupeesAW) + Val(prnBonus), "0.000"), 14)
                    PrintLine(1, "")
                    PrintLine(1, "Weight Details : ")
                    PrintLine(1, "---------------")
                    PrintLine(1, "Weight     : " & prnRupeesAW)

                End If
                ' Remarks print only when non-blank; appending "" turns a DBNull into an empty
                ' string.
                If Not Trim(cSavtranRead("PrnRemarks") & "") = "" Then
                    PrintLine(1, "")
                    PrintLine(1, Trim(cSavtranRead("PrnRemarks") & ""))
                End If
                PrintLine(1, "")
                PrintLine(1, "")
                ' The signature line follows the same code groups as the header. The listed group
                ' gets staff and supervisor signatures, and any other code falls back to COM.
                Dim cPrintTitle As String = Space(40)
                If UCase(Trim(compcode)) = "SOLRERA" Then
                    cPrintTitle = "Customer Signature     For SOLRERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "KGL12" Then
                    cPrintTitle = "Customer Signature   For CALLARIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    cPrintTitle = "Customer Signature   For ZENMENIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                    cPrintTitle = "Customer Signature   For WELTERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
                           UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    cPrintTitle = "Staff Signature     Supervisor Signature"

                Else
                    cPrintTitle = "Customer Signature     For " & Trim(COM)

                End If

                PrintLine(1, cPrintTitle)
                Dim j As Integer = 0
                ' Eight blank lines are fed, and then control codes are sent raw to the printer.
                For j = 1 To 8
                    PrintLine(1, "")
                Next
                PrintLine(1, Chr(15))
                PrintLine(1, Chr(27) & Chr(105))
            Else

                ' The second layout uses Epson ESC/P sequences. Chr(18) cancels condensed mode,
                ' and ESC W with 1 or 0 turns double width on or off, so every line that widens
                ' text narrows it again.
                PrnTitle = "Savings Closed"
                PrnTotal = Format(Val(prnRupeesAW) + Val(prnBonus), "0.00")
                PrnFine = Space(14)

                PrnFine = RSet("Rs " & Format(Val(PrnTotal), "0.00"), 14)

                PrintLine(1, Chr(18))
                PrintLine(1, Space(6) & Chr(27) & "W" & Chr(1) & "SAVINGS CLOSED")

                PrintLine(1, "")

                If UCase(Trim(compcode)) = "SOLRERA" Then
                    PrintLine(1, "     SOLRERA SAVINGS" & Chr(27) & "W" & Chr(0))
                ElseIf UCase(Trim(compcode)) = "KGL12" Then
                    PrintLine(1, "   CALLARIA SAVINGS" & Chr(27) & "W" & Chr(0))
                ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    PrintLine(1, "   ZENMENIA SAVINGS" & Chr(27) & "W" & Chr(0))
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                    PrintLine(1, "   WELTERA SAVINGS" & Chr(27) & "W" & Chr(0))
                Else
                    ' Unlike the first layout, an unlisted code prints compcode followed by "
                    ' SAVINGS" rather than COM.
                    PrintLine(1, "     " & UCase(Trim(compcode)) & " SAVINGS" & Chr(27) & "W" & Chr(0))
                End If

                ' Address lines are printed as they are, even when blank, and are not centred.
                PrintLine(1, add1)

                PrintLine(1, add2)

                PrintLine(1, area & " " & city)

                ' ESC G and ESC H wrap the receipt-number line in double-strike.
                PrintLine(1, Chr(27) & "G" & " " & "Recpt.No  : " & LSet(cLastRecipt, 10) & " Date: " & PrnDate & Chr(27) & "H")
                PrintLine(1, Chr(27) & "W" & Chr(0))
                PrintLine(1, "Savings No : " & Chr(27) & "W" & Chr(1) & prnSavNo & Chr(27) & "W" & Chr(0))
                PrintLine(1, "")
                prnCusName = cSavtranRead("cusname")
                PrintLine(1, "Name       : " & Trim(prnCusName))

                PrintLine(1, "")
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    If Not Trim(cSavtranRead("MaturityDate") & "") = "" Then
                        PrintLine(1, "Maturity   : " & Format(cSavtranRead("MaturityDate"), "dd/MMM/yyyy"))
                        PrintLine(1, "")
                    End If
                    PrintLine(1, "Installment: " & Val(cSavtranRead("NoIns") & ""))
                    PrintLine(1, "")
                    PrintLine(1, "Maturity   : " & Trim(cSavtranRead("MaturityType") & ""))
                    PrintLine(1, "")
                End If


                ' The same rule as in the first layout applies: for these five codes, the money
                ' block prints only when Weight is 0.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    If Val(cSavtranRead("Weight")) = 0 Then
                        PrintLine(1, "Amount     : " & prnRupeesAW)
                        PrintLine(1, "Bonus      : " & prnBonus)
                        PrintLine(1, "             ----------------------------")
                        PrintLine(1, "Total      : " & PrnFine)
                        PrintLine(1, "             ----------------------------")
                        PrintLine(1, "")
                        TotalInd = SKPer.NoToWord(PrnTotal)
                        LastInsNo = Len(TotalInd)
                        If LastInsNo > 39 Then
                            CollectionAdd = Mid(TotalInd, 1, 39)
                            PrintLine(1, "(" & CollectionAdd & Chr(27) & "W" & Chr(0))
                            PrnInsNO = Mid(TotalInd, 40, LastInsNo) & ")"
                            PrintLine(1, PrnInsNO & Chr(27) & "W" & Chr(0))
                        Else

                            CollectionAdd = TotalInd & ")"
                            PrintLine(1, "(" & CollectionAdd & Chr(27) & "W" & Chr(0))
                        End If
                    End If
                Else
                    PrintLine(1, "Amount     : " & Chr(27) & "W" & Chr(1) & prnRupeesAW & Chr(27) & "W" & Chr(0))
                    PrintLine(1, "Bonus      : " & Chr(27) & "W" & Chr(1) & prnBonus & Chr(27) & "W" & Chr(0))
                    PrintLine(1, "             ----------------------------")
                    PrintLine(1, "Total      : " & Chr(27) & "W" & Chr(1) & PrnFine & Chr(27) & "W" & Chr(0))
                    PrintLine(1, "             ----------------------------")
                    PrintLine(1, "")
                    TotalInd = SKPer.NoToWord(PrnTotal)
                    LastInsNo = Len(TotalInd)
                    If LastInsNo > 39 Then
                        CollectionAdd = Mid(TotalInd, 1, 39)
                        PrintLine(1, "(" & CollectionAdd & Chr(27) & "W" & Chr(0))
                        PrnInsNO = Mid(TotalInd, 40, LastInsNo) & ")"
                        PrintLine(1, PrnInsNO & Chr(27) & "W" & Chr(0))
                    Else

                        CollectionAdd = TotalInd & ")"
                        PrintLine(1, "(" & CollectionAdd & Chr(27) & "W" & Chr(0))
                    End If
                End If

                ' For these five codes, the weight section shows only the weight itself.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    If Not Val(cSavtranRead("Weight")) = 0 Then
                        prnRupeesAW = 0
                        prnBonus = 0
                        prnRupeesAW = RSet(Format((Val(cSavtranRead("Weight"))), "0.000"), 14)
                        prnBonus = RSet(Format((Val(cSavtranRead("BonusWt"))), "0.000"), 14)
                        PrnFine = Space(14)
                        PrnFine = RSet("Gm " & Format(Val(prnRupeesAW) + Val(prnBonus), "0.000"), 14)
                        PrintLine(1, "")
                        PrintLine(1, "Weight Details : ")
                        PrintLine(1, "---------------")
                        PrintLine(1, "Weight     : " & Chr(27) & "W" & Chr(1) & prnRupeesAW & Chr(27) & "W" & Chr(0))
                    End If
                Else

                    ' All other codes get weight, bonus weight and total weight.
                    If Not Val(cSavtranRead("Weight")) = 0 Then
                        prnRupeesAW = 0
                        prnBonus = 0
                        prnRupeesAW = RSet(Format((Val(cSavtranRead("Weight"))), "0.000"), 14)
                        prnBonus = RSet(Format((Val(cSavtranRead("BonusWt"))), "0.000"), 14)
                        ' When no bonus weight was posted but CWasPer is set, the bonus is derived
                        ' from it. A Weight of 10.000 with CWasPer 5 gives 10 * 5 / 100 = 0.500,
                        ' so the total is 10.500.
                        If Val(cSavtranRead("BonusWt")) = 0 And Not (Val(cSavtranRead("CWasPer") & "")) = 0 Then
                            If Val(cSavtranRead("CWasPer") & "") = 100 Then
                                ' Val of "Full Bonus" is 0, so TotalWt then equals the weight
                                ' alone.
                                prnBonus = RSet("Full Bonus", 14)
                            Else
                                prnBonus = RSet(Format((Val(Val(cSavtranRead("Weight")) * Val(cSavtranRead("CWasper") & "")) / 100), "0.000"), 14)
                            End If
                        End If
                        PrnFine = Space(14)
                        PrnFine = RSet("Gm " & Format(Val(prnRupeesAW) + Val(prnBonus), "0.000"), 14)
                        PrintLine(1, "")
                        PrintLine(1, "Weight Details : ")
                        PrintLine(1, "---------------")

                        PrintLine(1, "Weight     : " & Chr(27) & "W" & Chr(1) & prnRupeesAW & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "BonusWt    : " & Chr(27) & "W" & Chr(1) & prnBonus & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "             ----------------------------")
                        PrintLine(1, "TotalWt    : " & Chr(27) & "W" & Chr(1) & PrnFine & Chr(27) & "W" & Chr(0))
                        PrintLine(1, "             ----------------------------")
                        ' When DiffAmtPrint is set and the metal code is G or S, the line prints
                        ' total weight times rate, rounded to a whole number. For example, 10.500
                        ' at a rate of 6000.00 prints 63000.
                        If DiffAmtPrint Then
                            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                            Else
                                If UCase(Trim(cSchemeMetal)) = "G" Then
                                    PrintLine(1, "Valuation  : " & Format(Val(prnRupeesAW) + Val(prnBonus), "0.000") & "*" & Format(Val(TempGoldRate), "0.00") & "=" & Chr(27) & "W" & Chr(1) & Format(Val(Val(Format(Val(prnRupeesAW) + Val(prnBonus), "0.000")) * Val(TempGoldRate)), "0") & Chr(27) & "W" & Chr(0))
                                ElseIf UCase(Trim(cSchemeMetal)) = "S" Then
                                    PrintLine(1, "Valuation  : " & Format(Val(prnRupeesAW) + Val(prnBonus), "0.000") & "*" & Format(Val(TempGoldRate), "0.00") & "=" & Chr(27) & "W" & Chr(1) & Format(Val(Val(Format(Val(prnRupeesAW) + Val(prnBonus), "0.000")) * Val(TempGoldRate)), "0") & Chr(27) & "W" & Chr(0))
                                End If
                            End If
                        End If
                    End If
                End If
                If Not Trim(cSavtranRead("PrnRemarks") & "") = "" Then
                    PrintLine(1, "")
                    PrintLine(1, Trim(cSavtranRead("PrnRemarks") & ""))
                End If
                PrintLine(1, "")
                PrintLine(1, "")
                ' In this layout, AEJ12 also gets staff and supervisor signatures, and an unlisted
                ' code signs for compcode followed by " SAVINGS".
                Dim cPrintTitle As String = Space(40)
                If UCase(Trim(compcode)) = "SOLRERA" Then
                    cPrintTitle = "Customer Signature     For SOLRERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "KGL12" Then
                    cPrintTitle = "Customer Signature   For CALLARIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    cPrintTitle = "Customer Signature   For ZENMENIA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                    cPrintTitle = "Customer Signature   For WELTERA SAVINGS"
                ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or _
                           UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Then
                    cPrintTitle = "Staff Signature     Supervisor Signature"
                Else
                    cPrintTitle = "Customer Signature     For " & Trim(compcode) & " SAVINGS"
                End If

                PrintLine(1, cPrintTitle)
                Dim j As Integer = 0
                ' Seventeen blank lines are fed before the closing Chr(15).
                For j = 1 To 17
                    PrintLine(1, "")
                Next
                PrintLine(1, Chr(15))
            End If
            ' The file must be closed before the batch file reads it for printing.
            FileClose(1)
        Else
            ' With no matching row, nothing is written, and any sksavClose.txt left from an
            ' earlier call stays unchanged.
            cSavtranRead.Close()
            Exit Sub
        End If
        cSavtranRead.Close()
        ' The batch file is created only when it is missing. An existing one is reused as it is,
        ' so changes to its text here reach only machines without it. It copies the receipt to the
        ' Prn device; Windows ignores letter case, so the different spelling of the file name
        ' still matches.
        If Dir(SKCurDir & "\SKSavClose.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKSavClose.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKSAVClose.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Do
            ' Shell returns without waiting for printing to finish. Each Yes runs the batch again
            ' and prints the same file once more.
            Shell("""" & SKCurDir & "\SKSavClose.Bat""", AppWinStyle.MinimizedFocus)
        Loop While MsgBox("Do You Want Another Copy", MsgBoxStyle.YesNo) = MsgBoxResult.Yes
        DataGrid = Nothing
    End Sub
End Class
