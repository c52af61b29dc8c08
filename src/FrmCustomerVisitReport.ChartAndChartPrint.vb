' Builds a bar chart of distinct customer and bill counts per city or area from the SKCustVisit
' table for the current Node_ID, shows it in a panel in place of the grid, and prints it.
' CmdChart_Click goes ahead only when FillData does not return False, then runs three queries:
' whole-table totals that label the two series, the largest group count that scales the Y axes,
' and the top N groups that become the bars. Escape or a double-click hides the chart but keeps
' its points, so printing paints whatever the last chart click drew. Each print builds a new
' landscape PrintDocument whose page handler scales the chart into the page margins.
Partial Public Class FrmCustomerVisitReport
    Inherits System.Windows.Forms.Form

    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        If FillData = False Then Exit Sub
        With Panel3
            .Visible = True
            .Width = 1243
            .Height = 541
            .Refresh()
        End With
        C1FlexGrid1.Visible = False
        Chart1.Visible = True
        Msf.Visible = False
        Dim Cnt As Double = 0
        Dim MaxVal As Double = 0
        Dim TVal As Integer = 0
        Dim BillsCnt As Double = 0
        'total customer
        Dim RsCustCnt As System.Data.SqlClient.SqlDataReader
        ' Totals cover the whole table, not just the top N groups, so a legend such as "Customer (
        ' 120 )" can exceed the sum of the bars shown.
        RsCustCnt = SKDATA("Select count(distinct TCusCode) Cnt,count(distinct BillNo) BillCnt  from SKCustVisit" & Trim(Node_ID) & "", RepTranCon)
        If RsCustCnt.Read = True Then
            TVal = Val(RsCustCnt.Item("Cnt") & "")
            BillsCnt = Val(RsCustCnt.Item("BillCnt") & "")
        End If
        Dim Rs As System.Data.SqlClient.SqlDataReader
        ' Sorted descending, so the first row read holds the largest per-group customer count.
        Rs = SKDATA("Select count(distinct TCusCode) Cnt," & IIf(ChkCity.Checked = True, " City", "Area") & " from SKCustVisit" & Trim(Node_ID) & " group by " & IIf(ChkCity.Checked = True, " City", "Area") & " order by Cnt desc", RepTranCon)
        If Rs.Read = True Then
            MaxVal = Val(Rs.Item("Cnt") & "")
        End If
        Dim Rs1 As System.Data.SqlClient.SqlDataReader
        Dim SqlCmd As String
        ' The grouping column is always aliased City, so the loop below can read "City" whether
        ' area or city is chosen. A blank, zero or non-numeric count box gives Val 0, which falls
        ' back to top 25.
        SqlCmd = "select top " & IIf(Val(TxtCount.Text) <= 0, "25", Val(TxtCount.Text)) & " " & IIf(ChkCity.Checked = True, " City", "Area") & " City,count(distinct TCusCode) Cnt,count(distinct BillNo) BillCnt from SKCustVisit" & Node_ID & " "
        SqlCmd = SqlCmd & " group by " & IIf(ChkCity.Checked = True, " City", "Area") & " Order by Cnt Desc "
        Rs1 = SKDATA(SqlCmd, RepTranCon)
        Dim ChartObj As System.Windows.Forms.DataVisualization.Charting.Chart
        ChartObj = Me.Chart1
        Dim TextLbl As String = Nothing
        Dim CountLbl As String = Nothing
        With ChartObj
            .Series.Clear()

            .Series.Add("Customer ( " & TVal & " )")
            .Series.Add("Bills ( " & BillsCnt & " )")
            ' Y axes reach twice the tallest bar, leaving room above each bar for its vertical
            ' label; e.g. a top count of 40 gives a maximum of 80, and no rows gives 200, so a
            ' maximum of 400.
            If Val(MaxVal) <= 0 Then MaxVal = 200
            .ChartAreas(0).AxisY.Maximum = MaxVal + MaxVal
            .ChartAreas(0).AxisY2.Maximum = MaxVal + MaxVal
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
            TextLbl = ""
            ' Both series get a point with the same X label for each group, so customer and bill
            ' bars appear side by side per city or area.
            Do While Rs1.Read = True
                TextLbl = ""
                .Series(0).Points.AddXY(Trim(Rs1.Item("City") & ""), Format(Val(Rs1.Item("Cnt") & ""), "0"))
                CountLbl = Trim(Rs1.Item("BillCnt") & "")
                .Series(1).Points.AddXY(Trim(Rs1.Item("City") & ""), CountLbl)
            Loop
        End With

    End Sub

    ''' <summary>
    ''' Hides the chart without clearing its series.
    ''' </summary>
    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        If e.KeyCode = Keys.Escape Then
            Chart1.Visible = False
            Panel3.Visible = False
        End If
    End Sub

    Private Sub Chart1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDoubleClick
        Chart1.Visible = False
        Panel3.Visible = False
    End Sub

    'Printing Atatchment
    Private Sub pds_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' The chart is scaled into the printable area inside the page margins.
        Dim g As Rectangle = New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
        Chart1.Printing.PrintPaint(ev.Graphics, g)

    End Sub
    Private Sub cmdChartPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChartPrint.Click
        Dim pds As System.Drawing.Printing.PrintDocument
        pds = New System.Drawing.Printing.PrintDocument
        ' The handler goes on a new document each click, so handlers never pile up across prints.
        AddHandler pds.PrintPage, AddressOf pds_PrintPage
        pds.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = pds
        ' Cancelling the dialog ends the handler before anything prints.
        If PrintDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        PrintDialog1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True
        pds.Print()
    End Sub
End Class
