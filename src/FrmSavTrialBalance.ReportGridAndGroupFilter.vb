' Keyboard actions on the trial-balance grid live here. Enter opens the ledger form for the
' selected row, preloading its account, dates and branches before running it. Ctrl+P prints the
' grid with a header and footer built from the project and branch lists and the option checkboxes.
' F4 saves the grid to an Excel file and opens it. ReSetMsfReport switches the columns between a
' print layout (1) and a screen layout (0), and printing calls it in that order around PrintGrid.
' The group combo runs the report on Enter and fills itself with subgroup names on F1.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    Dim r As Integer
    Private Sub MsfReport_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val of a blank or non-numeric CUSCODE is 0, so such rows do nothing on Enter.
            If Val(MsfReport(MsfReport.Row, "CUSCODE") & "") = 0 Then Exit Sub
            If CboBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch") : Exit Sub
            ' Between-dates mode maps to an unticked opening balance on the ledger; otherwise the
            ' ledger includes the opening.
            If (chkbetweendateonly.Checked = True) Then
                Ledgerfrm.ChkOpening.Checked = False
            Else
                Ledgerfrm.ChkOpening.Checked = True
            End If
            ' ReturnSet records where the ledger was opened from, and VLedgerfrm keeps the ledger
            ' from being shown a second time while it is already open.
            ReturnSet = "TRIALBALANCE"
            MainForm.VISIBLES()
            If Not VLedgerfrm Then Ledgerfrm.Show()
            VLedgerfrm = True
            Ledgerfrm.WindowState = FormWindowState.Normal
            ' The ledger's account combo is filled with only the selected row's customer code, so
            ' the ledger runs for that one account.
            Ledgerfrm.CmbLedger = FillComboBoxSet1(Ledgerfrm.CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and a.CusCode=" & Val(MsfReport(MsfReport.Row, "CUSCODE") & "") & " Order By Name", TranCon, "", 1)
            Ledgerfrm.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            Ledgerfrm.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The dates are copied before the ledger's own DtpToDate_KeyDown is invoked, so that
            ' handler sees the trial-balance dates.
            Ledgerfrm.DtpToDate_KeyDown(Ledgerfrm.DtpToDate, E1)
            With CboBranch
                Dim n As Integer
                Dim FILTERCODE1 As String = ""
                ' A Branch of 0 means the row is not tied to one branch, so every checked branch
                ' is passed on. Otherwise only the row's branch is passed.
                If Val(MsfReport(MsfReport.Row, "Branch") & "") = 0 Then
                    For n = 0 To CboBranch.Items.Count - 1
                        If CboBranch.Items.Item(n).Checked = True Then
                            ' The code after the backtick is parsed as the branch number. For
                            ' example, "Main`3" gives InStr 5, so Mid from 6 yields "3". Items
                            ' whose code is not above 0 are skipped.
                            If Val(Trim(Mid(CboBranch.Items.Item(n).Text, InStr(Trim(CboBranch.Items.Item(n).Text), "`") + 1))) > 0 Then
                                If Trim(FILTERCODE1) = "" Then
                                    FILTERCODE1 = " and BranchCode in(" & Val(Trim(Mid(CboBranch.Items.Item(n).Text, InStr(Trim(CboBranch.Items.Item(n).Text), "`") + 1))) & ""
                                Else
                                    FILTERCODE1 = FILTERCODE1 & "," & Val(Trim(Mid(CboBranch.Items.Item(n).Text, InStr(Trim(CboBranch.Items.Item(n).Text), "`") + 1)))
                                End If
                            End If
                        End If
                    Next
                    ' If no checked branch had a code, the filter becomes BranchCode=0 instead of
                    ' an empty IN list.
                    If Trim(FILTERCODE1) = "" Then
                        FILTERCODE1 = " and BranchCode=0"
                    Else
                        FILTERCODE1 = FILTERCODE1 & ") "
                    End If
                Else
                    FILTERCODE1 = " and BranchCode=" & Val(MsfReport(MsfReport.Row, "Branch") & "") & " "
                End If
                ' After the ledger's branch list is refilled with the filter, every item is ticked
                ' so the ledger covers all of them.
                Ledgerfrm.CboBranch = FillListView(Ledgerfrm.CboBranch, 550, "Select Branch Name , BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' " & FILTERCODE1, MainCon, "")
                For n = 0 To Ledgerfrm.CboBranch.Items.Count - 1
                    Ledgerfrm.CboBranch.Items.Item(n).Checked = True
                Next
            End With

            ' The ledger is run last, once its account, dates and branches have all been set
            ' above.
            Ledgerfrm.CmdOk_Click(Ledgerfrm.CmdOk, E1)

        End If

        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control = True Then
            Dim FILTERCODE As String = ""
            Dim FILTERBRANCH As String = ""
            Dim Header As String
            Dim Footer As String
            ' This switches to print widths, and ReSetMsfReport(0) after PrintGrid restores the
            ' screen layout.
            ReSetMsfReport(1)
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 75
                    .Margins.Top = 400
                    .Margins.Bottom = 300
                    .Margins.Right = 10
                End With
            End With
            Dim i As Integer
            FILTERCODE = ""
            ' This loop starts at 1 because a ticked item 0 includes every later project. The name
            ' is the text before the backtick, so "Alpha`7" gives InStr 6 and Mid(…,1,5) yields
            ' "Alpha".
            For i = 1 To CboProject.Items.Count - 1
                If CboProject.Items.Item(0).Checked = True Or CboProject.Items.Item(i).Checked = True Then
                    If Trim(FILTERCODE) <> "" Then FILTERCODE = FILTERCODE & ","
                    FILTERCODE = FILTERCODE & Trim(Mid(Trim(CboProject.Items.Item(i).Text), 1, InStr(Trim(CboProject.Items.Item(i).Text), "`") - 1))
                End If
            Next
            FILTERBRANCH = ""
            ' This loop starts at 0, so item 0's own name is part of the branch list whenever it
            ' is ticked.
            For i = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items.Item(0).Checked = True Or CboBranch.Items.Item(i).Checked = True Then
                    If Trim(FILTERBRANCH) <> "" Then FILTERBRANCH = FILTERBRANCH & ","
                    FILTERBRANCH = FILTERBRANCH & Trim(Mid(Trim(CboBranch.Items.Item(i).Text), 1, InStr(Trim(CboBranch.Items.Item(i).Text), "`") - 1))
                End If
            Next

            If chkbetweendateonly.Checked Then
                FILTERCODE = FILTERCODE & " TRIAL BALANCE " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                FILTERCODE = FILTERCODE + " TRIAL BALANCE AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            ' The header is the company name after a tab, then the address lines, a blank line,
            ' the branch list, and the project names followed by the report title and date range.
            Header = " " & vbTab & COM & vbCrLf & add1 & ", " & add2 & vbCrLf & area & ", " & city & "  " & phone & vbCrLf & vbCrLf & "Branch : " & FILTERBRANCH & vbCrLf & FILTERCODE
            Footer = ""
            ' The footer names each ticked option, comma-separated. For example, with BranchWise
            ' and GroupWise ticked it reads "BranchWise, GroupWise".
            If ChkSavBreakUp.Checked = True Then
                If Trim(Footer) <> "" Then Footer = Footer & ", "
                Footer = Footer & "BranchWise"
            End If
            If chkbetweendateonly.Checked = True Then
                If Trim(Footer) <> "" Then Footer = Footer & ", "
                Footer = Footer & "BetweenDates"
            End If
            If ChkGroupWiseBreakUp.Checked = True Then
                If Trim(Footer) <> "" Then Footer = Footer & ", "
                Footer = Footer & "GroupWise"
            End If
            If ChkSubGroup.Checked = True Then
                If Trim(Footer) <> "" Then Footer = Footer & ", "
                Footer = Footer & "SubGroupWise"
            End If
            ' The {0} and {1} placeholders are filled with the page number and page count when the
            ' grid prints.
            Footer = " " & vbTab & Footer & vbCrLf & "  Page {0} of {1}"
            ' The fonts are disposed when the Using block ends, so PrintGrid must run inside it.
            Using s As New Font("Times New Roman (Western)", 8, FontStyle.Regular), f As New Font("Times New Roman (Western)", 10, FontStyle.Regular)
            MsfReport.PrintParameters.HeaderFont = f
            MsfReport.PrintParameters.FooterFont = s
            MsfReport.PrintGrid("TRAILBALANCE", PrintGridFlags.ExtendLastCol + PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPreviewDialog, Header, Footer)
            End Using
            ReSetMsfReport(0)
        ElseIf e.KeyCode = Keys.F4 Then

            Dim savefile As New SaveFileDialog
            Dim FILENAME As String = ""
            With savefile
                .Filter = "(*.xls)|*.xls"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    FILENAME = .FileName
                    ' On cancel FILENAME stays empty and the check below reports it.
                End If
                .Dispose()
            End With
            If Trim(FILENAME) = "" Then MsgBox("InValid File") : Exit Sub
            ' The saved file includes the fixed header cells, and Excel is then opened on it by
            ' late binding through StartExcel.
            MsfReport.SaveExcel(FILENAME, "TRIAL BALANCE", FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(FILENAME)
            xlApp.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' With formats 1, fixed widths are used for printing. Any other value sizes the columns to the
    ''' grid's width: column 1 gets about 56.9% and columns 3 and 4 about 20.3% each. For example, a
    ''' grid width of 1230 gives 700, 250 and 250. Columns 2, 5 and 6 stay hidden in both layouts.
    ''' </summary>
    Private Sub ReSetMsfReport(ByVal formats As Integer)
        With MsfReport
            If formats = 1 Then
                .Cols(1).Width = 425
                .Cols(2).Visible = False
                .Cols(3).Width = 150
                .Cols(4).Width = 150
                .Cols(5).Visible = False
                .Cols(6).Visible = False
            Else
                .Cols(1).Width = 0.5691056910569106 * .Width
                .Cols(2).Visible = False
                .Cols(3).Width = 0.2032520325203252 * .Width
                .Cols(4).Width = 0.2032520325203252 * .Width
                .Cols(5).Visible = False
                .Cols(6).Visible = False
            End If
        End With
    End Sub

    Private Sub CboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.SelectedIndexChanged

    End Sub
    Private Sub CboGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboGroup.Enter
        ' BackColorSk is called with 1 on entering and 0 on leaving, so the two calls are paired.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the group combo runs the report as if CmdOk had been clicked.
            CmdOk_Click(CmdOk, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            Dim SSQL As String = ""
            ' The list is the distinct subgroups of undeleted account heads plus the fixed group
            ' names below. UNION drops duplicates, so a fixed name already in the table appears
            ' once.
            SSQL = "select distinct AcSubgroup Name from AcHeadMaster where isnull(de,'')<>'Y' "
            SSQL = SSQL & " Union Select 'BANK ACCOUNTS' AcSubgroup"
            SSQL = SSQL & " Union Select 'BANK OCC A/C'"
            SSQL = SSQL & " Union Select 'BANK OD A/C'"
            SSQL = SSQL & " Union Select 'CAPITAL ACCOUNT'"
            SSQL = SSQL & " Union Select 'CASH-IN-HAND'"
            SSQL = SSQL & " Union Select 'CURRENT ASSETS'"
            SSQL = SSQL & " Union Select 'CURRENT LIABILITIES'"
            SSQL = SSQL & " Union Select 'DEPOSITS-ASSET'"
            SSQL = SSQL & " Union Select 'EXPENSES-DIRECT'"
            SSQL = SSQL & " Union Select 'INCOMES-DIRECT'"
            SSQL = SSQL & " Union Select 'DUTIES AND TAXES'"
            SSQL = SSQL & " Union Select 'FIXED ASSETS'"
            SSQL = SSQL & " Union Select 'EXPENSES-INDIRECT'"
            SSQL = SSQL & " Union Select 'INCOMES-INDIRECT'"
            SSQL = SSQL & " Union Select 'INVESTMENTS'"
            SSQL = SSQL & " Union Select 'LOAND AND ADVANCES-ASSET'"
            SSQL = SSQL & " Union Select 'LOANS-LIABILITY'"
            SSQL = SSQL & " Union Select 'MISC.EXPENSES-ASSET'"
            SSQL = SSQL & " Union Select 'PROVISIONS'"
            SSQL = SSQL & " Union Select 'PURCHASE ACCOUNTS'"
            SSQL = SSQL & " Union Select 'RESERVES AND SURPLUS'"
            SSQL = SSQL & " Union Select 'RETAINED EARNINGS'"
            SSQL = SSQL & " Union Select 'SALES ACCOUNTS'"
            SSQL = SSQL & " Union Select 'SECURED LOANS'"
            SSQL = SSQL & " Union Select 'STOCK-IN-HAND'"
            SSQL = SSQL & " Union Select 'STOCK TRANSFER INWARD'"
            SSQL = SSQL & " Union Select 'STOCK TRANSFER OUTWARD'"
            SSQL = SSQL & " Union Select 'SUNDRY CREDITORS'"
            SSQL = SSQL & " Union Select 'SUNDRY DEBTORS'"
            SSQL = SSQL & " Union Select 'SUSPENSE A/C'"
            SSQL = SSQL & " Union Select 'UN SECURED LOANS'"
            SSQL = SSQL & " ORDER BY AcSubGroup"
            CboGroup = FillComboBoxNormal(CboGroup, SSQL, TranCon, "")
            ' After the combo is refilled, sending F4 drops its list open.
            SendKeys.Send("{f4}")
        End If

    End Sub
    Private Sub CboGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboGroup.SelectedIndexChanged

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

End Class
