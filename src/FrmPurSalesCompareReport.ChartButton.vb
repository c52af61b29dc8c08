' Builds a sales-versus-purchase comparison for the chosen date range, filtered by sub product,
' party or city, and draws it as a two-series chart of the top 25 vendors. The click handler first
' writes sales, purchase and stone-sales rows into a per-node scratch table, SKVSALESREP plus
' Node_ID. It then reads that table twice. The first read fills the Msf grid with vendor header,
' item, vendor subtotal and grand total rows, and the second feeds the chart. A yes/no prompt
' chooses whether the chart compares weights or piece counts.
Imports System.Data.SqlClient
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles the chart button by checking the login and access rights, then rebuilding the
    ''' scratch table, the grid and the chart on every click.
    ''' </summary>
    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        ' Val of an empty or non-numeric user code label is 0, which is treated as no one logged
        ' in.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        ' Dates are compared by their formatted day, so times are ignored. A single-day range
        ' needs no extra right, but any wider range needs the MnuPurSalCompareReport access.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If conset.SKAccess("MnuPurSalCompareReport", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised for Multy Date Report") : Exit Sub
        End If
        Dim Con As New SqlConnection
        Dim SSQL As String = ""
        ' This connection is used only to fill the grid; the scratch table is built and read
        ' through TranCon.
        Con.ConnectionString = TranStr
        Con.Open()
        ' The chart is shown and the grid hidden, yet the grid is still filled and styled below.
        Chart1.Visible = True
        Msf.Visible = False
        ' In the first branch, sales issues ('I') give SalQty from Pieces and SalAmount from
        ' WEIGHT, with the purchase columns zeroed so the union lines up column for column. SELECT
        ' INTO takes the new table's column names from this first branch.
        SSQL = "Select Null RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then WEIGHT else 0 End) SalAmount into SKVSALESREP" & Trim(Node_ID) & " from sales D where isnull(maker,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
        SSQL = SSQL & " and BillType in('SA','SR','OD') and isnull(homedel,'') not in('B') "
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            ' The code after the backtick in the combo text is taken as the numeric key, so
            ' 'RING`12' gives 12. Text with no backtick is parsed whole, and a non-numeric name
            ' gives 0, so no filter is added.
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and D.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        ' A specific party takes precedence. The city filter applies only when the party is blank
        ' or ALL, and it matches makers whose customer record has that city.
        If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
        ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
            ' Single quotes in the city are doubled so the name can sit inside the SQL literal.
            SSQL = SSQL & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
        End If
        SSQL = SSQL & " group by subcode,maker,RDate "

        ' In the second branch, purchase receipts ('R') add and any other RecIss subtracts, so
        ' returns net against receipts. CusCode lands in the maker column because union column
        ' names come from the first branch.
        SSQL = SSQL & " union all Select Null RDate,CusCode,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.CusCode) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,SUM(Case when RecIss= 'R' then Pieces else -Pieces End) PQty,0 SalQty,SUM(Case when RecIss= 'R' then WEIGHT else -WEIGHT End) PAmount,0 SalAmount from DPurchase D where isnull(CusCode,0)<>0 and ISNULL(de,'')<>'Y' and flag='D' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  and (isnull(BType,'') in('PU','PR') OR ENTRYPOINT='SMITH RECEIPT') "
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and D.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
        ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
            SSQL = SSQL & " and isnull(D.CusCode,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
        End If
        SSQL = SSQL & " group by subcode,CusCode,RDate "

        ' The third branch repeats the sales logic over stone sales, with the same bill types and
        ' filters.
        SSQL = SSQL & " union all Select RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Case when RecIss= 'I' then Pieces else 0 End) SalQty,0 PAmount,SUM(Case when RecIss= 'I' then WEIGHT else 0 End) SalAmount from salesStone D where isnull(maker,0)<>0 and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
        SSQL = SSQL & " and BillType in('SA','SR','OD') and isnull(homedel,'') not in('B') "
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and D.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                SSQL = SSQL & " and isnull(D.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
        ElseIf Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
            SSQL = SSQL & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
        End If
        SSQL = SSQL & " group by subcode,maker,RDate "

        ' The scratch table is cleared first because SELECT INTO cannot create a table that
        ' already exists.
        SKCLEAR("SKVSALESREP" & Trim(Node_ID), TranCon)
        SKCREATE(SSQL, TranCon)
        ' Sno tags each grid row type: 0 is the vendor header, 1 an item line, 2 the vendor
        ' subtotal and 3 the grand total.
        SSQL = "select 0 Sno,maker,VendorName,VendorName ItemName,Null subCode,Null Pur_Qty,Null Sal_Qty,Null Pur_Wt,Null Sal_Wt from SKVSALESREP" & Trim(Node_ID) & " D "
        SSQL = SSQL & " where isnull(maker,0)<>0 and ISNULL(subcode,0)<>0  group by maker,VendorName  "
        SSQL = SSQL & " union all "
        SSQL = SSQL & " select 1 Sno,maker,VendorName,ItemName,subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amt,sum(SalAmount) Sal_Amt from SKVSALESREP" & Trim(Node_ID) & " D "
        SSQL = SSQL & " where isnull(maker,0)<>0 and ISNULL(subcode,0)<>0  group by subcode,maker,VendorName,ItemName  "
        SSQL = SSQL & " union all  select 2 Sno,maker,VendorName,Null ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(SalQty) Sal_Qty,sum(PAmount) Pur_Amount,SUM(SalAmount) Sal_Amt "
        SSQL = SSQL & " from SKVSALESREP" & Trim(Node_ID) & " D where isnull(maker,0)<>0  and ISNULL(subcode,0)<>0  group by maker,VendorName "
        ' The total row gets a VendorName of repeated z's, so ordering by VendorName puts it after
        ' every vendor.
        SSQL = SSQL & " union all  select 3 Sno,Null maker,'zzzzzzzzzzzzzzzzzzzzz' VendorName,'TOTAL' ItemName,Null subCode,SUM(PQty) Pur_Qty,sum(SalQty) Sal_Wty,sum(PAmount) Pur_Amount,sum(SalAmount) Sal_Amount from SKVSALESREP" & Trim(Node_ID) & " D where isnull(maker,0)<>0  and ISNULL(subcode,0)<>0  "
        ' Within one vendor, ordering by Sno places the header first, then its items, then its
        ' subtotal.
        SSQL = SSQL & " order by VendorName,maker,Sno,ItemName "
        Dim da As New SqlDataAdapter(SSQL, Con)
        Dim DT As New DataSet
        da.Fill(DT, "SKVSALESREPORT" & node_id)
        With Msf
            .DataSource = Nothing
            .DataSource = DT.Tables("SKVSALESREPORT" & node_id)
            .Refresh()
            ' Columns 0, 1, 2 and 4 hold Sno, maker, VendorName and subCode. Sno stays in the data
            ' because the styling loop reads it.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 400
            .Cols(4).Visible = False
            .Cols(5).Width = 125
            .Cols(6).Width = 125
            .Cols(7).Width = 150
            .Cols(8).Width = 150
            .Focus()
        End With
        Dim Dylgreystyle2 As C1.Win.C1FlexGrid.CellStyle = Nothing
        ' Row colours follow Sno: 0 is yellow, 1 white, 2 cyan and 3 orange.
        Dylgreystyle2 = Msf.Styles.Add("Yellow")
        Dylgreystyle2.BackColor = Color.Yellow
        Dim Dylgreystyle1 As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1 = Msf.Styles.Add("Cyan")
        Dylgreystyle1.BackColor = Color.Cyan
        Dim Dylgreystyle1D As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1D = Msf.Styles.Add("White")
        Dylgreystyle1D.BackColor = Color.White
        Dim Dylgreystyle1BLUE As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1BLUE = Msf.Styles.Add("Blue")
        Dylgreystyle1BLUE.BackColor = Color.MediumPurple
        Dim Dylgreystyle1Grn As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1Grn = Msf.Styles.Add("Green")
        Dylgreystyle1Grn.BackColor = Color.LightGreen
        Dim Dylgreystyle1ROSE As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1ROSE = Msf.Styles.Add("Rose")
        Dylgreystyle1ROSE.BackColor = Color.DeepPink
        Dim Dylgreystyle1Gry As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1Gry = Msf.Styles.Add("Gray")
        Dylgreystyle1Gry.BackColor = Color.LightGray
        Dim Dylgreystyle1Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dylgreystyle1Orange = Msf.Styles.Add("Orange")
        Dylgreystyle1Orange.BackColor = Color.Orange
        Dim i As Integer = 0
        ' Row 0 is the fixed header row, so styling starts at row 1 and keys on column 0, the Sno
        ' value.
        For i = 1 To Msf.Rows.Count - 1
            If Val(Msf(i, 0)) = 0 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle2)
                Next
            ElseIf Val(Msf(i, 0)) = 1 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1D)
                Next
            ElseIf Val(Msf(i, 0)) = 2 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1)
                Next
            ElseIf Val(Msf(i, 0)) = 3 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1Orange)
                Next
            ElseIf Val(Msf(i, 0)) = 4 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1Orange)
                Next
            ElseIf Val(Msf(i, 0)) = 5 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1ROSE)
                Next
            ElseIf Val(Msf(i, 0)) = 6 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1)
                Next
            ElseIf Val(Msf(i, 0)) = 7 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1BLUE)
                Next
            ElseIf Val(Msf(i, 0)) = 9999 Then
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1Gry)
                Next
            Else
                For C = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(i, C, Dylgreystyle1D)
                Next
            End If
        Next

        Dim MStr As String = ""
        Dim SMTot As Double = 0, SMStot As Double = 0
        Dim SMSal As Double
        ' Yes compares the WEIGHT-based amount columns and No compares piece counts. Both paths
        ' fill StrStr for the chart and set the axis scale.
        If MsgBox("Weight Wise ", MsgBoxStyle.Question + vbYesNo, "M.Ravi") = vbYes Then
            ' This selects the top 25 vendors by sales. Negative purchase rows are set to zero
            ' before summing, so a net return does not pull a vendor's purchase bar below zero.
            StrStr = "select top 25 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName,sum((case when isnull(PAmount,0)<0 then 0 else PAmount end)) PurQty,sum(SalAmount) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount from SKVSALESREP" & Trim(Node_ID) & " "
            StrStr = StrStr & " where isnull(maker,0)<>0  group by maker,VendorName Order by SalAmount Desc "
            ' Per-vendor sales come back in descending order, so the first row read is the largest
            ' single vendor. STot repeats the grand total on every row.
            MStr = "Select sum(isnull(SalAmount,0)) SAmt,(select sum(isnull(SalAmount,0)) SAmt from SKVSALESREP" & Trim(Node_ID) & ") STot from SKVSALESREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc"
            Dim ChkSAmt As SqlDataReader
            ChkSAmt = SKDATA(MStr, TranCon)
            If ChkSAmt.Read Then
                SMTot = Val(ChkSAmt!SAmt & "")
                ' SMSal holds the top vendor's sales, rounded to a whole number, and appears in
                ' the Sales series legend.
                SMSal = Format(Val(ChkSAmt!SAmt & ""), "0")
            End If
            MStr = "Select sum(isnull(PAmount,0)) SAmt,(select sum(isnull(PAmount,0)) PAmt from SKVSALESREP" & Trim(Node_ID) & ") STot from SKVSALESREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc"
            ChkSAmt = SKDATA(MStr, TranCon)
            If ChkSAmt.Read Then
                ' The purchase peak replaces SMTot only if it exceeds the sales peak, and only
                ' then is SMStot set to the overall purchase total. Otherwise the Purchase legend
                ' shows 0.
                If Val(SMTot) < Val(ChkSAmt!SAmt & "") Then
                    SMTot = Val(ChkSAmt!SAmt & "")
                    SMStot = Format(Val(ChkSAmt!STot & ""), "0")
                End If
            End If
        Else
            StrStr = "select top 25 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName,sum((case when isnull(PQty,0)<0 then 0 else PQty end)) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount from SKVSALESREP" & Trim(Node_ID) & " "
            StrStr = StrStr & " where isnull(maker,0)<>0  group by maker,VendorName Order by SalQty Desc "
            MStr = "Select sum(isnull(SalQty,0)) SAmt,(select sum(isnull(SalQty,0)) SAmt from SKVSALESREP" & Trim(Node_ID) & ") STot from SKVSALESREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc"
            Dim ChkSAmt As SqlDataReader
            ChkSAmt = SKDATA(MStr, TranCon)
            If ChkSAmt.Read Then
                SMTot = Val(ChkSAmt!SAmt & "")
                SMSal = Val(ChkSAmt!SAmt & "")
            End If
            MStr = "Select sum(isnull(PQty,0)) SAmt,(select sum(isnull(PQty,0)) SAmt from SKVSALESREP" & Trim(Node_ID) & ") STot from SKVSALESREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc"
            ChkSAmt = SKDATA(MStr, TranCon)
            If ChkSAmt.Read Then
                If Val(SMTot) < Val(ChkSAmt!SAmt & "") Then
                    SMTot = Val(ChkSAmt!SAmt & "")
                    SMStot = Val(ChkSAmt!STot & "")
                End If
            End If
        End If
        Dim ReadSales As SqlDataReader
        ReadSales = SKDATA(StrStr, TranCon)
        With Chart1
            .Series.Clear()
            .Series.Add("Sales ( " & SMSal & " )")
            .Series.Add("Purchase ( " & SMStot & " )")
            ' An empty or non-positive peak falls back to 200 so the axis still has a range.
            If Val(SMTot) <= 0 Then SMTot = 200
            ' The Y maximum is twice the largest vendor value, so a peak of 350 gives 700 and
            ' leaves room above the bars for the vertical labels.
            .ChartAreas(0).AxisY.Maximum = SMTot + SMTot

            .ChartAreas(0).AxisY2.Maximum = SMTot + SMTot
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            .Series(0).IsValueShownAsLabel = True
            .Series(1).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0).LabelAngle = -90
            .Series(1).SmartLabelStyle.Enabled = False
            .Series(1).LabelAngle = -90
            .Series(1).LabelForeColor = Color.Black
            .Series(0)("BarLabelStyle") = "Center"


        End With
        Dim AvgSTr As String = ""
        While ReadSales.Read
            AvgSTr = ""
            ' The percentage is sales over purchase for that vendor, so SalQty 45 and PurQty 60
            ' give '75.00 %'. It is skipped when the top vendor's sales figure is zero.
            If Val(SMSal) > 0 Then AvgSTr = Format(Val(ReadSales!SalQty & "") / Val(ReadSales!PurQty) * 100, "0.00") & " %"
            ' The sales X label carries the vendor name with the percentage on a second line. The
            ' purchase point uses the bare name, and both values are rounded to whole numbers.
            Chart1.Series(0).Points.AddXY(Trim(ReadSales!VendorName & "") & vbCrLf & AvgSTr, Format(Val(ReadSales!SalQty & ""), "0"))
            Chart1.Series(1).Points.AddXY(Trim(ReadSales!VendorName & ""), Format(Val(ReadSales!PurQty & ""), "0"))
        End While
    End Sub
End Class
