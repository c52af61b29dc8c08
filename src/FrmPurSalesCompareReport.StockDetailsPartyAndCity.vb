' Drives a vendor purchase-versus-sales comparison form built around the Msf grid. Key presses on
' the grid print it with a dated branch header, build a vendor summary table and open it in the
' shared report form, export the grid to an Excel file, or drill into a size-wise stock breakdown
' for the selected row's SubCode, shown in MsfExDetails. The city and party combo boxes chain
' together: a city choice narrows the party list, which is loaded from the Customer table by
' category, with an optional metal filter.
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    Private Sub FillStockDetails()
        ' Appending "" turns a null cell into an empty string, so Val returns 0 and the row is
        ' rejected rather than raising an error.
        If Val(Msf.Item(Msf.Row, "SubCode") & "") <= 0 Then MsgBox("Invalid Item") : Exit Sub
        Call Stocks(CInt(Val(Msf.Item(Msf.Row, "SubCode") & "")))
        Dim ColCnt As Integer
        Dim sqlconn As SqlClient.SqlConnection
        Dim sqladp As SqlClient.SqlDataAdapter
        Dim DS As System.Data.DataSet
        Dim StrSRS As String = ""
        ' The source table name ends with the trimmed Node_ID, so each node reads its own tag
        ' table. The Null and zero columns only pad the result to a fixed column layout.
        StrSRS = "Select 0 Sno,P.ProName,S.SubProName Product,S.SubShName ShortName,isnull(T.SizeCode,0) SizeCode,(select top 1 SizeName from srr69main..SizeMaster where SizeCode=isnull(T.SizeCode,0)) SizeName," & _
                  "COUNT(TagID) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.Pieces) TagQty,cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)) RateID,Null OpenCloseSet," & _
                  "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm," & _
                  "cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt," & _
                  "cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,isnull(T.SizeCode,0) SizeCode,Null Branch,Null PictPath  from " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(Node_ID) & " T" & _
                  " inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode "
        ' Gross weight and rate are grouping keys, so each row holds tags that share a size,
        ' product, gross weight and rate. Pieces then counts those tags; for example, three tags
        ' of 4.5 g at one rate give a single row with Pieces 3.
        StrSRS = StrSRS & " group by isnull(T.SizeCode,0),isnull(T.SizeCode,0),P.proname,SubShName,S.SubProName,t.procode,t.subcode,T.GrsWeight,isnull(T.RateID,0) Order by isnull(T.SizeCode,0),T.GrsWeight "
        sqlconn = New SqlClient.SqlConnection()
        sqlconn.ConnectionString = TranStr
        sqladp = New SqlClient.SqlDataAdapter(StrSRS, sqlconn)
        DS = New DataSet
        sqladp.Fill(DS, "StockSizeRanges" & Node_ID)
        ' The grid is rebound each time, and DataSource is set to Nothing first to drop the
        ' previous table's columns.
        With MsfExDetails
            .Width = 985 : .Height = 634 : .Left = 12 : .Top = 1
            .Visible = True
            .DataSource = Nothing
            .DataSource = DS.Tables("StockSizeRanges" & Node_ID)
            .Cols(0).Visible = False
            .Cols(1).Width = 190
            .Cols(2).Width = 250
            .Cols(4).Visible = False
            .Cols(5).Width = 100
            .Cols(6).Width = 60
            .Cols(7).Width = 75
            .Cols(8).Width = 75
            .Cols(9).Visible = False
            .Cols(10).Width = 60
            .Cols(11).Width = 75
            ' Every column from index 12 onward is hidden, leaving only the leading summary
            ' columns visible.
            For ColCnt = 12 To .Cols.Count - 1
                .Cols(ColCnt).Visible = False
            Next
            .Refresh()
            .Col = 1
            .Focus()
        End With
    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Printing needs exactly Ctrl+P; Shift+Ctrl+P does not match because Modifiers is compared
        ' for equality.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Header As String = ""
            ' The branch name is the text before the first backtick, so "MAIN`3" prints as MAIN.
            ' Text with no backtick prints as ALL.
            Header = "VENDOR PURCHASE SALES REPORT [" & If(InStr(CboBranch.Text, "`") > 0, Trim(Mid(CboBranch.Text, 1, InStr(CboBranch.Text, "`") - 1)), "ALL") & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Call Msf.PrintGrid("VENDORPURCHASESALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Header, vbTab + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.C Then
            Dim SqlStr As String = ""
            ' SELECT ... INTO fails if SKSalPurComp already exists, so this SKCLEAR call must stay
            ' before SKCREATE.
            Call SKCLEAR("SKSalPurComp", TranCon)
            ' Produces one row per maker and vendor name, with quantities and amounts summed. The
            ' customer and product columns are constant placeholders. Rows whose maker is null or
            ' zero are excluded.
            SqlStr = "select 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName" & _
                     ",sum(PQty) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount into SKSalPurComp from " & RepTranDB & ".Dbo.SKVSALESREP" & Trim(Node_ID) & " "
            SqlStr = SqlStr & " where isnull(maker,0)<>0 group by maker,VendorName "
            If SKCREATE(SqlStr, TranCon) = True Then
                ' StockFilter and ReportOrder are assigned before the report's CmdReport_Click is
                ' called directly. Closing and then showing the report form reopens it for the new
                ' run.
                StockFilter = "VENDORWISEPURSALCOMPARE"
                RepStockReport.Close()
                RepStockReport.Show()
                RepStockReport.LblHead.Text = UCase(Trim(COM))
                RepStockReport.LblReportName.Text = "PURCHASE SALES COMPARE VENDOR WISE"
                ReportOrder = " order by VendorName,Maker "
                RepStockReport.CmdReport_Click(RepStockReport.CmdReport, E1)
            Else
                MsgBox("Geberate Problem Kindly Retry")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ChkExcel As Object
            Dim SfdGpFile As New SaveFileDialog
            Dim SfdGp As String = ""
            SfdGpFile.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, SfdGp stays empty and the check below stops the export.
            If SfdGpFile.ShowDialog() = DialogResult.OK Then SfdGp = SfdGpFile.FileName
            SfdGpFile.Dispose()
            If Trim(SfdGp) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' is missing.
            Call Msf.SaveExcel(SfdGp, "VENDORPURSALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ChkExcel = StartExcel()
            If ChkExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                       "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ChkExcel.Workbooks.Open(SfdGp)
            ChkExcel.Visible = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' The key is marked handled before loading the detail grid for the current row.
            e.Handled = True : FillStockDetails()
        End If
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its selections survive until it is
        ' restored.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Return Then
            CboSubProName.Focus()
            ' Enter moves on to the sub-product box, and the sent F4 opens its drop-down list.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            Dim AccCon As String = ""
            If Trim(cboMetal.Text) <> "" Then
                ' The metal code is the text after the backtick in cboMetal; with no backtick,
                ' InStr returns 0 and the whole text is used. Single quotes are doubled inside the
                ' SQL literal.
                AccCon = " and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and metals='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
            End If
            If Trim(CboCity.Text) <> "" Then
                ' Matches dealer, vendor and smith categories, restricted to the typed city when
                ' one is given.
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & AccCon & " and (Category like 'DEALER%' or Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & AccCon & "  and (Category like 'DEALER%' or Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Enter
        Call BackColorSk(sender, 1)
        ' Sending F4 opens the city list as soon as the box gains focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCity.Text) <> "" Then
                ' This list matches only vendor and smith categories and applies no metal filter,
                ' unlike the F1 list on CmbParty.
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            CmbParty.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            CboCity = CityBox(CboCity)
        End If
    End Sub
    Private Sub CboCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
