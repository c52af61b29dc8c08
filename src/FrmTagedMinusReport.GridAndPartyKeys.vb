' Handles keys on the result grid and on the party combo of the minus report. The grid prints,
' exports to Excel or returns to the filter panel. Moving around the grid calls Details, and typed
' characters are swallowed. The party combo colours itself on focus, moves on with Enter and
' reloads its list from the customer table with F1.
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ' The list's keys, as the stock detail screen has them: Ctrl+P prints the grid with the
    ' branches and period in its title, F4 saves it for Excel, Escape goes back to the filters.
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim cBranch As String = ""
            For I As Integer = 0 To CboIBranch.Items.Count - 1
                ' Only checked branches whose text holds a backtick count, and only the text
                ' before the first backtick is kept, so "A`1" adds "A" to the comma-separated
                ' list.
                If CboIBranch.Items(I).Checked AndAlso InStr(CboIBranch.Items(I).Text, "`") > 0 Then
                    If Trim(cBranch) <> "" Then cBranch = cBranch + ","
                    cBranch = cBranch + Trim(Mid(CboIBranch.Items(I).Text, 1, InStr(CboIBranch.Items(I).Text, "`") - 1))
                End If
            Next
            ' With no such branch checked, the title shows "All Branch".
            If Trim(cBranch) = "" Then cBranch = "All Branch"
            With Msf.PrintParameters.PrintDocument.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            ' The footer has a tab-separated page counter. The page setup and preview dialogs open
            ' before anything prints.
            Msf.PrintGrid("STOCKMINUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, "Stock Minus Report[" + cBranch + "] " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " -" + Format(DtpToDate.Value, "dd/MMM/yyyy"), "" + vbTab & vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveDlg As New SaveFileDialog()
            Dim FileName As String = ""
            SaveDlg.Filter = "(*.xls)|*.xls"
            If SaveDlg.ShowDialog() = DialogResult.OK Then
                FileName = SaveDlg.FileName
            End If
            SaveDlg.Dispose()
            ' A cancelled dialog leaves FileName empty, so the export stops before saving.
            If Trim(FileName) = "" Then MsgBox("InValid File") : Exit Sub
            Msf.SaveExcel(FileName, "STOCKMINUSREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The sheet is already saved here, so a missing Excel only prevents opening it.
            Dim objApp As Object = StartExcel()
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            objApp.Workbooks.Open(FileName)
            objApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' DataFind goes back to False until ViewsSRRA4 fills the grid again.
            DataFind = False
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Every typed character is marked handled, so none reaches the grid.
        e.Handled = True
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Details()
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' BackColorSk is called with 1 on entry and 0 on leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads parties whose de flag is not 'Y' and whose category contains SMITH,
            ' VENDOR or DEALER, sorted by name.
            CmbParty = conset.FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer with (nolock) where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%')  Order by Name", conset.MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
