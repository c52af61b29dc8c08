' Builds a sales-return report for a date range and optional branch, shows it in a C1FlexGrid, and
' lets the user print it or export it to Excel. The form loads the branch list on open, and
' CmdView_Click runs one UNION query that mixes detail rows with date headings, metal headings,
' day totals and grand totals, then colours the grid rows by their Sno value. MsfReport_KeyDown
' works on whatever the grid currently holds. With Ctrl+P it either prints the grid through the
' grid's own print pipeline or calls RecPrint, which writes a plain text file and sends it to the
' printer through a batch file. With F4 it saves the grid as an Excel file and opens it.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports System.Data
Imports System.Data.SqlClient
Public Class FrmSalesReturnDetail
    Dim StrColumn As String, StrInsert As String
    Dim HoCon As Boolean, Saved As Boolean, SavCode As Double, FinanceCode As Double
    Dim r As Integer = 0
    Dim PrintName As String, LineCount As Integer, Currow As Integer, PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS, MAINS As SqlTransaction
    Dim SchemeYear, SchemeWC As String, cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double, b As String
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean
    ''' <summary>
    ''' Each activation resets the form to a fixed 580x650 size, restores it from minimized, and
    ''' minimizes every other open form.
    ''' </summary>
    Private Sub FrmSalesReturnDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 580
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub FrmSalesReturnDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    ''' <summary>
    ''' Before the form closes, the main window's picture is shown again and its view is refreshed.
    ''' </summary>
    Private Sub FrmSalesReturnDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Load reapplies the same size as Activated, then fills the branch combo using the same query
    ''' as the F1 handler in CboBranch_KeyDown.
    ''' </summary>
    Private Sub FrmSalesReturnDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 580
        Me.Height = 650
        ' When the DEFAULTBRANCHCODE parameter is zero, all active branches are listed by name.
        ' Otherwise the UNION tags the default branch with Rno 1 and the rest with Rno 2, so the
        ' default branch appears first.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the current one and any form whose Tag is "mainform", so
    ''' this report stays the only visible child.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With MsfReport
            Dim Qry As String = ""
            ' A user code of zero is treated as an invalid login, and no query is run.
            If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then MsgBox("Invalid Login Kindly Re_Login") : Exit Sub
            ' A single-day report is open to everyone, but a range spanning more than one day
            ' needs the MnuSalesReturnDetails access right.
            If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
                If Not SKAccess("MnuSalesReturnDetails", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then MsgBox("You are not Authorised for Multy Date Report") : Exit Sub
            End If
            ' The first SELECT of the UNION names the result columns, so the fourth column is
            ' called "Details" and the seventh "Qty" in every row. RecPrint relies on these names.
            ' Sno 2 marks detail rows, one per sales-return receipt, with the salesman name looked
            ' up from the Operator table.
            Qry = "select 0 Rno,2 Sno,metal,cast(RecIssNo as varchar(40)) Details,RDate,RecIssNo,Pieces Qty,Weight,SalesMan,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) SalesManName from sales D "
            ' All five SELECTs repeat the same filter: bill type SR, RecIss 'R', de not 'Y', and
            ' RDate between the two picker dates. Any change to the filter has to be made in all
            ' five.
            Qry &= " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            If Not Trim(CboBranch.Text) = "" Then
                ' The branch code is taken from the combo text after the first backtick. For
                ' example, "Main`12" gives 12. If there is no backtick, InStr returns 0 and the
                ' whole text is parsed, and any value that is not a positive number adds no branch
                ' filter.
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Qry &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            Qry &= " union all"
            ' Sno 0 rows are date headings, one per RDate, with the date shown as text in style
            ' 103 (dd/mm/yyyy) in the Details column. Their metal is null, so the ORDER BY places
            ' them ahead of that date's metal groups.
            Qry &= " select 0 Rno,0 Sno,Null metal,CONVERT(varchar,RDate,103) Dates,RDate,Null RecIssNo,Null Pieces,Null Weight,Null SalesMan,Null SalesManName from sales D "
            Qry &= " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            If Not Trim(CboBranch.Text) = "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Qry &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            Qry &= " group by RDate"
            Qry &= " union all"
            ' Sno 1 rows are metal headings, one per date and metal. The metal code G, S, D or T
            ' is mapped to a name, and any other code gets a fixed fallback label.
            Qry &= " select 0 Rno,1 Sno,metal,(case when isnull(metal,'')='G' then 'GOLD' when isnull(metal,'')='S' then 'SILVER' when isnull(metal,'')='D' then 'DIAMOND' when isnull(metal,'')='T' then 'STONE' else 'MEATL' end) Dates,RDate,Null RecIssNo,Null Pieces,Null Weight,Null SalesMan,Null SalesManName from sales D "
            Qry &= " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            If Not Trim(CboBranch.Text) = "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Qry &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            Qry &= " group by RDate,Metal"
            Qry &= " union all"
            ' Sno 3 rows are day totals, giving the summed pieces and weight for each date and
            ' metal.
            Qry &= " select 0 Rno,3 Sno,metal,'DAY TOTAL' Dates,RDate,Null RecIssNo,sum(Pieces) Qty,sum(Weight) Weight,Null SalesMan,Null SalesManName from sales  D "
            Qry &= " where isnull(BillType,'') in('SR') and reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            If Not Trim(CboBranch.Text) = "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Qry &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            Qry &= " group by RDate,Metal"
            Qry &= " union all"
            ' Sno 4 rows are grand totals per metal across the whole range. Rno 999 pushes them
            ' after every dated row, and MAX(RDate) gives them a date to sort on.
            Qry &= " select 999 Rno,4 Sno,metal,'TOTAL ' + (case when isnull(metal,'')='G' then 'GOLD' when isnull(metal,'')='S' then 'SILVER' when isnull(metal,'')='D' then 'DIAMOND' when isnull(metal,'')='T' then 'STONE' else 'MEATL' end) Dates,MAX(RDate) RDate,Null RecIssNo,SUM(Pieces) Qty,SUM(Weight) Weight,Null SalesMan,Null SalesManName from Sales D "
            Qry &= " where ISNULL(BillType,'') in('SR') and RecIss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            If Not Trim(CboBranch.Text) = "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Qry &= " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            Qry &= " group by Metal "
            ' Sorting by Rno, RDate, Metal and Sno gives this layout for one date with gold
            ' returns: date heading (0), then GOLD heading (1), then gold receipts (2), then the
            ' gold DAY TOTAL (3). The grand totals follow at the end.
            Qry &= " order by Rno,RDate,Metal,Sno"
            Dim con As New SqlClient.SqlConnection
            con.ConnectionString = TranStr

            Dim da As New SqlDataAdapter(Qry, con)
            Dim ds As New DataSet
            ' The table name includes Node_ID. The grid's DataSource is set to Nothing before
            ' being rebound, which clears the previous result first.
            da.Fill(ds, "SKPurDetails" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKPurDetails" & Node_ID)
            ' Columns are hidden and sized by position, so changing the order of columns in the
            ' SELECT changes which columns these lines affect.
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(1).Visible = False
            MsfReport.Cols(2).Visible = False
            MsfReport.Cols(3).Width = 250
            MsfReport.Cols(4).Visible = False
            MsfReport.Cols(5).Visible = False
            MsfReport.Cols(6).Width = 100
            MsfReport.Cols(7).Width = 150
            MsfReport.Cols(8).Visible = False
            MsfReport.AutoSizeCol(9)

            ' The named cell styles are created on every View click. Only Cyan, Yellow, Green and
            ' Rose are applied below.
            Dim SmallFont As C1.Win.C1FlexGrid.CellStyle
            SmallFont = Nothing
            SmallFont = .Styles.Add("SmallFont")
            SmallFont.Font = Label4.Font
            SmallFont.ForeColor = Label4.ForeColor

            Dim bigFont As C1.Win.C1FlexGrid.CellStyle
            bigFont = Nothing
            bigFont = .Styles.Add("bigFont")
            bigFont.Font = Label1.Font
            bigFont.ForeColor = Label1.ForeColor

            Dim CLEFT As C1.Win.C1FlexGrid.CellStyle
            CLEFT = Nothing
            CLEFT = .Styles.Add("CLeft")
            CLEFT.TextAlign = TextAlignEnum.LeftCenter

            Dim CCENTER As C1.Win.C1FlexGrid.CellStyle
            CCENTER = Nothing
            CCENTER = .Styles.Add("CCenter")
            CCENTER.TextAlign = TextAlignEnum.CenterCenter

            Dim CRIGHT As C1.Win.C1FlexGrid.CellStyle
            CRIGHT = Nothing
            CRIGHT = .Styles.Add("CRight")
            CRIGHT.TextAlign = TextAlignEnum.RightCenter


            Dim Yellow As C1.Win.C1FlexGrid.CellStyle
            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Dim Cyan As C1.Win.C1FlexGrid.CellStyle
            Cyan = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan


            Dim White As C1.Win.C1FlexGrid.CellStyle
            White = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White


            Dim Blue As C1.Win.C1FlexGrid.CellStyle
            Blue = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            Dim Green As C1.Win.C1FlexGrid.CellStyle
            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LimeGreen

            Dim Rose As C1.Win.C1FlexGrid.CellStyle
            Rose = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink

            Dim Gray As C1.Win.C1FlexGrid.CellStyle
            Gray = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray

            Dim Orange As C1.Win.C1FlexGrid.CellStyle
            Orange = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Red

            Dim ro, co As Integer
            ' Row 0 is the fixed header row, so colouring starts at row 1. The whole row takes a
            ' colour from its Sno: 4 cyan, 3 yellow, 1 green, 0 rose. Detail rows (Sno 2) keep the
            ' default style.
            For ro = 1 To .Rows.Count - 1
                If Val(.Item(ro, "Sno") & "") = 4 Then
                    For co = 0 To .Cols.Count - 1
                        .SetCellStyle(ro, co, Cyan)
                    Next
                ElseIf Val(.Item(ro, "Sno") & "") = 3 Then
                    For co = 0 To .Cols.Count - 1
                        .SetCellStyle(ro, co, Yellow)
                    Next
                ElseIf Val(.Item(ro, "Sno") & "") = 1 Then
                    For co = 0 To .Cols.Count - 1
                        .SetCellStyle(ro, co, Green)
                    Next
                ElseIf Val(.Item(ro, "Sno") & "") = 0 Then
                    For co = 0 To .Cols.Count - 1
                        .SetCellStyle(ro, co, Rose)
                    Next
                End If
            Next
            .Focus()
        End With

    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl+P asks whether to use graphical printing. Yes prints the grid itself, and No calls
        ' RecPrint for plain-text output.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "R.Anand") = MsgBoxResult.Yes Then
                Dim Qry As String = ""
                Dim sh As String = ""
                ' sh is always empty here, so the title prints with empty brackets before the date
                ' range.
                Qry = "SALES RETURN DETAIL [" + sh + "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim i As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
                With i.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The grid is fitted to the page width, and the preview, page setup and print
                ' dialogs are all shown. Qry holds the page header text, and the footer shows page
                ' numbers.
                MsfReport.PrintGrid("SALESRETURNDETAIL", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Qry, vbTab & vbTab & "Page {0} of {1}")
            Else
                RecPrint()
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid to an .xls file including its fixed cells. If the dialog is
            ' cancelled, the path stays empty and the method stops with a message.
            Dim ofdOpen As New SaveFileDialog
            Dim Opnpath As String = ""
            ofdOpen.Filter = "(*.xls)|*.xls"
            If ofdOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                Opnpath = ofdOpen.FileName
            End If
            ofdOpen.Dispose()
            If Trim(Opnpath) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(Opnpath, "SALESRETURN", FileFlags.IncludeFixedCells)
            ' StartExcel returns an automation object that is used late-bound. If it returns
            ' Nothing, Excel is assumed to be absent and the file is left saved but unopened.
            Dim objExcel As Object = StartExcel()
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            objExcel.Workbooks.Open(Opnpath)
            objExcel.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Writes the grid as fixed-width text to EstPrint.txt using file number 1, then sends the file
    ''' to the printer through a batch file. Any file already open as number 1 would clash.
    ''' </summary>
    Private Sub RecPrint()
        With MsfReport
            FileOpen(1, SkCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Dim Temp(10) As String, L As Integer

            ' The title line and the extra lines at the end are wrapped in printer escape
            ' sequences sent straight to the device.
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "SALES RETURN REPORT" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "  -  " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            PrintLine(1, "----------------------------------------------")
            ' The loop starts at row 0, the header row. Val of the caption "Sno" is 0, so the
            ' column titles are printed and followed by a separator, like a date heading.
            For L = 0 To .Rows.Count - 1
                ' A separator is printed before each day total so the total stands apart from the
                ' detail lines above it.
                If Val(.Item(L, "Sno") & "") = 3 Then
                    PrintLine(1, "----------------------------------------------")
                End If
                ' Each printed line is Details padded to 20 characters, Qty right-aligned in 10
                ' and Weight right-aligned in 14, giving 44 characters in all. Longer values are
                ' cut to those widths.
                Temp(0) = LSet(Trim(.Item(L, "Details") & ""), 20)
                Temp(1) = RSet(Trim(.Item(L, "Qty") & ""), 10)
                Temp(2) = RSet(Trim(.Item(L, "Weight") & ""), 14)
                PrintLine(1, Temp(0) & Temp(1) & Temp(2))
                ' A separator follows every row type except detail rows (Sno 2), so the receipts
                ' in a group print as one block.
                If Val(.Item(L, "Sno") & "") = 0 Or Val(.Item(L, "Sno") & "") = 1 Or Val(.Item(L, "Sno") & "") = 3 Or Val(.Item(L, "Sno") & "") = 4 Then
                    PrintLine(1, "----------------------------------------------")
                End If
            Next
            PrintLine(1, "")
            PrintLine(1, "")
            ' Only these four company codes get the extra escape-sequence lines at the end of the
            ' print.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "i")
            End If
            FileClose(1)
            ' The batch file is written only when it does not exist yet, and an existing file is
            ' reused as it is. It copies EstPrint.txt to the PRN device and then exits.
            If Dir(SkCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, SkCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SkCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch file and returns without waiting for it to finish printing.
            Shell("""" & SkCurDir & "\EstimatePrint.Bat""")
        End With
    End Sub
    ''' <summary>
    ''' Pressing Enter moves focus from branch to from-date, to to-date, and on to the View button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The branch combo is highlighted while it has focus and turns white again when focus leaves.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list using the same query as Load.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)

    End Sub
    ''' <summary>
    ''' The control is passed as Object and its backcolor is set late-bound. A Pattern of 1 gives
    ''' Aqua, and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
