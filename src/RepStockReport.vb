''' <summary>
''' The stock report viewer. The calling screen fills a work table, sets conset.StockFilter to
''' the report it built and conset.ReportOrder to its sort, writes the heading into LblHead and
''' LblReportName, and clicks CmdReport, which reads the work table into the grid with a total
''' row.
''' </summary>
Public Class RepStockReport

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Public Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        Dim Str As String = ""
        Select Case UCase(Trim(StockFilter))
            Case "VENDORWISEPURSALCOMPARE"
                ' SKSalPurComp: one row per vendor with the pieces and amount purchased and sold.
                Str = "select VendorName,PurQty,SalQty,PurAmount,SalAmount from SKSalPurComp " & ReportOrder
            Case Else
                Exit Sub
        End Select
        Dim dt As New DataTable
        Dim ada As New SqlClient.SqlDataAdapter(Str, TranCon)
        ada.Fill(dt)
        With Msf
            .DataSource = Nothing
            .Rows.Count = 1 : .Cols.Count = dt.Columns.Count + 1
            .Cols(0).Width = 40
            For C As Integer = 0 To dt.Columns.Count - 1
                .Item(0, C + 1) = dt.Columns(C).ColumnName
            Next
            Dim Tot(dt.Columns.Count - 1) As Double
            For R As Integer = 0 To dt.Rows.Count - 1
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 0) = R + 1
                For C As Integer = 0 To dt.Columns.Count - 1
                    .Item(.Rows.Count - 1, C + 1) = dt.Rows(R).Item(C) & ""
                    If IsNumeric(dt.Rows(R).Item(C) & "") Then Tot(C) += Val(dt.Rows(R).Item(C) & "")
                Next
            Next
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = "TOTAL"
            For C As Integer = 1 To dt.Columns.Count - 1
                .Item(.Rows.Count - 1, C + 1) = Tot(C)
            Next
            .Cols(1).Width = 250
        End With
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
