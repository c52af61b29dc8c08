' Builds an on-screen sales-return bill in C1FlexGrid2 from a bill key read from SupSalPrint.txt.
' ViewShowSR takes the reference number, issue number, code, year control and date from that file,
' then fills the grid in this order: header rows, one row per returned item from SalesReturn, a
' totals row, payment rows from the collection table, and the customer's code, name, address and
' phones from the customer table. The item and payment queries run on TranCon, and the customer
' lookup goes through SKDATA on MainCon. The grid is emptied first, so each call redraws the whole
' bill.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits Form

    ''' <summary>
    ''' Reads the bill key, then redraws C1FlexGrid2. Every grid row is appended by raising
    ''' Rows.Count by one and writing into the new last row, so the on-screen row order follows the
    ''' order of the steps below.
    ''' </summary>
    Private Sub ViewShowSR()

        Dim refno, recissno As Double
        Dim col() As Integer
        Dim dt As Date

        Dim cmd As SqlCommand
        Dim cf As SqlDataReader

        Dim msg As String
        Dim arr(5) As String

        Dim TPc As Double = 0
        Dim tot As Integer
        Dim tCmsdis As Double = 0
        Dim tmar As Double = 0
        Dim rtotal As Double
        Dim iCode As String
        Dim pc As Double = 0
        Dim tpcs As Double = 0
        Dim cashRcvd As Double

        ' The file is opened as file number 1 and must exist under SKCurDir. Only its first five
        ' lines are used, and each gives the text after its first colon. If a line has no colon,
        ' InStr returns 0 and the whole line is taken.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        tot = 0

        Dim yearc As String = ""
        While Not EOF(1)
            tot = tot + 1
            ' tot counts the lines read: 1 is the reference number, 2 the issue number, 3 the
            ' code, 4 the year control and 5 the date. Any later lines are read and ignored.
            ap = LineInput(1)
            If tot = 1 Then
                refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf tot = 2 Then
                recissno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf tot = 3 Then
                iCode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf tot = 4 Then
                yearc = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf tot = 5 Then
                ' The date text is converted to Date. Writing its dd/MMM/yyyy form back into dt
                ' drops any time part, so the date is held at midnight.
                dt = Mid(ap, InStr(1, ap, ":") + 1)
                dt = dt.ToString("dd/MMM/yyyy")
            End If

        End While

        ReDim col(0)
        col(0) = 1
        ' FileClose takes an array of file numbers, which here holds only 1, the number used in
        ' FileOpen.
        FileClose(col)
        With C1FlexGrid2
            ' Clearing the grid and zeroing its rows and columns lets each call rebuild the bill
            ' from scratch.
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0

            .Cols.Count = 6
            .Width = 575

            ' Column 0 has zero width, so it is hidden and all text goes in columns 1 to 5.
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100

            ' The first row holds the bill date on a yellow background.
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(dt, "dd/MMM/yyyy")
            Dim Headstyle As CellStyle = Nothing
            Headstyle = .Styles.Add("Yellow")
            Headstyle.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 2, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 3, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 4, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 5, Headstyle)

            msg = "SALES RETURN"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = msg
            Dim HeadStylez As CellStyle = Nothing
            HeadStylez = .Styles.Add("blue")
            HeadStylez.BackColor = Color.Blue
            HeadStylez.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, HeadStylez)

            arr(0) = "Product Name"
            arr(1) = "Pcs"
            arr(2) = "MRP"
            arr(3) = "Rate"
            arr(4) = "Amount"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = arr(0)
            .Item(.Rows.Count - 1, 2) = arr(1)
            .Item(.Rows.Count - 1, 3) = arr(2)
            .Item(.Rows.Count - 1, 4) = arr(3)
            .Item(.Rows.Count - 1, 5) = arr(4)


            Headstyle = Nothing
            Headstyle = .Styles.Add("Yellow")
            Headstyle.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 2, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 3, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 4, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 5, Headstyle)


            ' Reads the returned items for this bill and skips rows marked deleted (de = 'Y'). The
            ' product name comes from SubProduct in the MAINDB database. The year control is
            ' passed as a parameter, while the numbers and the date are written into the SQL text.
            msg = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesReturn S where refno=" & Val(refno) & " and RecIssNo=" & Val(recissno) & " and yearcontrol=@yearc and isnull(de,'')<>'Y' and rdate='" & dt.ToString("dd/MMM/yyyy") & "' "
            cmd = New SqlClient.SqlCommand(msg, TranCon)
            cmd.Parameters.AddWithValue("@yearc", Trim(yearc))
            ' ConnectionState.Closed is 0, so in any other state the shared connection is closed
            ' before it is opened again.
            If cmd.Connection.State Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

            cf = cmd.ExecuteReader
            tot = 9

            While cf.Read
                ' tpcs counts item rows and TPc sums the pieces; both feed the totals row.
                tpcs = tpcs + 1
                tot = tot + 1
                msg = IIf(cf.Item("PName") & "" = "", "", cf.Item("PName"))
                arr(0) = msg

                msg = IIf(cf.Item("Pieces") & "" = "", "", cf.Item("Pieces"))
                pc = 0
                ' Zero or blank pieces show as empty and add nothing. Otherwise pieces are rounded
                ' to a whole number, e.g. 2.6 shows as 3 and adds 3 to TPc.
                If Val(msg) = 0 Then
                    msg = ""
                Else
                    msg = Format(Val(msg), "0")
                    pc = Val(msg)
                    TPc = Val(TPc) + Val(msg)
                End If
                arr(1) = msg


                msg = IIf(cf.Item("FREE") & "" = "", "", cf.Item("FREE"))
                ' A free item shows FREE in the MRP column instead of its price. For other items,
                ' tmar adds pieces times MRP.
                If UCase(Trim(msg)) = "Y" Then
                    msg = "FREE"
                Else

                    msg = IIf(cf.Item("MRP") & "" = "", "", cf.Item("MRP"))
                    If Val(msg) = 0 Then
                        msg = ""
                    Else
                        msg = Format(Val(msg), "0.00")

                        If Val(pc) > 0 Then
                            tmar = Val(tmar) + (Val(pc) * Val(msg))
                        End If
                    End If

                End If
                arr(2) = msg

                msg = IIf(cf.Item("Rate") & "" = "", "", cf.Item("Rate"))
                If Val(msg) = 0 Then
                    msg = ""
                Else
                    msg = Format(Val(msg), "0.00")
                End If
                arr(3) = msg

                msg = IIf(cf.Item("Total") & "" = "", "", cf.Item("Total"))
                ' Zero totals show as empty. Positive line totals add to tCmsdis, and negative
                ' ones add to rtotal as a positive figure, e.g. totals 100 and -30 give tCmsdis
                ' 100 and rtotal 30.
                If Val(msg) = 0 Then
                    msg = ""
                Else
                    msg = Format(Val(msg), "0.00")
                    If Val(msg) > 0 Then
                        tCmsdis = Val(tCmsdis) + Val(msg)
                    Else
                        rtotal = Val(rtotal) + Val(Val(msg) * -1)
                    End If

                End If
                arr(4) = msg

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = arr(0)
                .Item(.Rows.Count - 1, 2) = arr(1)
                .Item(.Rows.Count - 1, 3) = arr(2)
                .Item(.Rows.Count - 1, 4) = arr(3)
                .Item(.Rows.Count - 1, 5) = arr(4)

            End While
            tot = tot + 1
            arr(0) = "Tot.Items: "
            arr(1) = tpcs
            arr(2) = "       Tot.Pcs. "
            arr(3) = Val(TPc)
            arr(4) = " Total:"
            ' The net amount is tCmsdis minus rtotal, which is 70 for the example above and goes
            ' in column 5 of the totals row.
            arr(5) = Format(tCmsdis - rtotal, "0.00")

            .Rows.Count = .Rows.Count + 1

            .Item(.Rows.Count - 1, 1) = arr(0) & arr(1)
            .Item(.Rows.Count - 1, 2) = arr(3)

            .Item(.Rows.Count - 1, 5) = arr(5)

            Headstyle = Nothing
            Headstyle = .Styles.Add("Yellow")
            Headstyle.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 2, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 3, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 4, Headstyle)
            .SetCellStyle(.Rows.Count - 1, 5, Headstyle)

            ' Separate Sales and Return rows are added only when the bill has at least one
            ' negative line.
            If Val(rtotal) > 0 Then

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = tCmsdis

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = rtotal

            End If

            ' Returns grouped rows from collection. Cash sums cash-flagged (flag C) amounts, with
            ' issues positive and receipts negative, and Total does the same for other flags.
            ' CreditBal and Scheme are the customer's balances in OutStanding and customerpoints,
            ' and Diff is the bill's returncash from SalesReturn.
            msg = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit," & _
            "(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal," & _
            "(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme," & _
            "cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime," & _
            "sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total," & _
            "sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash," & _
            "(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff" & _
             " from collection c where refno=" & Val(refno) & " and RecIssNo=" & Val(recissno) & " and yearcontrol=@yearc and isnull(de,'')<>'Y' and rdate='" & dt.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "
            cmd = New SqlClient.SqlCommand(msg, TranCon)
            cmd.Parameters.AddWithValue("@yearc", Trim(yearc))
            If cmd.Connection.State Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

            cf = cmd.ExecuteReader
            ' Only the first grouped row is used. With no matching collection rows, the payment,
            ' counter, time and operator rows are all left out.
            If cf.Read Then
                msg = ""
                If Not cf.Item("scheme") Is System.DBNull.Value Then msg = Format(Val(cf.Item("scheme")), "0.00")
                If Val(msg) <> 0 Then
                    arr(0) = "Scheme : " & msg

                Else
                    arr(0) = ""

                End If

                msg = ""
                If Not cf.Item("Cash") Is System.DBNull.Value Then msg = Format(Val(cf.Item("cash")), "0.00")
                cashRcvd = Val(msg)

                msg = ""
                If Not cf.Item("DIFF") Is System.DBNull.Value Then msg = Format(Val(cf.Item("DIFF")), "0.00")
                ' Cash received is Cash less Diff, e.g. Cash 500 and Diff 20 give 480. It is shown
                ' right-aligned in 14 characters only when it is not zero.
                cashRcvd = Val(Val(msg) * -1) + Val(cashRcvd)

                If Val(cashRcvd) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = "CASH RECEIVED: "
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 5) = RSet(Format(cashRcvd, "0.00"), 14)
                End If

                msg = ""

                If Not cf.Item("Total") Is System.DBNull.Value Then msg = Format(Val(msg) + Val(cf.Item("Total")), "0.00")

                ' Amount tendered comes from tCmsdis rounded to a whole number and is shown as a
                ' positive figure with two decimals, e.g. 70.40 shows as 70.00. The Scheme row
                ' goes just above it, and only when this amount is not zero.
                msg = Format(Val(tCmsdis), "0")

                If Val(msg) <> 0 Then
                    If Val(msg) < 0 Then msg = Format(Val(msg) * -1, "0.00") Else msg = Format(Val(msg), "0.00")
                    msg = RSet(msg, 14)

                    If Trim(arr(0)) <> "" Then
                        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                        C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = arr(0)
                    End If
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = "AMT TENDERED : "

                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 5) = msg
                End If

                msg = ""
                If Not cf.Item("CreditBal") Is System.DBNull.Value Then msg = Format(Val(cf.Item("CreditBal")), "0.00")
                ' A non-zero credit balance gets a row only above a non-zero tendered balance,
                ' which is the Diff value.
                If Val(msg) <> 0 Then
                    arr(0) = "Credit : " & msg
                Else
                    arr(0) = ""
                End If

                msg = ""
                If Not cf.Item("DIFF") Is System.DBNull.Value Then msg = Format(Val(cf.Item("DIFF")), "0.00")
                If Val(msg) <> 0 Then
                    msg = RSet(msg, 14)

                    If Trim(arr(0)) <> "" Then
                        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                        C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = arr(0)
                    End If
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = "TENDERED BAL : "
                    C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 5) = msg
                End If

                msg = ""
                If Not cf.Item("CashCountercode") Is System.DBNull.Value Then msg = cf.Item("CashCountercode")
                arr(0) = msg

                msg = ""
                If Not cf.Item("UPTIME") Is System.DBNull.Value Then msg = Format(cf.Item("UPTIME"), "HH:mm")
                arr(1) = msg

                msg = ""
                If Not cf.Item("OperName") Is System.DBNull.Value Then msg = cf.Item("OperName")

                ' Counter code, upload time as HH:mm and operator name each take their own row,
                ' even when empty.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = arr(0)

                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = arr(1)

                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Item(C1FlexGrid2.Rows.Count - 1, 1) = msg
                msg = ""

            End If

            cf.Close()
            ' A blank row separates the payment rows from the customer rows.
            .Rows.Count = .Rows.Count + 1
            ' Finds the customer through the first undeleted SalesReturn row of the bill. Here the
            ' year control is written into the SQL text, with single quotes doubled so a quote in
            ' it stays inside the literal.
            cf = SKDATA("Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.SalesReturn S where refno=" & Val(refno) & " and RecIssNo=" & Val(recissno) & " and yearcontrol='" & Replace(Trim(yearc), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dt.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If cf.Read Then
                ' Each customer field gets a row only when it is non-blank. Trim also drops fields
                ' joined with a space when both parts are empty, such as door number and first
                ' address line.
                msg = cf.Item("cuscode") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & msg
                End If

                msg = cf.Item("cusname") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                    Dim CusStyle As CellStyle = Nothing
                    ' The customer name is shown in yellow on green.
                    CusStyle = .Styles.Add("Green")
                    CusStyle.BackColor = Color.Green
                    CusStyle.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, CusStyle)
                End If

                msg = cf.Item("doorno") & " " & cf.Item("add1") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If

                msg = cf.Item("add2") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If

                msg = cf.Item("add3") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If

                msg = cf.Item("area") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If

                ' City and pincode are joined with no separator.
                msg = cf.Item("city") & "" & cf.Item("pincode") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If

                msg = cf.Item("phone") & " " & cf.Item("cell") & ""
                If Trim(msg) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = msg
                End If
            End If
            cf.Close()

        End With

    End Sub

End Class
