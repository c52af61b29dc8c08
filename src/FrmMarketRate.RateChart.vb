' Builds and shows a chart of market sales rates, with one series per stock type, and lets the
' user close or print it. The chart button first runs the view button's handler. It then queries
' one node-specific rate table three times: once for the rate range, once for the stock types and
' once for the data rows. Escape hides the panel and the chart. A double-click either prints the
' chart in landscape through a PrintDocument whose page handler paints it, or hides the chart when
' the user declines.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing
Imports System.Windows.Forms.MessageBox
Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        CmdViewS_Click(CmdViewS, e)
        With Panel3
            .Visible = True
            .Width = 1243
            .Height = 623
            .Refresh()
        End With
        Chart1.Visible = True
        Dim i As Integer
        Dim j As Double
        Dim p, M1 As Double
        Dim rs As SqlClient.SqlDataReader
        Dim tM1 As Double
        Dim TStr, drs As String
        Dim kk As Integer
        j = 0 : M1 = 0 : tM1 = 0
        ' Null rates count as 0. If no row comes back, j and M1 stay 0.
        rs = SKDATA("Select max(isnull(SalesRate,0)) MaxAmt,min(isnull(SalesRate,0)) MinAmt from " & RepTranDB & ".Dbo.SKMarketRateS" & Trim(Node_ID) & "", BackCon)
        If rs.Read Then
            j = Val(rs("MaxAmt") & "")
            M1 = Val(rs("MinAmt") & "")
        End If
        TStr = "select distinct StockType from " & RepTranDB & ".Dbo.SKMarketRateS" & Node_ID & " Order by StockType "
        rs = SKDATA(TStr, BackCon)
        ' Holds each stock type name at the same index as its series, so data rows can be matched
        ' to series by name. It has slots 0 to 100.
        Dim dds(100) As String
        With Chart1
            .Series.Clear()
            i = 0
            Do While rs.Read
                .Series.Add(Trim(rs("StockType") & ""))
                .Series(i).IsValueShownAsLabel = True
                .Series(i).SmartLabelStyle.Enabled = False
                .Series(i).LabelAngle = -90
                .Series(i)("BarLabelStyle") = "Center"
                dds(i) = Trim(rs("stocktype") & "")
                i = i + 1
            Loop
            ' When there is no positive maximum, 200 is used. The primary Y axis then tops out at
            ' 300 and the secondary Y axis at 400. The lower bound is always 10 below the minimum
            ' rate.
            If Val(j) <= 0 Then j = 200
            .ChartAreas(0).AxisY.Minimum = M1 - 10
            .ChartAreas(0).AxisY.Maximum = j + 100
            .ChartAreas(0).AxisY2.Maximum = j + j
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            TStr = ""
            ' The row limit comes from TxtCount. A blank, zero or negative entry gives 25, and
            ' fractions are truncated, so 12.7 gives 12.
            drs = "select top " & IIf(Int(Val(TxtCount.Text)) <= 0, "25", Int(Val(TxtCount.Text))) & " Dates,SalesRate Amount,SalesRate Weight,IDate,UpTime,RateGroup,StockType from " & RepTranDB & ".Dbo.SKMarketRateS" & Node_ID & " "
            drs = drs & " Order by IDate,UpTime,Rno,RateGroup,StockType,SalesRate"
            rs = SKDATA(drs, BackCon)
            Do While rs.Read
                TStr = ""
                ' Scans the stock type list for the series that matches this row. A row whose type
                ' is missing from the list adds no point. Amounts are rounded to whole numbers, so
                ' 152.6 plots as 153.
                For kk = 0 To i - 1
                    If dds(kk) = Trim(rs("StockType") & "") Then
                        .Series(kk).Points.AddXY(Trim(rs("Dates") & ""), Format(Val(rs("Amount") & ""), "0"))
                    End If
                Next
            Loop
        End With
    End Sub

    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        If e.KeyCode = Keys.Escape Then
            Panel3.Visible = False
            Chart1.Visible = False
        End If
    End Sub
    Private Sub Chart1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDoubleClick
        ' No is the default button, and choosing No hides the chart instead of printing.
        If MsgBox("Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
            Dim pds As New System.Drawing.Printing.PrintDocument
            AddHandler pds.PrintPage, AddressOf pds_PrintPage
            pds.DefaultPageSettings.Landscape = True
            PrintDialog1.Document = pds
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                PrintDialog1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                Me.Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True
                pds.Print()
            End If
        Else
            Panel3.Visible = False
            Chart1.Visible = False
        End If
    End Sub
    Private Sub pds_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Scales the chart into the printable area inside the page margins.
        Dim sourcerect As New System.Drawing.Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
        Me.Chart1.Printing.PrintPaint(ev.Graphics, sourcerect)
    End Sub
End Class
