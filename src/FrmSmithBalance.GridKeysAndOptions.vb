' Handles the smith balance form's keyboard navigation and focus colours, and the actions bound to
' its grid. Pressing Enter moves focus along the entry controls, and Enter and Leave handlers
' recolour controls through BackColorSk. Leaving the type box reloads the party list through
' FillPartys. In the grid, Ctrl+P prints with a title chosen from the checked report option, and
' F4 saves the grid as an .xls file and opens it in Excel. T, after a password check, turns each
' non-zero closing pure weight in the node's SmithSRR table into an opening balance row in next
' year's transaction database.
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter copies the from-date into the to-date, so the range defaults to a single day, then
    ''' moves focus there. The value goes through a "dd/MMM/yyyy" string and back, so any time part
    ''' is dropped.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub ChkClosing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkClosing.CheckedChanged
    End Sub

    Private Sub ChkClosing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkClosing.Enter
        ' Pattern 1 paints the check box aqua while it has focus.
        Me.BackColorSk(sender, 1)
    End Sub
    Private Sub ChkClosing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkClosing.KeyDown
        ' Enter on this option returns focus to the from-date, so the user can go straight on to
        ' picking the range.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Printing needs exactly Ctrl+P, because the Modifiers comparison rejects Ctrl+Shift+P. The F4
    ''' and T branches test only the key code, so a plain T typed in the grid opens the year-end
    ''' password prompt.
    ''' </summary>
    Private Sub Msf_KeyDown(sender As Object, e As KeyEventArgs) Handles Msf.KeyDown
        Dim Ctrl As Integer = IIf(e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control, 1, 0)
        If Ctrl = 1 Then
            Dim Str As String = ""

            ' For these two company codes the closing option is tested first and each report sets
            ' its own page margins. For every other code the category option comes first and
            ' margins are left as they are. When several boxes are checked, the first match in
            ' each chain decides the report, so Closing+Category prints the closing report here
            ' but the category report below.
            If UCase(Trim(conset.compcode)) = "SRRAL" Or UCase(Trim(conset.compcode)) = "SRRAM" Then
                If ChkClosing.Checked Then
                    ' In C1FlexGrid headers and footers, tabs separate the left, centre and right
                    ' sections. The leading tab at the PrintGrid call therefore centres this
                    ' title, while the other reports pass the title untabbed and push the page
                    ' footer right with two tabs.
                    Str = "CLOSING REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Dim pd As Printing.PrintDocument


                    ' PageSettings margins are in hundredths of an inch, so 600 is six inches and
                    ' 100 is one inch.
                    pd = Msf.PrintParameters.PrintDocument
                    With pd.DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 600
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 700
                    End With
                    ' The grid font is swapped to Arial 9 only for this print and put back
                    ' afterwards, so the on-screen grid keeps its own font.
                    Dim OldFont As Font
                    OldFont = Msf.Font
                    Dim pf As New Font("Arial", 9, FontStyle.Regular)
                    Msf.Font = pf
                    Msf.PrintGrid("CLOSINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, vbTab & Str, vbTab & "Page {0} of {1}")
                    Msf.Font = OldFont
                ElseIf ChkCategoryWiseOld.Checked Then
                    Dim pd As Printing.PrintDocument

                    pd = Msf.PrintParameters.PrintDocument
                    With pd.DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 200
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 200
                    End With
                    Str = "CATEGORY REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    ' The grid fills {0} and {1} in the footer with the current page number and
                    ' the page count. The flags add page-setup and preview dialogs before
                    ' printing.
                    Msf.PrintGrid("CATEGORYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                ElseIf ChkGrsWt.Checked Then
                    Dim pd As Printing.PrintDocument

                    pd = Msf.PrintParameters.PrintDocument
                    With pd.DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 300
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 300
                    End With
                    Str = "GROSS REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("GROSSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                ElseIf ChkTransaction.Checked Then
                    Dim pd As Printing.PrintDocument

                    pd = Msf.PrintParameters.PrintDocument
                    With pd.DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 100
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 100
                    End With
                    Str = "TRANSACTION REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("TRANSACTIONREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                Else
                    Str = "DAILY REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                End If

            Else
                ' No page settings are touched on this path, so the print uses whatever the grid's
                ' print document already holds.
                If ChkCategoryWiseOld.Checked Then
                    Str = "CATEGORY REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("CATEGORYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                ElseIf ChkGrsWt.Checked Then
                    Str = "GROSSWT REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("GROSSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                ElseIf ChkClosing.Checked Then
                    Str = "CLOSING REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("CLOSINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                ElseIf ChkTransaction.Checked Then
                    Str = "TRANSACTION REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                Else
                    Str = "DAILY REPORT "
                    Str = Str & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("DAILYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str, vbTab & vbTab & "Page {0} of {1}")
                End If
            End If

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 writes the grid to a user-chosen .xls file and then opens it in Excel.
            Dim dlg As SaveFileDialog
            Dim FileStr As String
            Dim xlBk As Object
            dlg = New SaveFileDialog
            FileStr = ""
            dlg.Filter = "(*.xls)|*.xls"
            If dlg.ShowDialog = DialogResult.OK Then
                FileStr = dlg.FileName
            End If
            dlg.Dispose()
            ' Cancelling the dialog leaves FileStr empty, which is caught here before anything is
            ' written.
            If Trim(FileStr) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells makes the saved sheet keep the grid's fixed header rows and
            ' columns.
            Msf.SaveExcel(FileStr, "DailyTransaction", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            xlBk = StartExcel()
            ' A Nothing result is reported as Excel being missing. The .xls file has already been
            ' saved by then.
            If xlBk Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                       "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' These are late-bound calls on the object StartExcel returned. They open the saved
            ' workbook and make the Excel window visible.
            xlBk.Workbooks.Open(FileStr)
            xlBk.Visible = True
        ElseIf e.KeyCode = Keys.T Then
            ' The typed password is trimmed and upper-cased. The stored parameter value is only
            ' upper-cased, so surrounding spaces in the stored value would prevent a match.
            If (UCase(Trim(InputBox("Enter the Password").ToString))) = UCase(SKPARAMCONTROL("SMITHBALANCEYEARENDPASSWORD", "PARAMTEXT")) Then
                ' The target database name is next year's, e.g. "ABCDE2425" gives "ABCDE2526".
                Dim tadb As String = NextYearTranDB()
                ' The target database must appear in master's SysDatabases before any update or
                ' insert is attempted.
                If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(tadb) & "'", MainCon) Then
                    MsgBox("This " & tadb & " Not Exist")
                    Exit Sub
                End If
                Dim i As Integer = 0
                Dim Branch As Integer = 0
                Branch = DefaultBranch
                ' The project code is fixed at 4 and is used both in the update filter and in
                ' every inserted row.
                i = 4
                If Val(Branch) = 0 Then
                    MsgBox("Invalid Branch")
                    Exit Sub
                End If
                If Val(i) = 0 Then
                    MsgBox("Invalid Project")
                    Exit Sub
                End If

                Dim strwhere As String = ""
                ' Yes leaves strwhere empty, so every live non-zero-weight opening row for this
                ' branch and project is soft-deleted. No limits the delete to rows tagged 'YEAR
                ' END WT', so a re-run replaces only entries an earlier run of this routine wrote.
                If MsgBox("All Entrys Replace", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "A.Raman") = MsgBoxResult.Yes Then

                Else
                    strwhere = " and isnull(Remarks,'')='YEAR END WT' "
                End If
                ' This is a soft delete: rows get De='Y' and an empty Transfered, and stay in the
                ' table. A failure here stops the run before any insert.
                If SKCREATE("Update " & tadb & ".Dbo.OpeningBal set Transfered='',De='Y' where isnull(De,'')<>'Y' and isnull(Weight,0)<>0 " & strwhere & " and Branch=" & Val(Branch) & " and ProjectCode=" & Val(i) & "", TranCon) = False Then
                    MsgBox("UpDate Error")
                    Exit Sub
                End If

                ' The closing balances come from the per-node SmithSRR table through the report
                ' connection. Only rows with a non-zero closing pure weight and a non-zero
                ' customer code are read, in customer order.
                Dim StrDayRecCon As New SqlConnection
                StrDayRecCon.ConnectionString = conset.RepTranStr
                Dim Cmdbld As New SqlCommandBuilder
                Dim Da As New SqlDataAdapter
                Dim Dt As New DataTable
                Dt = New DataTable
                Da = New SqlDataAdapter("Select * from SmithSRR" & Trim(Node_ID) & " where isnull(Clo_PureWt,0)<>0 and isnull(CusCode,0)<>0 Order by CusCode", StrDayRecCon)
                Cmdbld = New SqlCommandBuilder(Da)
                Da.Fill(Dt)
                ' r is not declared in this method and is the same counter FillPartys uses, so it
                ' is reset here before the loop.
                r = 0
                While r < Dt.Rows.Count()
                    ' The column list and value list grow in step, one name and one value per pair
                    ' and in the same order. The final pair, de, has no trailing comma.
                    Dim FStr As String = "CusCode,"
                    Dim VStr As String = Val(Dt.Rows(r).Item("CusCode") & "") & ","
                    FStr = FStr & "RDate,"
                    ' Each opening entry is dated with the to-date of the selected range.
                    VStr = VStr & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    FStr = FStr & "ProCode,"
                    VStr = VStr & "0,"
                    FStr = FStr & "SubCode,"
                    VStr = VStr & "0,"
                    FStr = FStr & "Purity,"
                    ' Purity is 100 because the weight written is already pure weight.
                    VStr = VStr & "100,"

                    FStr = FStr & "Pieces,"
                    VStr = VStr & "0,"
                    FStr = FStr & "DiaPieces,"
                    VStr = VStr & "0,"
                    FStr = FStr & "Weight,"
                    ' Weight, NetWeight and PureWeight all receive the absolute closing pure
                    ' weight to three decimals, while the sign moves into RecIss. For example,
                    ' -12.5 is written as 12.500 with 'I', and 8.25 as 8.250 with 'R'.
                    If Val(Dt.Rows(r).Item("Clo_PureWt") & "") > 0 Then
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & ""), "0.000") & ","
                    Else
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & "") * -1, "0.000") & ","
                    End If
                    FStr = FStr & "DiaWeight,"
                    VStr = VStr & "0,"
                    FStr = FStr & "LessWeight,"
                    VStr = VStr & "0,"
                    FStr = FStr & "NetWeight,"
                    If Val(Dt.Rows(r).Item("Clo_PureWt") & "") > 0 Then
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & ""), "0.000") & ","
                    Else
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & "") * -1, "0.000") & ","
                    End If
                    FStr = FStr & "PureWeight,"
                    If Val(Dt.Rows(r).Item("Clo_PureWt") & "") > 0 Then
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & ""), "0.000") & ","
                    Else
                        VStr = VStr & Format(Val(Dt.Rows(r).Item("Clo_PureWt") & "") * -1, "0.000") & ","
                    End If
                    FStr = FStr & "Metal,"
                    ' The metal name is upper-cased and its single quotes are doubled, so the text
                    ' literal stays well formed.
                    VStr = VStr & "'" & Replace(UCase(Trim(Dt.Rows(r).Item("Metal") & "")), "'", "''") & "',"
                    FStr = FStr & "Remarks,"
                    ' This tag is what the No answer at the replace prompt matches on later runs.
                    VStr = VStr & "'YEAR END WT',"


                    FStr = FStr & "Rate,"
                    VStr = VStr & "0,"
                    FStr = FStr & "MakCharge,"
                    VStr = VStr & "0,"
                    FStr = FStr & "Others,"
                    VStr = VStr & "0,"
                    FStr = FStr & "Amount,"
                    VStr = VStr & "0,"

                    ' A positive closing weight becomes a receipt ('R'). Anything else, which
                    ' after the query filter means negative, becomes an issue ('I').
                    FStr = FStr & "RecIss,"
                    If Val(Dt.Rows(r).Item("Clo_PureWt") & "") > 0 Then
                        VStr = VStr & "'R',"
                    Else
                        VStr = VStr & "'I',"
                    End If
                    FStr = FStr & "Tax,"
                    VStr = VStr & "0,"
                    FStr = FStr & "ConvertString,"
                    VStr = VStr & "'',"
                    FStr = FStr & "RefNo,"
                    VStr = VStr & "0,"
                    FStr = FStr & "RecIssNo,"
                    VStr = VStr & "0,"
                    FStr = FStr & "Branch,"
                    VStr = VStr & "" & Val(Branch) & ","
                    FStr = FStr & "ProjectCode,"
                    VStr = VStr & "" & i & ","
                    FStr = FStr & "updated,"
                    VStr = VStr & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    FStr = FStr & "uptime,"
                    ' The time is built without zero padding, so 09:05:03 is stored as 9:5:3.
                    VStr = VStr & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    FStr = FStr & "edi,"
                    ' Writing edi and de as 'N' keeps the new row live, so the soft-delete update
                    ' of a later run will pick it up.
                    VStr = VStr & "'N',"
                    FStr = FStr & "de"
                    VStr = VStr & "'N'"
                    ' A failed insert only shows a message and the loop moves on. Rows already
                    ' inserted stay, and "Process Over" is shown either way.
                    If SKCREATE("insert into " & tadb & ".Dbo.OpeningBal(" & FStr & ") values (" & VStr & ")", TranCon) = False Then
                        MsgBox("Failed")
                    End If

                    r = r + 1
                End While
                MsgBox("Process Over")
            Else
                MsgBox("Invalid Password")
            End If
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub CmbLedger_Leave(sender As Object, e As EventArgs) Handles CmbLedger.Leave
        ' Pattern 0 falls to the default branch of BackColorSk and restores white.
        Me.BackColorSk(sender, 0)
    End Sub

    Private Sub CmbLedger_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLedger.SelectedIndexChanged

    End Sub

    Private Sub CboType_Enter(sender As Object, e As EventArgs) Handles CboType.Enter
        Me.BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Works through late binding, so any object passed must expose a BackColor property or the
    ''' call fails at run time. Pattern 1 gives aqua for focus, 2 gives transparent, and any other
    ''' value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboType_KeyDown(sender As Object, e As KeyEventArgs) Handles CboType.KeyDown
        ' Enter in the type box moves on to the party list.
        If e.KeyCode = Keys.Enter Then
            CmbLedger.Focus()
        End If
    End Sub
    Private Sub CboType_Leave(sender As Object, e As EventArgs) Handles CboType.Leave
        Me.BackColorSk(sender, 0)
        ' The party list is rebuilt every time the type box loses focus, so it always reflects the
        ' category currently typed.
        Call FillPartys()
    End Sub
    ''' <summary>
    ''' Rebuilds the party combo with "ALL" first, then one "Name`Code" item per live account head,
    ''' for example ABC`15. The name is looked up in the customer table of MAINDB, and a blank code
    ''' becomes 0 through Val. The category filter is applied only when the type box is neither
    ''' blank nor "ALL", and the category is passed as a parameter rather than spliced into the SQL.
    ''' </summary>
    Private Sub FillPartys()
        With CmbLedger
            .Items.Clear()
            .Items.Add("ALL")
            Dim Str As String = ""
            Dim Category As String = ""
            Str = "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' "
            If UCase(Trim(CboType.Text)) = "ALL" Or Trim(CboType.Text) = "" Then

            Else
                Category = Trim(CboType.Text)
                Str = Str & " and isnull(Category,'')=@Category "
            End If
            Str = Str & " Order By CusName"
            MainForm.StrSql = New SqlCommand(Str, TranCon)
            If Category <> "" Then MainForm.StrSql.Parameters.AddWithValue("@Category", Category)
            ' The shared MainForm command and reader are reused here. The connection is closed if
            ' it is in any state other than Closed, then reopened, so Open does not fail on an
            ' already-open connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            r = 0
            While MainForm.RSS.Read
                .Items.Add(IIf(MainForm.RSS.Item("CusName") & "" = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & _
                "`" & Val(IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode"))))
                r = r + 1
            End While
            ' r counts only the rows read, not the "ALL" entry. Item 0 is always "ALL", so the
            ' selection resets to it when any party was found. With no parties the list holds just
            ' "ALL" and the text is left unchanged.
            If r > 0 Then
                .Text = .Items.Item(0)
            Else
                MsgBox("Party Name Empty")
            End If
        End With
    End Sub
    Private Sub ChkCategoryWiseOld_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCategoryWiseOld.CheckedChanged

    End Sub

    Private Sub ChkCategoryWiseOld_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCategoryWiseOld.Enter
        Me.BackColorSk(sender, 1)
    End Sub
    Private Sub ChkCategoryWiseOld_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkCategoryWiseOld.KeyDown
        ' Like the other report options, Enter here jumps back to the from-date.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub ChkCategoryWiseOld_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCategoryWiseOld.Leave
        ' Unlike the other controls, this check box reverts to transparent (pattern 2) rather than
        ' white when it loses focus.
        Me.BackColorSk(sender, 2)
    End Sub
    Private Sub ChkTransaction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTransaction.CheckedChanged
    End Sub

    Private Sub ChkTransaction_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Enter
        ' Pattern 1 highlights the transaction option while it has focus.
        Me.BackColorSk(sender, 1)
    End Sub
    Private Sub ChkTransaction_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkTransaction.KeyDown
        ' Enter on the transaction option returns focus to the from-date.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
End Class
