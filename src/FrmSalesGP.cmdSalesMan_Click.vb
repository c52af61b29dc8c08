' Builds a grid in MsfSalesMan with one row per operator not flagged De = 'Y' and one column per
' calendar month in the chosen date range. Each cell holds that operator's whole-number sales
' total for the month, and a TOTAL column and a Grand Total row follow. Five company codes are
' handed to SalManRep instead. Sales are first aggregated into a per-node work table on BackCon, a
' per-node month table on TranCon supplies the column headers, and the operator list from MainCon
' supplies the rows. The work table is then re-summed by salesman and month and matched into the
' grid by operator code and month label; rows 0 and 1 are headers, so the data loops start at row
' 2 and column 8.
Partial Public Class FrmSalesGP
    Private Sub cmdSalesMan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalesMan.Click
        ' For these company codes the report comes from SalManRep and none of the grid logic below
        ' runs.
        If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
            SalManRep()
            Exit Sub
        End If
        Dim Qrystr = "", wher = ""
        Dim Reptit As String
        Dim Branchstr As String
        Dim kk As Integer, mr As Integer, i As Integer
        Dim clr As C1.Win.C1FlexGrid.CellStyle, clrHead As C1.Win.C1FlexGrid.CellStyle, clrTotal As C1.Win.C1FlexGrid.CellStyle
        Dim clrWh As C1.Win.C1FlexGrid.CellStyle, clrGreen As C1.Win.C1FlexGrid.CellStyle, clrRose As C1.Win.C1FlexGrid.CellStyle
        Dim clrGrey As C1.Win.C1FlexGrid.CellStyle, clrOrange As C1.Win.C1FlexGrid.CellStyle
        Dim cr As C1.Win.C1FlexGrid.C1FlexGrid
        Dim rsD As SqlClient.SqlDataReader

        clrWh = Nothing
        clrHead = Nothing
        clrTotal = Nothing
        clrGreen = Nothing
        clrRose = Nothing
        clrOrange = Nothing
        clrGrey = Nothing
        clr = Nothing
        Reptit = "SALES REPORT"
        StrPrintHead = "SALESMAN"

        Branchstr = ""
        ' When nothing is checked or item 0 is checked, Branchstr stays empty and no branch filter
        ' is added to the query.
        If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked Then
        Else
            Branchstr = ""
            With LstBranch
                ' Each checked item adds Val of the text after its first backtick, so items ending
                ' in "`3" and "`5" give " and D.Branch in(3,5) "; with no backtick, InStr is 0 and
                ' Val reads the whole text.
                For i = 1 To .Items.Count - 1
                    If .Items(0).Checked Then
                        Branchstr = ""
                        Exit For
                    End If
                    If .Items(i).Checked Then
                        If Trim(Branchstr) <> "" Then Branchstr = Branchstr & ","
                        Branchstr = Branchstr & Val(Trim(Mid(Trim(.Items(i).Text), InStr(Trim(.Items(i).Text), "`") + 1)))
                    End If
                Next
            End With
            If Trim(Branchstr) <> "" Then Branchstr = " and D.Branch in(" & Branchstr & ") "
        End If

        ' Sums pieces, amount, tax and total per customer, salesman, branch, sub-product, size,
        ' colour, group and day, with names fetched by Top 1 subqueries. MonName is the first
        ' three letters of the month name, a hyphen and the four-digit year, the key later matched
        ' against the month headers.
        Qrystr = "select S.ProCode,RDate,Convert(varchar,RDate,103) SalDate,"
        Qrystr = Qrystr & "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TCusCode,"
        Qrystr = Qrystr & "(select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) SalesManName,"
        Qrystr = Qrystr & "(select Top 1 ProName from " & MAINDB & ".Dbo.product where ProCode=S.Procode) GroupName,"
        Qrystr = Qrystr & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) ProductName,"
        Qrystr = Qrystr & "(Select Top 1 SizeValue from " & MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName,"
        Qrystr = Qrystr & "(Select Top 1 ColourName from " & MAINDB & ".Dbo.ColourMaster where ColourCode=D.ColourCode) ColourName,"
        Qrystr = Qrystr & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=D.Branch) BranchName,"
        Qrystr = Qrystr & "D.Branch,sum(D.Pieces) Qty,sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,D.SubCode,SizeCode,ColourCode,D.SalesMan,CONVERT(VARCHAR(3), DATENAME(MM, D.RDate), 100) + '-' + cast(Year(D.RDate) as CHAR(4)) MonName,month(D.RDate) MonthCode,Year(D.RDate) YearCode "
        ' SELECT INTO writes to a table suffixed with Node_ID, so each node has its own work
        ' table; SELECT INTO fails if the table already exists, which is why SKCLEAR runs on that
        ' name first.
        Qrystr = Qrystr & " into SKSalRep1" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.sales D "
        Qrystr = Qrystr & " inner join " & MAINDB & ".Dbo.subproduct S on S.SubCode=D.SubCode"
        ' Dates go in as dd/MMM/yyyy literals, BETWEEN includes both ends, and rows flagged De =
        ' 'Y' are excluded.
        Qrystr = Qrystr & " where rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and ISNULL(D.De,'')<>'Y' "
        Qrystr = Qrystr & Branchstr
        Qrystr = Qrystr & wher
        Qrystr = Qrystr & " group by D.TCusCode,D.SalesMan,D.Branch,D.SubCode,SizeCode,ColourCode,S.ProCode,RDate"
        Qrystr = Qrystr & " Order by Branch,GroupName,ProductName,SizeName,ColourName,RDate"
        Call SKCLEAR("SKSalRep1" & Trim(Node_ID), BackCon)
        ' A False result aborts the report with a retry message before the grid is touched.
        If SKCREATE(Qrystr, BackCon) = False Then
            MsgBox("Report Generate Problem Kindly Retry")
            Exit Sub
        End If

        cr = MsfSalesMan
        cr.Visible = True

        clrTotal = Nothing
        clrTotal = cr.Styles.Add("Yellow")
        clrTotal.BackColor = Color.Cornsilk

        clr = Nothing
        clr = cr.Styles.Add("Cyan")
        clr.BackColor = Color.LightCyan

        clrWh = Nothing
        clrWh = cr.Styles.Add("White")
        clrWh.BackColor = Color.White

        clrHead = Nothing
        clrHead = cr.Styles.Add("Blue")
        clrHead.BackColor = Color.MediumPurple

        clrGreen = Nothing
        clrGreen = cr.Styles.Add("Green")
        clrGreen.BackColor = Color.Cyan

        clrRose = Nothing
        clrRose = cr.Styles.Add("Rose")
        clrRose.BackColor = Color.MistyRose

        clrGrey = Nothing
        clrGrey = cr.Styles.Add("Gray")
        ' A near-white grey, RGB 243,243,243, later used to shade both header rows.
        clrGrey.BackColor = Color.FromArgb(CType(243, Byte), CType(243, Byte), CType(243, Byte))

        clrOrange = Nothing
        clrOrange = cr.Styles.Add("Orange")
        clrOrange.BackColor = Color.Orange

        ' Clear wipes the grid, and setting Rows.Count to 0 then 1 leaves a single empty header
        ' row for the layout to be rebuilt on.
        cr.Clear()

        cr.Rows.Count = 0
        cr.Rows.Count = 1
        cr.Cols.Count = 8
        cr.Row = cr.Rows.Count - 1
        ' Column 0 is headed ProCode but is filled with the operator code; columns 1 to 3 hold the
        ' sub, size and colour codes that take part in row matching.
        cr(cr.Row, 0) = "ProCode"
        cr.Cols(0).Visible = False
        cr(cr.Row, 1) = "SubCode"
        cr.Cols(1).Visible = False
        cr(cr.Row, 2) = "SizeCode"
        cr.Cols(2).Visible = False
        cr(cr.Row, 3) = "ColourCode"
        cr.Cols(3).Visible = False
        cr(cr.Row, 4) = "GroupName"
        cr.Cols(4).Visible = False
        cr(cr.Row, 5) = "SalesMan"
        cr.Cols(5).Width = 225

        ' Freezing eight columns keeps the salesman name in view while month columns scroll; a
        ' second header row is then added, so data rows begin at row 2.
        cr.Cols.Fixed = 8
        cr.Rows.Count = cr.Rows.Count + 1
        cr.Row = cr.Rows.Count - 1
        cr(cr.Row, 0) = "ProCode"
        cr(cr.Row, 1) = "SubCode"
        cr(cr.Row, 2) = "SizeCode"
        cr(cr.Row, 3) = "ColourCode"
        cr(cr.Row, 4) = "GroupName"
        cr(cr.Row, 5) = "SalesMan"
        cr(cr.Row, 6) = "ProductName"
        cr.Cols(6).Visible = False
        cr(cr.Row, 7) = "Colour"
        cr.Cols(7).Visible = False


        Dim startrchk As Integer, Startrpchk As Integer
        Dim startchk As Integer, Startpchk As Integer, ActCol As Integer

        ' Rows.Count is 2 here, so startrchk is 0 and the month labels go into the first header
        ' row.
        startrchk = cr.Rows.Count - 2 : ActCol = 0 : rsD = Nothing

        DtpTmpDate.Value = Format(DtpView.Value, "dd/MMM/yyyy")
        ' The month table gets one row per day from the start date to the end date, each with
        ' month number, year and a label built like MonName; the distinct query below collapses
        ' these to one row per month.
        Call SKCLEAR("SKSalManComp" & Trim(Node_ID), TranCon)
        Call SKCREATE("Create Table SKSalManComp" & Trim(Node_ID) & " (Rno int identity(1,1),Monts int,Years int,MontName varchar(100))", TranCon)

        Do While DtpTmpDate.Value <= DtpViewTo.Value
            ' Any failed insert aborts the report. A range covering the second half of one month,
            ' all of the next and ten days of a third inserts one row per day but yields three
            ' columns, at indexes 8, 9 and 10.
            If SKCREATE("Insert into SKSalManComp" & Trim(Node_ID) & "(Monts,Years,MontName) values (" & Val(Format(DtpTmpDate.Value, "MM")) & "," & Val(Format(DtpTmpDate.Value, "yyyy")) & ",CONVERT(VARCHAR(3), DATENAME(MM, '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'), 100) + '-' + cast(Year('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "') as CHAR(4)))", TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Sample") : Exit Sub
            End If
            DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)

        Loop


        ' Ordering by Years then Monts keeps the columns chronological rather than alphabetical by
        ' label.
        Qrystr = "select distinct MontName OperName,Monts,Years "
        Qrystr = Qrystr & " from SKSalManComp" & Trim(Node_ID) & " D "
        Qrystr = Qrystr & " Order by Years,Monts"
        rsD = SKDATA(Qrystr, TranCon)

        R = 0
        Do While rsD.Read
            cr.Cols.Count = cr.Cols.Count + 1
            cr(startrchk, cr.Cols.Count - 1) = Trim(rsD("OperName") & "")
            R = R + 1

        Loop

        ' TOTAL is added after every month column; with three months it sits at index 11.
        cr.Cols.Count = cr.Cols.Count + 1
        cr(startrchk, cr.Cols.Count - 1) = "TOTAL"

        ' SubCode is a constant 0 and columns 2 and 3 are set to 0 for each operator row, matching
        ' the zero codes returned by the per-salesman summary below.
        Qrystr = "select OperName,Oper_Code,'' SubProName,0 SubCode from operator D "
        Qrystr = Qrystr & " where isnull(de,'')<>'Y' "

        Qrystr = Qrystr & " order by OperName,SubProName "
        rsD = SKDATA(Qrystr, MainCon)
        startchk = cr.Rows.Count
        Dim WwChk As Double = 999999.11545
        R = 0
        Do While rsD.Read

            cr.Rows.Count = cr.Rows.Count + 1
            cr.Row = cr.Rows.Count - 1
            cr(cr.Row, 0) = Val(rsD("Oper_Code") & "")
            cr(cr.Row, 1) = Val(rsD("SubCode") & "")
            cr(cr.Row, 2) = 0
            cr(cr.Row, 3) = 0
            cr(cr.Row, 4) = ""
            cr(cr.Row, 5) = Trim(rsD("OperName") & "")
            cr(cr.Row, 6) = Trim(rsD("SubProName") & "")
            cr(cr.Row, 7) = ""
            WwChk = Val(rsD("Oper_Code") & "")
            R = R + 1

        Loop

        ' The work table is re-summed by salesman and month with sub, size and colour codes
        ' returned as 0, so the four-code test against columns 0 to 3 comes down to the operator
        ' code.
        Qrystr = "select '' GroupName,'' ProductName,'' SizeName,'' ColourName,'' BranchName,MonName,"
        Qrystr = Qrystr & "0 Branch,sum(D.Qty) Qty,sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,0 SubCode,0 SizeCode,0 ColourCode,0 ProCode,Salesman,SalesManName "
        Qrystr = Qrystr & " from SKSalRep1" & Trim(Node_ID) & " D "
        Qrystr = Qrystr & " group by Salesman,SalesManName,MonName "
        Qrystr = Qrystr & " Order by SalesManName,Salesman "
        rsD = SKDATA(Qrystr, BackCon)
        ActCol = 1
        Do While rsD.Read
            ' Each summary row is checked against every data row and month column; the limit
            ' Cols.Count - ActCol stops before TOTAL, so that column is filled only through the
            ' month match.
            For kk = startchk To cr.Rows.Count - 1

                For cc = 8 To cr.Cols.Count - ActCol
                    If UCase(Trim(CStr(cr(startrchk, cc) & ""))) = UCase(Trim(rsD("MonName") & "")) Then
                        If Val(cr(kk, 0) & "") = Val(rsD("SalesMan") & "") And Val(cr(kk, 1) & "") = Val(rsD("SubCode") & "") And Val(cr(kk, 2) & "") = Val(rsD("SizeCode") & "") And Val(cr(kk, 3) & "") = Val(rsD("ColourCode") & "") Then
                            ' Both cells stay whole numbers: the month cell rounds its old value
                            ' and the incoming total before adding, while TOTAL adds the raw total
                            ' to its whole value and rounds, so 10.4 arriving twice leaves 20 in
                            ' each.
                            cr(kk, cc) = Format(Val(Format(Val(cr(kk, cc) & ""), "0")) + Val(Format(Val(rsD("Total") & ""), "0")), "0")

                            cr(kk, cr.Cols.Count - 1) = Format(Val(cr(kk, cr.Cols.Count - 1) & "") + Val(rsD("Total") & ""), "0")
                        End If
                    End If
                Next

            Next kk
        Loop
        For mr = 0 To cr.Rows.Count - 1
            For cc = 8 To cr.Cols.Count - 1

                ' A row whose salesman cell reads TOTAL gets the cyan style across every column.
                If UCase(Trim(cr(mr, 5) & "")) = "TOTAL" Then
                    For tmp = 0 To cr.Cols.Count - 1
                        cr.SetCellStyle(mr, tmp, clr)
                    Next
                End If

            Next
        Next


        ' Grand Total is appended after all data rows, so Rows.Count - 2 in the sum below is the
        ' last row above it.
        cr.Rows.Count = cr.Rows.Count + 1
        cr.Row = cr.Rows.Count - 1
        cr(cr.Row, 5) = "Grand Total"

        For cmn = 0 To cr.Cols.Count - 1
            cr.SetCellStyle(cr.Row, cmn, clrGreen)
        Next
        For cmn = 0 To cr.Cols.Count - 1
            cr.SetCellStyle(0, cmn, clrGrey)
            cr.SetCellStyle(1, cmn, clrGrey)
        Next

        Startpchk = 2

        ' Every row from 2 up to the one above Grand Total is added into it per month and TOTAL
        ' column, skipping rows labelled TOTAL so subtotals are not counted twice.
        For mr = 2 To cr.Rows.Count - 2
            For cc = 8 To cr.Cols.Count - 1
                If UCase(Trim(cr(mr, 5) & "")) <> "TOTAL" Then
                    cr(cr.Row, cc) = Format(Val(cr(cr.Row, cc) & "") + Val(cr(mr, cc) & ""), "0")
                End If

            Next
        Next

        Startrpchk = 2
        Startpchk = 2

        ' Each row labelled TOTAL receives the sum of the rows between the previous TOTAL row and
        ' itself. The first pass only searches; finding TOTAL at row m sets Startrpchk to m + 1,
        ' and the next pass adds rows Startpchk to m - 1 into row m, then searches on from m + 1.
        ' With no TOTAL row the grid is left unchanged.
        Do
            For tmp = Startpchk To Startrpchk - 2
                For cmn = 8 To cr.Cols.Count - 1
                    cr(Startrpchk - 1, cmn) = Format(Val(cr(Startrpchk - 1, cmn) & "") + Val(cr(tmp, cmn) & ""), "0")
                Next
            Next
            For mr = Startrpchk To cr.Rows.Count - 1
                If UCase(Trim(cr(mr, 5) & "")) = "TOTAL" Then
                    Startpchk = Startrpchk : Startrpchk = mr + 1
                    Continue Do
                End If
            Next
            Exit Do
        Loop

        cr = Nothing

    End Sub

End Class
