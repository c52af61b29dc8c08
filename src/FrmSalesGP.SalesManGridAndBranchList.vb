' Handles keys and mouse events for the sales-man grid, the branch list and the main grid of the
' sales GP form. Escape hides MsfSalesMan. Ctrl+P prints it under a title chosen by StrPrintHead
' and the DtpView to DtpViewTo dates. F4 saves it as .xls and opens it in Excel. The branch list
' grows while focused and reloads on F1. On MSF, column 13 or 14 calls FillDetails, but only when
' neither ChkBillWise nor SumReport is set.
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    Private Sub MsfSalesMan_Click(sender As Object, e As EventArgs) Handles MsfSalesMan.Click

    End Sub
    Private Sub MsfSalesMan_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MsfSalesMan.KeyDown
        ' Escape only hides the grid, so its rows are still there when it is shown again.
        If e.KeyCode = Keys.Escape Then
            MsfSalesMan.Visible = False
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim StrHead As String = ""
            Dim PrintDoc As System.Drawing.Printing.PrintDocument
            Dim Pagesetup As System.Drawing.Printing.PageSettings
            ' Any StrPrintHead other than RATE or SALESMAN falls to the SALES_GP title.
            If StrPrintHead = "RATE" Then
                StrHead = "RATE REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            ElseIf StrPrintHead = "SALESMAN" Then
                StrHead = "SALES MAN REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            Else
                StrHead = "SALES_GP REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            End If
            ' StrHead1 is the document name given to PrintGrid, while StrHead is the header text
            ' printed on each page.
            Dim StrHead1 As String
            If StrPrintHead = "RATE" Then
                StrHead1 = "RATEREPORT"
            ElseIf StrPrintHead = "SALESMAN" Then
                StrHead1 = "SALESMANREPORT"
            Else
                StrHead1 = "SALESGPREPORT"
            End If
            PrintDoc = MsfSalesMan.PrintParameters.PrintDocument
            ' These settings go on the grid's own PrintDocument defaults, so the page setup dialog
            ' opened by PrintGrid starts from them.
            Pagesetup = PrintDoc.DefaultPageSettings
            Pagesetup.Landscape = False
            Pagesetup.Margins.Left = 50
            Pagesetup.Margins.Top = 100
            Pagesetup.Margins.Bottom = 100
            Pagesetup.Margins.Right = 10
            ' The grid fills {0} with the page number and {1} with the page count.
            MsfSalesMan.PrintGrid(StrHead1, C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FlNm As New SaveFileDialog
            Dim StrFileNm As String = ""
            Dim ExcelObj As Object
            FlNm.Filter = "(*.xls)|*.xls"
            If FlNm.ShowDialog = Windows.Forms.DialogResult.OK Then
                StrFileNm = FlNm.FileName
            End If
            FlNm.Dispose()
            ' Cancelling the dialog leaves StrFileNm empty, so the message shows and nothing is
            ' saved.
            If Trim(StrFileNm) = "" Then MsgBox("InValid File") : Exit Sub
            Dim StrHead As String = ""
            If StrPrintHead = "RATE" Then
                StrHead = "RATEREPORT"
            ElseIf StrPrintHead = "SALESMAN" Then
                StrHead = "SALESMANREPORT"
            Else
                StrHead = "SALESGPREPORT"
            End If
            ' IncludeFixedCells also writes the fixed header rows and columns to the file.
            MsfSalesMan.SaveExcel(StrFileNm, StrHead, C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The file is written before Excel is checked, so it stays on disk even when Excel
            ' cannot be started.
            ExcelObj = StartExcel()
            If (ExcelObj Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelObj.Workbooks.Open(StrFileNm)
            ExcelObj.Visible = True
        End If
    End Sub

    Private Sub cbosubProductv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbosubProductv.SelectedIndexChanged

    End Sub

    Private Sub LstBranch_Enter(sender As Object, e As EventArgs) Handles LstBranch.Enter
        ' The list grows to 300 while it has focus, and Leave sets it back to 23.
        BackColorSk(sender, 1) : LblHelp.Text = "[F1] REFRESH  " : LstBranch.Height = 300
    End Sub
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then : CmdView.Focus() : ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branches, skipping only rows whose Active is 'N', so a null Active
            ' still counts as active.
            LstBranch = conset.FillListView(LstBranch, 250, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", conset.MainCon, "ALL")
        End If
    End Sub
    Private Sub LstBranch_Leave(sender As Object, e As EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0) : LstBranch.Height = 23
    End Sub
    Private Sub MSF_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MSF.MouseDoubleClick
        If ChkBillWise.Checked = False And SumReport = False Then
            With MsfDetails
                ' The details grid is sized and shown before the column check, so a double-click
                ' on another column shows it with its old rows.
                .Width = 1004 : .Height = 297 : .Visible = True : .Refresh()
            End With
            If (MSF.Col = 13 Or MSF.Col = 14) Then  'Double Click on Row
                FillDetails()
            End If
        End If
    End Sub

    Private Sub MSF_RowColChange(sender As Object, e As EventArgs) Handles MSF.RowColChange
        ' A Row below 0 means no data row is selected, so there is nothing to fill.
        If MSF.Row < 0 Then Exit Sub

        If ChkBillWise.Checked = False Then
            If SumReport = False Then
                ' These are the same columns as the double-click, so moving into them by keyboard
                ' also refills the details.
                If (MSF.Col = 13 Or MSF.Col = 14) Then
                    FillDetails()
                End If
            End If
        End If
    End Sub

End Class
