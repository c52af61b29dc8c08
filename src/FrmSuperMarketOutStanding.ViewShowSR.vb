' Rebuilds C1FlexGrid2 as an on-screen sales-return slip from a five-line text file and three
' queries, run in a fixed order. The file gives the reference number, receipt number, branch, year
' and date. The return lines from SalesReturn are then listed, with product names looked up in the
' main database. A grouped Collection summary follows, covering cash, scheme, credit and tender
' balance, and the customer's details come last through MainCon. Totals built in the first loop
' feed the footer and the "AMT TENDERED" row, and every row is appended at the bottom, so moving a
' step moves its rows on the slip.
Imports BL
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.Directory
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs SupSalPrint.txt in SKCurDir, with at least five lines, and open-able TranCon and
    ''' MainCon connections. MAINDB and TRANDB are placed directly into the SQL text as database
    ''' name prefixes.
    ''' </summary>
    Private Sub ViewShowSR()
        Dim Dte As Date
        Dim refno, RecIssNo As Double
        Dim Recipetst, str As String
        Dim Cmd As SqlClient.SqlCommand
        Dim sdr As SqlDataReader
        Dim SRA As Double
        Dim SRP As Double
        Dim branchcode As String
        Dim SRTotal As Double
        Dim SSTotal As Double
        Dim SRQty As Double
        Dim Cash As Double
        Dim Qty As Double
        Recipetst = ""
        Dim PrintAmt(5) As String

        SRA = 0
        SRP = 0
        SRQty = 0
        SSTotal = 0
        Qty = 0
        SRA = 0
        SRP = 0
        SRQty = 0
        SSTotal = 0
        SRTotal = 0

        ' File number 1 is read line by line, and each line is picked by its position. The value
        ' is the text after the first colon, so "RefNo:123" gives "123". A line without a colon
        ' makes InStr return 0, so Mid starts at 1 and takes the whole line.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim i As Integer = 0
        Dim YEAR As String = ""
        ' Lines after the fifth are read but ignored. A file with fewer than five lines leaves the
        ' later values at their defaults.
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' Assigning the text to a Double converts it implicitly, so a non-numeric value
                ' here or in RecIssNo throws.
                refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                branchcode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                YEAR = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                Dte = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                Dte = Dte.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)


        ' Clearing and zeroing rows and columns removes the previous slip before the layout is
        ' rebuilt.
        C1FlexGrid2.Clear()
        C1FlexGrid2.Rows.Count = 0
        C1FlexGrid2.Cols.Count = 0


        ' Column 0 has width 0 and so is hidden. Columns 1 to 5 hold name, pieces, MRP, rate and
        ' amount, matching the PrintAmt header below.
        C1FlexGrid2.Cols.Count = 6
        C1FlexGrid2.Width = 575
        C1FlexGrid2.Cols(0).Width = 0
        C1FlexGrid2.Cols(1).Width = 250
        C1FlexGrid2.Cols(2).Width = 50
        C1FlexGrid2.Cols(3).Width = 75
        C1FlexGrid2.Cols(4).Width = 75
        C1FlexGrid2.Cols(5).Width = 100


        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Format(Dte, "dd/MMM/yyyy")
        Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing
        Style = C1FlexGrid2.Styles.Add("Yellow")
        Style.BackColor = Color.Yellow
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 2, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 3, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 4, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 5, Style)
        Recipetst = "SALES RETURN"
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
        Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Style1 = C1FlexGrid2.Styles.Add("blue")
        Style1.BackColor = Color.Blue
        Style1.ForeColor = Color.White
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, Style1)
        PrintAmt(0) = "Product Name"
        PrintAmt(1) = "Pcs"
        PrintAmt(2) = "MRP"
        PrintAmt(3) = "Rate"
        PrintAmt(4) = "Amount"

        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 2) = PrintAmt(1)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 3) = PrintAmt(2)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 4) = PrintAmt(3)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = PrintAmt(4)
        Style = Nothing
        Style = C1FlexGrid2.Styles.Add("Yellow")
        Style.BackColor = Color.Yellow
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 2, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 3, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 4, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 5, Style)


        ' Only refno and RecIssNo are concatenated into the text, after passing through Val, so
        ' they arrive as numbers. Year and date go in as parameters. Rows flagged de='Y' are left
        ' out, and PName is the first SubProname found for the line's SubCode.
        str = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesReturn S where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' " & "and rdate=@RDate "

        Cmd = New SqlClient.SqlCommand(str, TranCon)
        Cmd.Parameters.AddWithValue("@YearControl", Trim(YEAR))
        Cmd.Parameters.AddWithValue("@RDate", Dte.ToString("dd/MMM/yyyy"))

        ' The shared connection is closed if it is open and then reopened, so the reader starts on
        ' a fresh connection.
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()

        sdr = Cmd.ExecuteReader

        i = 9
        Do While sdr.Read
            ' SRQty counts rows, that is items, while SRP sums pieces.
            SRQty = SRQty + 1
            i += 1
            ' Appending "" turns a null column into an empty string for the test. IIf evaluates
            ' both branches, so the column is read twice.
            Recipetst = IIf(sdr("PName") & "" = "", "", sdr("PName"))
            PrintAmt(0) = Recipetst
            Recipetst = IIf(sdr("Pieces") & "" = "", "", sdr("Pieces"))
            Qty = 0
            ' A zero or blank piece count shows as blank and leaves Qty at 0, so that line's MRP
            ' adds nothing to SRA.
            If Val(Recipetst) = 0 Then
                Recipetst = ""
            Else
                Recipetst = Format(Val(Recipetst), "0")
                Qty = Val(Recipetst)
                SRP = Val(SRP) + Val(Recipetst)
            End If
            PrintAmt(1) = Recipetst
            Recipetst = IIf(sdr("FREE") & "" = "", "", sdr("FREE"))
            ' A FREE flag of "Y" puts "FREE" in the MRP column and skips the MRP total.
            If UCase(Trim(Recipetst)) = "Y" Then
                Recipetst = "FREE"

            Else
                Recipetst = IIf(sdr("MRP") & "" = "", "", sdr("MRP"))
                If Val(Recipetst) = 0 Then
                    Recipetst = ""
                Else
                    Recipetst = Format(Val(Recipetst), "0.00")
                    If Val(Qty) > 0 Then
                        ' SRA gathers pieces times MRP. For example, 3 pieces at 25.50 adds 76.50.
                        SRA = Val(SRA) + Val(Qty) * Val(Recipetst)
                    End If
                End If
            End If
            PrintAmt(2) = Recipetst
            Recipetst = IIf(sdr("Rate") & "" = "", "", sdr("Rate"))
            If Val(Recipetst) = 0 Then
                Recipetst = ""
            Else
                Recipetst = Format(Val(Recipetst), "0.00")
            End If
            PrintAmt(3) = Recipetst
            Recipetst = IIf(sdr("Total") & "" = "", "", sdr("Total"))
            ' Positive totals go into SSTotal, and negative ones go into SRTotal as their size.
            ' Lines of 120.00 and -45.00 give SSTotal 120, SRTotal 45 and a footer total of 75.00.
            If Val(Recipetst) = 0 Then
                Recipetst = ""
            Else
                Recipetst = Format(Val(Recipetst), "0.00")
                If Val(Recipetst) > 0 Then
                    SSTotal = Val(SSTotal) + Val(Recipetst)
                Else
                    SRTotal = Val(SRTotal) + Val(Val(Recipetst) * -1)
                End If
            End If
            PrintAmt(4) = Recipetst

            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1

            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0)
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 2) = PrintAmt(1)
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 3) = PrintAmt(2)
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 4) = PrintAmt(3)
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = PrintAmt(4)


        Loop
        ' The footer puts "Tot.Items: " and the row count in column 1, the piece total in column 2
        ' and the net of SSTotal minus SRTotal in column 5.
        i += 1
        PrintAmt(0) = "Tot.Items: "
        PrintAmt(1) = SRQty
        PrintAmt(2) = "       Tot.Pcs. "
        PrintAmt(3) = Val(SRP)
        PrintAmt(4) = " Total:"
        PrintAmt(5) = Format((SSTotal - SRTotal), "0.00")


        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1

        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0) & PrintAmt(1)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 2) = PrintAmt(3)
        C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = PrintAmt(5)
        Style = Nothing
        Style = C1FlexGrid2.Styles.Add("Yellow")
        Style.BackColor = Color.Yellow
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 2, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 3, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 4, Style)
        C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 5, Style)

        'end sales return
        If Val(SRTotal) > 0 Then
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = "Sales"
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = SSTotal
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = "Return"
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = SRTotal

        End If
        ' Rows with RecIss 'I' count as positive and rows with 'R' as negative. Credit covers flag
        ' 'CR', Cash covers flag 'C' and Total covers every flag except 'C'. CreditBal and Scheme
        ' are the customer's balances from OutStanding and customerpoints, with 'R' positive and
        ' anything else negative. Diff is the matching SalesReturn returncash.
        str = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' " & "and rdate=@RDate group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "

        Cmd = New SqlClient.SqlCommand(str, TranCon)
        Cmd.Parameters.AddWithValue("@YearControl", Trim(YEAR))
        Cmd.Parameters.AddWithValue("@RDate", Dte.ToString("dd/MMM/yyyy"))

        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()

        sdr = Cmd.ExecuteReader
        ' Only the first grouped row is used. When nothing matches, the whole summary block is
        ' skipped.
        If sdr.Read Then
            Recipetst = ""
            If sdr("scheme") IsNot DBNull.Value Then
                Recipetst = Format(Val(sdr("scheme")), "0.00")
            End If
            If Val(Recipetst) <> 0 Then
                PrintAmt(0) = "Scheme : " & Recipetst
            Else
                PrintAmt(0) = ""
            End If

            ' A null column leaves the value at "", and Val of "" is 0.
            Recipetst = ""
            If sdr("Cash") IsNot DBNull.Value Then
                Recipetst = Format(Val(sdr("cash")), "0.00")
            End If
            Cash = Val(Recipetst)

            Recipetst = ""
            If sdr("DIFF") IsNot DBNull.Value Then
                Recipetst = Format(Val(sdr("DIFF")), "0.00")
            End If
            ' Cash received is Cash minus Diff, so cash 500.00 with Diff 50.00 prints 450.00.
            Cash = Val(Val(Recipetst) * -1) + Val(Cash)

            ' A net of zero prints no cash row.
            If Val(Cash) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = "CASH RECEIVED: "
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = RSet(Format(Cash, "0.00"), 14)

            End If
            Recipetst = ""
            If sdr("Total") IsNot DBNull.Value Then
                Recipetst = Format((Val(Recipetst) + Val(sdr("Total"))), "0.00")
            End If
            ' The tendered amount comes from SSTotal rounded to a whole number and then shown with
            ' two decimals, so 120.60 becomes "121" and then "121.00". The Total read just above
            ' is replaced here.
            Recipetst = Format(Val(SSTotal), "0")
            If Val(Recipetst) <> 0 Then
                If Val(Recipetst) < 0 Then
                    Recipetst = Format(Val(Recipetst) * -1, "0.00")
                Else
                    Recipetst = Format(Val(Recipetst), "0.00")
                End If

                ' RSet right-aligns the text in 14 characters and cuts off anything longer.
                Recipetst = RSet(Recipetst, 14)
                ' The scheme row set earlier is printed only when the tendered row is also
                ' printed.
                If PrintAmt(0) <> "" Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0)
                End If
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = "AMT TENDERED : "
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = Recipetst
            End If
            Recipetst = ""
            If sdr("CreditBal") IsNot DBNull.Value Then
                Recipetst = Format(Val(sdr("CreditBal")), "0.00")
            End If
            ' The credit balance line is printed only together with the TENDERED BAL row, which
            ' needs a non-zero Diff.
            If Val(Recipetst) <> 0 Then
                PrintAmt(0) = "Credit : " & Recipetst
            Else
                PrintAmt(0) = ""
            End If
            Recipetst = ""
            If sdr("DIFF") IsNot DBNull.Value Then
                Recipetst = Format(Val(sdr("DIFF")), "0.00")
            End If
            If Val(Recipetst) <> 0 Then

                Recipetst = RSet(Recipetst, 14)
                If PrintAmt(0) <> "" Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0)
                End If

                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = "TENDERED BAL : "
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 5) = Recipetst

            End If
            Recipetst = ""
            If sdr("CashCountercode") IsNot DBNull.Value Then
                Recipetst = sdr("CashCountercode")
            End If
            PrintAmt(0) = Recipetst

            Recipetst = ""
            If sdr("UPTIME") IsNot DBNull.Value Then
                ' UPTIME is shown as 24-hour hours and minutes.
                Recipetst = Format(sdr("UPTIME"), "HH:mm")
            End If
            PrintAmt(1) = Recipetst
            Recipetst = ""
            If sdr("OperName") IsNot DBNull.Value Then
                Recipetst = sdr("OperName")
            End If

            ' Counter code, time and operator name each get their own row in column 1, even when
            ' blank.
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(0)
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = PrintAmt(1)
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            Recipetst = ""
        End If


        ' Adds a blank row to separate the customer block.
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1

        ' This query runs on MainCon, so SalesReturn is named with the TRANDB prefix to reach the
        ' transaction database. The first matching TcusCode picks the customer, and no match
        ' leaves the customer block empty.
        str = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.SalesReturn S where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' " & "and rdate=@RDate) "

        Cmd = New SqlClient.SqlCommand(str, MainCon)
        Cmd.Parameters.AddWithValue("@YearControl", Trim(YEAR))
        Cmd.Parameters.AddWithValue("@RDate", Dte.ToString("dd/MMM/yyyy"))

        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        sdr = Cmd.ExecuteReader

        ' Each address line is added only when it is not blank. Door number and add1 are joined
        ' with a space, and so are phone and cell. City and pincode are joined with no separator.
        If sdr.Read = True Then


            ' The code row is indented by one leading space.
            Recipetst = sdr("cuscode") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = " " & Recipetst
            End If
            Recipetst = sdr("cusname") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
                ' A green style with yellow text marks the customer name row.
                Style1 = Nothing
                Style1 = C1FlexGrid2.Styles.Add("Green")
                Style1.BackColor = Color.Green
                Style1.ForeColor = Color.Yellow
                C1FlexGrid2.SetCellStyle(C1FlexGrid2.Rows.Count - 1, 1, Style1)
            End If
            ' When both parts are blank only the joining space is left, which Trim removes, so the
            ' row is skipped.
            Recipetst = sdr("doorno") & " " & sdr("add1") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If
            Recipetst = sdr("add2") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If
            Recipetst = sdr("add3") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If

            Recipetst = sdr("area") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If
            Recipetst = sdr("city") & "" & sdr("pincode") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If
            Recipetst = sdr("phone") & " " & sdr("cell") & ""
            If Trim(Recipetst) <> "" Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2(C1FlexGrid2.Rows.Count - 1, 1) = Recipetst
            End If

        End If
        sdr.Close()
    End Sub
End Class
