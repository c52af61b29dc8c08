' Lists items with their latest rates from the database and gives the report grid MSF keyboard
' shortcuts for printing, exporting to Excel, copying a cell and hiding a detail grid. The rate
' button builds one SQL query over subproduct, narrowed by whichever branches, items, customers
' and vendors are checked, and binds the result to MSF. It also sets StrPrintHead to "RATE".
' MSF_KeyDown reads StrPrintHead to choose the print title and the Excel sheet name, so its output
' reflects whichever report last set that field.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key codes are tested one after another: Ctrl+P (key code 80 is Keys.P), F4, F1 and Escape.
    ''' Any other key falls through with no effect.
    ''' </summary>
    Private Sub MSF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSF.KeyDown
        Dim PrintDoc As System.Drawing.Printing.PrintDocument
        If e.KeyCode = 80 Then
            If e.Modifiers = Keys.Control Then
                Dim StrSTr As String = ""
                ' The title mirrors the report type in StrPrintHead, and any value other than RATE
                ' or SALESMAN gets the SALES_GP title, e.g. "RATE REPORT[Main] FROM 01/Jan/2024 TO
                ' 31/Jan/2024".
                If StrPrintHead = "RATE" Then
                    StrSTr = "RATE REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                ElseIf StrPrintHead = "SALESMAN" Then
                    StrSTr = "SALES MAN REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                Else
                    StrSTr = "SALES_GP REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                End If
                Dim ReportPrintHead As String = ""
                If StrPrintHead = "RATE" Then
                    ReportPrintHead = "RATEREPORT"
                ElseIf StrPrintHead = "SALESMAN" Then
                    ReportPrintHead = "SALESMANREPORT"
                Else
                    ReportPrintHead = "SALESGPREPORT"
                End If
                ' The margins are set on the grid's own PrintDocument so that the following
                ' PrintGrid call uses them, while the page setup dialog still lets the user change
                ' them.
                PrintDoc = MSF.PrintParameters.PrintDocument
                With PrintDoc.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The third argument is the page header, and the footer's {0} and {1} are filled
                ' by PrintGrid with the current page and page count. The leading tabs move the
                ' footer text away from the left edge.
                MSF.PrintGrid((ReportPrintHead), PrintGridFlags.ActualSize Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, StrSTr, vbTab & vbTab & "Page {0} of {1}")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FilD As New SaveFileDialog
            Dim FInam As String = ""
            FilD.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, FInam stays empty, so the check below shows a message
            ' and stops before anything is written.
            If FilD.ShowDialog = Windows.Forms.DialogResult.OK Then
                FInam = FilD.FileName
            End If
            FilD.Dispose()
            If Trim(FInam) = "" Then MsgBox("InValid File") : Exit Sub
            Dim ReportPrintHead As String = ""
            If StrPrintHead = "RATE" Then
                ReportPrintHead = "RATEREPORT"
            ElseIf StrPrintHead = "SALESMAN" Then
                ReportPrintHead = "SALESMANREPORT"
            Else
                ReportPrintHead = "SALESGPREPORT"
            End If
            ' The grid is written as an .xls file whose sheet is named after the report type.
            ' Fixed cells are included so the column headings are kept.
            MSF.SaveExcel(FInam, ReportPrintHead, FileFlags.IncludeFixedCells)
            Dim objExcel As Object
            ' The file has already been saved by now. If StartExcel gives Nothing, the user keeps
            ' the file but only sees a message instead of the opened workbook.
            objExcel = StartExcel()
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' objExcel is declared As Object, so these calls are late bound and resolved at run
            ' time against the Excel automation object.
            objExcel.Workbooks.Open(FInam)
            objExcel.Visible = True
        ElseIf e.KeyCode = Keys.F1 Then
            ' Appending "" turns an empty (Nothing) cell into an empty string, so blank cells are
            ' skipped instead of copied.
            If Trim(MSF(MSF.Row, MSF.Col) & "") <> "" Then
                Clipboard.SetText(MSF(MSF.Row, MSF.Col) & "")
                MsgBox("Copied")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            MsfDetails.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The handler is empty, so selecting in CmbParty1 does nothing until the rate button runs the
    ''' query.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged

    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH  [F4]  SHRINK/EXPAND"
        ' SendKeys sends an F4 keystroke to the control that just got focus, which the help text
        ' describes as shrink/expand.
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' The main form's picture is shown and its view reset before this form closes.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and runs the rate query. Every list filter treats item 0 as the "all" entry: when
    ''' nothing is checked, or item 0 is checked, that filter is left out entirely.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRate.Click
        StrPrintHead = "RATE"
        MsfSalesMan.Visible = False
        With MSF
            Dim SqlCon As New SqlConnection
            SqlCon.ConnectionString = MainStr
            Dim StrSql As String = ""
            Dim TaxLive As Boolean = False
            Dim CmbCode As String = ""
            If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked = True Then
            Else
                CmbCode = ""
                With LstBranch
                    For ii As Integer = 1 To .Items.Count - 1
                        If .Items(0).Checked = True Then CmbCode = "" : Exit For
                        If .Items(ii).Checked = True Then
                            If Trim(CmbCode) <> "" Then CmbCode = CmbCode & ","
                            ' The code is the text after the backtick, read with Val. For example,
                            ' "North`12" yields 12. Text with no backtick is read from its first
                            ' character, so a name that does not start with digits yields 0.
                            ' CmbCode is later reused for the LinkProduct branch filter.
                            CmbCode = CmbCode & Val(Trim(Mid(Trim(.Items(ii).Text), InStr(Trim(.Items(ii).Text), "`") + 1)))
                        End If
                    Next
                End With
                If Trim(CmbCode) <> "" Then StrSql = StrSql & " and Branch in(" & CmbCode & ") "
            End If
            ' A Yes answer (6) to the Yes/No question selects the query with tax-inclusive sale
            ' rate columns; No selects the plain rate query.
            If MsgBox("Sales Rate With Tax ", 4 + 32, "R.Ananth") = 6 Then
                TaxLive = True
                ' Each rate subquery takes the most recently updated RateMaster row for the item
                ' that is active, not deleted and has a nonzero value. The shown SalRate is the
                ' base rate plus rate × category Tax / 100, cast to two decimals; for example, a
                ' base of 100 with tax 5 gives 105.00. WOTax, TaxPer and Tax expose the parts of
                ' that sum.
                StrSql = "select S.SubCode,SubProName ItemName,(select top 1 PurRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode  and isnull(PurRate,0)<>0 order by UpDated Desc ) PurRate,(select top 1 MRP from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode  and isnull(Mrp,0)<>0 order by UpDated Desc ) MRP,cast(((isnull((select top 1 SalRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode and isnull(Salrate,0)<>0 order by UpDated Desc ),0) * isnull((select top 1 Tax from category where categorycode=S.Category),0))/100)+isnull((select top 1 SalRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode and isnull(Salrate,0)<>0 order by UpDated Desc ),0) as decimal(15,2)) SalRate,isnull((select top 1 SalRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode and isnull(Salrate,0)<>0 order by UpDated Desc ),0) WOTax,isnull((select top 1 Tax from category where categorycode=S.Category),0) TaxPer,cast((isnull((select top 1 SalRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode and isnull(Salrate,0)<>0 order by UpDated Desc ),0) * isnull((select top 1 Tax from category where categorycode=S.Category),0))/100 as decimal(15,2)) Tax,0 Rno from subproduct S where isnull(s.active,'')<>'N' "
                If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked = True Then
                Else
                    ' Keeps only items linked to the checked branches through LinkProduct in
                    ' MAINDB.
                    StrSql = StrSql & " and S.SubCode in(select distinct subcode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and Branch in(" & CmbCode & ")) "
                End If
            Else
                ' Without tax, the newest nonzero PurRate, MRP and SalRate are shown as stored.
                ' Each of these is NULL when no matching RateMaster row exists.
                StrSql = "select S.SubCode,SubProName ItemName,(select top 1 PurRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode  and isnull(PurRate,0)<>0 order by UpDated Desc ) PurRate,(select top 1 MRP from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode  and isnull(Mrp,0)<>0 order by UpDated Desc ) MRP,(select top 1 SalRate from RateMaster where  isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=S.SubCode and isnull(Salrate,0)<>0 order by UpDated Desc ) SalRate,0 Rno from subproduct S where isnull(s.active,'')<>'N' "
                If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked = True Then
                Else
                    StrSql = StrSql & " and S.SubCode in(select distinct subcode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and Branch in(" & CmbCode & ")) "
                End If
            End If
            If cbosubProductv.CheckedItems.Count = 0 Or cbosubProductv.Items(0).Checked = True Then
            Else
                Dim CmbCode1 As String = ""
                With cbosubProductv
                    For ii As Integer = 1 To .Items.Count - 1
                        If .Items(0).Checked = True Then CmbCode1 = "" : Exit For
                        If .Items(ii).Checked = True Then
                            If Trim(CmbCode1) <> "" Then CmbCode1 = CmbCode1 & ","
                            CmbCode1 = CmbCode1 & Val(Trim(Mid(Trim(.Items(ii).Text), InStr(Trim(.Items(ii).Text), "`") + 1)))
                        End If
                    Next
                End With
                ' Limits the list to the checked items by their SubCode.
                If Trim(CmbCode1) <> "" Then StrSql = StrSql & " and S.SubCode in(" & CmbCode1 & ") "
            End If
            If CmbParty1.CheckedItems.Count = 0 Or CmbParty1.Items(0).Checked = True Then
            Else
                Dim CmbCode1 As String = ""
                With CmbParty1
                    For ii As Integer = 1 To .Items.Count - 1
                        If .Items(0).Checked = True Then CmbCode1 = "" : Exit For
                        If .Items(ii).Checked = True Then
                            If Trim(CmbCode1) <> "" Then CmbCode1 = CmbCode1 & ","
                            CmbCode1 = CmbCode1 & Val(Trim(Mid(Trim(.Items(ii).Text), InStr(Trim(.Items(ii).Text), "`") + 1)))
                        End If
                    Next
                End With
                ' Keeps only items that appear in undeleted Sales rows in TRANDB for the checked
                ' customers.
                If Trim(CmbCode1) <> "" Then StrSql = StrSql & " and S.SubCode in(select distinct SubCode from " & TRANDB & ".Dbo.Sales where TCusCode in(" & CmbCode1 & ") and isnull(de,'')<>'Y') "
            End If
            If CmbParty.CheckedItems.Count = 0 Or CmbParty.Items(0).Checked = True Then
            Else
                Dim CmbCode1 As String = ""
                With CmbParty
                    For ii As Integer = 1 To .Items.Count - 1
                        If .Items(0).Checked = True Then CmbCode1 = "" : Exit For
                        If .Items(ii).Checked = True Then
                            If Trim(CmbCode1) <> "" Then CmbCode1 = CmbCode1 & ","
                            CmbCode1 = CmbCode1 & Val(Trim(Mid(Trim(.Items(ii).Text), InStr(Trim(.Items(ii).Text), "`") + 1)))
                        End If
                    Next
                End With
                ' Keeps only items listed in VendorProduct for the checked vendors. The filters
                ' are joined with "and", so checking several lists narrows the result to items
                ' that pass all of them.
                If Trim(CmbCode1) <> "" Then StrSql = StrSql & " and S.SubCode in(select distinct SubCode from " & MAINDB & ".Dbo.VendorProduct where CusCode in(" & CmbCode1 & ") and isnull(active,'')<>'N' and isnull(de,'')<>'Y') "
            End If
            StrSql = StrSql & "  Order by SubProName "
            Dim SqlCmd As New SqlDataAdapter(StrSql, SqlCon)
            Dim Ds As New DataSet
            ' The table name carries Node_ID, and the same name is used to fetch it back for
            ' binding.
            SqlCmd.Fill(Ds, "SKSuperRateV" & Node_ID)
            ' Clearing the data source first drops the previous binding, so the grid rebuilds its
            ' columns for whichever query shape was just run.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSuperRateV" & Node_ID)
            .Cols(0).Visible = False
            ' Columns are addressed by position. The tax query returns more columns than the plain
            ' one, so the two branches size and hide different indices, and any change to the
            ' select lists must be matched here.
            If TaxLive = True Then
                .Cols(1).Width = 400
                .Cols(2).Width = 100
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 100
                .Cols(6).Width = 75
                .Cols(7).Width = 100
                .Cols(8).Visible = False
            Else
                .Cols(1).Width = 400
                .Cols(2).Width = 100
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Visible = False
            End If
            .Refresh()
        End With
    End Sub
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH  "
        ' Entering CmbParty1 also shows LstAddress, which stays visible until other code hides it.
        LstAddress.Visible = True
    End Sub
End Class
