' Builds an on-screen view of one sales-return bill in C1FlexGrid2. ViewShowSR reads the bill's
' keys from SupSalPrint.txt in conset.SKCurDir. It then runs three queries in order and appends
' grid rows for each: SalesReturn rows for the item lines, the collection table for the payment
' footer, and the customer table for the address block. The grid is cleared and rebuilt on every
' call. All three queries filter on the reference number, RecIssNo, year control and date taken
' from that file, so the file has to be written before this runs.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are added one at a time by growing Rows.Count and writing into the new last row, so the
    ''' final row order is the order of the steps below.
    ''' </summary>
    Private Sub ViewShowSR()
        Dim Slno As Double
        Dim Rcno, RecIss As Double
        Dim RDate As Date
        Dim bamvat, Vat, Amount, tSchAddl, Rate, totamt, scheme, discper, MRP As Double
        Dim Ritem As String = ""
        Dim sMsg() As String
        ReDim sMsg(5)
        Dim pcs, wt, AmtPrint, TotRate As Double
        Dim Tot_Pcs, Tot_Amt, Tot_Wt As Double
        Dim cusname As String
        Dim SprintF As CellStyle
        Dim PrintLinCount As Integer
        Dim sql As String
        Dim paybal As Double
        Dim res, Fd As SqlClient.SqlDataReader
        Dim cmd As SqlClient.SqlCommand
        Dim StrName, StrBal As String
        StrName = ""
        StrBal = ""
        Dim RecIssNo, yearcontrol, Branch As String
        Dim datas As String = ""
        Dim RecDAte As Date
        ReDim sMsg(5)
        pcs = 0
        Tot_Pcs = 0
        Tot_Wt = 0
        Tot_Amt = 0
        wt = 0
        TotRate = 0
        pcs = 0
        Tot_Pcs = 0
        totamt = 0
        Tot_Wt = 0
        Tot_Amt = 0
        ' The file is opened as file number 1 and read one line at a time. Each value is the text
        ' after the first colon, so a line such as "Ref:125" yields "125". A line with no colon
        ' gives InStr 0, and the whole line is taken. Only the first five lines are used, in this
        ' fixed order: reference number, RecIssNo, branch, year control and date.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim recno As Integer = 0
        Dim BillYearCon As String = ""

        While Not EOF(1)
            recno = recno + 1
            conset.Ap = LineInput(1)
            If recno = 1 Then
                Rcno = Mid(conset.Ap, InStr(1, conset.Ap, ":") + 1)
            ElseIf recno = 2 Then
                RecIss = Mid(conset.Ap, InStr(1, conset.Ap, ":") + 1)
            ElseIf recno = 3 Then
                Branch = Mid(conset.Ap, InStr(1, conset.Ap, ":") + 1)
            ElseIf recno = 4 Then
                BillYearCon = (Mid(conset.Ap, InStr(1, conset.Ap, ":") + 1))
            ElseIf recno = 5 Then
                RecDAte = CDate(Mid(conset.Ap, InStr(1, conset.Ap, ":") + 1))
                ' Formatting as dd/MMM/yyyy and parsing back drops any time part, so the later
                ' rdate comparisons match on the date alone.
                RDate = CDate(RecDAte.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)

        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            ' Six columns are used. Column 0 has zero width and is hidden. Columns 1 to 5 hold the
            ' product name, pieces, MRP, rate and amount, matching the header row built below.
            .Cols.Count = 6
            .Width = 575
            .Cols(0).Width = 0
            .Cols(1).Width = 250

            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(CDate(RDate), "dd/MMM/yyyy")
            SprintF = Nothing
            SprintF = .Styles.Add("Yellow")
            SprintF.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SprintF)
            .SetCellStyle(.Rows.Count - 1, 2, SprintF)
            .SetCellStyle(.Rows.Count - 1, 3, SprintF)
            .SetCellStyle(.Rows.Count - 1, 4, SprintF)
            .SetCellStyle(.Rows.Count - 1, 5, SprintF)

            Ritem = "SALES RETURN"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Ritem
            Dim Jn As CellStyle = Nothing
            Jn = .Styles.Add("blue")
            Jn.BackColor = Color.Blue
            Jn.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, Jn)

            sMsg(0) = "Product Name"
            sMsg(1) = "Pcs"
            sMsg(2) = "MRP"
            sMsg(3) = "Rate"
            sMsg(4) = "Amount"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = sMsg(0)
            .Item(.Rows.Count - 1, 2) = sMsg(1)
            .Item(.Rows.Count - 1, 3) = sMsg(2)
            .Item(.Rows.Count - 1, 4) = sMsg(3)
            .Item(.Rows.Count - 1, 5) = sMsg(4)
            SprintF = Nothing
            SprintF = .Styles.Add("Yellow")
            SprintF.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SprintF)
            .SetCellStyle(.Rows.Count - 1, 2, SprintF)
            .SetCellStyle(.Rows.Count - 1, 3, SprintF)
            .SetCellStyle(.Rows.Count - 1, 4, SprintF)
            .SetCellStyle(.Rows.Count - 1, 5, SprintF)

            ' The product name comes from SubProduct in the MAINDB database. Rows flagged de='Y'
            ' are excluded. Only the year control is passed as a parameter; the other keys are
            ' concatenated into the text, with Val forcing the two numbers to be numeric.
            sql = "select (Select Top 1 SubProname from " & conset.MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesReturn S where refno=" & Val(Rcno) & " and RecIssNo=" & Val(RecIss) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
            cmd = New SqlClient.SqlCommand(sql, conset.TranCon)
            cmd.Parameters.AddWithValue("@YearControl", Trim(BillYearCon))
            ' ConnectionState.Closed is zero, so any other state counts as true here and the
            ' connection is closed before it is opened again.
            If cmd.Connection.State Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            res = cmd.ExecuteReader
            recno = 9
            While (res.Read)
                ' Tot_Amt counts item rows, not money. It is printed later as "Tot.Items".
                Tot_Amt = Tot_Amt + 1
                recno = recno + 1
                Ritem = IIf(res("PName") & "" = "", "", res("PName"))
                sMsg(0) = Ritem
                Ritem = IIf(res("Pieces") & "" = "", "", res("Pieces"))
                pcs = 0
                ' The single-line If puts every statement after Else in the Else branch. A blank
                ' or zero piece count shows as empty and adds nothing. Otherwise the count is
                ' shown as a whole number and added to Tot_Pcs.
                If Val(Ritem) = 0 Then Ritem = "" Else Ritem = Format(Val(Ritem), "0") : pcs = Val(Ritem) : Tot_Pcs = Val(Tot_Pcs) + Val(Ritem)
                sMsg(1) = Ritem
                Ritem = IIf(res("FREE") & "" = "", "", res("FREE"))
                ' Free items show "FREE" in the MRP column. The jump to 1018 skips both reading
                ' MRP and adding to totamt.
                If UCase(Trim(Ritem)) = "Y" Then Ritem = "FREE" : GoTo 1018
                Ritem = IIf(res("MRP") & "" = "", "", res("MRP"))
                ' totamt gains pieces × MRP only when the piece count is positive. For example, 3
                ' pieces at 25.00 adds 75.
                If Val(Ritem) = 0 Then Ritem = "" Else Ritem = Format(Val(Ritem), "0.00") : If Val(pcs) > 0 Then totamt = Val(totamt) + (Val(pcs) * Val(Ritem))
