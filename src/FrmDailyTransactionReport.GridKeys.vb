' Handles keys pressed in the Msf report grid: Ctrl+P prints the grid, F4 exports it to an Excel
' file and opens it, and T runs a password-protected year-end carry-forward. For printing, the
' report title and document name come from whichever report option is checked. Company codes SRRAL
' and SRRAM also get their own page margins and, for the closing report, a temporary font. The
' year-end path reads closing pure-weight and closing-amount balances from the per-node SmithSRR
' table over RepTranStr. It marks matching earlier rows in next year's OpeningBal as deleted, then
' inserts one opening row per customer balance through TranCon. The weight pass finishes before
' the amount pass starts, and each pass updates before it inserts, so the new rows are not caught
' by the marking.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.OleDb


Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only P, F4 and T act; any other key does nothing. P needs Control alone, because Modifiers
    ''' must equal Keys.Control exactly, so Ctrl+Shift+P does not print. F4 and T ignore modifiers,
    ''' so Shift+T or Ctrl+T also opens the password prompt.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim strgrpby As String = ""
            ' The company code is trimmed and upper-cased first, so " srral " matches. In this
            ' branch the closing option wins over the others. In the Else branch, category and
            ' gross are tested before closing.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                If ChkClosing.Checked = True Then
                    ' With dates 01/Apr/2023 and 31/Mar/2024 the title is "CLOSING REPORT
                    ' 01/Apr/2023 - 31/Mar/2024".
                    strgrpby = "CLOSING REPORT " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Dim pset As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                    ' The grid's PrintDocument settings are changed in place, with margins in
                    ' hundredths of an inch, so 60 means 0.6 inch. Setting ps to Nothing only
                    ' drops the local reference. The margins stay on the grid's document and carry
                    ' into later prints that set none.
                    Dim ps As System.Drawing.Printing.PageSettings = pset.DefaultPageSettings
                    ps.Landscape = False
                    ps.Margins.Left = 60
                    ps.Margins.Top = 100
                    ps.Margins.Bottom = 100
                    ps.Margins.Right = 70
                    ps = Nothing
                    ' The grid font is swapped to Arial 9 only for this print and restored
                    ' afterwards.
                    Dim vOldFnt As System.Drawing.Font = Msf.Font
                    Dim vNewFnt As New System.Drawing.Font("Arial", 9, Drawing.FontStyle.Regular)
                    Msf.Font = vNewFnt
                    ' Header and footer are split into left, centre and right sections by tabs.
                    ' One leading tab centres both the title and the "Page n of m" footer. The
                    ' dialog flags let the user change setup, preview and pick a printer before
                    ' anything prints.
                    Msf.PrintGrid("CLOSINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, vbTab + strgrpby, vbTab + "Page {0} of {1}")
                    ' This runs after the modal print dialogs close, so the new font can be
                    ' disposed once the grid uses the old one again.
                    Msf.Font = vOldFnt
                    vNewFnt.Dispose()
                Else
                    If ChkCategoryWiseOld.Checked = True Then
                        Dim pset As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                        Dim ps As System.Drawing.Printing.PageSettings = pset.DefaultPageSettings
                        ps.Landscape = False
                        ' Margins of 200 leave two inches on each side, narrowing the printed
                        ' category report.
                        ps.Margins.Left = 200
                        ps.Margins.Top = 100
                        ps.Margins.Bottom = 100
                        ps.Margins.Right = 200
                        ps = Nothing
                        strgrpby = "CATEGORY REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        ' The title has no leading tab, so it sits in the left section. Two tabs
                        ' put the page footer in the right section.
                        Msf.PrintGrid("CATEGORYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    ElseIf ChkGrsWt.Checked = True Then
                        Dim pset As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                        Dim ps As System.Drawing.Printing.PageSettings = pset.DefaultPageSettings
                        ps.Landscape = False
                        ' Three-inch side margins for the gross report.
                        ps.Margins.Left = 300
                        ps.Margins.Top = 100
                        ps.Margins.Bottom = 100
                        ps.Margins.Right = 300
                        ps = Nothing
                        strgrpby = "GROSS REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        Msf.PrintGrid("GROSSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    ElseIf ChkTransaction.Checked = True Then
                        Dim pset As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                        Dim ps As System.Drawing.Printing.PageSettings = pset.DefaultPageSettings
                        ps.Landscape = False
                        ' One-inch margins on all sides for the transaction report.
                        ps.Margins.Left = 100
                        ps.Margins.Top = 100
                        ps.Margins.Bottom = 100
                        ps.Margins.Right = 100
                        ps = Nothing
                        strgrpby = "TRANSACTION REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        Msf.PrintGrid("TRANSACTIONREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    Else
                        ' This is the fallback when no option is checked. It sets no margins, so
                        ' it uses whatever the print document already holds.
                        strgrpby = "DAILY REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    End If
                End If
            Else
                ' Other companies get no page-setting changes, only a title and document name for
                ' each checked option.
                If ChkCategoryWiseOld.Checked = True Then
                    strgrpby = "CATEGORY REPORT "
                    strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("CATEGORYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                ElseIf ChkGrsWt.Checked = True Then
                    ' The printed title here is "GROSSWT REPORT", while the document name stays
                    ' GROSSREPORT.
                    strgrpby = "GROSSWT REPORT "
                    strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("GROSSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                Else
                    If ChkClosing.Checked = True Then
                        strgrpby = "CLOSING REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        Msf.PrintGrid("CLOSINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    ElseIf ChkTransaction.Checked = True Then
                        strgrpby = "TRANSACTION REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        ' The transaction title is printed under the document name DAILYREPORT.
                        Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    Else
                        strgrpby = "DAILY REPORT "
                        strgrpby = strgrpby + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                        Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strgrpby, vbTab + vbTab + "Page {0} of {1}")
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid as it currently stands to a user-chosen .xls file.
            Dim fd As New SaveFileDialog
            Dim Filename As String = ""
            fd.Filter = "(*.xls)|*.xls"
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Filename = fd.FileName
            End If
            fd.Dispose()
            ' A cancelled dialog leaves Filename empty, so the message shows and nothing is saved.
            If Trim(Filename) = "" Then MsgBox("InValid File") : Exit Sub
            ' Fixed header rows and columns are included, in a sheet named DailyTransaction. The
            ' file is written before Excel is looked for, so it exists even if Excel cannot be
            ' started.
            Msf.SaveExcel(Filename, "DailyTransaction", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns a late-bound object, and Nothing is treated as "Excel not
            ' available".
            Dim app As Object = StartExcel()
            If app Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            ' Workbooks.Open and Visible are resolved at run time through late binding on the
            ' returned object.
            app.Workbooks.Open(Filename)
            'Make it visible...
            app.Visible = True
        ElseIf e.KeyCode = Keys.T Then
            ' The typed password is trimmed and upper-cased. The stored YEARENDPASSWORD text is
            ' only upper-cased, so the comparison ignores case.
            If UCase(Trim(InputBox("Enter the Password"))) = UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then
                Dim Str As String
                ' The next year's database name, e.g. "ABCDE2324" gives "ABCDE2425".
                Str = NextYearTranDB()
                ' The next year's database must appear in SysDatabases, or the process stops
                ' before anything is changed.
                If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" + Trim(Str) + "'", MainCon) Then MsgBox("This " + Str + " Not Exist") : Exit Sub
                Dim Project As Integer = 0
                Dim Branch As Integer = 0
                Branch = DefaultBranch
                ' Branch comes from DefaultBranch and the project code is fixed at 4. Both go into
                ' every update filter and every inserted row.
                Project = 4
                If Val(Branch) = 0 Then MsgBox("Invalid Branch") : Exit Sub
                If Val(Project) = 0 Then MsgBox("Invalid Project") : Exit Sub
                Dim STRSQL As String = ""
                ' Yes leaves STRSQL empty, so every live weight row for the branch and project is
                ' marked. No limits marking to rows with Remarks 'YEAR END WT', meaning rows from
                ' an earlier run of this process.
                If MsgBox("All Entrys Replace", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Rivera") = MsgBoxResult.Yes Then
                Else
                    STRSQL = " and isnull(Remarks,'')='YEAR END WT' "
                End If
                ' The transaction type is the text after the first backtick. "Sales`SL" gives
                ' InStr 6 and Mid from 7, which is "SL". Without a backtick InStr is 0, so the
                ' whole text is used. Single quotes are doubled for the SQL literal.
                If Trim(CboTranType.Text) <> "" Then STRSQL = STRSQL + " and isnull(TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") + "') "
                ' The metal name picked in the combo is mapped to its MetalCode in MAINDB, so rows
                ' are filtered by code.
                If Trim(CboMetal.Text) <> "" Then STRSQL = STRSQL + " and isnull(Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                ' Rows are soft-deleted by setting De='Y' and clearing Transfered. Rows already
                ' marked are skipped, so a rerun does not touch them again. A failed update aborts
                ' before any insert.
                If SKCREATE("Update " + Str + ".Dbo.OpeningBal set Transfered='',De='Y' where isnull(De,'')<>'Y' and isnull(Weight,0)<>0 " & STRSQL & " and Branch=" & Val(Branch) & " and ProjectCode=" & Val(Project), TranCon) = False Then MsgBox("UpDate Error") : Exit Sub
                Dim mcon As New SqlClient.SqlConnection
                ' A separate connection reads the source balances; all writes to next year's
                ' database still go through TranCon.
                mcon.ConnectionString = RepTranStr
                mcon.Open()
                Dim mCommand As New SqlClient.SqlCommandBuilder
                Dim mdataadapter As New SqlClient.SqlDataAdapter
                Dim mdatatable As New DataTable
                Dim MastTable As New DataTable
                ' The table name is built from Node_ID. Rows with no customer or a zero closing
                ' pure weight are skipped, so every row read has a nonzero balance.
                mdataadapter = New SqlClient.SqlDataAdapter("Select * from SmithSRR" & Trim(Node_ID) + " where isnull(Clo_PureWt,0)<>0 and isnull(CusCode,0)<>0 Order by CusCode", mcon)
                mCommand = New SqlClient.SqlCommandBuilder(mdataadapter)
                mdataadapter.Fill(MastTable)
                For r = 0 To MastTable.Rows.Count - 1
                    Dim F1, F2 As String
                    ' F1 holds the column list and F2 the values in the same order, and the two
                    ' must stay aligned. Val of the value with "" appended turns a DBNull into 0.
                    F1 = "CusCode," : F2 = Val(MastTable.Rows(r)("CusCode") & "") & ","
                    ' Each opening row is dated at the report's to-date.
                    F1 = F1 & "RDate," : F2 = F2 & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    F1 = F1 & "ProCode," : F2 = F2 & "0,"
                    F1 = F1 & "SubCode," : F2 = F2 & "0,"
                    F1 = F1 & "Purity," : F2 = F2 & "100,"
                    F1 = F1 & "Pieces," : F2 = F2 & "0,"
                    F1 = F1 & "DiaPieces," : F2 = F2 & "0,"
                    ' Weight, NetWeight and PureWeight all take the absolute closing pure weight
                    ' to 3 decimals, so -12.5 is stored as 12.500.
                    F1 = F1 & "Weight," : If Val(MastTable.Rows(r)("Clo_PureWt") & "") > 0 Then F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & ""), "0.000") & "," Else F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & "") * -1, "0.000") & ","
                    F1 = F1 & "DiaWeight," : F2 = F2 & "0,"
                    F1 = F1 & "LessWeight," : F2 = F2 & "0,"
                    F1 = F1 & "NetWeight," : If Val(MastTable.Rows(r)("Clo_PureWt") & "") > 0 Then F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & ""), "0.000") & "," Else F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & "") * -1, "0.000") & ","
                    F1 = F1 & "PureWeight," : If Val(MastTable.Rows(r)("Clo_PureWt") & "") > 0 Then F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & ""), "0.000") & "," Else F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_PureWt") & "") * -1, "0.000") & ","
                    F1 = F1 & "Metal," : F2 = F2 & "'" & UCase(Trim(MastTable.Rows(r)("Metal") & "")) & "',"
                    F1 = F1 & "Remarks," : F2 = F2 & "'YEAR END WT',"
                    F1 = F1 & "Rate," : F2 = F2 & "0,"
                    F1 = F1 & "MakCharge," : F2 = F2 & "0,"
                    F1 = F1 & "Others," : F2 = F2 & "0,"
                    F1 = F1 & "Amount," : F2 = F2 & "0,"
                    ' The sign moves into RecIss: a positive balance becomes 'R' and a negative
                    ' one 'I'. So -12.5 becomes 12.500 issued.
                    F1 = F1 & "RecIss," : If Val(MastTable.Rows(r)("Clo_PureWt") & "") > 0 Then F2 = F2 & "'R'," Else F2 = F2 & "'I',"
                    F1 = F1 & "Tax," : F2 = F2 & "0,"
                    F1 = F1 & "ConvertString," : F2 = F2 & "'',"
                    F1 = F1 & "RefNo," : F2 = F2 & "0,"
                    F1 = F1 & "RecIssNo," : F2 = F2 & "0,"
                    ' TranType is parsed the same way as the update filter, so rows inserted now
                    ' match that filter on a later rerun.
                    F1 = F1 & "TranType," : If Trim(CboTranType.Text) <> "" Then F2 = F2 & "'" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") + "'," Else F2 = F2 & "'',"
                    F1 = F1 & "Branch," : F2 = F2 & "" & Val(Branch) & ","
                    F1 = F1 & "ProjectCode," : F2 = F2 & "" & Project & ","
                    F1 = F1 & "updated," : F2 = F2 & "'" & Now.ToString("dd/MMM/yyyy") + "',"
                    ' The time parts are not zero-padded, so 09:05:03 is stored as "9:5:3".
                    F1 = F1 & "uptime," : F2 = F2 & "'" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) + "',"
                    F1 = F1 & "edi," : F2 = F2 & "'N',"
                    ' New rows get de='N', which keeps them visible to the De<>'Y' filter of the
                    ' next run's update.
                    F1 = F1 & "de" : F2 = F2 & "'N'"
                    ' Each insert runs on its own. A failure shows "Failed" and the loop goes on,
                    ' and rows already inserted stay.
                    If SKCREATE("insert into " + Str + ".Dbo.OpeningBal(" + F1 + ") values (" + F2 + ")", TranCon) = False Then
                        MsgBox("Failed")
                    End If
                Next

                ' STRSQL is cleared so the weight-pass filters do not leak into the amount pass.
                STRSQL = ""
                If MsgBox("All Amount Entrys Replace", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Rivera") = MsgBoxResult.Yes Then
                Else
                    ' 'No' limits marking to amount rows written by an earlier run.
                    STRSQL = " and isnull(Remarks,'')='YEAR END AMT' "
                End If
                If Trim(CboTranType.Text) <> "" Then STRSQL = STRSQL + " and isnull(TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") + "') "
                If Trim(CboMetal.Text) <> "" Then STRSQL = STRSQL + " and isnull(Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                ' Only rows with a nonzero Amount are marked here. The read connection is already
                ' open at this point, so it is disposed before exiting on failure.
                If SKCREATE("Update " + Str + ".Dbo.OpeningBal set Transfered='',De='Y' where isnull(De,'')<>'Y' and isnull(Amount,0)<>0 " & STRSQL & " and Branch=" & Val(Branch) & " and ProjectCode=" & Val(Project), TranCon) = False Then MsgBox("UpDate Error") : mcon.Dispose() : Exit Sub
                ' A fresh table keeps the amount rows from being appended to the weight rows
                ' already filled.
                MastTable = New DataTable
                ' Only customers with a nonzero closing amount are read in this pass.
                mdataadapter = New SqlClient.SqlDataAdapter("Select * from SmithSRR" & Trim(Node_ID) + " where isnull(Clo_Amt,0)<>0 and isnull(CusCode,0)<>0 Order by CusCode", mcon)
                mCommand = New SqlClient.SqlCommandBuilder(mdataadapter)
                mdataadapter.Fill(MastTable)
                For r = 0 To MastTable.Rows.Count - 1
                    Dim F1, F2 As String
                    F1 = "CusCode," : F2 = Val(MastTable.Rows(r)("CusCode") & "") & ","
                    F1 = F1 & "RDate," : F2 = F2 & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    F1 = F1 & "ProCode," : F2 = F2 & "0,"
                    F1 = F1 & "SubCode," : F2 = F2 & "0,"
                    F1 = F1 & "Purity," : F2 = F2 & "100,"
                    F1 = F1 & "Pieces," : F2 = F2 & "0,"
                    F1 = F1 & "DiaPieces," : F2 = F2 & "0,"
                    ' Amount rows carry zero in every weight column, so weight and amount balances
                    ' land in separate opening rows.
                    F1 = F1 & "Weight," : F2 = F2 & "0,"
                    F1 = F1 & "DiaWeight," : F2 = F2 & "0,"
                    F1 = F1 & "LessWeight," : F2 = F2 & "0,"
                    F1 = F1 & "NetWeight," : F2 = F2 & "0,"
                    F1 = F1 & "PureWeight," : F2 = F2 & "0,"
                    F1 = F1 & "Metal," : F2 = F2 & "'" & UCase(Trim(MastTable.Rows(r)("Metal") & "")) & "',"
                    F1 = F1 & "Remarks," : F2 = F2 & "'YEAR END AMT',"
                    F1 = F1 & "Rate," : F2 = F2 & "0,"
                    F1 = F1 & "MakCharge," : F2 = F2 & "0,"
                    F1 = F1 & "Others," : F2 = F2 & "0,"
                    ' The absolute closing amount is written to 2 decimals, so -250 becomes 250.00
                    ' with RecIss 'I'.
                    F1 = F1 & "Amount," : If Val(MastTable.Rows(r)("Clo_Amt") & "") > 0 Then F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_Amt") & ""), "0.00") & "," Else F2 = F2 & Format(Val(MastTable.Rows(r)("Clo_Amt") & "") * -1, "0.00") & ","
                    F1 = F1 & "RecIss," : If Val(MastTable.Rows(r)("Clo_Amt") & "") > 0 Then F2 = F2 & "'R'," Else F2 = F2 & "'I',"
                    F1 = F1 & "Tax," : F2 = F2 & "0,"
                    F1 = F1 & "ConvertString," : F2 = F2 & "'',"
                    F1 = F1 & "RefNo," : F2 = F2 & "0,"
                    F1 = F1 & "RecIssNo," : F2 = F2 & "0,"
                    F1 = F1 & "TranType," : If Trim(CboTranType.Text) <> "" Then F2 = F2 & "'" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") + "'," Else F2 = F2 & "'',"
                    F1 = F1 & "Branch," : F2 = F2 & "" & Val(Branch) & ","
                    F1 = F1 & "ProjectCode," : F2 = F2 & "" & Project & ","
                    F1 = F1 & "updated," : F2 = F2 & "'" & Now.ToString("dd/MMM/yyyy") + "',"
                    F1 = F1 & "uptime," : F2 = F2 & "'" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second) + "',"
                    F1 = F1 & "edi," : F2 = F2 & "'N',"
                    F1 = F1 & "de" : F2 = F2 & "'N'"
                    If SKCREATE("insert into " + Str + ".Dbo.OpeningBal(" + F1 + ") values (" + F2 + ")", TranCon) = False Then
                        MsgBox("Failed")
                    End If
                Next
                ' The read connection is closed only after both passes have finished.
                mcon.Dispose()
                MsgBox("Process Over")
            Else
                MsgBox("Invalid Password")
            End If
        End If

    End Sub

End Class