1018:           sMsg(2) = Ritem
                Ritem = IIf(res("Rate") & "" = "", "", res("Rate"))
                If Val(Ritem) = 0 Then Ritem = "" Else Ritem = Format(Val(Ritem), "0.00")
                sMsg(3) = Ritem

                Ritem = IIf(res("Total") & "" = "", "", res("Total"))
                If Val(Ritem) = 0 Then Ritem = "" Else Ritem = Format(Val(Ritem), "0.00")
                ' Positive line totals add to AmtPrint, and negative ones add their absolute value
                ' to wt. For totals of 120 and -20, AmtPrint is 120, wt is 20 and the footer shows
                ' 100.00. A zero total has already become "" and adds 0 through the Else branch.
                If Val(Ritem) > 0 Then
                    AmtPrint = AmtPrint + Val(Ritem)
                Else
                    wt = wt + (Val(Ritem) * -1)
                End If
                sMsg(4) = Ritem
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = sMsg(0)
                .Item(.Rows.Count - 1, 2) = sMsg(1)
                .Item(.Rows.Count - 1, 3) = sMsg(2)
                .Item(.Rows.Count - 1, 4) = sMsg(3)
                .Item(.Rows.Count - 1, 5) = sMsg(4)
            End While
            recno = recno + 1
            sMsg(0) = "Tot.Items: "
            sMsg(1) = Tot_Amt
            sMsg(2) = "       Tot.Pcs. "
            sMsg(3) = Val(Tot_Pcs)
            sMsg(4) = " Total:"
            ' The net bill value is the gross positive amount minus the returned amount.
            sMsg(5) = Format(AmtPrint - wt, "0.00")
            .Rows.Count = .Rows.Count + 1
            ' The item count is joined to its label in column 1. Only the piece total and the net
            ' amount get their own cells.
            .Item(.Rows.Count - 1, 1) = sMsg(0) & sMsg(1)
            .Item(.Rows.Count - 1, 2) = sMsg(3)
            .Item(.Rows.Count - 1, 5) = sMsg(5)

            SprintF = Nothing
            SprintF = .Styles.Add("Yellow")
            SprintF.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, SprintF)
            .SetCellStyle(.Rows.Count - 1, 2, SprintF)
            .SetCellStyle(.Rows.Count - 1, 3, SprintF)
            .SetCellStyle(.Rows.Count - 1, 4, SprintF)
            .SetCellStyle(.Rows.Count - 1, 5, SprintF)

            ' The separate Sales and Return rows appear only when at least one negative line was
            ' found.
            If Val(wt) > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = (AmtPrint)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = (wt)
            End If
            ' ''''''''''''''''''''' Bill Footers  '''''''''''''''''''''''''''''
            sql = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & conset.MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c where refno=" & Val(Rcno) & " and RecIssNo=" & Val(RecIss) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "
            cmd = New SqlClient.SqlCommand(sql, conset.TranCon)
            cmd.Parameters.AddWithValue("@YearControl", Trim(BillYearCon))
            If cmd.Connection.State Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            res = cmd.ExecuteReader

            If res.Read Then
                Ritem = ""
                If Not (res("scheme") Is DBNull.Value) Then Ritem = Format(Val(res("scheme")), "0.00")
                If Not Val(Ritem) = 0 Then sMsg(0) = "Scheme : " & Ritem Else sMsg(0) = ""

                Ritem = ""
                If Not (res("Cash") Is DBNull.Value) Then Ritem = Format(Val(res("cash")), "0.00")
                Dim cashamt As Double = Val(Ritem)
                Ritem = ""
                If Not (res("DIFF") Is DBNull.Value) Then Ritem = Format(Val(res("DIFF")), "0.00")
                ' Cash received is Cash minus Diff. For example, Cash 500 and Diff 50 show 450.00,
                ' and the row is skipped when the result is zero.
                cashamt = (Val(Ritem) * -1) + Val(cashamt)
                If Not Val(cashamt) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED: " : .Item(.Rows.Count - 1, 5) = RSet(Format(cashamt, "0.00"), 14)
                End If


                Ritem = ""
                If Not (res("Total") Is DBNull.Value) Then Ritem = Format(Val(Ritem) + Val(res("Total")), "0.00")
                ' The tendered amount shown is AmtPrint rounded to a whole number and then shown
                ' with two decimals. For example, 120.60 becomes "121" and then "121.00".
                Ritem = Format(Val(AmtPrint), "0")
                If Not Val(Ritem) = 0 Then
                    If Val(Ritem) < 0 Then Ritem = Format(Val(Ritem) * -1, "0.00") Else Ritem = Format(Val(Ritem), "0.00")
                    ' RSet pads the text on the left to 14 characters, so amounts line up on the
                    ' right in column 5.
                    Ritem = RSet(Ritem, 14)
                    ' The scheme line appears only when the tendered amount is nonzero, and it
                    ' goes just above it.
                    If Not sMsg(0) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sMsg(0)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "AMT TENDERED : "
                    .Item(.Rows.Count - 1, 5) = Ritem
                End If
                'credit
                Ritem = ""
                If Not (res("CreditBal") Is DBNull.Value) Then Ritem = Format(Val(res("CreditBal")), "0.00")
                If Not Val(Ritem) = 0 Then sMsg(0) = "Credit : " & Ritem Else sMsg(0) = ""
                Ritem = ""
                If Not (res("DIFF") Is DBNull.Value) Then Ritem = Format(Val(res("DIFF")), "0.00")
                ' The credit balance line appears only when Diff is nonzero, followed by the
                ' tendered balance.
                If Not Val(Ritem) = 0 Then
                    Ritem = RSet(Ritem, 14)
                    If Not sMsg(0) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = sMsg(0)
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "TENDERED BAL : "
                    .Item(.Rows.Count - 1, 5) = Ritem
                End If
                Ritem = ""
                If Not (res("CashCountercode") Is DBNull.Value) Then Ritem = res("CashCountercode")
                sMsg(0) = Ritem
                Ritem = ""

                If Not (res("UPTIME") Is DBNull.Value) Then Ritem = Format((res("UPTIME")), "HH:mm")
                sMsg(1) = Ritem
                Ritem = ""
                If Not (res("OperName") Is DBNull.Value) Then Ritem = res("OperName")
                ' The counter code, the time (HH:mm) and the operator name each get their own row,
                ' even when the value is empty.
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = sMsg(0)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = sMsg(1)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Ritem
                Ritem = ""
            End If

            res.Close()
            ' This empty row separates the payment footer from the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer code is taken from the first matching SalesReturn row in TRANDB, and
            ' the customer is then read through MainCon. The year control is written into the text
            ' as a literal, so any single quotes in it are doubled.
            sql = "Select * from customer where CusCode=(Select top 1 TcusCode from " & conset.TRANDB & ".Dbo.SalesReturn S where refno=" & Val(Rcno) & " and RecIssNo=" & Val(RecIss) & " and yearcontrol='" & Replace(Trim(BillYearCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "') "
            res = conset.SKDATA(sql, conset.MainCon)

            If res.Read Then
                Ritem = res("cuscode") & ""
                ' Each customer field gets a row only when it is non-blank after trimming.
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = " " & Ritem
                Ritem = res("cusname") & ""
                If Not Trim(Ritem) = "" Then
                    .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem

                    SprintF = Nothing
                    SprintF = .Styles.Add("Green")
                    SprintF.BackColor = Color.Green
                    SprintF.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, SprintF)
                End If
                ' Door number and add1 are joined with a space. When both are empty the result
                ' trims to "", and no row is added.
                Ritem = res("doorno") & " " & res("add1") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
                Ritem = res("add2") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
                Ritem = res("add3") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
                Ritem = res("area") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
                ' City and pincode are joined with no separator between them.
                Ritem = res("city") & "" & res("pincode") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
                Ritem = res("phone") & " " & res("cell") & ""
                If Not Trim(Ritem) = "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 1) = Ritem
            End If
            ' This closes the customer reader. The earlier reader was closed before this query
            ' ran.
            res.Close()
        End With
    End Sub

End Class
